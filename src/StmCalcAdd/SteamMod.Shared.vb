Option Strict On
Option Explicit On

''' <summary>The ASME (IAPWS-IF97) result conversion both parts use.</summary>
Partial Module SteamMod

    ''' <summary>
    ''' Same as GetNBSResultsInUserUnits, except for the source units. Here density is in kg/m3 and
    ''' specific volume in m3/kg. This version also handles bulk modulus, vapor pressure, saturation
    ''' temperature and kinematic viscosity.
    ''' </summary>
    Public Function GetASME97ResultsInUserUnits(ByVal PropertyValue As Double, ByVal PropertyType As propertyEnum) As Double
        ' In EXE mode any runtime error in the conversion below is skipped and execution carries
        ' on, so the value may come back unconverted.
        If EXE_Mode Then On Error Resume Next

        ' The unit string stays empty when the property has no units, and is passed that way to
        ' the converters below.
        Dim UnitString As String = ""

        If PropOutputParams(PropertyType).UsesUnits Then
            If PropOutputParams(PropertyType).UnitType = CompData.UnitEnum.unitDiffT Then
                ' Temperature differences take their unit from preferred-unit slot 7 rather than
                ' from their UnitType index.
                UnitString = ParameterData.PreferredUnits(7)
            Else
                UnitString = ParameterData.PreferredUnits(PropOutputParams(PropertyType).UnitType)
            End If
        End If

        Select Case PropertyType
            ' Bulk modulus and vapor pressure arrive in MPa like pressure, so they share the
            ' pressure converter.
            Case propertyEnum.propertyPressure, propertyEnum.propertyBulkModulus, propertyEnum.propertyVaporPressure
                PropertyValue = Units.ConvertPressure(PropertyValue, "MPa", UnitString)
            ' Saturation temperature arrives in kelvin and uses the full temperature converter,
            ' offset included.
            Case propertyEnum.propertyTemperature, propertyEnum.propertyTempSat
                PropertyValue = Units.ConvertTemperature(PropertyValue, "deg. K", UnitString, False)
            Case propertyEnum.propertyDensity
                ' The value passes through lbm/ft3 on the way, so 1000 kg/m3 becomes about 62.43
                ' lbm/ft3 before the user-unit factor is applied.
                PropertyValue *= Units.Convert_To_lbm_ft3("kg/m3") * Units.Convert_From_lbm_ft3(UnitString)
            Case propertyEnum.propertySpecificVolume
                PropertyValue *= Units.Convert_To_ft3_lbm("m3/kg") * Units.Convert_From_ft3_lbm(UnitString)
            Case propertyEnum.propertyEnthalpy, propertyEnum.propertyInternalEnergy
                PropertyValue *= Units.Convert_To_Btu_p_lbm("kJ/kg") * Units.Convert_From_Btu_p_lbm(UnitString)
            Case propertyEnum.propertyEntropy, propertyEnum.propertyCp, propertyEnum.propertyCv
                PropertyValue *= Units.Convert_To_Btu_p_lbm_R("kJ/kg-K") * Units.Convert_From_Btu_p_lbm_R(UnitString)
            Case propertyEnum.propertyViscosity
                PropertyValue *= Units.Convert_To_lbm_p_sec_ft("Pa-sec") * Units.Convert_From_lbm_p_sec_ft(UnitString)
            Case propertyEnum.propertyThermalConductivity
                PropertyValue *= Units.Convert_To_Btu_p_hr_ft_R("W/m-K") * Units.Convert_From_Btu_p_hr_ft_R(UnitString)
            Case propertyEnum.propertySonicVelocity
                PropertyValue *= Units.Convert_to_FPS("meters/sec") * Units.Convert_From_FPS(UnitString)
            Case propertyEnum.propertyQuality
                PropertyValue *= Units.Convert_From_Decimal(UnitString)
            Case propertyEnum.propertyKinematicViscosity
                ' Only an outgoing factor applies here, so the incoming value is treated as
                ' centistokes.
                PropertyValue *= Units.Convert_From_Centistoke(UnitString)
            Case propertyEnum.propertySubcooled
                ' Only a scale factor applies, with no offset, because this value is a temperature
                ' difference.
                PropertyValue *= Units.GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", UnitString)
            Case propertyEnum.propertySuperheated
                PropertyValue *= Units.GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", UnitString)
        End Select

        ' Demo mode multiplies the result by GetRandomMultiplier(0.25, 4), so a demo result does
        ' not show the computed property.
        If DemoType > 0 Then
            PropertyValue *= GetRandomMultiplier(0.25, 4)
        End If

        Return PropertyValue
    End Function

End Module
