' Plain in-memory stand-in for the VSTO host API (Microsoft.Office.Tools, Microsoft.Office.Tools.Excel), not the real thing.
Namespace Microsoft.Office.Tools

    ''' <summary>Hands out one RibbonFactory for the add-in's ribbons.</summary>
    Public Class Factory
        Private ReadOnly ribbonFactory As New Microsoft.Office.Tools.Ribbon.RibbonFactory

        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
            Return ribbonFactory
        End Function
    End Class

    ''' <summary>
    ''' Base of the add-in's ThisAddIn. The host sets Application, then calls OnStartup,
    ''' and reads the COM automation object with GetAutomationObject.
    ''' </summary>
    Public Class AddInBase
        Public Event Startup As EventHandler

        Public Property Application As Object

        Protected Overridable Function RequestComAddInAutomationService() As Object
            Return Nothing
        End Function

        Public Function GetAutomationObject() As Object
            Return RequestComAddInAutomationService()
        End Function

        Public Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Excel

    Public Class ApplicationFactory
        Inherits Microsoft.Office.Tools.Factory
    End Class

End Namespace
