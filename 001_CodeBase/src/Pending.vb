' TEMPORARY: empty bodies for routines later desktop issues deliver, only so StmCalcMain
' compiles meanwhile. Whoever writes a routine for real deletes its line here.
Friend Module Pending
    Friend Function CancelAction(ByVal askToSave As Boolean) As Boolean
        Return False
    End Function
    Friend Sub OpenProjectDialog()
    End Sub
    Friend Sub SaveProjectDialog(ByVal saveAs As Boolean)
    End Sub
    Friend Sub SaveProjectAsDialog(ByVal saveAs As Boolean)
    End Sub
    Friend Sub OpenRecentFile(ByVal index As Integer)
    End Sub
    Friend Sub SaveOutputDialog()
    End Sub
    Friend Sub SaveOutputAsDialog()
    End Sub
    Friend Sub ExportOutputDialog()
    End Sub
    Friend Sub ShowOutputControl()
    End Sub
    Friend Sub ShowUnitPrefs()
    End Sub
    Friend Sub SetupPrintFormatting()
    End Sub
    Friend Sub ShowPrintPreview()
    End Sub
    Friend Sub PrintContentDialog()
    End Sub
    Friend Sub CreateGraph()
    End Sub
    Friend Sub OpenCalculator()
    End Sub
    Friend Sub GetHelp(ByVal owner As Control, ByVal topic As String)
    End Sub
    Friend Sub ShowOrderForm()
    End Sub
    Friend Sub ShowSupportForm()
    End Sub
    Friend Sub ShowAboutForm()
    End Sub
    Friend Sub ShowHomePage()
    End Sub
    Friend Sub ShowLatestRelease()
    End Sub
End Module
Friend Class OrderForm
    Inherits Form
End Class
