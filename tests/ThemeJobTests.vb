' Runs the built program itself, beside its stuff\ folder, and drives its window with xdotool.
Public Class ThemeJobTests
    Private Shared Function Xdotool(ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        If Not p.WaitForExit(60000) Then
            p.Kill()
            Assert.Fail("no answer to xdotool " & args)
        End If
        Return p.StandardOutput.ReadToEnd().Trim()
    End Function

    ' The program's window whose title starts with the given text, once it is shown.
    Private Shared Function Window(ByVal app As Process, ByVal title As String) As String
        Return Xdotool("search --sync --onlyvisible --pid " & app.Id & " --name """ & title & """").Split(ControlChars.Lf).Last()
    End Function

    ' built: .rco files already in the resource folder, with long names, so that ctf's list of what
    ' it packs is more than a pipe holds.
    <Theory>
    <InlineData(0)>
    <InlineData(300)>
    Public Sub KompilujMotywBuildsTheThemeFile(ByVal built As Integer)
        Dim appDir As String = AppDomain.CurrentDomain.BaseDirectory.Replace(Path.Combine("tests", "bin"), Path.Combine("src", "bin"))
        Dim dir As String = Form1Tests.NewFolder(True)
        For Each name In {"a", "b"}
            Directory.CreateDirectory(Path.Combine(dir, "resource", name))
            File.WriteAllText(Path.Combine(dir, "resource", name, name & ".xml"), "<RcoFile><" & name & "/></RcoFile>")
        Next
        For i As Integer = 1 To built
            File.WriteAllText(Path.Combine(dir, "resource", New String("r"c, 200) & i & ".rco"), "rco")
        Next
        Dim theme As String = Path.Combine(dir, "theme.ctf")
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(appDir, "PSPXMBTranslTool.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = dir}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim app As Process = Process.Start(start)
        Try
            ' 'Kompiluj Motyw' spans x 15 to 357, y 130 to 153 of the window. The window can be shown
            ' before it takes clicks, so it is clicked until the save dialog opens.
            Dim main As String = Window(app, "PSP-XMBTranslTool")
            For i As Integer = 1 To 30
                If Xdotool("mousemove --window " & main & " 180 140 click 1 sleep 1 search --onlyvisible --pid " & app.Id & " --name ""Wybierz gdzie""") <> "" Then Exit For
            Next
            Xdotool("key ctrl+a type """ & theme & """")
            Xdotool("key Return")
            Window(app, "Gotowe")
            Xdotool("key Return")
        Finally
            app.Kill()
        End Try

        Dim bytes() As Byte = File.ReadAllBytes(theme)
        Assert.Equal("60-06-AD-DE-11-74-52-7E-2E", BitConverter.ToString(bytes, 16, 9))
        Dim content As String = System.Text.Encoding.UTF8.GetString(bytes)
        For Each packed In {"vsh/resource/a.rco", "vsh/resource/b.rco", "font/ltn0.pgf"}
            Assert.Contains(packed, content)
        Next
        Assert.False(Directory.Exists(Path.Combine(appDir, "temp")))
        Assert.Empty(Directory.GetFiles(Path.Combine(dir, "resource"), "*.rco", SearchOption.AllDirectories))
    End Sub
End Class
