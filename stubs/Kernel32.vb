' Stand-in for the Windows kernel32 calls the code declares: GetPrivateProfileString and
' WritePrivateProfileString really read and write INI files ([section] lines, key=value lines,
' names matched without regard to case); SetDllDirectory loads nothing and answers success.

Friend Module Kernel32

    Friend Function SetDllDirectory(ByVal lpPathName As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Puts the value of key in section (or lpDefault when either is missing) into lpReturnedString,
    ''' cut to nSize - 1 characters, and returns the number of characters put there.
    ''' </summary>
    Friend Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
                                            ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = If(lpDefault, "")
        Dim lines As List(Of String) = ReadLines(lpFileName)
        Dim index As Integer = FindKey(lines, lpAppName, lpKeyName, Nothing)
        If index >= 0 Then value = lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
        If value.Length > nSize - 1 Then value = value.Substring(0, Math.Max(nSize - 1, 0))
        lpReturnedString.Length = 0
        lpReturnedString.Append(value)
        Return value.Length
    End Function

    ''' <summary>
    ''' Sets key=value in section, adding the section, the key or the file as needed. Returns 0 when
    ''' the file cannot be written, otherwise 1.
    ''' </summary>
    Friend Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Try
            Dim lines As List(Of String) = ReadLines(lpFileName)
            Dim sectionEnd As Integer
            Dim index As Integer = FindKey(lines, lpAppName, lpKeyName, sectionEnd)
            Dim entry As String = lpKeyName & "=" & lpString
            If index >= 0 Then
                lines(index) = entry
            ElseIf sectionEnd >= 0 Then
                lines.Insert(sectionEnd, entry)
            Else
                lines.Add("[" & lpAppName & "]")
                lines.Add(entry)
            End If
            System.IO.File.WriteAllLines(lpFileName, lines)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function ReadLines(ByVal fileName As String) As List(Of String)
        If System.IO.File.Exists(fileName) Then Return New List(Of String)(System.IO.File.ReadAllLines(fileName))
        Return New List(Of String)
    End Function

    ''' <summary>
    ''' Index of the key's line in section, or -1. sectionEnd is where a new key of that section
    ''' goes (after its last non-blank line), or -1 when there is no such section.
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean
        sectionEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = i + 1
            ElseIf inSection AndAlso line.Length > 0 Then
                sectionEnd = i + 1
                Dim eq As Integer = line.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(line.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function

End Module
