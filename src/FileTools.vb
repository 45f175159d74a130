''' <summary>
''' Reads a text file into a string array, one line per element, and writes such an array back over
''' the file, both in the system default encoding; the arrays here are shared with the form.
''' </summary>
Module FileTools
    Public AllItemsInFile() As String
    Public ItemInSelectedSection() As String
    Public AllSectionsInFile() As String

    Public Sub ExtractFile(ByVal FilePath As String, ByRef Redirect() As String)
        Dim DataStream As New System.IO.StreamReader(FilePath, System.Text.Encoding.Default)
        Dim PosInStream As Integer

        PosInStream = 0
        ' An empty file leaves Redirect exactly as it was, so the caller keeps its earlier
        ' contents or Nothing.
        While DataStream.Peek <> -1
            ReDim Preserve Redirect(PosInStream)
            Redirect(PosInStream) = DataStream.ReadLine
            PosInStream = PosInStream + 1
        End While
        DataStream.Close()
    End Sub

    Public Sub RefreshFile(ByVal FilePath As String, ByVal NewContent() As String)
        Dim DataStream As New System.IO.StreamWriter(FilePath, False, System.Text.Encoding.Default)
        Dim PosInStream As Integer

        For PosInStream = 0 To UBound(NewContent)
            ' Empty entries are skipped, so blanking an element drops its line on the next write.
            If NewContent(PosInStream) <> "" Then DataStream.WriteLine(NewContent(PosInStream))
        Next
        DataStream.Close()

    End Sub

End Module
