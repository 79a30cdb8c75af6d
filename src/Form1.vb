' Builds a theme file from a folder of extracted resource subfolders, a base .ptf and a font file
' chosen on the form. Button1_Click checks the three inputs and asks for an output path. It then
' runs an external compiler once per subfolder, moves each resulting .rco into the shared temp
' folder and copies the font there. A second tool packs temp into the output file, WriteData
' patches bytes in that file's header, and temp is deleted. Progress goes through print and Log
' into LogBox, whose TextChanged handler keeps it scrolled to the end.
Imports System.Diagnostics
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' Staging folder named temp beside the executable, filled during a run and deleted at its end.
    ''' Path.GetDirectoryName on this value strips only the trailing backslash, so both forms name
    ''' the same folder.
    ''' </summary>
    Dim tempDir = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) + "\temp\"

    ''' <summary>
    ''' Overwrites bytes of an existing file in place from offset onward; data is hex pairs
    ''' separated by dashes, so "0A-FF" writes 10 then 255. FileMode.Open requires the file to
    ''' exist, and the file grows only if the write runs past its end. A token that is not valid hex
    ''' throws from Convert.ToByte.
    ''' </summary>
    Function WriteData(ByVal file As String, ByVal offset As Long, ByVal data As String)
        Dim w As New FileStream(file, FileMode.Open, FileAccess.Write, FileShare.Write)
        Dim bytes() As String
        bytes = data.Split("-")
        w.Seek(offset, SeekOrigin.Begin)
        For Each s As String In bytes
            w.WriteByte(Convert.ToByte(s, 16))
        Next
        w.Close()
        Return 1
    End Function

    ''' <summary>
    ''' Checks run in the order resource folder, base theme, font; the first failing check warns and
    ''' stops before anything is written.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not Directory.Exists(ResourceTBox.Text) Then
            MessageBox.Show("Musisz wybrać prawidłowy folder z wypakowanymi zasobami .rco!", "Uwaga", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        If Not File.Exists(basePtfTBox.Text) Then
            MessageBox.Show("Musisz wybrać bazowy motyw .ptf aby kontynuować!", "Uwaga", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        If Not File.Exists(fontTBox.Text) Then
            MessageBox.Show("Musisz wybrać plik czcionki aby kontynuować!", "Uwaga", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim savePath As String
        savePath = ""
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            savePath = SaveFileDialog1.FileName
        Else
            MessageBox.Show("Anulowano!", "Uwaga", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        print("-Rozpoczynam kompilowanie rco...")

        ' Each immediate subfolder is compiled on its own, with the tool running inside it and
        ' turning <name>.xml into <name>.rco, so a subfolder called foo must hold foo.xml. Runs
        ' are sequential because each one is waited for.
        For Each dir As String In Directory.GetDirectories(ResourceTBox.Text)
            Dim proc1 As New Process()
            proc1.StartInfo.FileName = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) + "\stuff\rcomage\rcomage.exe"
            proc1.StartInfo.WorkingDirectory = dir
            proc1.StartInfo.Arguments = "compile """ & Path.GetFileName(dir) & ".xml"" """ & Path.GetFileName(dir) & ".rco"""
            proc1.StartInfo.UseShellExecute = False
            proc1.StartInfo.RedirectStandardOutput = True
            proc1.StartInfo.CreateNoWindow = True
            print("--Kompilowanie " & Path.GetFileName(dir) & ".xml")
            proc1.Start()
            ' The output is read to its end before the wait, so a full pipe can't block the tool.
            Using streamReader1 As System.IO.StreamReader = proc1.StandardOutput
                streamReader1.ReadToEnd()
            End Using
            proc1.WaitForExit()
        Next

        print("-Kopiuję rco do temp motywu...")
        ' The search is recursive, so it takes the freshly compiled files plus any .rco already
        ' anywhere under the resource folder. Each is copied with overwrite into temp\vsh\resource
        ' and then deleted from its source, so same-named files from different subfolders leave
        ' only the last one copied.
        For Each rcoFile As String In Directory.GetFiles(ResourceTBox.Text, "*.rco", SearchOption.AllDirectories)
            If Not Directory.Exists(Path.GetDirectoryName(tempDir) & "\vsh\resource\") Then
                Directory.CreateDirectory(Path.GetDirectoryName(tempDir) & "\vsh\resource\")
            End If
            Dim destfile As String
            destfile = Path.GetDirectoryName(tempDir) & "\vsh\resource\" & Path.GetFileName(rcoFile)
            File.Copy(rcoFile, destfile, True)
            File.Delete(rcoFile)
        Next

        print("-Kopiuję czcionkę do temp motywu...")
        If Not Directory.Exists(Path.GetDirectoryName(tempDir) & "\font\") Then
            Directory.CreateDirectory(Path.GetDirectoryName(tempDir) & "\font\")
        End If
        ' The font is always stored under the fixed name ltn0.pgf, whatever the chosen file is
        ' called.
        File.Copy(fontTBox.Text, tempDir + "\font\ltn0.pgf", True)

        print("-Kompiluję motyw do .ctf...")
        Dim proc2 As New Process()
        proc2.StartInfo.FileName = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) + "\stuff\ctf.exe"
        proc2.StartInfo.WorkingDirectory = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
        ' "temp" is relative to the working directory set above, so it points at the same folder
        ' as tempDir; it ends in no backslash, which Mono would take for an unfinished escape.
        proc2.StartInfo.Arguments = "-o """ & savePath & """ -p """ & basePtfTBox.Text & """ -s 500 temp"
        proc2.StartInfo.UseShellExecute = False
        proc2.StartInfo.RedirectStandardOutput = True
        proc2.StartInfo.CreateNoWindow = True
        proc2.Start()
        Dim output As String
        Using streamReader As System.IO.StreamReader = proc2.StandardOutput
            output = streamReader.ReadToEnd()
        End Using
        proc2.WaitForExit()
        ' The tool's whole output is shown in the log only after it has exited.
        print(output)
        print("-Poprawiam nagłówek .ctf...")
        ' Nine fixed bytes overwrite offsets 16 through 24 of the finished output file. If the
        ' tool produced no file, FileMode.Open throws here.
        WriteData(savePath, 16, "60-06-AD-DE-11-74-52-7E-2E")

        print("-Usuwam pliki tymczasowe...")
        ' Recursive delete leaves no staging data for the next run; an exception earlier in this
        ' method skips it, leaving temp in place.
        Directory.Delete(tempDir, True)

        print("-Gotowe!")
        print("")
        MessageBox.Show("Gotowe!", "Gotowe...", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Relative names resolve against the current working directory, not the executable folder, so
    ''' defaults appear only when the program is started from the folder holding them.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If File.Exists("base.ptf") Then
            basePtfTBox.Text = Path.GetFullPath("base.ptf")
            basePtfTBox.SelectionStart = basePtfTBox.Text.Length
        End If
        If File.Exists("ltn0.pgf") Then
            fontTBox.Text = Path.GetFullPath("ltn0.pgf")
            fontTBox.SelectionStart = fontTBox.Text.Length
        End If
        If Directory.Exists("resource") Then
            ResourceTBox.Text = Path.GetFullPath("resource\")
            ResourceTBox.SelectionStart = ResourceTBox.Text.Length
        End If
        Me.Text = "PSP-XMBTranslTool v0.9 by Norvaren"
    End Sub

    Sub print(ByVal text As String)
        Log(text & vbNewLine, Color.White)
    End Sub

    ''' <summary>
    ''' An empty selection at the end makes AppendText take the given colour; resetting
    ''' SelectionColor afterwards keeps later text in the box's default colour.
    ''' </summary>
    Sub Log(ByVal text As String, ByVal color As Color)
        With LogBox
            .SelectionStart = .TextLength
            .SelectionLength = 0

            .SelectionColor = color
            .AppendText(text)
            .SelectionColor = .ForeColor
        End With
    End Sub

    ''' <summary>
    ''' Runs after every append, so the newest log line stays visible.
    ''' </summary>
    Private Sub LogBox_TextChanged(sender As Object, e As EventArgs) Handles LogBox.TextChanged
        LogBox.SelectionStart = LogBox.Text.Length
        LogBox.ScrollToCaret()
    End Sub

    Private Sub SelResourceBtn_Click(sender As Object, e As EventArgs) Handles SelResourceBtn.Click
        ' Cancelling keeps the current path; placing the caret at the end shows the tail of a long
        ' path.
        If Not FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub
        ResourceTBox.Text = FolderBrowserDialog1.SelectedPath
        ResourceTBox.SelectionStart = ResourceTBox.Text.Length
    End Sub

    Private Sub SelBasePtfBtn_Click(sender As Object, e As EventArgs) Handles SelBasePtfBtn.Click
        If OpenPtfDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            basePtfTBox.Text = OpenPtfDialog.FileName
            basePtfTBox.SelectionStart = basePtfTBox.Text.Length
        End If
    End Sub

    Private Sub SelFontBtn_Click(sender As Object, e As EventArgs) Handles SelFontBtn.Click
        If OpenFontDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            fontTBox.Text = OpenFontDialog.FileName
            fontTBox.SelectionStart = fontTBox.Text.Length
        End If
    End Sub

End Class
