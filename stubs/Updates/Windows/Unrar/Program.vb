' Stand-in for unrar.exe: "x [-ad] [-o+] [-inul] <archive> <folder>" extracts every entry with its path;
' -ad adds the archive's name (without extension) to the folder, -o+ overwrites. The archives it reads
' are zip files (whatever their extension); exit code 0 on success, 10 when the archive is missing,
' 3 when it is not readable.
Module Program

    Function Main(ByVal Args As String()) As Integer
        Dim Files As New List(Of String)
        Dim AddName As Boolean = False
        Dim Overwrite As Boolean = False
        Dim Quiet As Boolean = False
        For Each A As String In Args
            Select Case A
                Case "x", "e"
                Case "-ad"
                    AddName = True
                Case "-o+"
                    Overwrite = True
                Case "-inul"
                    Quiet = True
                Case Else
                    If Not A.StartsWith("-") Then
                        Files.Add(A)
                    End If
            End Select
        Next
        If Files.Count = 0 Then
            Console.Error.WriteLine("usage: unrar x [-ad] [-o+] [-inul] <archive> [<folder>]")
            Return 7
        End If
        Dim Archive As String = Files(0)
        Dim Target As String = If(Files.Count > 1, Files(1), Directory.GetCurrentDirectory())
        If AddName Then
            Target = Path.Combine(Target, Path.GetFileNameWithoutExtension(Archive))
        End If
        If Not File.Exists(Archive) Then
            If Not Quiet Then Console.Error.WriteLine("Cannot open " & Archive)
            Return 10
        End If
        Try
            Using Zip As ZipArchive = ZipFile.OpenRead(Archive)
                For Each Entry As ZipArchiveEntry In Zip.Entries
                    Dim Name As String = Path.Combine(Target, Entry.FullName.Replace("\"c, "/"c))
                    If Entry.FullName.EndsWith("/") Then
                        Directory.CreateDirectory(Name)
                    ElseIf Overwrite OrElse Not File.Exists(Name) Then
                        Directory.CreateDirectory(Path.GetDirectoryName(Name))
                        Entry.ExtractToFile(Name, True)
                        If Not Quiet Then Console.WriteLine("Extracting " & Name)
                    End If
                Next
            End Using
            Return 0
        Catch ex As InvalidDataException
            If Not Quiet Then Console.Error.WriteLine(ex.Message)
            Return 3
        End Try
    End Function

End Module
