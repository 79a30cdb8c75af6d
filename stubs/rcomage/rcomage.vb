' Stand-in for the outside resource compiler stuff\rcomage\rcomage.exe, which can't be had here.
' Called as: compile "<name>.xml" "<name>.rco". It checks that the XML is well formed and writes
' the .rco as a 4-byte tag "RCOS", the length of the XML text and the XML itself in UTF-8.
Imports System.IO
Imports System.Text
Imports System.Xml

Module Rcomage
    Function Main(ByVal args() As String) As Integer
        If args.Length <> 3 OrElse args(0) <> "compile" Then
            Console.WriteLine("usage: rcomage compile <in.xml> <out.rco>")
            Return 2
        End If
        Dim doc As New XmlDocument()
        Try
            doc.Load(args(1))
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is XmlException
            Console.WriteLine("rcomage: cannot read " & args(1) & ": " & ex.Message)
            Return 1
        End Try
        Dim data() As Byte = Encoding.UTF8.GetBytes(doc.OuterXml)
        Using w As New BinaryWriter(File.Create(args(2)))
            w.Write(Encoding.ASCII.GetBytes("RCOS"))
            w.Write(data.Length)
            w.Write(data)
        End Using
        Console.WriteLine("rcomage: compiled " & args(1) & " into " & args(2) & " (" & data.Length & " bytes)")
        Return 0
    End Function
End Module
