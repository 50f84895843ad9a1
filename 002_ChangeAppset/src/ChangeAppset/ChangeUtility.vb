Namespace ChangeAppset
Module ChangeUtility
    'Revers File For Handy users
    Public Sub ReverseFile(ByVal convertedFileAddress As String, ByVal originalFileAddress As String)
        ' A file is never decoded onto itself: opening the target would empty the source.
        If (FileIO.FileSystem.FileExists(convertedFileAddress)) AndAlso convertedFileAddress <> originalFileAddress Then
            Try
                Dim fileImage As FileStream = New FileStream(convertedFileAddress, FileMode.Open)
                Dim originalFile As FileStream = New FileStream(originalFileAddress, FileMode.Create)
                Dim Content(fileImage.Length - 1) As Byte
                fileImage.Read(Content, 0, fileImage.Length)
                fileImage.Close()
                ' This skips the first byte and the last byte, undoing BuildTelsarexFormatFile.
                ' For example, 102 bytes in gives 100 bytes out. An input shorter than two bytes
                ' makes Write throw, and the catch below shows the error.
                originalFile.Write(Content, 1, Content.Length - 2)
                originalFile.Flush()
                originalFile.Close()

            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End If
    End Sub
    'Delete Convert file For Handy User
    Public Sub DeleteOriginalFile(ByVal FileAddress As String)
        If FileIO.FileSystem.FileExists(FileAddress) Then
            FileIO.FileSystem.DeleteFile(FileAddress)
        End If
    End Sub
    ' Build encoded settings file
    Public Sub BuildTelsarexFormatFile(ByVal originalFileAddress As String, ByVal ConvertedFileName As String)
        If FileIO.FileSystem.FileExists(originalFileAddress) Then
            Dim originalFile As FileStream = New FileStream(originalFileAddress, FileMode.Open)
            Dim convertedFile As FileStream = New FileStream(ConvertedFileName, FileMode.Create)

            ' The output is the input plus two bytes. Data is read in at index 1, so only
            ' Content(0) precedes it and the last slot stays zero. For example, a 100-byte .mdb
            ' gives a 102-byte .ASI. ReverseFile strips exactly one byte from each end, so the two
            ' methods must change together.
            Dim Content(originalFile.Length + 1) As Byte
            Content(0) = &H47
            Content(1) = &H55
            originalFile.Read(Content, 1, originalFile.Length)
            originalFile.Close()
            convertedFile.Write(Content, 0, Content.Length)
            convertedFile.Flush()
            convertedFile.Close()
        End If
    End Sub
End Module
End Namespace
