Public Class MainWindowTests
    Implements IDisposable

    Private ReadOnly Main As StmCalcMain = Startup.OpenMainWindow()

    Public Sub Dispose() Implements IDisposable.Dispose
        ModelSavedFlag = True
        Main.Dispose()
    End Sub

    ''' <summary>Picks a property as the user does, raising SelectionChangeCommitted.</summary>
    Friend Shared Sub Commit(ByVal combo As ComboBox, ByVal prop As propertyEnum)
        CType(combo, RENVEVIAComboBox).RENVEVIAListSetSelectedItem(prop)
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(combo, New Object() {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub DefaultsArePressureAndTemperatureAndCalculateWaitsForEveryValueTheModeTakes()
        Assert.Equal(propertyEnum.propertyPressure, Main.Property1Type)
        Assert.Equal(propertyEnum.propertyTemperature, Main.Property2Type)
        Assert.Equal(ParameterData.PreferredUnits(0), Main.Property1Units)
        Assert.Equal(ParameterData.PreferredUnits(7), Main.Property2Units)
        Assert.Contains("MPa", Main.CMB_Property1Units.Items.Cast(Of Object).Select(Function(o) o.ToString()))
        Assert.Equal(inputmodeEnum.inputmodeSingle, Main.InputMode)
        Assert.False(Main.BTN_Calculate.Enabled)

        Main.TXT_Property1Value1.Text = "100"
        Assert.False(Main.BTN_Calculate.Enabled)
        Main.TXT_Property2Value1.Text = "abc"
        Assert.False(Main.BTN_Calculate.Enabled)
        Main.TXT_Property2Value1.Text = "500"
        Assert.True(Main.BTN_Calculate.Enabled)

        ' Two points need both 2nd values; a range needs property 2's last value and increment.
        Main.InputMode = inputmodeEnum.inputmodeTwoPoints
        Assert.True(Main.TXT_Property1Value2.Visible)
        Assert.False(Main.TXT_Property2Inc.Visible)
        Assert.False(Main.BTN_Calculate.Enabled)
        Main.TXT_Property1Value2.Text = "200"
        Main.TXT_Property2Value2.Text = "600"
        Assert.True(Main.BTN_Calculate.Enabled)
        Main.InputMode = inputmodeEnum.inputmode2ndRange
        Assert.False(Main.TXT_Property1Value2.Visible)
        Assert.True(Main.TXT_Property2Inc.Visible)
        Assert.False(Main.BTN_Calculate.Enabled)
        Main.TXT_Property2Inc.Text = "50"
        Assert.True(Main.BTN_Calculate.Enabled)
    End Sub

    <Fact>
    Public Sub ChangingProperty1ReloadsProperty2ChoicesAndClearsItsValues()
        Main.TXT_Property1Value1.Text = "100"
        Main.TXT_Property2Value1.Text = "500"
        Commit(Main.CMB_Property1, propertyEnum.propertyQuality)

        Dim choices = Main.CMB_Property2.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToList()
        Assert.Equal(New String() {"Pressure", "Temperature"}, choices)
        Assert.Equal("", Main.TXT_Property1Value1.Text)
        Assert.Equal("500", Main.TXT_Property2Value1.Text)
        Assert.Contains("percent", Main.CMB_Property1Units.Items.Cast(Of Object).Select(Function(o) o.ToString()))
        Assert.False(Main.BTN_Calculate.Enabled)

        ' Property 2's temperature is no longer offered with temperature, so pressure takes its place.
        Commit(Main.CMB_Property1, propertyEnum.propertyTemperature)
        Assert.Equal(propertyEnum.propertyPressure, Main.Property2Type)
        Assert.Equal("", Main.TXT_Property2Value1.Text)
        Assert.Contains("Saturated Vapor", Main.CMB_Property2.Items.Cast(Of Object).Select(Function(o) o.ToString()))

        ' A saturated choice takes no value: its box hides and the label shows.
        Commit(Main.CMB_Property2, propertyEnum.propertySaturatedVapor)
        Assert.False(Main.TXT_Property2Value1.Visible)
        Assert.True(Main.LBL_Property2Sat.Visible)
        Main.TXT_Property1Value1.Text = "300"
        Assert.True(Main.BTN_Calculate.Enabled)
    End Sub

End Class
