''' <summary>
''' A list whose entries carry a name to show and a value (a propertyEnum); plain strings (unit
''' names) stand for themselves.
''' </summary>
Friend Class RENVEVIAComboBox
    Inherits ComboBox

    Friend Class ListItem
        Friend ReadOnly Name As String
        Friend ReadOnly Value As Object
        Friend Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Friend Function RENVEVIAListSelectedValue() As Object
        If TypeOf SelectedItem Is ListItem Then Return CType(SelectedItem, ListItem).Value
        Return SelectedItem
    End Function

    Friend Function RENVEVIAListSelectedNameText() As String
        If SelectedItem Is Nothing Then Return ""
        Return SelectedItem.ToString()
    End Function

    ''' <summary>Selects the entry whose value (for an enum or number) or name (for text) is item.</summary>
    Friend Sub RENVEVIAListSetSelectedItem(ByVal item As Object)
        For i As Integer = 0 To Items.Count - 1
            Dim entry As Object = Items(i)
            If TypeOf item Is String Then
                If String.Compare(entry.ToString(), CStr(item), True) = 0 Then SelectedIndex = i : Return
            ElseIf TypeOf entry Is ListItem AndAlso CInt(CType(entry, ListItem).Value) = CInt(item) Then
                SelectedIndex = i
                Return
            End If
        Next
    End Sub
End Class

''' <summary>A panel that groups a property's controls.</summary>
Friend Class RENVEVIAPanel
    Inherits Panel
End Class
