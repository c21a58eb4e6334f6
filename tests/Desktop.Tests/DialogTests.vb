''' <summary>Output Control and Unit Preferences, driven as the user does, with an INI file of the test's own.</summary>
Public Class DialogTests
    Implements IDisposable

    Private ReadOnly Main As StmCalcMain = Startup.OpenMainWindow()
    Private ReadOnly Boxes As New MessageBoxes()
    Private ReadOnly SavedIni As String = INI_FileName
    Private ReadOnly SavedPrefs As CParameterData = ParameterData

    Public Sub New()
        ' A start with an empty INI file: English units, the default output.
        INI_FileName = IO.Path.GetTempFileName()
        ParameterData = New CParameterData
        ReadApplicationInitializationFile()
        NewProject()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Boxes.Dispose()
        IO.File.Delete(INI_FileName)
        INI_FileName = SavedIni
        ParameterData = SavedPrefs
        ModelSavedFlag = True
        Main.Dispose()
    End Sub

    Private Function RowHeaders() As String()
        Return Enumerable.Range(1, Main.GRD_Output.RowCount - 1).Select(Function(r) CStr(Main.GRD_Output(0, r).Value)).ToArray()
    End Function

    <Fact>
    Public Sub OutputControlHidesAndMovesPropertiesRecalculatesAndKeepsTheChoice()
        Calculate("100", "500")
        Dim frm As New OutputControlForm
        frm.Show()
        Dim items = frm.LST_Properties.Items.Cast(Of RENVEVIAComboBox.ListItem)().ToList()
        frm.LST_Properties.SetItemChecked(items.FindIndex(Function(i) CInt(i.Value) = propertyEnum.propertyPhase), False)
        frm.LST_Properties.SelectedIndex = items.FindIndex(Function(i) CInt(i.Value) = propertyEnum.propertyEnthalpy)
        frm.BTN_Up.PerformClick()
        frm.BTN_Up.PerformClick()

        frm.TXT_Digits.Text = "0"
        frm.BTN_OK.PerformClick()
        Assert.Contains("Digits", Boxes.AllText)
        Assert.True(frm.Visible)
        Assert.Contains(propertyEnum.propertyPhase, OutputData.ShownParameters.Select(Function(s) CType(s.PropertyIndex, propertyEnum)))

        frm.TXT_Digits.Text = "4"
        frm.BTN_OK.PerformClick()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        ' OK recalculated: Enthalpy comes first and Phase is gone.
        Dim headers() As String = RowHeaders()
        Assert.Equal("Enthalpy (Btu/lbm)", headers(0))
        Assert.Equal("Pressure (psia)", headers(1))
        Assert.DoesNotContain(headers, Function(h) h.StartsWith("Phase"))
        Assert.Equal("1279", Main.GRD_Output(1, 1).Value)

        Assert.Contains("Property Order= 3,1,2,", IO.File.ReadAllText(INI_FileName))
        ReadApplicationInitializationFile()
        Assert.Equal(propertyEnum.propertyEnthalpy, CType(OutputData.ShownParameters(1).PropertyIndex, propertyEnum))
        Assert.Equal("Btu/lbm", OutputData.ShownParameters(1).Units)
        Assert.DoesNotContain(propertyEnum.propertyPhase, OutputData.ShownParameters.Select(Function(s) CType(s.PropertyIndex, propertyEnum)))
        Assert.Equal(4, OutputData.Digits)
    End Sub

    <Fact>
    Public Sub UnitPreferencesSwitchToSIRefusesABadPressureAndRoundTrip()
        Dim frm As New UnitPreferenceForm
        frm.Show()
        frm.OPT_UnitSystem(Units.UNITSYSTEM_SI).Checked = True
        Assert.Equal("MPa", frm.CMB_Units(0).SelectedItem)
        Assert.Equal("kJ/kg", frm.CMB_Units(1).SelectedItem)

        frm.TXT_AtmPressure.Text = "abc"
        frm.BTN_OK.PerformClick()
        Assert.Contains("atmospheric pressure", Boxes.AllText)
        Assert.True(frm.Visible)
        Assert.Equal(Units.UNITSYSTEM_ENGLISH, ParameterData.UnitSystem)

        frm.TXT_AtmPressure.Text = "0.1"
        frm.CMB_AtmPressureUnits.SelectedItem = "MPa"
        frm.BTN_OK.PerformClick()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Equal(14.5038, ParameterData.PAtmPSIA, 3)
        UnitPrefsChanged()

        ' New inputs and the grid take the SI units.
        Assert.Equal("MPa", Main.Property1Units)
        Assert.Equal("deg. C", Main.Property2Units)
        Calculate("1", "200")
        Assert.Contains("Enthalpy (kJ/kg)", RowHeaders())

        ' A new start reads them back.
        ParameterData = New CParameterData
        ReadApplicationInitializationFile()
        Assert.Equal(Units.UNITSYSTEM_SI, ParameterData.UnitSystem)
        Assert.Equal("MPa", ParameterData.PreferredUnits(0))
        Assert.Equal(0.1, ParameterData.AtmosphericPressure)
        Assert.Equal("MPa", ParameterData.AtmosphericPressureUnits)
        Assert.Equal("kJ/kg", OutputData.ShownParameters.First(Function(s) s.PropertyIndex = propertyEnum.propertyEnthalpy).Units)
    End Sub

    <Fact>
    Public Sub AMissingIniFileGivesTheDefaultControlsAndSaysSo()
        IO.File.Delete(INI_FileName)
        Read_INI_INIControls()
        Assert.Contains("[INI Controls] section", Boxes.AllText)
    End Sub

End Class
