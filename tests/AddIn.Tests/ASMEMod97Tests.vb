''' <summary>
''' CalcASME97Props against the verification values printed in the IAPWS-IF97 release and its
''' supplementary release on p(h,s), in SI preferred units.
''' </summary>
<Collection("ParameterData")>
Public Class ASMEMod97Tests

    Private Shared Sub UseSI()
        SetUpOutputParamObjects()
        SetUpUnitArray()
        ParameterData.UnitSystem = Units.UNITSYSTEM_SI
        LoadUnitPrefDefaults()
    End Sub

    Private Shared Function Calc(ByVal type1 As Integer, ByVal value1 As Double, ByVal units1 As String, ByVal type2 As Integer,
                                 ByVal value2 As Double, ByVal units2 As String, ByVal target As propertyEnum) As Double
        Dim cancel As Boolean
        Dim result As Double = ASMEMod97.CalcASME97Props(type1, value1, units1, type2, value2, units2, target, cancel)
        Assert.False(cancel)
        Return result
    End Function

    ''' <summary>Equal to the printed value rounded to its significant digits.</summary>
    Private Shared Sub Printed(ByVal expected As Double, ByVal actual As Double, Optional ByVal digits As Integer = 9)
        Dim halfUnit As Double = 0.5 * 10 ^ (Math.Floor(Math.Log10(Math.Abs(expected))) - digits + 1)
        Assert.InRange(actual, expected - halfUnit, expected + halfUnit)
    End Sub

    ' Regions 1, 2, 3 and 5 at the release's test points (region 3 at its own T-rho pair as well;
    ' from p-T its density is iterated to 1e-6 in pressure, so 6 digits). Region 5 is IF97 as
    ' released in 1997 (up to 10 MPa), whose coefficients the module carries. Region 2 at 0.0035
    ' MPa from T-s and T-v: the pressure search must not step to zero or below.
    <Theory>
    <InlineData(1, 3.0, "MPa", 2, 300.0, "deg. K", 3.0, 0.00100215168, 115.331273, 0.392294792, 1507.73921, -1, 9)>
    <InlineData(1, 30.0, "MPa", 2, 700.0, "deg. K", 30.0, 0.00542946619, 2631.49474, 5.17540298, 480.386523, -3, 9)>
    <InlineData(2, 650.0, "deg. K", 4, 500.0, "kg/m3", 25.5837018, 0.002, 1863.43019, 4.05427273, 502.005554, -3, 9)>
    <InlineData(1, 25.5837018, "MPa", 2, 650.0, "deg. K", 25.5837018, 0.002, 1863.43019, 4.05427273, 502.005554, -3, 6)>
    <InlineData(1, 0.5, "MPa", 2, 1500.0, "deg. K", 0.5, 1.38455354, 5219.76332, 9.65408431, 917.071933, 6, 9)>
    <InlineData(2, 300.0, "deg. K", 6, 8.52238967, "kJ/kg-K", 0.0035, 39.4913866, 2549.91145, 8.52238967, 427.920172, -2, 5)>
    <InlineData(2, 700.0, "deg. K", 5, 92.3015898, "m3/kg", 0.0035, 92.3015898, 3335.68375, 10.1749996, 644.289068, 6, 6)>
    Public Sub SingleStatesMatchTheRelease(ByVal type1 As Integer, ByVal value1 As Double, ByVal units1 As String,
                                           ByVal type2 As Integer, ByVal value2 As Double, ByVal units2 As String,
                                           ByVal p As Double, ByVal v As Double, ByVal h As Double, ByVal s As Double,
                                           ByVal w As Double, ByVal phase As Integer, ByVal digits As Integer)
        UseSI()
        Printed(p, Calc(type1, value1, units1, type2, value2, units2, propertyEnum.propertyPressure), digits)
        Printed(v, Calc(type1, value1, units1, type2, value2, units2, propertyEnum.propertySpecificVolume), digits)
        Printed(h, Calc(type1, value1, units1, type2, value2, units2, propertyEnum.propertyEnthalpy), digits)
        Printed(s, Calc(type1, value1, units1, type2, value2, units2, propertyEnum.propertyEntropy), digits)
        Printed(w, Calc(type1, value1, units1, type2, value2, units2, propertyEnum.propertySonicVelocity), digits)
        Assert.Equal(phase, CInt(Calc(type1, value1, units1, type2, value2, units2, propertyEnum.propertyPhase)))
        Assert.False(ASMEMod97.ErrorFlag)
    End Sub

    ' Tsat(1 MPa) = 453.035632 K and psat(500 K) = 2.63889776 MPa; temperatures come back in deg. C.
    <Theory>
    <InlineData(1, 1.0, "MPa", propertyEnum.propertySaturatedVapor, propertyEnum.propertyTemperature, 453.035632 - 273.15)>
    <InlineData(2, 500.0, "deg. K", propertyEnum.propertySaturatedLiquid, propertyEnum.propertyPressure, 2.63889776)>
    Public Sub SaturatedStatesMatchTheRelease(ByVal type1 As Integer, ByVal value1 As Double, ByVal units1 As String,
                                              ByVal satType As Integer, ByVal target As Integer, ByVal expected As Double)
        UseSI()
        Printed(expected, Calc(type1, value1, units1, satType, 0, "", CType(target, propertyEnum)))
    End Sub

    <Fact>
    Public Sub SaturatedLiquidAndVapourAreToldApart()
        UseSI()
        ' The compressibility factor is given for saturated vapour only.
        Assert.Equal(GetSpecialOutputFlags(3, False),
                     Calc(1, 1.0, "MPa", propertyEnum.propertySaturatedLiquid, 0, "", propertyEnum.propertyCompressibilityFactor))
        Assert.InRange(Calc(1, 1.0, "MPa", propertyEnum.propertySaturatedVapor, 0, "", propertyEnum.propertyCompressibilityFactor), 0.9, 0.95)
    End Sub

    ' p1(h,s), p2a, p2c and Tsat(h,s) at the supplementary release's test points.
    <Theory>
    <InlineData(1500.0, 3.4, propertyEnum.propertyPressure, 58.68294423)>
    <InlineData(2800.0, 6.5, propertyEnum.propertyPressure, 1.371012767)>
    <InlineData(2800.0, 5.8, propertyEnum.propertyPressure, 8.414574124)>
    <InlineData(2400.0, 6.0, propertyEnum.propertyTemperature, 425.1373305 - 273.15)>
    Public Sub EnthalpyEntropyInputsMatchTheRelease(ByVal h As Double, ByVal s As Double, ByVal target As Integer, ByVal expected As Double)
        UseSI()
        Printed(expected, Calc(3, h, "kJ/kg", 6, s, "kJ/kg-K", CType(target, propertyEnum)), 10)
        Assert.False(ASMEMod97.ErrorFlag)
    End Sub

    ' At 539.4 K the enthalpy hardly changes with pressure and the pressure search does not converge.
    <Theory>
    <InlineData(1, 1.0, "MPa", 2, 453.035632, "deg. K", 9260)>
    <InlineData(3, 1500.0, "kJ/kg", 6, 4.0, "kJ/kg-K", 9290)>
    <InlineData(3, 5219.76, "kJ/kg", 6, 9.654, "kJ/kg-K", 9160)>
    <InlineData(3, -100.0, "kJ/kg", 6, 1.0, "kJ/kg-K", 9170)>
    <InlineData(1, 30.0, "MPa", 6, 10.0, "kJ/kg-K", 9150)>
    <InlineData(2, 539.405572, "deg. K", 3, 1170.14234719, "kJ/kg", 9500)>
    Public Sub InvalidCombinationsAreReported(ByVal type1 As Integer, ByVal value1 As Double, ByVal units1 As String,
                                              ByVal type2 As Integer, ByVal value2 As Double, ByVal units2 As String,
                                              ByVal errorNumber As Integer)
        UseSI()
        Dim texts As New Dictionary(Of Integer, String) From {
            {9260, "The results are in the saturated region. Saturation properties cannot be determined using both pressure and temperature without knowing the quality. Use either pressure or temperature and select saturated liquid or vapor as the second property."},
            {9290, "Enthalpy/Entropy Combination in the Two-Phase Region - Unable to Determine Properties"},
            {9160, "Enthalpy/Entropy Combination in High Pressure Region 5 - Unable to Determine Properties"},
            {9170, "Invalid Enthalpy/Entropy Combination - Out of Range"},
            {9150, "Invalid Input Property - Entropy Out of Range"},
            {9500, "Error in Pressure Solution - Maximum Iterations Exceeded"}}
        Assert.Equal(GetSpecialOutputFlags(3, False), Calc(type1, value1, units1, type2, value2, units2, propertyEnum.propertyEnthalpy))
        Assert.True(ASMEMod97.ErrorFlag)
        Assert.Equal(errorNumber, ASMEMod97.ErrorNumber)
        Assert.Equal(texts(errorNumber), ASMEMod97.ErrorMessage())
    End Sub

    ' The state of 1 MPa and quality 0.5 (453.0356 K) from its enthalpy, internal energy (also in
    ' Btu/lbm) or specific volume, to the saturation search's 1e-4.
    <Theory>
    <InlineData(3, 1769.901, "kJ/kg", 1769.901)>
    <InlineData(7, 1672.163, "kJ/kg", 1672.163)>
    <InlineData(7, 718.900688, "Btu/lbm", 1672.163)>
    <InlineData(5, 0.0977381, "m3/kg", 0.0977381)>
    Public Sub QualityWithAnotherPropertyFindsItsSaturationState(ByVal type2 As Integer, ByVal value2 As Double, ByVal units2 As String, ByVal inSI As Double)
        UseSI()
        Assert.InRange(Calc(8, 0.5, "decimal", type2, value2, units2, propertyEnum.propertyPressure), 0.998, 1.002)
        Assert.InRange(Calc(8, 0.5, "decimal", type2, value2, units2, propertyEnum.propertyTemperature), 179.8856 - 0.1, 179.8856 + 0.1)
        Dim given As Double = Calc(8, 0.5, "decimal", type2, value2, units2, CType(type2, propertyEnum))
        Assert.InRange(given, inSI * 0.9999, inSI * 1.0001)
        ' Entropy at a fixed quality is not monotonic on the saturation line: the search may fail,
        ' but never answers a state of another entropy.
        Dim cancel As Boolean
        Dim s As Double = ASMEMod97.CalcASME97Props(8, 0.5, "decimal", 6, 4.6, "kJ/kg-K", propertyEnum.propertyEntropy, cancel)
        Assert.True(ASMEMod97.ErrorNumber = 9530 OrElse Math.Abs(s - 4.6) < 0.00046)
    End Sub

    ' Quality is linear in specific volume: 1 MPa (or its 453.035632 K) and the density of quality 0.5.
    <Theory>
    <InlineData(1, 1.0, "MPa")>
    <InlineData(2, 453.035632, "deg. K")>
    Public Sub DensityInTheTwoPhaseRegionGivesItsQuality(ByVal type1 As Integer, ByVal value1 As Double, ByVal units1 As String)
        UseSI()
        Assert.Equal(0.5, Calc(type1, value1, units1, 4, 10.2314289, "kg/m3", propertyEnum.propertyQuality), 5)
        Printed(10.2314289, Calc(type1, value1, units1, 4, 10.2314289, "kg/m3", propertyEnum.propertyDensity), 7)
    End Sub

    ' Region 3 from temperature and density or volume: every property follows from the state's
    ' pressure, 25.5837018 MPa, with no error (Z = p v / R T).
    <Theory>
    <InlineData(4, 500.0, "kg/m3")>
    <InlineData(5, 0.002, "m3/kg")>
    Public Sub Region3FromTemperatureAndDensityHasItsPressure(ByVal type2 As Integer, ByVal value2 As Double, ByVal units2 As String)
        UseSI()
        Printed(25583.7018 * 0.002 / (0.461526 * 650), Calc(2, 650, "deg. K", type2, value2, units2, propertyEnum.propertyCompressibilityFactor), 6)
        Assert.InRange(Calc(2, 650, "deg. K", type2, value2, units2, propertyEnum.propertyBulkModulus), 1, 100)
        Assert.False(ASMEMod97.ErrorFlag)
    End Sub

    ' Two-phase above 623.15 K, where both saturated sides lie in region 3: quality 0.5 at 640 K
    ' (20.2659 MPa) and at 20 MPa (638.896 K). The density mixes the sides' volumes; cv, like the
    ' others, mixes the sides' values.
    <Theory>
    <InlineData(2, 640.0, "deg. K", 259.291, 2118.2)>
    <InlineData(1, 20.0, "MPa", 253.263, 2119.24)>
    Public Sub TwoPhaseStatesAboveRegion1MixBothSaturatedSides(ByVal type1 As Integer, ByVal value1 As Double, ByVal units1 As String,
                                                                ByVal density As Double, ByVal enthalpy As Double)
        UseSI()
        Assert.InRange(Calc(type1, value1, units1, 8, 0.5, "decimal", propertyEnum.propertyDensity), density * 0.9995, density * 1.0005)
        Assert.InRange(Calc(type1, value1, units1, 8, 0.5, "decimal", propertyEnum.propertyEnthalpy), enthalpy - 0.1, enthalpy + 0.1)
        Dim liquid As Double = Calc(type1, value1, units1, propertyEnum.propertySaturatedLiquid, 0, "", propertyEnum.propertyCv)
        Dim vapour As Double = Calc(type1, value1, units1, propertyEnum.propertySaturatedVapor, 0, "", propertyEnum.propertyCv)
        Assert.Equal((liquid + vapour) / 2, Calc(type1, value1, units1, 8, 0.5, "decimal", propertyEnum.propertyCv), 4)
    End Sub

    <Fact>
    Public Sub ConductivityAndBulkModulusNearTheCriticalPoint()
        UseSI()
        ' Above the correlation's 647.26 K its critical term is 1 / (|T/647.26 - 1| + 0.00308976).
        Printed(0.162911648, Calc(1, 30, "MPa", 2, 700, "deg. K", propertyEnum.propertyThermalConductivity), 8)
        ' Saturated at 18 MPa (630.14 K, region 3): the vapour as the region-3 state of its density.
        Dim vapour As Double = Calc(1, 18, "MPa", propertyEnum.propertySaturatedVapor, 0, "", propertyEnum.propertyBulkModulus)
        Dim density As Double = Calc(1, 18, "MPa", propertyEnum.propertySaturatedVapor, 0, "", propertyEnum.propertyDensity)
        Printed(Calc(2, 630.141813, "deg. K", 4, density, "kg/m3", propertyEnum.propertyBulkModulus), vapour, 6)
        Assert.InRange(Calc(1, 18, "MPa", propertyEnum.propertySaturatedLiquid, 0, "", propertyEnum.propertyBulkModulus), 30, 45)
        ' Compressed liquid within 1 % of saturation (0.9322 MPa at 450 K): both probes stay liquid.
        Printed(1354.234, Calc(1, 0.94, "MPa", 2, 450, "deg. K", propertyEnum.propertyBulkModulus), 6)
    End Sub

    ' Above the critical pressure, temperature or both; saturation temperature and superheat are
    ' still given below the critical pressure.
    <Theory>
    <InlineData(30.0, 300.0, 5, False)>
    <InlineData(10.0, 700.0, 6, True)>
    <InlineData(30.0, 700.0, -3, False)>
    Public Sub PhaseAboveTheCriticalPoint(ByVal p As Double, ByVal t As Double, ByVal phase As Integer, ByVal belowPc As Boolean)
        UseSI()
        Assert.Equal(phase, CInt(Calc(1, p, "MPa", 2, t, "deg. K", propertyEnum.propertyPhase)))
        Dim flag As Double = GetSpecialOutputFlags(3, False)
        Assert.Equal(belowPc, Calc(1, p, "MPa", 2, t, "deg. K", propertyEnum.propertyTempSat) <> flag)
        Assert.Equal(belowPc, Calc(1, p, "MPa", 2, t, "deg. K", propertyEnum.propertySuperheated) <> flag)
        Assert.NotEqual(0, Calc(1, p, "MPa", 2, t, "deg. K", propertyEnum.propertyCompressibilityFactor))
    End Sub

End Class
