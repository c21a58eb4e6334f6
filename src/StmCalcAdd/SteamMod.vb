Option Strict On
Option Explicit On

''' <summary>
''' Module-level state: CalcSteamProps fills the fields below, and CalcOutputProps then reads them.
''' Each output therefore reflects the most recent CalcSteamProps call, and only one calculation can
''' be in flight at a time.
''' </summary>
Module SteamMod

    Friend ResultsMatrix(,) As Double

#Region " Global Variables for Steam Properties "

    ''' <summary>
    ''' Pres, Temp and Qual are shared by both phases. The fields ending in L hold the
    ''' saturated-liquid side that StmProp returns.
    ''' </summary>
    Dim Pres As Double
    Dim Temp As Double
    Dim Enth As Double
    Dim Rho As Double
    Dim Entrop As Double
    Dim Energy As Double
    Dim Qual As Double
    Dim Gibbs As Double
    Dim Cp As Double
    Dim Cv As Double
    Dim Sound As Double
    Dim TCond As Double
    Dim DVisc As Double

    Dim EnthL As Double
    Dim RhoL As Double
    Dim EntL As Double
    Dim EnrgL As Double
    Dim CpL As Double
    Dim CvL As Double
    Dim SoundL As Double
    Dim TCondL As Double
    Dim DViscL As Double

#End Region

#Region " Steam Property Function "

    ''' <summary>
    ''' Reads the results of the last CalcSteamProps call rather than computing anything itself.
    ''' CalcSteamProps must run first with the same input pair.
    ''' </summary>
    Friend Function CalcOutputProps(ByVal Property1Type As propertyEnum, ByVal Property2Type As propertyEnum, ByVal TargetPropertyType As propertyEnum) As Double
        If EXE_Mode Then On Error Resume Next

        Dim PropArrayFlag As Boolean
        Dim PropertyArrayIndex As phaseEnum

        ' The order of checks matters. A saturated-liquid input wins over saturated-vapor, which
        ' wins over quality. Any other pair falls through to the vapor-side fields, which also
        ' hold single-phase results.
        If Property1Type = propertyEnum.propertySaturatedLiquid Or Property2Type = propertyEnum.propertySaturatedLiquid Then
            PropArrayFlag = True
            PropertyArrayIndex = phaseEnum.phaseSaturatedLiquid
        ElseIf Property1Type = propertyEnum.propertySaturatedVapor Or Property2Type = propertyEnum.propertySaturatedVapor Then
            PropArrayFlag = True
            PropertyArrayIndex = phaseEnum.phaseSaturatedVapor
        ElseIf Property1Type = propertyEnum.propertyQuality Or Property2Type = propertyEnum.propertyQuality Then
            PropArrayFlag = True
            PropertyArrayIndex = phaseEnum.phaseSaturated
        Else
            PropArrayFlag = False
            PropertyArrayIndex = phaseEnum.phaseSaturatedVapor
        End If

        ' GetPropertyResults reads the liquid-side fields only when this index is zero; every
        ' other value selects the vapor-side fields.
        CalcOutputProps = GetPropertyResults(TargetPropertyType, PropertyArrayIndex)

        If PropOutputParams(TargetPropertyType).TextOnlyOutput = False Then
            Dim TempSpecialFlag As Double
            ' Results at or below this threshold are special output flags, such as the "not valid"
            ' marker. They must not be unit-converted, or the flag value would be lost.
            TempSpecialFlag = Common.GetSpecialOutputFlags(0, True)

            If CalcOutputProps > TempSpecialFlag Then
                CalcOutputProps = GetNBSResultsInUserUnits(CalcOutputProps, TargetPropertyType)
            End If
        End If
    End Function

    ''' <summary>
    ''' PropertyUnits is not read. The target unit always comes from ParameterData.PreferredUnits.
    ''' </summary>
    Friend Function GetResultsInUserUnits(ByVal PropertyValue As Double, ByVal PropertyType As propertyEnum, ByVal PropertyUnits As String) As Double
        If EXE_Mode Then On Error Resume Next

        Dim UnitString As String = ""

        If PropOutputParams(PropertyType).UsesUnits Then
            ' Temperature differences use the preferred-unit slot 7 instead of indexing by
            ' UnitType.
            If PropOutputParams(PropertyType).UnitType = CompData.UnitEnum.unitDiffT Then
                UnitString = ParameterData.PreferredUnits(7)
            Else
                UnitString = ParameterData.PreferredUnits(PropOutputParams(PropertyType).UnitType)
            End If
        End If

        ' Most cases convert through an English intermediate: source unit to lbm, ft3 or Btu based
        ' units, then to the user's unit. Pressure and temperature use direct converters because
        ' temperature carries an offset.
        Select Case PropertyType
            Case propertyEnum.propertyPressure
                PropertyValue = Units.ConvertPressure(PropertyValue, "MPa", UnitString)
            Case propertyEnum.propertyTemperature
                PropertyValue = Units.ConvertTemperature(PropertyValue, "deg. K", UnitString, False)
            Case propertyEnum.propertyDensity
                PropertyValue *= Units.Convert_To_lbm_ft3("gram/cm3") * Units.Convert_From_lbm_ft3(UnitString)
            Case propertyEnum.propertySpecificVolume
                PropertyValue *= Units.Convert_To_ft3_lbm("cm3/gram") * Units.Convert_From_ft3_lbm(UnitString)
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
            ' Subcooling and superheat are temperature differences, so only the scale factor
            ' applies, never an offset. For example, 10 K becomes 18 in Fahrenheit or Rankine.
            Case propertyEnum.propertySubcooled
                PropertyValue *= Units.GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", UnitString)
            Case propertyEnum.propertySuperheated
                PropertyValue *= Units.GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", UnitString)
        End Select

        ' In demo mode every result is scaled by GetRandomMultiplier(0.25, 4), so the value shown
        ' is not the computed property.
        If DemoType = 0 Then
            GetResultsInUserUnits = PropertyValue
        Else
            GetResultsInUserUnits = PropertyValue * GetRandomMultiplier(0.25, 4)
        End If
    End Function

    ''' <summary>
    ''' Converts from the units StmProp works in (MPa, K, g/cm3, cm3/g, kJ/kg, kJ/kg-K, Pa-sec,
    ''' W/m-K, m/s) to the user's preferred unit.
    ''' </summary>
    Friend Function GetNBSResultsInUserUnits(ByVal PropertyValue As Double, ByVal PropertyType As propertyEnum) As Double
        If EXE_Mode Then On Error Resume Next

        Dim UnitString As String = ""

        If PropOutputParams(PropertyType).UsesUnits Then
            If PropOutputParams(PropertyType).UnitType = CompData.UnitEnum.unitDiffT Then
                UnitString = ParameterData.PreferredUnits(7)
            Else
                UnitString = ParameterData.PreferredUnits(PropOutputParams(PropertyType).UnitType)
            End If
        End If

        Select Case PropertyType
            Case propertyEnum.propertyPressure
                PropertyValue = Units.ConvertPressure(PropertyValue, "MPa", UnitString)
            Case propertyEnum.propertyTemperature
                PropertyValue = Units.ConvertTemperature(PropertyValue, "deg. K", UnitString, False)
            Case propertyEnum.propertyDensity
                PropertyValue *= Units.Convert_To_lbm_ft3("gram/cm3") * Units.Convert_From_lbm_ft3(UnitString)
            Case propertyEnum.propertySpecificVolume
                PropertyValue *= Units.Convert_To_ft3_lbm("cm3/gram") * Units.Convert_From_ft3_lbm(UnitString)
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
            Case propertyEnum.propertySubcooled
                PropertyValue *= Units.GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", UnitString)
            Case propertyEnum.propertySuperheated
                PropertyValue *= Units.GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", UnitString)
        End Select

        If DemoType > 0 Then
            PropertyValue *= GetRandomMultiplier(0.25, 4)
        End If

        Return PropertyValue
    End Function

    ''' <summary>
    ''' Converts both inputs to internal units, runs StmProp, and fills the module-level result
    ''' fields. On failure it sets CancelOp to True and puts a readable reason in ErrorMessage.
    ''' Neither is cleared on success, so the caller must initialize both.
    ''' </summary>
    Friend Sub CalcSteamProps(ByVal Property1Type As Integer, ByVal Property1Value As Double, ByVal Property1Units As String, _
                              ByVal Property2Type As Integer, ByVal Property2Value As Double, ByVal Property2Units As String, _
                              ByRef CancelOp As Boolean, ByRef ErrorMessage As String)

        ' Each call writes only the field matching its type. If both inputs have the same type,
        ' the second overwrites the first. Fields not set by either call keep their values from
        ' the previous calculation.
        Call SetInProp(Property1Type, Property1Value, Property1Units, Pres, Temp, Enth, Rho, Entrop, Qual)
        Call SetInProp(Property2Type, Property2Value, Property2Units, Pres, Temp, Enth, Rho, Entrop, Qual)

        'NOTE: There is a consequence of CHanging the stmprop.for file to correct the temperature range errors here.  The consequence is
        '      that the simple calls to saturation properties do NOT work!  These need to be calculated using design pressure and
        '      quality=0 or quality=1

        Dim IFlagX As Integer
        Dim Kflg As Integer         '0 = just return flag.  1 = give error message
        Dim ErrText As String         'The description of the error that may be reported
        Dim PropFlag As Integer

        ' Encodes the input pair as one code. Pressure (1) with temperature (2) gives 12. A second
        ' input of type 9 gives the negated first type times ten, so pressure becomes -10. Type 10
        ' gives +10.
        If Property2Type = propertyEnum.propertySaturatedLiquid Then       'Lower Sat
            PropFlag = -Property1Type * 10
        ElseIf Property2Type = propertyEnum.propertySaturatedVapor Then  'Upper Sat
            PropFlag = Property1Type * 10
        Else
            PropFlag = Property1Type * 10 + Property2Type   'i.e., PT = type 12
        End If

        'This is set to zero so we can print all the results from the call.  Kflag is modified by the call.  IFLAGX is a bit strange in that
        'we can print results for a request = 0 or 1 or request < 0 or request 38<R<157 in any combination.  R>1000 specifies saturation
        'properties.
        Kflg = 0

        'This is a general call for either the vapor phase, liquid phase, or both
        'Default to Vapor Only (Version 1)
        IFlagX = 1

        Try 'Catch Excel errors
            ' All result fields are passed by reference and overwritten by StmProp.
            StmProp(PropFlag, IFlagX, Pres, Temp, Enth, Rho, Entrop, Energy, Qual, Gibbs, Cp, Cv, Sound, TCond, DVisc, EnthL, RhoL, EntL, EnrgL, CpL, CvL, SoundL, TCondL, DViscL, Kflg)
        Catch ERR As Exception
            Common.ShowErrorMessage(ERR, "SteamMod", "CalcSteamProps")
            CancelOp = True
            ErrorMessage = ERR.Message
        End Try

        ' Only a nonzero status from StmProp leads to an error message.
        If Kflg = 0 Then Exit Sub
        'Will reach here only if an error occurred

        Select Case Kflg
            Case -1
                ErrText = "Invalid Property Combination"
            Case 1
                ErrText = "Failed to Converge"
            Case 2
                ErrText = "Indeterminate"
            Case 3
                ErrText = "Cannot Determine Saturation Properties"
            Case 4
                ErrText = "1st Input Property Out Of Range"
            Case 5
                ErrText = "2nd Input Property Out Of Range"
            Case Else
                ErrText = "Unknown Error"
        End Select

        ' Only the error paths write to CancelOp and ErrorMessage.
        CancelOp = True
        ErrorMessage = ErrText

    End Sub

    ''' <summary>
    ''' PropIndex follows the numbering in the case comments below. StateSaturation zero returns
    ''' saturated-liquid fields; any other value returns the vapor or mixture fields. Indices with
    ''' no case return the default 0.
    ''' </summary>
    Private Function GetPropertyResults(ByVal PropIndex As Integer, ByVal StateSaturation As Integer) As Double
        If EXE_Mode Then On Error Resume Next

        If StateSaturation = 0 Then     'Saturated Liquid Results
            Select Case PropIndex
                Case propertyEnum.propertyPressure              'Pressure
                    GetPropertyResults = Pres
                Case propertyEnum.propertyTemperature           'Temperature
                    GetPropertyResults = Temp
                Case propertyEnum.propertyEnthalpy              'Enthalpy
                    GetPropertyResults = EnthL
                Case propertyEnum.propertyDensity               'Density
                    GetPropertyResults = RhoL
                Case propertyEnum.propertySpecificVolume        'Specific Volume
                    ' A zero density returns 0 instead of dividing, so a missing density does not
                    ' produce Infinity.
                    If RhoL <> 0 Then
                        GetPropertyResults = 1 / RhoL
                    Else
                        GetPropertyResults = 0
                    End If
                Case propertyEnum.propertyEntropy               'Entropy
                    GetPropertyResults = EntL
                Case propertyEnum.propertyInternalEnergy        'Internal Energy
                    GetPropertyResults = EnrgL
                Case propertyEnum.propertyQuality
                    ' This quality output is valid only from 0 to 1. Outside that range it returns
                    ' the not-valid flag, while case 11 returns the raw value.
                    If Qual < 0 Or Qual > 1 Then
                        GetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                    Else
                        GetPropertyResults = Qual
                    End If
                Case propertyEnum.propertySaturatedLiquid       'Saturated Liquid (not valid results at saturation)
                    GetPropertyResults = 0
                Case propertyEnum.propertySaturatedVapor        'Saturated Vapor (not valid results at saturation)
                    GetPropertyResults = 0
                Case propertyEnum.propertyPhase                 'Quality
                    GetPropertyResults = Qual
                Case propertyEnum.propertyThermalConductivity   'Thermal Conductivity
                    GetPropertyResults = TCondL
                Case propertyEnum.propertyViscosity             'Viscosity
                    GetPropertyResults = DViscL
                Case propertyEnum.propertyCp                    'Specific Heat
                    GetPropertyResults = CpL
                Case propertyEnum.propertyCv                    'Specific Heat Ratio (actually Cv)
                    GetPropertyResults = CvL
                Case propertyEnum.propertySonicVelocity         'Sonic Velocity
                    GetPropertyResults = SoundL
                Case propertyEnum.propertyGamma                 'Heat Capacity Ratio
                    ' Double division does not raise an error. A zero Cv gives Infinity or NaN
                    ' here.
                    GetPropertyResults = CpL / CvL
                ' These indices return the default 0 because temperature differences have no
                ' meaning at saturation.
                Case propertyEnum.propertyPrandtlNumber To propertyEnum.propertyVaporPressure 'Temperature Difference - Not Valid Results at Saturation
                Case propertyEnum.propertySubcooled
                    GetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Case propertyEnum.propertySuperheated 'Temperature Difference (between superheated state and dew point)
                    GetPropertyResults = Common.GetSpecialOutputFlags(3, False)
            End Select
            'These results are only valid for Saturated Liquid State, return N/A otherwise
        Else
            Dim TSat As Double                                       'Need saturation temp to calculate Temperature Differences
            Dim R2 As Integer
            Dim TCtr As Integer                                    'Need to return dewpoint temp to calculate Subcooled T, must call with Pressure input
            Dim Pres_PSIA As Double
            Dim IPFlag As Integer

            Select Case PropIndex
                Case propertyEnum.propertyPressure              'Pressure
                    GetPropertyResults = Pres
                Case propertyEnum.propertyTemperature           'Temperature
                    GetPropertyResults = Temp
                Case propertyEnum.propertyEnthalpy              'Enthalpy
                    GetPropertyResults = Enth
                Case propertyEnum.propertyDensity               'Density
                    GetPropertyResults = Rho
                Case propertyEnum.propertySpecificVolume        'Specific Volume
                    If Rho <> 0 Then
                        GetPropertyResults = 1 / Rho
                    Else
                        GetPropertyResults = 0
                    End If
                Case propertyEnum.propertyEntropy               'Entropy
                    GetPropertyResults = Entrop
                Case propertyEnum.propertyInternalEnergy        'Internal Energy
                    GetPropertyResults = Energy
                Case propertyEnum.propertyQuality
                    If Qual < 0 Or Qual > 1 Then
                        GetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                    Else
                        GetPropertyResults = Qual
                    End If
                Case propertyEnum.propertySaturatedLiquid       'Saturated Liquid (not valid results at saturation)
                    GetPropertyResults = 0
                Case propertyEnum.propertySaturatedVapor        'Saturated Vapor (not valid results at saturation)
                    GetPropertyResults = 0
                Case propertyEnum.propertyPhase                 'Quality
                    GetPropertyResults = Qual
                Case propertyEnum.propertyThermalConductivity   'Thermal Conductivity
                    GetPropertyResults = TCond
                Case propertyEnum.propertyViscosity             'Viscosity
                    GetPropertyResults = DVisc
                Case propertyEnum.propertyCp                    'Specific Heat
                    GetPropertyResults = Cp
                Case propertyEnum.propertyCv                    'Specific Heat Ratio (actually Cv)
                    GetPropertyResults = Cv
                Case propertyEnum.propertySonicVelocity         'Sonic Velocity
                    GetPropertyResults = Sound
                Case propertyEnum.propertyGamma                 'Heat Capacity Ratio
                    GetPropertyResults = Cp / Cv
                Case propertyEnum.propertySubcooled             'Subcooling
                    ' StmProp reports a subcooled state by setting Qual to -1, and a superheated
                    ' one by -2 (see case 25). Any other value means the difference does not
                    ' apply.
                    Select Case Qual
                        Case -1                                    'Subcooling Relationship (-1 is a possible output of the Steam Subroutine call
                            'Need to Calculate Dewpoint and Saturated Temp
                            Pres_PSIA = Units.ConvertPressure(Pres, "MPa", "psia")
                            IPFlag = 0  'We want the Dewpoint
                            TCtr = -1  'Get Temperature
                            R2 = 2
                            TSat = 0  'Initial guess - don't care for dewpoint
                            TSat = StmCalc(IPFlag, TCtr, R2, TSat, Pres_PSIA)
                            ' StmCalc returns Rankine. Dividing by 1.8 gives kelvin, for example
                            ' 540 R becomes 300 K, so the difference with Temp is in kelvin.
                            TSat = TSat / 1.8   'Output is in Rankine
                            GetPropertyResults = TSat - Temp
                        Case Else         'Subcooled Temp Diff not valid if not a subcooled state
                            GetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                    End Select
                Case propertyEnum.propertySuperheated 'Superheat Temp Diff (Diff between Temp and Saturated)
                    Select Case Qual
                        Case -2
                            'Need to Calculate Saturated Temp
                            Pres_PSIA = Units.ConvertPressure(Pres, "MPa", "psia")
                            IPFlag = 0
                            TCtr = -1  'Get Temperature
                            R2 = 2
                            TSat = 0  'Initial guess
                            TSat = StmCalc(IPFlag, TCtr, R2, TSat, Pres_PSIA)
                            TSat = TSat / 1.8   'Output is in Rankine
                            GetPropertyResults = Temp - TSat
                        Case Else         'Superheat Temp Diff not valid if not a superheated state
                            GetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                    End Select
            End Select
        End If
    End Function

    ''' <summary>
    ''' Converts one input to the units StmProp expects and stores it in the matching ByRef field.
    ''' These parameters shadow the module fields of the same name. Types not listed here, including
    ''' 7, set nothing.
    ''' </summary>
    Private Sub SetInProp(ByVal IFlag As Integer, ByVal InValue As Double, ByVal InUnits As String, _
                          ByRef Pres As Double, ByRef Temp As Double, ByRef Enth As Double, ByRef Rho As Double, ByRef Entrop As Double, ByRef Qual As Double)
        If EXE_Mode Then On Error Resume Next

        Select Case IFlag
            Case propertyEnum.propertyPressure 'Pressure - MPa
                Pres = Units.ConvertPressure(InValue, InUnits, "MPa")
            Case propertyEnum.propertyTemperature 'Temperature - deg. K
                Temp = Units.ConvertTemperature(InValue, InUnits, "deg. K", False)
            Case propertyEnum.propertyEnthalpy 'Enthalpy - kJ / kg
                Enth = InValue * Units.Convert_To_Btu_p_lbm(InUnits) * Units.Convert_From_Btu_p_lbm("kJ/kg")
            Case propertyEnum.propertyDensity 'Density - g/cc (kg/m3)
                Rho = InValue * Units.Convert_To_lbm_ft3(InUnits) * Units.Convert_From_lbm_ft3("gram/cm3")
            Case propertyEnum.propertySpecificVolume 'Specific Volume - cm3/g (m3/kg)
                ' Specific volume is stored as its inverse, density. For example, 2 ft3/lbm
                ' becomes 0.5 lbm/ft3 before being converted to gram/cm3.
                Rho = InValue * Units.Convert_To_ft3_lbm(InUnits)
                Rho = (1 / Rho) * Units.Convert_From_lbm_ft3("gram/cm3")  ' Invert value and convert to gram/cm3
            Case propertyEnum.propertyEntropy 'Entropy - kJ/kg-K
                Entrop = InValue * Units.Convert_To_Btu_p_lbm_R(InUnits) * Units.Convert_From_Btu_p_lbm_R("kJ/kg-K")
            Case propertyEnum.propertyQuality 'Quality - Decimal
                Qual = InValue * Units.Convert_To_Decimal(InUnits)
        End Select
    End Sub

#End Region

End Module
