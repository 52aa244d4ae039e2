' Stand-in for the game's UCC.exe, which can't be had here. It does only the two commands that
' UZTool runs: "compress <file>" writes <file>.uz2 beside the file, and "decompress <name>.uz2"
' writes <name> beside the archive. The archive is a GZip stream, not the game's own format.
Imports System.IO
Imports System.IO.Compression

Module Ucc

    Function Main(ByVal args As String()) As Integer
        If args.Length <> 2 Then
            Console.Error.WriteLine("Usage: ucc compress|decompress <file>")
            Return 1
        End If

        Dim sourcefile As String = args(1)
        Dim compress As Boolean = args(0) = "compress"
        Dim destinationfile As String
        If compress Then
            destinationfile = sourcefile & ".uz2"
        ElseIf args(0) = "decompress" Then
            destinationfile = Path.ChangeExtension(sourcefile, Nothing)
        Else
            Console.Error.WriteLine("Unknown command: " & args(0))
            Return 1
        End If

        Dim output As FileStream = Nothing
        Try
            Using input As FileStream = File.OpenRead(sourcefile)
                output = File.Create(destinationfile)
                If compress Then
                    Using zip As New GZipStream(output, CompressionMode.Compress)
                        input.CopyTo(zip)
                    End Using
                Else
                    Using zip As New GZipStream(input, CompressionMode.Decompress)
                        zip.CopyTo(output)
                    End Using
                    output.Close()
                End If
            End Using
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            ' A partly written output is removed, so a failure leaves no file behind.
            If output IsNot Nothing Then
                output.Close()
                File.Delete(destinationfile)
            End If
            Return 1
        End Try
    End Function

End Module
