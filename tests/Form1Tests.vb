<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Form1 in this process. Mono's dialogs and message boxes are forms in
' Application.OpenForms, so a timer answers each one as it opens.
Public Class Form1Tests
    Implements IDisposable
    ''' <summary>
    ''' xUnit makes a new instance of the class for each test case, so every test gets its own
    ''' Form1, and Dispose closes it afterwards.
    ''' </summary>
    Private ReadOnly form As New Form1()

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ' A new working folder, with base.ptf, ltn0.pgf and resource/ when withFiles is set.
    Friend Shared Function NewFolder(ByVal withFiles As Boolean) As String
        ' A random name under the temp folder gives each test an empty folder of its own, so files
        ' deleted by one test cannot affect another.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        If withFiles Then
            Directory.CreateDirectory(Path.Combine(dir, "resource"))
            File.WriteAllText(Path.Combine(dir, "base.ptf"), "ptf")
            File.WriteAllText(Path.Combine(dir, "ltn0.pgf"), "pgf")
        End If
        Return dir
    End Function

    Private Function Box(ByVal name As String) As TextBox
        Return CType(form.Controls(name), TextBox)
    End Function

    Private Sub Show(ByVal dir As String)
        ' The working folder is set before Show because the start test expects the boxes to be
        ' filled from this folder.
        Environment.CurrentDirectory = dir
        form.Show()
    End Sub

    ' Clicks the button and hands each form that opens, in turn, to the next answer.
    Private Sub ClickAndAnswer(ByVal button As String, ByVal ParamArray answers() As Action(Of Form))
        ' seen starts with the main form, so seen.Count - 2 picks the answer. With two answers,
        ' the first new form makes Count 2 and gets answers(0), and the second makes Count 3 and
        ' gets answers(1). After that, 3 exceeds answers.Length, so no more forms are taken.
        Dim seen As New List(Of Form) From {form}
        ' The ticks run while the click's modal dialogs keep the message loop going, which lets
        ' each dialog be answered before PerformClick returns.
        Dim timer As New Timer() With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If Not seen.Contains(open) AndAlso seen.Count <= answers.Length Then
                                           seen.Add(open)
                                           answers(seen.Count - 2)(open)
                                           ' Only one form is handled per tick, so a form opened
                                           ' by an answer waits for the next tick.
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
        CType(form.Controls(button), Button).PerformClick()
        timer.Stop()
        ' The count matches only if every answer was given a form. A dialog that never opened
        ' fails here.
        Assert.Equal(answers.Length + 1, seen.Count)
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal text As String) As T
        ' First throws when no control of type T has exactly this text, which fails the test.
        Return parent.Controls.OfType(Of T)().First(Function(c) c.Text = text)
    End Function

    ' Mono's message box keeps its text in a private field.
    Private Shared Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
    End Function

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub StartFillsTheBoxesFromTheWorkingFolder(ByVal withFiles As Boolean)
        Dim dir As String = NewFolder(withFiles)
        Show(dir)
        Assert.Equal("PSP-XMBTranslTool v0.9 by Norvaren", form.Text)
        If withFiles Then
            Assert.Equal(Path.Combine(dir, "base.ptf"), Box("basePtfTBox").Text)
            Assert.Equal(Path.Combine(dir, "ltn0.pgf"), Box("fontTBox").Text)
            ' StartsWith accepts anything after the resource path, such as a trailing separator.
            Assert.StartsWith(Path.Combine(dir, "resource"), Box("ResourceTBox").Text)
            Assert.True(Directory.Exists(Box("ResourceTBox").Text))
        Else
            ' Without the files, the boxes keep the bare relative defaults. With them, the test
            ' expects full paths into the folder.
            Assert.Equal("base.ptf", Box("basePtfTBox").Text)
            Assert.Equal("ltn0.pgf", Box("fontTBox").Text)
            Assert.Equal("resource\", Box("ResourceTBox").Text)
        End If
    End Sub

    <Fact>
    Public Sub WybierzButtonsPutThePickedPathsIntoTheBoxes()
        Dim dir As String = NewFolder(True)
        ' The form runs in a second, empty folder, so a picked path can only come from the
        ' dialogs.
        Show(NewFolder(False))
        Dim picked As String = Path.Combine(dir, "resource")
        ClickAndAnswer("SelResourceBtn", Sub(dialog)
                                             ' Opens the tree down to the picked folder, as a person would.
                                             Dim tree As TreeView = dialog.Controls.OfType(Of TreeView)().First()
                                             ' node is an Object, so RealPath and Nodes are found
                                             ' by late binding.
                                             Dim node As Object = tree.Nodes(0)
                                             Do Until node.RealPath = picked
                                                 node.Expand()
                                                 ' Adding "/" to both sides means a child matches
                                                 ' only on a whole folder prefix. For example,
                                                 ' "/tmp/x/" is a prefix of "/tmp/x/resource/", but
                                                 ' "/tmp/x/res/" is not.
                                                 node = CType(node.Nodes, TreeNodeCollection).Cast(Of Object)().First(
                                                     Function(n) n.RealPath = "MyComputer://" OrElse (picked & "/").StartsWith(CStr(n.RealPath).TrimEnd("/"c) & "/"))
                                             Loop
                                             tree.SelectedNode = node
                                             Find(Of Button)(dialog, "OK").PerformClick()
                                         End Sub)
        Assert.Equal(picked, Box("ResourceTBox").Text)
        ' Each triple holds the button, the file name and the box to check. The dialog's combo box
        ' is found by the default name it already shows.
        For Each pair In {({"SelBasePtfBtn", "base.ptf", "basePtfTBox"}), ({"SelFontBtn", "ltn0.pgf", "fontTBox"})}
            ClickAndAnswer(pair(0), Sub(dialog)
                                        Find(Of ComboBox)(dialog, pair(1)).Text = Path.Combine(dir, pair(1))
                                        Find(Of Button)(dialog, "Open").PerformClick()
                                    End Sub)
            Assert.Equal(Path.Combine(dir, pair(1)), Box(pair(2)).Text)
        Next
    End Sub

    <Theory>
    <InlineData("resource", "Musisz wybrać prawidłowy folder z wypakowanymi zasobami .rco!")>
    <InlineData("base.ptf", "Musisz wybrać bazowy motyw .ptf aby kontynuować!")>
    <InlineData("ltn0.pgf", "Musisz wybrać plik czcionki aby kontynuować!")>
    <InlineData("", "Anulowano!")>
    Public Sub KompilujStopsWithItsWarning(ByVal missing As String, ByVal warning As String)
        Dim dir As String = NewFolder(True)
        Show(dir)
        ' The deletes run after Show, so the boxes already point at paths that no longer exist.
        If missing = "resource" Then Directory.Delete(Path.Combine(dir, missing))
        If missing.Contains(".") Then File.Delete(Path.Combine(dir, missing))
        Dim shown As String = Nothing
        Dim readWarning As Action(Of Form) = Sub(box)
                                                 shown = MessageText(box)
                                                 Find(Of Button)(box, "OK").PerformClick()
                                             End Sub
        ' When nothing is missing, Button1 opens a dialog first. Cancelling it brings up the
        ' warning box, which needs a second answer.
        If missing = "" Then
            ClickAndAnswer("Button1", Sub(dialog) Find(Of Button)(dialog, "Cancel").PerformClick(), readWarning)
        Else
            ClickAndAnswer("Button1", readWarning)
        End If
        Assert.Equal(warning, shown)
        ' An empty LogBox shows the run stopped before it logged anything.
        Assert.Equal("", form.Controls("LogBox").Text)
    End Sub
End Class
