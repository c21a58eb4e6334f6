''' <summary>
''' Checks the NBS steam path in SteamMod against the ASME IF97 path in ASMEMod97 on the same
''' inputs. CalcSteamProps computes a state from two input types, values and unit names, and reports
''' failure through cancel and message. CalcOutputProps then reads one property of that state, keyed
''' by the same two input types. Each test first sets up the output objects, the unit array, a unit
''' system and its default preferences, since these globals are changed by other tests in the shared
''' collection.
''' </summary>
<Collection("ParameterData")>
Public Class NBSTests

    Private Shared Sub UseUnitSystem(ByVal unitSystem As Integer)
        SetUpOutputParamObjects()
        SetUpUnitArray()
        ParameterData.UnitSystem = unitSystem
        LoadUnitPrefDefaults()
    End Sub

    <Fact>
    Public Sub SteamPathGivesTheASMEResultsForAPressureTemperatureState()
        UseUnitSystem(Units.UNITSYSTEM_ENGLISH)
        Dim targets() As propertyEnum = {propertyEnum.propertyPressure, propertyEnum.propertyTemperature, propertyEnum.propertyEnthalpy,
            propertyEnum.propertyDensity, propertyEnum.propertySpecificVolume, propertyEnum.propertyEntropy, propertyEnum.propertyInternalEnergy,
            propertyEnum.propertyCp, propertyEnum.propertyCv, propertyEnum.propertySonicVelocity, propertyEnum.propertyThermalConductivity,
            propertyEnum.propertyViscosity, propertyEnum.propertyPhase, propertyEnum.propertySuperheated}
        For Each target As propertyEnum In targets
            Dim cancel As Boolean, message As String = ""
            ' The state is recomputed for each target, so every read follows a fresh
            ' CalcSteamProps.
            SteamMod.CalcSteamProps(1, 100, "psia", 2, 500, "deg. F", cancel, message)
            Assert.False(cancel, message)
            Dim nbs As Double = SteamMod.CalcOutputProps(propertyEnum.propertyPressure, propertyEnum.propertyTemperature, target)
            Dim asme As Double = ASMEMod97.CalcASME97Props(1, 100, "psia", 2, 500, "deg. F", target, cancel)
            Assert.False(cancel)
            ' A relative 1e-9 plus 1e-12 absolute, so a target whose ASME value is 0 still gets a
            ' non-empty window.
            Assert.InRange(nbs, asme - Math.Abs(asme) * 0.000000001 - 1.0E-12, asme + Math.Abs(asme) * 0.000000001 + 1.0E-12)
        Next
        ' 100 psia boils at 327.8 deg. F, so 500 deg. F is 172.2 deg. F of superheat.
        Assert.InRange(SteamMod.CalcOutputProps(propertyEnum.propertyPressure, propertyEnum.propertyTemperature, propertyEnum.propertySuperheated), 172.1, 172.3)
    End Sub

    <Fact>
    Public Sub PressureOutOfRangeAsSecondInputIsReported()
        UseUnitSystem(Units.UNITSYSTEM_SI)
        Dim cancel As Boolean, message As String = ""
        ' The inputs are reversed, temperature first; 150 MPa as the second input is the one
        ' reported.
        SteamMod.CalcSteamProps(2, 300, "deg. C", 1, 150, "MPa", cancel, message)
        Assert.True(cancel)
        Assert.Equal("2nd Input Property Out Of Range", message)
    End Sub

    ' A saturated enthalpy belongs to one side: 762.68 kJ/kg is the liquid at 1 MPa, 2400 kJ/kg the
    ' vapour at 20.18 MPa; NBS gives the state the ASME path gives.
    <Theory>
    <InlineData(762.68, propertyEnum.propertySaturatedLiquid)>
    <InlineData(2400.0, propertyEnum.propertySaturatedVapor)>
    Public Sub SaturatedEnthalpyGivesItsOwnSide(ByVal enthalpy As Double, ByVal sideType As Integer)
        Dim side As propertyEnum = CType(sideType, propertyEnum)
        UseUnitSystem(Units.UNITSYSTEM_SI)
        Dim cancel As Boolean, message As String = ""
        ' The saturation side is the second input, with value 0 and no unit.
        SteamMod.CalcSteamProps(propertyEnum.propertyEnthalpy, enthalpy, "kJ/kg", side, 0, "", cancel, message)
        Assert.False(cancel, message)
        For Each target As propertyEnum In New propertyEnum() {propertyEnum.propertyPressure, propertyEnum.propertyEnthalpy, propertyEnum.propertyPhase}
            Dim asme As Double = ASMEMod97.CalcASME97Props(3, enthalpy, "kJ/kg", side, 0, "", target, cancel)
            ' Compared to 6 decimal places.
            Assert.Equal(asme, SteamMod.CalcOutputProps(propertyEnum.propertyEnthalpy, side, target), 6)
        Next
    End Sub

End Class
