''' <summary>
''' What the output shows and how: the shown properties with their units, and the number format.
''' </summary>
Friend Module CompData

    Friend Enum UnitEnum
        unitDiffT = UnitEnumType.specialUnit
    End Enum

    Friend Structure ShownParameterType
        Friend PropertyIndex As Integer
        Friend Units As String
    End Structure

    Friend Class OutputDataType
        ' Element 0 is never shown or saved; the shown properties start at 1.
        Friend ShownParameters() As ShownParameterType
        Friend RowColOrder(1) As rowcolEnum
        Friend Digits As Integer
        Friend Exponential As Integer
        Friend DecAlign As Integer
        Friend Limit As Double
        Friend ShortNames(1) As Integer
        Friend WrapHeaders(1) As Integer
    End Class

    Friend OutputData As New OutputDataType

End Module
