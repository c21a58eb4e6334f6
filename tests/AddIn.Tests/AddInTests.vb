''' <summary>
''' Plays Excel's part: an application with a workbook and sheet, the add-in loaded as Excel loads
''' it (ThisAddIn start-up, its COM add-in entry, the ribbon and its Load), and the worksheet
''' functions' Application set. Message windows the add-in opens are read and closed.
''' </summary>
Friend Class ExcelHost
    ''' <summary>
    ''' Counts every CalculateFull call and keeps the last Help arguments. Tests take Recalcs before
    ''' an action and compare it after, so only that action's recalculations count.
    ''' </summary>
    Friend ReadOnly App As New RecordingExcel
    Friend ReadOnly Book As New Excel.Workbook
    Friend ReadOnly Sheet As New Excel.Worksheet With {.Name = "Sheet1"}
    ''' <summary>
    ''' The name is fixed under the temp folder, so every host writes the same folder and the same
    ''' registry value. BehindTheLicence and the Initialize path both end with AppDir equal to it.
    ''' </summary>
    Friend ReadOnly InstallDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "AddInTests.install")
    ''' <summary>
    ''' Grows across every Run of this host, including the one made during construction; each Run
    ''' returns only the entries its own call added.
    ''' </summary>
    Friend ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Both are set inside the constructor's Run, after Application is assigned and OnStartup has
    ''' run.
    ''' </summary>
    Friend AddIn As ThisAddIn
    Friend Ribbon As RENVEVIARibbon

    Friend Sub New()
        ' A fresh Excel process: nothing found or initialized yet.
        AppDir = Nothing
        InitializedAddIn = False
        ' The workbook, its active sheet and the active cell are set up before the add-in starts,
        ' so start-up and the ribbon's Load find an active workbook and sheet.
        Book.Worksheets.Add(Sheet)
        Book.ActiveSheet = Sheet
        App.ActiveWorkbook = Book
        ' A WizardCell, so a test can cast ActiveCell back and count FunctionWizard calls.
        App.ActiveCell = New WizardCell
        ' Start-up runs inside Run, so any window it opens is recorded and closed rather than
        ' blocking construction; a fresh host is expected to leave Messages empty.
        Run(Sub()
                AddIn = New ThisAddIn(New Microsoft.Office.Tools.Excel.ApplicationFactory)
                AddIn.Application = App
                AddIn.OnStartup()
                ' The COM add-in entry is added only after OnStartup, carrying whatever
                ' GetAutomationObject returns at that point.
                App.COMAddIns.Add(New Microsoft.Office.Core.COMAddIn With {.Description = "SteamCalc", .Object = AddIn.GetAutomationObject()})
                Ribbon = New RENVEVIARibbon
                ' PerformLoad raises the ribbon's Load once the ribbon object exists and the
                ' add-in has started.
                Ribbon.PerformLoad()
            End Sub)
        ' The worksheet functions' Application is set only after start-up has finished.
        ExcelDna.Integration.ExcelDnaUtil.Application = App
        ' The installer's entry, in a registry of the tests' own.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", IO.Path.Combine(IO.Path.GetTempPath(), "AddInTests.registry"))
        ' The install folder is created and given an empty help file; the Help button test expects
        ' this file's path to reach App.Help.
        IO.Directory.CreateDirectory(InstallDir)
        IO.File.WriteAllText(IO.Path.Combine(InstallDir, "StmCalcAdd.chm"), "")
        ' The InstallFolder value sits under a key ending with RENVEVIAAppNameVer; after
        ' Initialize, AppDir is expected to equal InstallDir even when the licence is refused.
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\BrimeRia\" & RENVEVIAAppNameVer, "InstallFolder", InstallDir)
    End Sub

    ''' <summary>
    ''' Runs a user's action. Each window it opens is noted in Messages (a message box by its text,
    ''' any other by its title), given the user's reply if any, then closed if still open.
    ''' </summary>
    Friend Function Run(ByVal action As Action, Optional ByVal reply As Action(Of Form) = Nothing) As List(Of String)
        ' Index of the first message this call adds, since the list is shared by every Run.
        Dim start As Integer = Messages.Count
        ' HashSet.Add returns False for a form already present, so the Where below both picks each
        ' open form once and marks it, however many ticks see it.
        Dim seen As New HashSet(Of Form)
        ' A Windows Forms timer ticks on the thread's message loop, which keeps pumping while a
        ' modal window opened by action is shown; passes come 50 ms apart.
        Dim closer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    ' Handled from the window's own queue, so a window the reply opens gets ticks too.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(AddressOf seen.Add).ToList()
                                        f.BeginInvoke(New Action(Sub()
                                                                     ' A form type without a private instance field of
                                                                     ' that name gives Nothing here, and its Text (the
                                                                     ' title) is recorded instead.
                                                                     Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                                     Messages.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                                                                     ' The reply runs before the close check, so a reply
                                                                     ' that presses OK or Cancel sets DialogResult and
                                                                     ' the window is not closed a second time.
                                                                     If reply IsNot Nothing Then reply(f)
                                                                     ' A window still at DialogResult None is closed,
                                                                     ' which ends its modal loop and lets action return.
                                                                     If f.DialogResult = DialogResult.None Then f.Close()
                                                                 End Sub))
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
        Finally
            ' Disposed in Finally, so a failing action leaves no timer ticking into a later test's
            ' windows.
            closer.Dispose()
        End Try
        ' Only the messages this call added, in the order their windows were handled.
        Return Messages.Skip(start).ToList()
    End Function

    ''' <summary>Excel raises source's event to the add-in's handlers (the stand-in's event field).</summary>
    Friend Sub Raise(ByVal source As Object, ByVal eventName As String, ByVal ParamArray args() As Object)
        Dim t As Type = source.GetType()
        Dim field As Reflection.FieldInfo = Nothing
        ' Visual Basic keeps an event's handlers in a private field named after the event plus
        ' "Event". A base class's private fields are not returned for the derived type, so the
        ' search climbs BaseType until a type declares the field.
        Do While field Is Nothing
            field = t.GetField(eventName & "Event", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            t = t.BaseType
        Loop
        ' The field holds the multicast delegate of every attached handler.
        Dim handlers = CType(field.GetValue(source), [Delegate])
        ' DynamicInvoke calls each handler in turn with args as its parameters, inside Run so any
        ' windows they open are handled.
        Run(Sub() handlers.DynamicInvoke(args))
    End Sub

    ''' <summary>The user clicks a ribbon check box: it toggles, then raises Click.</summary>
    Friend Sub Click(ByVal box As Microsoft.Office.Tools.Ribbon.RibbonCheckBox)
        ' Toggled before Click is raised, so the handler reads the new state, as after a real
        ' click.
        box.Checked = Not box.Checked
        ' The arguments follow the Click signature: the box as sender, then new event args.
        Raise(box, "Click", box, New Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
    End Sub

    ''' <summary>The user selects a sheet of the active workbook.</summary>
    Friend Sub ActivateSheet(ByVal sheet As Excel.Worksheet)
        ' The sheet becomes active before SheetActivate, so a handler reading ActiveSheet sees the
        ' sheet it is passed.
        App.ActiveWorkbook.ActiveSheet = sheet
        Raise(App, "SheetActivate", sheet)
    End Sub

    ''' <summary>Excel opens a workbook: it becomes active; WorkbookOpen, then WorkbookActivate.</summary>
    Friend Sub OpenWorkbook(ByVal wb As Excel.Workbook)
        App.ActiveWorkbook = wb
        Raise(App, "WorkbookOpen", wb)
        Raise(App, "WorkbookActivate", wb)
    End Sub

    ''' <summary>The state InitializeAddIn leaves after a passed licence check; no check is passed.</summary>
    Friend Sub BehindTheLicence()
        ' AppDir points at the folder the constructor wrote to the registry, as the Initialize
        ' path leaves it.
        AppDir = InstallDir
        HelpFilePath = BuildFilePath("StmCalc.chm", 1, 0)
        ' ASME is selected and the menus enabled before InitializedAddIn becomes True; while it is
        ' False, the worksheet functions answer only the not-initialized error text.
        Ribbon.SetASMESelected()
        Ribbon.EnableMenuItems(True)
        InitializedAddIn = True
    End Sub
End Class

''' <summary>Excel noting the recalculations and help the add-in asks of it.</summary>
Friend Class RecordingExcel
    Inherits Excel.Application
    Friend Recalcs As Integer
    ''' <summary>
    ''' Typed Object, holding whatever the add-in passed, including Nothing for an omitted argument.
    ''' </summary>
    Friend HelpFile, HelpContextID As Object

    Public Overrides Sub CalculateFull()
        Recalcs += 1
    End Sub

    ''' <summary>
    ''' Records both arguments instead of opening help.
    ''' </summary>
    Public Overrides Sub Help(Optional HelpFile As Object = Nothing, Optional HelpContextID As Object = Nothing)
        Me.HelpFile = HelpFile
        Me.HelpContextID = HelpContextID
    End Sub
End Class

''' <summary>The active cell, noting the function wizard opened on it.</summary>
Friend Class WizardCell
    Inherits Excel.Range
    Friend Wizards As Integer

    Public Overrides Sub FunctionWizard()
        Wizards += 1
    End Sub
End Class

''' <summary>
''' xUnit runs classes of one named collection one after another, never in parallel; these tests
''' share globals such as ParameterData, CalcASME, AppDir and InitializedAddIn.
''' </summary>
<Collection("ParameterData")>
Public Class AddInTests

    <Fact>
    Public Sub LoadedAddInKeepsItsMenusDisabledWhenTheLicenceRefusesInitialize()
        Dim host As New ExcelHost
        Assert.Empty(host.Messages)
        ' The INI file exists once the add-in has started.
        Assert.True(FileExists(INI_FileName))
        Assert.Equal("SteamCalc", host.Ribbon.TAB_Main.Label)
        ' Or over Booleans is False only when all three menu items are disabled.
        Assert.False(host.Ribbon.MNU_SteamCalc.Enabled Or host.Ribbon.MNU_Database.Enabled Or host.Ribbon.BTN_UnitPrefs.Enabled)
        Assert.True(host.Ribbon.BTN_Initialize.Enabled)

        ' No reply is given, so Run records the licence message and closes it.
        Dim shown = host.Run(Sub() host.Ribbon.BTN_Initialize.PerformClick())

        Assert.Equal({"No license found for " & RENVEVIAAppNameVer & "."}, shown)
        Assert.False(InitializedAddIn)
        Assert.Equal(host.InstallDir, AppDir)
        ' Single fails unless exactly one add-in was added to App.AddIns.
        Dim xll As Excel.AddIn = host.App.AddIns.Cast(Of Excel.AddIn)().Single()
        Assert.True(xll.Installed)
        Assert.StartsWith("StmCalcAdd", xll.Name)
        Assert.False(host.Ribbon.MNU_SteamCalc.Enabled Or host.Ribbon.MNU_Database.Enabled Or host.Ribbon.BTN_UnitPrefs.Enabled)
        ' One full recalculation, even though the licence was refused.
        Assert.Equal(1, host.App.Recalcs)
        ' While InitializedAddIn is False, the functions return error text rather than raise.
        Assert.Equal("*** Error - SteamCalc not initialized", SCExcelFunctions.SCDensity(100, 500, "P", "T"))
        Assert.Equal("*** Error - SteamCalc not initialized", SCExcelFunctions.SCVersion())
    End Sub

    <Fact>
    Public Sub WorksheetFunctionsGiveIF97PropertiesInThePreferredUnits()
        Dim host As New ExcelHost
        host.BehindTheLicence()
        ' Steam tables: 100 psia and 500 deg. F is superheated steam of 5.587 ft3/lbm and 1279.1 Btu/lbm.
        Dim density As Double = SCExcelFunctions.SCProp(100, 500, "P", "T", "D")
        ' The range 1/5.592 to 1/5.582 lbm/ft3, about 0.17883 to 0.17915, brackets 1/5.587.
        Assert.InRange(density, 1 / 5.592, 1 / 5.582)
        ' Numeric codes 1.0 and 2.0 must select the same inputs as "P" and "T"; enum values and a
        ' lower-case "t" must as well.
        Assert.Equal(density, SCExcelFunctions.SCDensity(100, 500, 1.0, 2.0))
        Assert.Equal(density, SCExcelFunctions.SCProp(100, 500, propertyEnum.propertyPressure, "t", propertyEnum.propertyDensity))
        Assert.InRange(CDbl(SCExcelFunctions.SCEnthalpy(100, 500, "P", "T")), 1278.6, 1279.6)
        ' 14.696 psia saturates at 212 deg. F; the window allows ±0.05.
        Assert.InRange(CDbl(SCExcelFunctions.SCSatTemperature(14.696)), 211.95, 212.05)
        Assert.Equal("Gas", SCExcelFunctions.SCPhase(100, 500, "P", "T"))
        ' 200 deg. F is below the 327.8 deg. F saturation temperature at 100 psia, so the state is
        ' liquid.
        Assert.Equal("Liquid", SCExcelFunctions.SCPhase(100, 200, "P", "T"))
        Assert.Equal("psia", SCExcelFunctions.SCParameterUnits("P"))
        Assert.Equal("Density", SCExcelFunctions.SCParameterDescription("D"))
        ' The version text is AppVersion's fourth and fifth characters, then the rest from the
        ' sixth on, joined by dots.
        Assert.Equal(AppVersion(3) & "." & AppVersion(4) & "." & AppVersion.Substring(5), SCExcelFunctions.SCVersion())
        Assert.Empty(host.Messages)
    End Sub

    <Fact>
    Public Sub WorksheetFunctionsAnswerErrorsAsText()
        Dim host As New ExcelHost
        host.BehindTheLicence()
        ' Each bad input gives its own message string, and none opens a window.
        Assert.Equal("*** Error - Invalid Input Property Type", SCExcelFunctions.SCProp(100, 500, "Q", "T", "D"))
        Assert.Equal("*** Error - Invalid Property Combination", SCExcelFunctions.SCDensity(100, 500, "U", "P"))
        Assert.Equal("*** Error - Invalid Input Property - Temperature Out of Range", SCExcelFunctions.SCDensity(100, 5000, "P", "T"))
        Assert.Empty(host.Messages)
    End Sub

    <Fact>
    Public Sub DatabaseCheckBoxesSwitchTheSourceAndAreSavedOnTheSheet()
        Dim host As New ExcelHost
        host.BehindTheLicence()
        ' Baseline from the ASME source, compared below with the NBS result.
        Dim asme As Double = SCExcelFunctions.SCDensity(100, 500, "P", "T")
        Dim recalcs As Integer = host.App.Recalcs

        ' Checking NBS makes the handler clear CalcASME, uncheck ASME, recalculate once and store
        ' False under "Property Database" on the active sheet.
        host.Click(host.Ribbon.CHK_NBS)

        Assert.False(CalcASME)
        Assert.False(host.Ribbon.CHK_ASME.Checked)
        Assert.Equal(recalcs + 1, host.App.Recalcs)
        Dim stored As Object = Nothing
        Assert.True(GetCustomProperty(host.Sheet, "Property Database", stored))
        Assert.Equal(False, stored)
        ' The NBS path reports its own error text; the stand-in table gives the ASME numbers.
        Assert.Equal("*** Error - 2nd Input Property Out Of Range", SCExcelFunctions.SCDensity(100, 5000, "P", "T"))
        Assert.InRange(CDbl(SCExcelFunctions.SCDensity(100, 500, "P", "T")), asme * 0.999999, asme * 1.000001)

        ' Clicking ASME reverses the switch and stores True.
        host.Click(host.Ribbon.CHK_ASME)
        Assert.True(CalcASME)
        Assert.True(GetCustomProperty(host.Sheet, "Property Database", stored))
        Assert.Equal(True, stored)
        Assert.Empty(host.Messages)
    End Sub

    <Fact>
    Public Sub ActivatingASheetAppliesItsStoredSettingsAndAddsTheTypeNames()
        Dim host As New ExcelHost
        host.BehindTheLicence()
        Dim sheet2 As New Excel.Worksheet With {.Name = "Sheet2"}
        host.Book.Worksheets.Add(sheet2)
        ' SI defaults are saved on Sheet2 together with the NBS source, while Sheet1 is still
        ' active.
        ParameterData.UnitSystem = Units.UNITSYSTEM_SI
        LoadUnitPrefDefaults()
        SaveUnitPrefsToWorksheet(sheet2)
        SetCustomProperty(sheet2, "Property Database", False)

        ' Activating Sheet2 loads its stored units and source: pressure in MPa and the NBS box
        ' checked.
        host.ActivateSheet(sheet2)
        Assert.Equal("MPa", SCExcelFunctions.SCParameterUnits("P"))
        Assert.True(host.Ribbon.CHK_NBS.Checked)
        Dim names = sheet2.Names.Cast(Of Excel.Name)().ToList()
        ' Activation adds 25 sheet-scoped names, each prefixed "Sheet2!".
        Assert.Equal(25, names.Count)
        Assert.Contains(names, Function(n) n.Name = "Sheet2!P")
        Assert.Contains(names, Function(n) n.Name = "Sheet2!TSUP")

        ' Sheet1 holds no preferences: the defaults of the unit system apply, and ASME.
        ParameterData.UnitSystem = Units.UNITSYSTEM_ENGLISH
        host.ActivateSheet(host.Sheet)
        Assert.Equal("psia", SCExcelFunctions.SCParameterUnits("P"))
        ' Sheet1 has no stored source, so ASME is selected again.
        Assert.True(CalcASME)
        Assert.Empty(host.Messages)
    End Sub

    <Fact>
    Public Sub OldVersionDataSheetIsImportedOnceWhenItsWorkbookOpens()
        Dim host As New ExcelHost
        host.BehindTheLicence()
        Dim book As New Excel.Workbook
        Dim data1 As New Excel.Worksheet With {.Name = "Data1"}
        ' An old-format data sheet, known by its name, beside the active sheet.
        Dim old As New Excel.Worksheet With {.Name = "SteamCalc Data"}
        book.Worksheets.Add(data1)
        book.Worksheets.Add(old)
        book.ActiveSheet = data1
        ParameterData.UnitSystem = Units.UNITSYSTEM_SI
        LoadUnitPrefDefaults()
        ' Settings are written as label-and-value text in G2 to G4, taken from the SI defaults.
        old.Range("G2").Value = "Unit System: 1"
        old.Range("G3").Value = "Preferred Units: " & String.Join(",", ParameterData.PreferredUnits)
        old.Range("G4").Value = "Atmospheric Pressure: 0.101325,MPa"
        ' Back to English, so MPa after opening can only come from the import.
        ParameterData.UnitSystem = Units.UNITSYSTEM_ENGLISH
        LoadUnitPrefDefaults()

        host.OpenWorkbook(book)
        Assert.Equal("MPa", SCExcelFunctions.SCParameterUnits("P"))
        Dim stored As Object = Nothing
        Assert.True(GetCustomProperty(data1, "Unit Preferences", stored))
        ' Stored preferences hold the unit system, a semicolon, then the preferred units joined by
        ' commas with pressure first: "1;MPa,…".
        Assert.StartsWith("1;MPa,", CStr(stored))
        Assert.True(GetCustomProperty(old, "Imported", stored))

        ' Unit system 0 in G2 on a second open leaves "1;MPa," untouched, so the sheet marked
        ' "Imported" is not read again.
        old.Range("G2").Value = "Unit System: 0"
        host.OpenWorkbook(book)
        Assert.True(GetCustomProperty(data1, "Unit Preferences", stored))
        Assert.StartsWith("1;MPa,", CStr(stored))
        Assert.Empty(host.Messages)
    End Sub

    <Fact>
    Public Sub HelpAndFormulaButtonsActInExcel()
        Dim host As New ExcelHost
        host.BehindTheLicence()
        ' Help passes the install folder's help file path and no context ID.
        host.Run(Sub() host.Ribbon.BTN_Help.PerformClick())
        Assert.Equal(host.InstallDir & "\StmCalcAdd.chm", host.App.HelpFile)
        Assert.Null(host.App.HelpContextID)

        host.Run(Sub() host.Ribbon.BTN_SCDensity.PerformClick())
        ' The formula button writes an empty SCDensity call into the active cell and opens the
        ' function wizard once.
        Assert.Equal("=SCDensity()", host.App.ActiveCell.Formula)
        Assert.Equal(1, CType(host.App.ActiveCell, WizardCell).Wizards)
        Assert.Empty(host.Messages)
    End Sub

    <Fact>
    Public Sub UnitPreferencesChosenOnTheRibbonAreSavedOnTheSheet()
        Dim host As New ExcelHost
        host.BehindTheLicence()
        Dim recalcs As Integer = host.App.Recalcs

        Dim shown = host.Run(Sub() host.Ribbon.BTN_UnitPrefs.PerformClick(),
                             Sub(f)
                                 ' The reply picks the SI option and presses OK; Run records the
                                 ' window by its title.
                                 Dim prefs = DirectCast(f, UnitPreferenceForm)
                                 prefs.OPT_UnitSystem(Units.UNITSYSTEM_SI).Checked = True
                                 prefs.BTN_OK.PerformClick()
                             End Sub)

        Assert.Equal({"Unit Preferences"}, shown)
        Assert.Equal("MPa", SCExcelFunctions.SCParameterUnits("P"))
        Dim stored As Object = Nothing
        Assert.True(GetCustomProperty(host.Sheet, "Unit Preferences", stored))
        Assert.StartsWith("1;MPa,", CStr(stored))
        ' Exactly one recalculation follows OK.
        Assert.Equal(recalcs + 1, host.App.Recalcs)
    End Sub

    <Fact>
    Public Sub TechnicalSupportAboutAndItsLicenceManagerOpenFromTheRibbon()
        Dim host As New ExcelHost
        host.BehindTheLicence()
        Assert.Equal({"SteamCalc Technical Support"}, host.Run(Sub() host.Ribbon.BTN_TechSupport.PerformClick()))

        ' After an eLicense grant the About window offers the licence manager (the stand-in finds none).
        ProtectionMode = protectmodeEnum.protectmodeELicense
        Dim status As String = ""
        Dim shown = host.Run(Sub() host.Ribbon.BTN_About.PerformClick(),
                             Sub(f)
                                 ' The manager opened by About's button is a second window that a
                                 ' later tick meets, and the reply then reads its status label.
                                 If TypeOf f Is AboutForm Then DirectCast(f, AboutForm).BTN_eLicense.PerformClick()
                                 If TypeOf f Is eLManager Then status = DirectCast(f, eLManager).LBL_Status.Text
                             End Sub)
        ProtectionMode = protectmodeEnum.protectmodeNoProtection
        ' Both windows, in the order they opened.
        Assert.Equal({"About SteamCalc", "SteamCalc License Manager"}, shown)
        Assert.Equal("No eLicense found for " & RENVEVIAAppNameVer & ".", status)
    End Sub

End Class
