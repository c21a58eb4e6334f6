''' <summary>
''' A file the program uses: its key word in Control.renvevia, its name and the folder it is in.
''' </summary>
Friend Class CPathObj
    Friend FileKeyWord As String
    Friend FileName As String
    Friend FullPathString As String

    Friend Sub SetUpPathObj(ByVal keyWord As String, ByVal fileName As String, ByVal path As String)
        FileKeyWord = keyWord
        Me.FileName = fileName
        FullPathString = path
    End Sub

    Friend ReadOnly Property FileNameAndPath() As String
        Get
            Return System.IO.Path.Combine(FullPathString, FileName)
        End Get
    End Property

    ''' <summary>
    ''' Looks for the file (or, with dirOnly, the folder) in FullPathString, then in the program's
    ''' folder (location). Returns the index of the place found, or -1; a found place is kept in
    ''' FullPathString.
    ''' </summary>
    Friend Function FindPathToFile(ByVal location As Integer, ByVal dirOnly As Boolean) As Integer
        Dim places() As String = {FullPathString, BuildFilePath("", location, 0)}
        For i As Integer = 0 To places.Length - 1
            If dirOnly Then
                If System.IO.Directory.Exists(places(i)) Then FullPathString = places(i) : Return i
            ElseIf FileExists(System.IO.Path.Combine(places(i), FileName)) Then
                FullPathString = places(i)
                Return i
            End If
        Next
        Return -1
    End Function
End Class
