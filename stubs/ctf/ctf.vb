' Stand-in for the outside theme packer stuff\ctf.exe, which can't be had here.
' Called as: -o "<out>" -p "<base .ptf>" -s <number> <folder>. It writes a 32-byte header (tag
' "CTFS", the -s number, the entry count, the rest zero) and then one entry for the base theme and
' one for each file under the folder: its path relative to the folder, its length and its bytes.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Module Ctf
    Function Main(ByVal args() As String) As Integer
        Dim outPath As String = Nothing, basePath As String = Nothing, folder As String = Nothing
        Dim size As Integer = 0
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "-o" : i += 1 : outPath = args(i)
                Case "-p" : i += 1 : basePath = args(i)
                Case "-s" : i += 1 : size = Integer.Parse(args(i))
                Case Else : folder = args(i).TrimEnd("\"c, "/"c)
            End Select
            i += 1
        End While
        If outPath Is Nothing OrElse basePath Is Nothing OrElse folder Is Nothing Then
            Console.WriteLine("usage: ctf -o <out.ctf> -p <base.ptf> -s <size> <folder>")
            Return 2
        End If
        If Not File.Exists(basePath) Then
            Console.WriteLine("ctf: base theme not found: " & basePath)
            Return 1
        End If
        If Not Directory.Exists(folder) Then
            Console.WriteLine("ctf: folder not found: " & folder)
            Return 1
        End If

        Dim root As String = Path.GetFullPath(folder)
        Dim entries As New List(Of KeyValuePair(Of String, String))
        entries.Add(New KeyValuePair(Of String, String)(Path.GetFileName(basePath), basePath))
        Dim files() As String = Directory.GetFiles(root, "*", SearchOption.AllDirectories)
        Array.Sort(files, StringComparer.Ordinal)
        For Each f As String In files
            entries.Add(New KeyValuePair(Of String, String)(f.Substring(root.Length).TrimStart("/"c, "\"c).Replace("\"c, "/"c), f))
        Next

        Using w As New BinaryWriter(File.Create(outPath))
            w.Write(Encoding.ASCII.GetBytes("CTFS"))
            w.Write(size)
            w.Write(entries.Count)
            w.Write(New Byte(19) {})
            For Each entry In entries
                Dim name() As Byte = Encoding.UTF8.GetBytes(entry.Key)
                Dim data() As Byte = File.ReadAllBytes(entry.Value)
                w.Write(name.Length)
                w.Write(name)
                w.Write(data.Length)
                w.Write(data)
                Console.WriteLine("ctf: packed " & entry.Key & " (" & data.Length & " bytes)")
            Next
        End Using
        Console.WriteLine("ctf: wrote " & outPath & " with " & entries.Count & " entries")
        Return 0
    End Function
End Module
