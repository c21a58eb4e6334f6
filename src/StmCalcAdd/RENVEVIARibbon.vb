' Provides the Excel ribbon for the add-in: on load it registers itself in GlobalMod, disables its
' menus, picks the tab label from the host's major version and wires every MNU_SteamCalc button to
' one formula-inserting handler. The ASME and NBS check boxes are kept mutually exclusive and
' drive the shared CalcASME flag. Each change is saved to the active sheet when one exists, and
' the click handlers then recalculate. EnableMenuItems switches the working menus and the
' Initialize button in opposite directions.
Imports Microsoft.Office.Tools.Ribbon

Public Class RENVEVIARibbon

    Private Sub Ribbon_Load(ByVal sender As System.Object, ByVal e As RibbonUIEventArgs) Handles MyBase.Load
        Dim x As Integer

        'Ribbon and menus are initially disabled until initialization is complete
        '----------------------------------------------------------------------------------------
        GlobalMod.ExcelRibbon = Me
        ' False disables units, database and formula menus while enabling Initialize, so only
        ' initialization is reachable at first.
        EnableMenuItems(False)
        'Select the tab label style based on the host product version
        '----------------------------------------------------------------------------------------
        Dim ProductVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Diagnostics.Process.GetCurrentProcess.MainModule.FileName)
        Dim ProductVersion As Integer = ProductVersionInfo.ProductMajorPart
        ' Major version 15 gets the uppercase label; every other version gets mixed case.
        If ProductVersion = 15 Then
            TAB_Main.Label = "STEAMCALC"
        Else
            TAB_Main.Label = "SteamCalc"
        End If
        'Hide unused and untested items
        '----------------------------------------------------------------------------------------
        BTN_SelectFluids.Visible = False
        BTN_SelectFluids.Enabled = False
        MNU_Chempak.Visible = False
        MNU_Chempak.Enabled = False
        'Add handler for formula-insertion buttons
        '----------------------------------------------------------------------------------------
        For x = 0 To MNU_SteamCalc.Items.Count - 1
            ' The cast assumes each item in MNU_SteamCalc is a RibbonButton; any other control
            ' type throws InvalidCastException during load.
            AddHandler (CType(MNU_SteamCalc.Items.Item(x), RibbonButton)).Click, AddressOf FormulaButtonHandler
        Next x
    End Sub

    Private Sub CHK_ASME_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles CHK_ASME.Click
        CalcASME = CHK_ASME.Checked
        ' Unchecking ASME sets CalcASME False and checks NBS, so exactly one box stays checked.
        CHK_NBS.Checked = Not CHK_ASME.Checked
        ' Without an open workbook or sheet the save is skipped, but RecalculateAll still runs.
        If Not ExcelApp.ActiveWorkbook Is Nothing Then
            If Not ExcelApp.ActiveWorkbook.ActiveSheet Is Nothing Then
                SavePropertyDatabaseToWorksheet(ExcelApp.ActiveWorkbook.ActiveSheet)
            End If
        End If
        RecalculateAll()
    End Sub

    Private Sub CHK_NBS_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles CHK_NBS.Click
        CalcASME = Not CHK_NBS.Checked
        ' Mirrors CHK_ASME_Click, deriving both the flag and the other box from NBS.
        CHK_ASME.Checked = Not CHK_NBS.Checked
        If Not ExcelApp.ActiveWorkbook Is Nothing Then
            If Not ExcelApp.ActiveWorkbook.ActiveSheet Is Nothing Then
                SavePropertyDatabaseToWorksheet(ExcelApp.ActiveWorkbook.ActiveSheet)
            End If
        End If
        RecalculateAll()
    End Sub

    ''' <summary>
    ''' Sets the same state as a click but does not call RecalculateAll.
    ''' </summary>
    Friend Sub SetASMESelected()
        CalcASME = True
        CHK_ASME.Checked = True
        CHK_NBS.Checked = False
        If Not ExcelApp.ActiveWorkbook Is Nothing Then
            If Not ExcelApp.ActiveWorkbook.ActiveSheet Is Nothing Then
                SavePropertyDatabaseToWorksheet(ExcelApp.ActiveWorkbook.ActiveSheet)
            End If
        End If
    End Sub

    Friend Sub SetNBSSelected()
        CalcASME = False
        CHK_ASME.Checked = False
        CHK_NBS.Checked = True
        If Not ExcelApp.ActiveWorkbook Is Nothing Then
            If Not ExcelApp.ActiveWorkbook.ActiveSheet Is Nothing Then
                SavePropertyDatabaseToWorksheet(ExcelApp.ActiveWorkbook.ActiveSheet)
            End If
        End If
    End Sub

    Private Sub BTN_Initialize_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles BTN_Initialize.Click
        ' The result is stored in InitializedAddIn, and recalculation runs whether or not
        ' initialization succeeded.
        InitializedAddIn = InitializeAddIn()
        RecalculateAll()
    End Sub

    Private Sub BTN_UnitPrefs_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles BTN_UnitPrefs.Click
        ShowUnitPrefs()
    End Sub

    Private Sub BTN_Help_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles BTN_Help.Click
        ShowHelp(-1) 'Show General Help Topic
    End Sub

    Private Sub BTN_TechSupport_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles BTN_TechSupport.Click
        Version.ShowSupportForm()
    End Sub

    Private Sub BTN_About_Click(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles BTN_About.Click
        ShowAboutForm()
    End Sub

    Friend Sub EnableMenuItems(ByVal Status As Boolean)
        BTN_UnitPrefs.Enabled = Status
        MNU_Database.Enabled = Status
        MNU_SteamCalc.Enabled = Status
        ' Initialize is enabled only while the other menus are disabled, and vice versa.
        BTN_Initialize.Enabled = Not Status
    End Sub

    Private Sub FormulaButtonHandler(ByVal sender As Object, ByVal e As RibbonControlEventArgs)
        Dim FormulaString As String
        ' The button label is the function name, so a label "Foo" yields "=Foo()".
        FormulaString = "=" & CType(sender, RibbonButton).Label & "()"
        InsertFormula(FormulaString)
    End Sub

    Private Sub InsertFormula(ByVal formula As String)
        ' With no workbook open Excel has no active cell.
        If GlobalMod.ExcelApp.ActiveCell Is Nothing Then Return
        Dim cell As Microsoft.Office.Interop.Excel.Range = GlobalMod.ExcelApp.ActiveCell.Cells
        cell.Formula = formula
        ' Opens Excel's Function Arguments dialog on the just-written formula so the user can fill
        ' in the empty argument list.
        cell.FunctionWizard()
    End Sub

End Class
