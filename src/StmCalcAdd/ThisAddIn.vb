Public Class ThisAddIn

    Private utilities As AddInUtilities

    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup

        ExcelApp = Me.Application

        ' The start-up the desktop's StartForm runs too; the licence is checked by Initialize.
        RunStartupRoutines()
        Read_INI_File(0)

        AddHandler ExcelApp.WorkbookOpen, AddressOf Application_WorkbookOpen
        AddHandler ExcelApp.WorkbookActivate, AddressOf Application_WorkbookActivate
        AddHandler ExcelApp.SheetActivate, AddressOf Application_SheetActivate

    End Sub

    ''' <summary>The object the worksheet functions find as this COM add-in's Object.</summary>
    Protected Overrides Function RequestComAddInAutomationService() As Object
        If utilities Is Nothing Then utilities = New AddInUtilities
        Return utilities
    End Function

    Private Sub Application_WorkbookOpen(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook)
        LoadDataFromOldVersion(Wb)
    End Sub

    Private Sub Application_WorkbookActivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook)
        If Not Wb.ActiveSheet Is Nothing Then LoadSheetSettings(Wb.ActiveSheet)
    End Sub

    Private Sub Application_SheetActivate(ByVal Sh As Object)
        LoadSheetSettings(Sh)
    End Sub

    ''' <summary>Each sheet keeps its own unit preferences and property database.</summary>
    Private Sub LoadSheetSettings(ByVal sheet As Object)
        LoadUnitPrefsFromWorksheet(sheet)
        LoadPropertyDatabaseFromWorksheet(sheet)
        AddNamesToWorksheet(sheet)
    End Sub

End Class
