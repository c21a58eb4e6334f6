''' <summary>
''' Drives the desktop main window as a user would: text and combo boxes take the inputs, button and
''' menu PerformClick calls run the calculation, and results are read back from the output grid by
''' row header. xUnit builds a new instance for each test, so each test gets a window from
''' Startup.OpenMainWindow and its own MessageBoxes collector. The constructor forces English units,
''' and Dispose puts the shared CalcASME and ModelSavedFlag back. Expected values are IF97 region 2
''' results converted to English units and checked within 0.05 %.
''' </summary>
Public Class CalculationTests
    Implements IDisposable

    Private ReadOnly Main As StmCalcMain = Startup.OpenMainWindow()
    Private ReadOnly Boxes As New MessageBoxes()

    ' IAPWS-IF97 region 2 at 100 psia (0.6894757 MPa) and 500 deg. F (533.15 K): v = 0.3488187 m3/kg,
    ' h = 2975.7005 kJ/kg, s = 7.1548057 kJ/kg-K.
    Private Const Density As Double = 0.17896967, Enthalpy As Double = 1279.32095, Entropy As Double = 1.70889598

    Public Sub New()
        ' Inputs and outputs in English units, whatever the INI file prefers.
        Main.Property1Units = "psia"
        Main.Property2Units = "deg. F"
        ' Units are indexed by PropertyIndex; entry 0 is unused, and a property whose index lies
        ' past the array's end keeps its INI units.
        Dim english() As String = {"", "psia", "deg. F", "Btu/lbm", "lbm/ft3", "ft3/lbm", "Btu/lbm-R"}
        For i As Integer = 1 To OutputData.ShownParameters.Length - 1
            Dim prop As Integer = OutputData.ShownParameters(i).PropertyIndex
            If prop < english.Length Then OutputData.ShownParameters(i).Units = english(prop)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Boxes.Dispose()
        ' Globals are reset so the next test starts with the ASME source.
        CalcASME = True
        ModelSavedFlag = True
        Main.Dispose()
    End Sub

    ''' <summary>The grid row (properties are rows by default) whose header starts with name.</summary>
    Private Function Row(ByVal name As String) As Integer
        ' Row 0 holds column headers, so the search starts at 1; "Temperature" matches
        ' "Temperature (deg. F)" but not a header that only begins with that word.
        For r As Integer = 1 To Main.GRD_Output.RowCount - 1
            Dim header As String = CStr(Main.GRD_Output(0, r).Value)
            If header = name OrElse header.StartsWith(name & " (") Then Return r
        Next
        ' A missing row fails the test here rather than reading a wrong cell.
        Throw New Exception(name & " is not in the grid")
    End Function

    Private Function Value(ByVal name As String, ByVal setIndex As Integer) As Double
        ' Column setIndex of that row, parsed with the invariant culture; column 0 holds the
        ' headers.
        Return Double.Parse(CStr(Main.GRD_Output(setIndex, Row(name)).Value), Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub AssertClose(ByVal expected As Double, ByVal actual As Double)
        ' The window is ±0.05 %: for Density 0.17896967 it runs about 0.178880 to 0.179059.
        Assert.InRange(actual, expected * (1 - 0.0005), expected * (1 + 0.0005))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub SinglePointMatchesIF97InBothDatabases(ByVal asme As Boolean)
        If asme Then Main.CM_MenuStrip_ASME.PerformClick() Else Main.CM_MenuStrip_NBS.PerformClick()
        ' The source label shows which database the menu selected.
        Assert.Equal(asme, Main.LBL_PropertySourceName.Text.StartsWith("ASME"))
        Calculate("100", "500")

        Assert.Equal("Value", Main.GRD_Output(1, 0).Value)
        Assert.Equal("Density (lbm/ft3)", Main.GRD_Output(0, Row("Density")).Value)
        AssertClose(Density, Value("Density", 1))
        AssertClose(Enthalpy, Value("Enthalpy", 1))
        AssertClose(Entropy, Value("Entropy", 1))
        Assert.Equal("Gas", Main.GRD_Output(1, Row("Phase")).Value)
        ' A single point gives nothing to graph.
        Assert.False(Main.BTN_Graph.Enabled)
        Assert.Empty(Boxes.Texts)
    End Sub

    <Fact>
    Public Sub TwoPointsShowBothStatesAndTheirDifference()
        Main.InputMode = inputmodeEnum.inputmodeTwoPoints
        Main.TXT_Property1Value1.Text = "100"
        Main.TXT_Property1Value2.Text = "100"
        Main.TXT_Property2Value1.Text = "500"
        Main.TXT_Property2Value2.Text = "600"
        Main.BTN_Calculate.PerformClick()

        ' Two points fill columns 1 and 2, with their difference in column 3.
        Assert.Equal("Difference", Main.GRD_Output(3, 0).Value)
        AssertClose(Enthalpy, Value("Enthalpy", 1))
        AssertClose(1329.454, Value("Enthalpy", 2))
        AssertClose(1329.454 - Enthalpy, Value("Enthalpy", 3))
        ' 600 − 500 deg. F.
        Assert.Equal(100, Value("Temperature", 3), 6)

        ' Saturated vapour with pressure: vapour at the first pressure, liquid at the second.
        MainWindowTests.Commit(Main.CMB_Property2, propertyEnum.propertySaturatedVapor)
        Main.TXT_Property1Value2.Text = "200"
        Main.BTN_Calculate.PerformClick()
        Assert.Equal("Saturated Vapor", Main.GRD_Output(1, Row("Phase")).Value)
        Assert.Equal("Saturated Liquid", Main.GRD_Output(2, Row("Phase")).Value)
        Assert.Equal(1, Value("Quality", 1), 6)
        Assert.Equal(0, Value("Quality", 2), 6)
        AssertClose(200, Value("Pressure", 2))
        Assert.Empty(Boxes.Texts)
    End Sub

    <Fact>
    Public Sub RangeStepsTemperatureAndEnablesGraph()
        Main.InputMode = inputmodeEnum.inputmode2ndRange
        Main.TXT_Property1Value1.Text = "100"
        Main.TXT_Property2Value1.Text = "300"
        Main.TXT_Property2Value2.Text = "700"
        Main.TXT_Property2Inc.Text = "100"
        Main.BTN_Calculate.PerformClick()

        ' 300 to 700 by 100 gives five states plus the header column, so six columns.
        Assert.Equal(6, Main.GRD_Output.ColumnCount)
        Assert.Equal(New Double() {300, 400, 500, 600, 700}, Enumerable.Range(1, 5).Select(Function(i) Value("Temperature", i)).ToArray())
        ' Column 3 is the 500 deg. F state.
        AssertClose(Enthalpy, Value("Enthalpy", 3))
        ' 300 deg. F is below saturation at 100 psia, so the first state is liquid.
        Assert.Equal("Liquid", Main.GRD_Output(1, Row("Phase")).Value)
        Assert.True(Main.BTN_Graph.Enabled)
        Assert.True(Main.CM_MenuStrip_CreateGraph.Enabled)
    End Sub

    <Fact>
    Public Sub ErrorsShowTheirMessageAndLeaveNoResults()
        Calculate("100", "500")
        Assert.True(Main.GRD_Output.RowCount > 1)

        ' A negative pressure fails; the grid is emptied and ResultsMatrix cleared.
        Main.TXT_Property1Value1.Text = "-5"
        Main.BTN_Calculate.PerformClick()
        Assert.Contains("Pressure Out of Range", Boxes.AllText)
        Assert.Equal(0, Main.GRD_Output.RowCount)
        Assert.Null(SteamMod.ResultsMatrix)

        ' The NBS path fails the same input with its own message.
        Main.CM_MenuStrip_NBS.PerformClick()
        Main.BTN_Calculate.PerformClick()
        Assert.Contains("1st Input Property Out Of Range", Boxes.AllText)
        Assert.Equal(0, Main.GRD_Output.RowCount)

        ' A range whose increment steps away from its last value.
        Main.InputMode = inputmodeEnum.inputmode2ndRange
        Main.TXT_Property1Value1.Text = "100"
        Main.TXT_Property2Value2.Text = "300"
        Main.TXT_Property2Inc.Text = "50"
        Main.BTN_Calculate.PerformClick()
        Assert.Contains("increment", Boxes.Texts.Last())
        Assert.Equal(0, Main.GRD_Output.RowCount)
        Assert.False(Main.BTN_Graph.Enabled)
    End Sub

    <Fact>
    Public Sub DemoTrialIsRefusedAndOtherDemosChangeTheResultsAndSaySo()
        Main.TXT_Property1Value1.Text = "100"
        Main.TXT_Property2Value1.Text = "500"
        Try
            DemoType = DemoTypes.demo_Trial
            Main.BTN_Calculate.PerformClick()
            ' A trial demo runs no calculation.
            Assert.Equal(0, Main.GRD_Output.RowCount)
            DemoType = DemoTypes.demo_NotDemo
            Main.BTN_Calculate.PerformClick()
            Dim plain() As Double = {Value("Density", 1), Value("Enthalpy", 1), Value("Entropy", 1)}
            Assert.False(Main.LBL_DemoInfo.Visible)
            ' Another demo type changes the three values and shows the demo label.
            DemoType = CType(1, DemoTypes)
            Main.BTN_Calculate.PerformClick()
            Assert.NotEqual(plain, {Value("Density", 1), Value("Enthalpy", 1), Value("Entropy", 1)})
            Assert.True(Main.LBL_DemoInfo.Visible)
        Finally
            DemoType = DemoTypes.demo_NotDemo
        End Try
    End Sub

    <Fact>
    Public Sub DoubleClickedCellChangesUnitsAndCopyPutsSelectionOnClipboard()
        Calculate("100", "500")

        StmCalcWork.ChangeCellUnits(Row("Temperature"), 1)
        StmCalcWork.UnitsMenu.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = "deg. C").PerformClick()
        Assert.Equal("Temperature (deg. C)", Main.GRD_Output(0, Row("Temperature")).Value)
        ' 500 deg. F is (500 − 32) / 1.8 = 260 deg. C, and the chosen unit survives a
        ' recalculation.
        Assert.Equal(260, Value("Temperature", 1), 6)
        Main.BTN_Calculate.PerformClick()
        Assert.Equal(260, Value("Temperature", 1), 6)

        Main.GRD_Output.ClearSelection()
        Main.GRD_Output(0, Row("Density")).Selected = True
        Main.GRD_Output(1, Row("Density")).Selected = True
        StmCalcWork.OutputEditCopy(Main.GRD_Output)
        ' The selected header and value cells of one row copy as a single tab-separated line
        ' ending in CRLF.
        Assert.Equal("Density (lbm/ft3)" & vbTab & Main.GRD_Output(1, Row("Density")).Value & vbCrLf, Clipboard.GetText())
    End Sub

    ' A saturated-vapour enthalpy of two states (2777.12 kJ/kg: 453.04 K and 1.0000 MPa, or 555.44 K
    ' and 6.6406 MPa) asks which; 2400 kJ/kg has one state and asks nothing. Values in deg. F and
    ' psia, to the saturation search's 1e-4 in enthalpy.
    <Theory>
    <InlineData(2777.12, 1, 355.80, 145.04)>
    <InlineData(2777.12, 2, 540.12, 963.14)>
    <InlineData(2400.0, 0, 691.71, 2927.2)>
    Public Sub SaturatedVapourEnthalpyGivesTheChosenState(ByVal enthalpy As Double, ByVal solution As Integer, ByVal t As Double, ByVal p As Double)
        MainWindowTests.Commit(Main.CMB_Property1, propertyEnum.propertyEnthalpy)
        MainWindowTests.Commit(Main.CMB_Property2, propertyEnum.propertySaturatedVapor)
        Main.Property1Units = "kJ/kg"
        Main.TXT_Property1Value1.Text = enthalpy.ToString(Globalization.CultureInfo.InvariantCulture)
        Dim shown As New List(Of String)
        ' A Windows Forms timer ticks while the multiple-solution window runs its modal loop
        ' inside the Calculate click.
        Dim answer As New Timer With {.Interval = 50}
        AddHandler answer.Tick, Sub()
                                    For Each f As MultipleSolutionResultsForm In Application.OpenForms.OfType(Of MultipleSolutionResultsForm)().ToArray()
                                        shown.Add(f.LBL_TSat1.Text)
                                        shown.Add(f.LBL_TSat2.Text)
                                        ' Only solution 2 checks the first option; solution 1
                                        ' leaves the form's own choice.
                                        f.OPT_Solution1.Checked = (solution = 2)
                                        f.BTN_OK.PerformClick()
                                    Next
                                End Sub
        answer.Start()
        Main.BTN_Calculate.PerformClick()
        answer.Dispose()

        ' Each form shown adds both saturation-temperature labels; 2400 kJ/kg shows no form.
        Assert.Equal(If(solution = 0, 0, 2), shown.Count)
        If solution > 0 Then Assert.NotEqual(shown(0), shown(1))
        ' 453.04 K is (453.04 − 273.15) × 1.8 + 32 = 355.80 deg. F; temperature is checked within
        ' ±1 deg. F and pressure within ±1 %.
        Assert.InRange(Value("Temperature", 1), t - 1, t + 1)
        Assert.InRange(Value("Pressure", 1), p * 0.99, p * 1.01)
        ' EnthalpyRange is back to 0 after the search.
        Assert.Equal(0, ASMEMod97.EnthalpyRange)
        Assert.Empty(Boxes.Texts)
    End Sub

    ' The debug self-check compares the NBS (set 1) and ASME (set 2) results of 580 states and logs
    ' each property that differs by more than 0.1 %: the NBS path gives 0 where it computes none.
    <Fact>
    Public Sub SelfCheckComparesBothDatabasesResults()
        ' The private shared TestFunctionValues is reached by reflection.
        GetType(StmCalcMain).Assembly.GetType("CodeBase.StmCalcWork").GetMethod("TestFunctionValues",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing)
        ' The error count must be nonzero and written without a leading zero.
        Assert.Matches("^There were [1-9][0-9]* errors in 580 calcs", Main.LBL_DemoInfo.Text)
        Dim log As String = BuildFilePath("FuncCheck.txt", 1, 0)
        ' At least one logged pair shows DLL=0 beside its ASME value.
        Assert.Contains(": DLL=0  ASME=", IO.File.ReadAllText(log))
        ' The log is deleted so later runs start without it.
        IO.File.Delete(log)
    End Sub

End Class
