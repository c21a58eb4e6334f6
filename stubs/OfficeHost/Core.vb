' Plain in-memory stand-in for the Office host API (Microsoft.Office.Core), not the real thing.
Namespace Microsoft.Office.Core

    Public Enum RibbonControlSize
        RibbonControlSizeLarge = 1
    End Enum

    Public Class COMAddIn
        Public Property Description As String
        ''' <summary>The add-in's automation object (what RequestComAddInAutomationService returned).</summary>
        Public Property [Object] As Object
    End Class

    ''' <summary>The host fills it with Add.</summary>
    Public Class COMAddIns
        Implements IEnumerable
        Private ReadOnly list As New List(Of COMAddIn)

        Public Sub Add(addIn As COMAddIn)
            list.Add(addIn)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

End Namespace
