' The part of the add-in VSTO generates: ThisAddIn's base and factory, Globals and the ribbon
' collection.
Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>The host builds the add-in with its factory, as VSTO's loader does.</summary>
    Public Sub New(ByVal factory As Microsoft.Office.Tools.Excel.ApplicationFactory)
        Globals.Factory = factory
        Globals.ThisAddIn = Me
    End Sub

End Class

Partial Friend NotInheritable Class Globals

    Private Shared _ribbons As ThisRibbonCollection

    Friend Shared Property Factory As Microsoft.Office.Tools.Excel.ApplicationFactory

    Friend Shared Property ThisAddIn As ThisAddIn

    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            If _ribbons Is Nothing Then
                _ribbons = New ThisRibbonCollection(Factory.GetRibbonFactory())
            End If
            Return _ribbons
        End Get
    End Property

End Class

Partial Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub

End Class
