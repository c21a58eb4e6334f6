''' <summary>
''' Checks unit conversion: pressures and temperatures with gauge and offset scales, property
''' conversion factors, parsing of value-and-unit text, unit families and each unit system's default
''' units. Gauge conversions read the global ParameterData.PAtmPSIA, so tests that use them set it
''' first. The defaults test swaps in a fresh CParameterData and restores the shared one in Finally.
''' </summary>
<Collection("ParameterData")>
Public Class UnitsTests

    ''' <summary>
    ''' A relative tolerance plus 1e-12 absolute: expected 100 with tol 1e-6 allows 99.9999 to
    ''' 100.0001.
    ''' </summary>
    Private Shared Sub Near(ByVal expected As Double, ByVal actual As Double, Optional ByVal tol As Double = 0.000001)
        Assert.InRange(actual, expected - Math.Abs(expected) * tol - 1.0E-12, expected + Math.Abs(expected) * tol + 1.0E-12)
    End Sub

    <Fact>
    Public Sub PressureAndTemperatureMatchKnownValues()
        ParameterData.PAtmPSIA = 14.696
        Near(0.101325, Units.ConvertPressure(14.696, "psia", "MPa"), 0.00001)
        Near(1.01325, Units.ConvertPressure(14.696, "psia", "bar"), 0.00001)
        ' 10 psig plus the 14.696 set above gives 24.696 psia.
        Near(24.696, Units.ConvertPressure(10, "psig", "psia"))
        Near(373.15, Units.ConvertTemperature(212, "deg. F", "Deg. K", False))
        Near(100, Units.ConvertTemperature(671.67, "deg. R", "deg. C", False))
        ' True converts a temperature difference, so 10 K is 18 deg. F with no offset.
        Near(18, Units.ConvertTemperature(10, "deg. K", "deg. F", True))
        Near(1.8, Units.GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", "deg. R"))
        Near(1, Units.GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", "deg. C"))
    End Sub

    <Fact>
    Public Sub GaugePressureAndTemperatureOffsetsRoundTrip()
        ParameterData.PAtmPSIA = 14.696
        Near(123.4, Units.ConvertPressure(Units.ConvertPressure(123.4, "kPa", "psig"), "psig", "kPa"))
        Near(123.4, Units.ConvertTemperature(Units.ConvertTemperature(123.4, "deg. C", "deg. R", False), "deg. R", "deg. C", False))
    End Sub

    <Fact>
    Public Sub FactorsMatchKnownValues()
        ' 1000 kg/m3 is 1 gram/cm3, so the chained factors give 1.
        Near(1.0, 1000 * Units.Convert_To_lbm_ft3("kg/m3") * Units.Convert_From_lbm_ft3("gram/cm3"))
        Near(2.326, Units.Convert_To_Btu_p_lbm("Btu/lbm") * Units.Convert_From_Btu_p_lbm("kJ/kg"))
        Near(1.730735, Units.Convert_From_Btu_p_hr_ft_R("W/m-K"))
        Near(0.4133789, Units.Convert_To_lbm_p_sec_ft("lbm/ft-hr") * Units.Convert_From_lbm_p_sec_ft("cP"))
        Near(0.000001, Units.Convert_From_Centistoke("m2/sec"))
    End Sub

    <Fact>
    Public Sub SplitValueAndUnitsReadsValueAndRejectsBadText()
        Dim value As Double = 1
        Dim unitName As String = "MPa"
        Dim errLocation As String = "Atmospheric Pressure"
        Units.SplitValueAndUnits("14.7, psia", value, unitName, errLocation)
        Assert.Equal(14.7, value)
        Assert.Equal("psia", unitName)
        Assert.Equal("", errLocation)

        ' Text that is not a number sets errLocation and leaves value at 14.7.
        Units.SplitValueAndUnits("abc,psia", value, unitName, errLocation)
        Assert.NotEqual("", errLocation)
        Assert.Equal(14.7, value)
        errLocation = ""
        ' An unknown unit keeps the previous unit name.
        Units.SplitValueAndUnits("14.7,furlongs", value, unitName, errLocation)
        Assert.NotEqual("", errLocation)
        Assert.Equal("psia", unitName)
    End Sub

    <Fact>
    Public Sub FamiliesAndDefaultsPerUnitSystem()
        Assert.True(Units.IsUnitsInFamily(7, "Deg. K"))
        Assert.False(Units.IsUnitsInFamily(0, "deg. K"))
        ' Family 12 accepts EMPTY_VALUE but not a pressure unit.
        Assert.True(Units.IsUnitsInFamily(12, EMPTY_VALUE))
        Assert.False(Units.IsUnitsInFamily(12, "psia"))
        Assert.Equal("Pa-sec", Units.GetDefaultUnits(5, Units.UNITSYSTEM_SI))
        Assert.Equal("cP", Units.GetDefaultUnits(5, Units.UNITSYSTEM_METRIC))
        ' Family 20 has no SI default and answers EMPTY_VALUE.
        Assert.Equal(EMPTY_VALUE, Units.GetDefaultUnits(20, Units.UNITSYSTEM_SI))

        Dim saved As CParameterData = ParameterData
        ParameterData = New CParameterData
        Try
            ParameterData.UnitSystem = Units.UNITSYSTEM_SI
            Units.LoadUnitPrefDefaults()
            Assert.Equal("MPa", ParameterData.PreferredUnits(0))
            Assert.Equal("deg. C", ParameterData.PreferredUnits(CompData.UnitEnum.unitDiffT))
            ' SI defaults fill 38 entries and leave PAtmPSIA at 14.696 within 1e-5.
            Assert.Equal(38, ParameterData.PreferredUnits.Length)
            Near(14.696, ParameterData.PAtmPSIA, 0.00001)
            ParameterData.UnitSystem = Units.UNITSYSTEM_ENGLISH
            Units.LoadUnitPrefDefaults()
            Assert.Equal("psia", ParameterData.PreferredUnits(0))
            Assert.Equal(14.696, ParameterData.PAtmPSIA)
        Finally
            ParameterData = saved
        End Try
    End Sub

End Class
