' Computes water and steam properties from two independent inputs and writes them, in the user's
' chosen units, into a shared matrix. CalcSteamProps converts both inputs into module fields in
' base units (MPa, K, kJ/kg, g/cm3, kJ/kg-K), packs the two property types into one integer flag
' and hands the fields to StmProp. CalcOutputProps must follow a successful CalcSteamProps: it
' reads those same fields through GetPropertyResults and stores one state's row or column in
' ResultsMatrix, converting each value through GetResultsInUserUnits. The module fields are the
' only link between the two calls, so each new state overwrites the previous one.
Option Strict On
Option Explicit On

Module SteamMod

#Region " Steam Props Functions"

    ''' <summary>
    ''' Indexed from 1, with one dimension per shown parameter and the other per calculated state;
    ''' which dimension is which follows CompData.OutputData.RowColOrder. It is never sized in this
    ''' module, so it must be ReDim'd before CalcOutputProps writes into it.
    ''' </summary>
    Friend ResultsMatrix(,) As Double

#Region " Variables "

    ''' <summary>
    ''' State of the last calculated point in base units. SetInProp and StmProp write these fields,
    ''' and GetPropertyResults reads them when its selector is not zero.
    ''' </summary>
    Private Pres As Double
    Private Temp As Double
    Private Enth As Double
    Private Rho As Double
    Private Entrop As Double
    Private Energy As Double
    Private Qual As Double
    Private Gibbs As Double
    Private Cp As Double
    Private Cv As Double
    Private Sound As Double
    Private TCond As Double
    Private DVisc As Double

    ''' <summary>
    ''' Liquid-side counterparts of the fields above. GetPropertyResults returns these instead when
    ''' its StateSaturation argument is zero.
    ''' </summary>
    Private EnthL As Double
    Private RhoL As Double
    Private EntL As Double
    Private EnrgL As Double
    Private CpL As Double
    Private CvL As Double
    Private SoundL As Double
    Private TCondL As Double
    Private DViscL As Double

#End Region

    ''' <summary>
    ''' Writes one state's shown parameters into ResultsMatrix at set position RangeSetNum. Index 0
    ''' of RowColOrder applies in single-point mode and index 1 in every other mode, so each mode
    ''' can orient its grid separately. Example: with column data and RangeSetNum 2, parameter 3 is
    ''' stored at (3, 2); with row data it is stored at (2, 3).
    ''' </summary>
    Friend Sub CalcOutputProps(ByVal RangeSetNum As Long, ByVal Property1Type As Integer, _
                               ByVal Property2Type As Integer)

        Dim prop As Integer
        Dim ParamIndex As Integer
        Dim ColIndex As Integer
        Dim RowIndex As Integer
        Dim tempResults As Double

        ' When EXE_Mode is set, a run-time error skips to the next statement, so one failing
        ' property does not stop the rest of the state from being stored.
        If EXE_Mode Then On Error Resume Next

        '-----------------------------------------------------------

        Dim i As Integer
        Dim tempRowColOrder As rowcolEnum
        Dim tempPropertyType As propertyEnum

        'Setup the row col order for possible single or two point modes
        Select Case MainForm.InputMode
            Case inputmodeEnum.inputmodeSingle
                i = 0
            Case Else
                i = 1
        End Select
        tempRowColOrder = CompData.OutputData.RowColOrder(i)

        'Determine if one of the input properties is a special property
        'Priority goes to undefined, then pressure, then temperature
        If Property1Type = propertyEnum.propertySaturatedLiquid Or
                Property2Type = propertyEnum.propertySaturatedLiquid Then
            ' Saturated liquid on either input is tested first, so it takes priority even when the
            ' other input is quality. The selector chosen here is passed on to GetPropertyResults,
            ' which reads the liquid-side fields only when the selector is zero.
            tempPropertyType = propertyEnum.propertyUndefined

        ElseIf Property1Type = propertyEnum.propertySaturatedVapor Or
                Property2Type = propertyEnum.propertySaturatedVapor Then
            tempPropertyType = propertyEnum.propertyPressure

        ElseIf Property1Type = propertyEnum.propertyQuality Or
                Property2Type = propertyEnum.propertyQuality Then
            tempPropertyType = propertyEnum.propertyTemperature

        Else
            tempPropertyType = propertyEnum.propertyPressure
        End If

        'Loop thru the props shown and create results matrix
        '  & convert to user units.
        For ParamIndex = 1 To CompData.OutputData.ShownParameters.Length - 1
            ' prop is the property's enum value. It indexes PropOutputParams and also picks the
            ' case in GetPropertyResults.
            prop = CompData.OutputData.ShownParameters(ParamIndex).PropertyIndex

            If tempRowColOrder = rowcolEnum.rowcolColData Then
                RowIndex = ParamIndex
                ColIndex = CInt(RangeSetNum)
            Else
                RowIndex = CInt(RangeSetNum)
                ColIndex = ParamIndex
            End If

            ' Text-only parameters bypass unit conversion and are stored exactly as
            ' GetPropertyResults returns them.
            If PropOutputParams(prop).TextOnlyOutput Then
                ResultsMatrix(RowIndex, ColIndex) = GetPropertyResults(prop, tempPropertyType)

            Else
                tempResults = GetPropertyResults(prop, tempPropertyType)
                'If Not special output flag condition then set results in user units
                If tempResults > GetSpecialOutputFlags(0, True) Then
                    ResultsMatrix(RowIndex, ColIndex) = GetResultsInUserUnits(tempResults, CType(prop, propertyEnum), _
                                           CompData.OutputData.ShownParameters(ParamIndex).Units)
                Else
                    ResultsMatrix(RowIndex, ColIndex) = tempResults
                End If
            End If
        Next ParamIndex

    End Sub

    ''' <summary>
    ''' Converts a base-unit value into PropertyUnits. Most cases pass through an English-unit
    ''' intermediate: multiply by the factor from the base unit to that intermediate, then by the
    ''' factor from the intermediate to the user unit. Types with no case, such as gamma and phase,
    ''' are returned unscaled. SetInProp performs the reverse conversions.
    ''' </summary>
    Friend Function GetResultsInUserUnits(ByVal PropertyValue As Double, _
           ByVal PropertyType As propertyEnum, ByVal PropertyUnits As String) As Double

        If EXE_Mode Then On Error Resume Next

        '-----------------------------------------------------------

        'NOTE: CHANGES TO CONVERSION FACTOR VALUES BETWEEN BASE UNITS AND USER UNITS
        'MUST BE MADE IN BOTH PROCEDURES.


        Select Case PropertyType

            Case propertyEnum.propertyPressure 'base MPa
                PropertyValue = ConvertPressure(PropertyValue, "MPa", PropertyUnits)

            Case propertyEnum.propertyTemperature 'base K
                ' Temperature needs its own converter because scales such as Celsius and
                ' Fahrenheit differ by an offset, which a single multiplier cannot express.
                PropertyValue = ConvertTemperature(PropertyValue, "deg. K", PropertyUnits, False)

            Case propertyEnum.propertyDensity 'base gm/cc
                PropertyValue = PropertyValue * Convert_To_lbm_ft3("gram/cm3") * _
                                                Convert_From_lbm_ft3(PropertyUnits)

            Case propertyEnum.propertySpecificVolume 'base cc/gm
                PropertyValue = PropertyValue * Convert_To_ft3_lbm("cm3/gram") * _
                                                Convert_From_ft3_lbm(PropertyUnits)

            Case propertyEnum.propertyEnthalpy, propertyEnum.propertyInternalEnergy 'base kJ/kg
                PropertyValue = PropertyValue * Convert_To_Btu_p_lbm("kJ/kg") * _
                                                Convert_From_Btu_p_lbm(PropertyUnits)

            Case propertyEnum.propertyEntropy, propertyEnum.propertyCp, propertyEnum.propertyCv 'base kJ/kg-K

                PropertyValue = PropertyValue * Convert_To_Btu_p_lbm_R("kJ/kg-K") * _
                                                Convert_From_Btu_p_lbm_R(PropertyUnits)

            Case propertyEnum.propertyViscosity ' base Pa-sec
                PropertyValue = PropertyValue * Convert_To_lbm_p_sec_ft("Pa-sec") * _
                                                Convert_From_lbm_p_sec_ft(PropertyUnits)

            Case propertyEnum.propertyThermalConductivity ' base W/m-K
                PropertyValue = PropertyValue * Convert_To_Btu_p_hr_ft_R("W/m-K") * _
                                                Convert_From_Btu_p_hr_ft_R(PropertyUnits)

            Case propertyEnum.propertySonicVelocity 'base m/sec
                PropertyValue = PropertyValue * Convert_to_FPS("meters/sec") * _
                                                Convert_From_FPS(PropertyUnits)

            Case propertyEnum.propertyQuality 'base decimal
                PropertyValue = PropertyValue * Convert_From_Decimal(PropertyUnits)

            Case propertyEnum.propertySubcooled 'base deg. K
                ' Subcooling and superheat are temperature differences, so only a scale factor is
                ' applied, with no offset. A 10 K difference is 18 degrees on the Fahrenheit or
                ' Rankine scale.
                PropertyValue = PropertyValue * GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", PropertyUnits)

            Case propertyEnum.propertySuperheated 'base deg. K
                PropertyValue = PropertyValue * GetConversionFactor(CompData.UnitEnum.unitDiffT, "Deg. K", PropertyUnits)
        End Select

        ' When DemoType is nonzero, every converted value is multiplied by whatever
        ' GetRandomMultiplier(0.25, 4.0) returns.
        If DemoType = 0 Then
            Return PropertyValue
        Else
            Return PropertyValue * GetRandomMultiplier(0.25, 4.0)
        End If
    End Function

    ''' <summary>
    ''' Sets the module state for one point. CancelOp is only ever set to True here and never
    ''' cleared, so the caller must reset it before calling. A failure inside StmProp arrives either
    ''' as an exception or as a nonzero ErrCode; both cases set CancelOp, and an error code also
    ''' shows a message box.
    ''' </summary>
    Friend Sub CalcSteamProps(ByVal Property1Type As Integer, ByVal Property1Value As Double, _
            ByVal Property1Units As String, ByVal Property2Type As Integer, ByVal Property2Value As Double, _
            ByVal Property2Units As String, ByRef CancelOp As Boolean)

        'This procedure calculates the fluid properties using the two independent
        'input properties.
        'Note: This procedure will only calculate saturation props if the flags are specified as
        '   temperature or pressure.

        Dim ErrCode As Integer
        Dim Iflag As Integer

        Dim IFlag2 As Integer
        Dim straSteamErrorText As String

        'Now Go Find The Values Of The Independent Properties
        Call SetInProp(Property1Type, Property1Value, Property1Units, _
                                        Pres, Temp, Enth, Rho, Entrop, Qual)

        ' Each SetInProp call writes only the field that matches its type. The saturated types
        ' match no case there, so with a saturated input only the other value is converted. All
        ' remaining fields still hold the previous state's values when StmProp is called.
        Call SetInProp(Property2Type, Property2Value, Property2Units, _
                                      Pres, Temp, Enth, Rho, Entrop, Qual)

        'Convert The Independant Flags into An Integer IFlag
        If Property2Type = propertyEnum.propertySaturatedLiquid Then
            ' The two types are packed as first*10 + second. A saturated second property drops the
            ' second digit and signals its side by sign: negative for liquid, positive for vapor.
            ' For example, types 2 and 3 give 23, while type 2 with saturated liquid gives -20 and
            ' with saturated vapor gives 20. A saturated property is therefore only recognised in
            ' the second position.
            Iflag = -Property1Type * 10
        ElseIf Property2Type = propertyEnum.propertySaturatedVapor Then
            Iflag = Property1Type * 10
        Else
            Iflag = Property1Type * 10 + Property2Type
        End If

        'Perform Error Number Initialization
        ErrCode = 0

        IFlag2 = 1

        ' If StmProp throws, the message is shown and the operation is cancelled. ErrCode still
        ' holds the 0 set just above unless StmProp changed it first, so normally no second
        ' message follows.
        Try
            Call StmProp(Iflag, IFlag2, Pres, Temp, Enth, Rho, Entrop, Energy, _
                        Qual, Gibbs, Cp, Cv, Sound, TCond, DVisc, _
                        EnthL, RhoL, EntL, EnrgL, CpL, CvL, SoundL, _
                        TCondL, DViscL, ErrCode)

        Catch ex As Exception
            Common.ShowErrorMessage(ex, "SteamMod", "CalcSteamProps")
            CancelOp = True
        End Try

        ' A zero code means success, and CancelOp is left as the caller set it.
        If ErrCode = 0 Then Exit Sub

        'Get the appropriate dialog box error message.
        Select Case ErrCode
            ' ErrCode is set only by StmProp. Codes -1 to 5 have their own text, and any other
            ' value falls back to a generic message.
            Case -1
                straSteamErrorText = "Invalid Property Combination"
            Case 1
                straSteamErrorText = "Failed to Converge"
            Case 2
                straSteamErrorText = "Indeterminate"
            Case 3
                straSteamErrorText = "Cannot Determine Saturation Properties"
            Case 4
                straSteamErrorText = "1st Input Property Out Of Range"
            Case 5
                straSteamErrorText = "2nd Input Property Out Of Range"
            Case Else
                straSteamErrorText = "Unknown Error"
        End Select

        'Prevent calculation in case of error and display to user.
        CancelOp = True
        MsgBox(straSteamErrorText, MsgBoxStyle.Exclamation, RENVEVIAAppName)
    End Sub

    ''' <summary>
    ''' Returns one property of the last computed state, in base units, from the module fields. When
    ''' StateSaturation is 0, enthalpy, density, entropy, energy, transport properties and heat
    ''' capacities come from the liquid-side fields. Pressure, temperature and quality come from the
    ''' shared fields in both branches. A property with no matching case returns 0, the default
    ''' value of the function.
    ''' </summary>
    Private Function GetPropertyResults(ByVal PropIndex As Integer, _
            ByVal StateSaturation As Integer) As Double
        ' Output props given the independent variables from
        ' main form setup (Pres, Temp, Enthalpy, Density & Entropy).

        If EXE_Mode Then On Error Resume Next

        '-----------------------------------------------------------

        If StateSaturation = 0 Then

            Select Case PropIndex

                Case propertyEnum.propertyPressure 'Pressure
                    GetPropertyResults = Pres

                Case propertyEnum.propertyTemperature 'Temperature
                    GetPropertyResults = Temp

                Case propertyEnum.propertyEnthalpy 'Enthalpy
                    GetPropertyResults = EnthL

                Case propertyEnum.propertyDensity 'Density
                    GetPropertyResults = RhoL

                Case propertyEnum.propertySpecificVolume 'Specific Vol.
                    ' A zero density returns 0 instead of dividing. Otherwise, for example, RhoL
                    ' 0.5 g/cm3 gives 2 cm3/g.
                    If RhoL <> 0.0# Then
                        GetPropertyResults = 1.0# / RhoL
                    Else
                        GetPropertyResults = 0.0#
                    End If

                Case propertyEnum.propertyEntropy 'Entropy
                    GetPropertyResults = EntL

                Case propertyEnum.propertyInternalEnergy 'Internal Energy
                    GetPropertyResults = EnrgL

                Case propertyEnum.propertyQuality 'Quality
                    ' Quality outside 0 to 1 is replaced by the flag value from
                    ' GetSpecialOutputFlags(3, False).
                    If Qual < 0.0# Or Qual > 1.0# Then
                        GetPropertyResults = GetSpecialOutputFlags(3, False)
                    Else
                        GetPropertyResults = Qual
                    End If

                Case propertyEnum.propertySaturatedLiquid, propertyEnum.propertySaturatedVapor
                    GetPropertyResults = 0.0#

                    '-------
                Case propertyEnum.propertyPhase 'Quality (s,h, etc)
                    ' Phase returns the raw quality, including values that the quality case
                    ' replaces with a flag.
                    GetPropertyResults = Qual

                Case propertyEnum.propertyThermalConductivity 'Thermal Cond.
                    GetPropertyResults = TCondL

                Case propertyEnum.propertyViscosity 'Viscosity
                    GetPropertyResults = DViscL

                Case propertyEnum.propertyCp 'Cp
                    GetPropertyResults = CpL

                Case propertyEnum.propertyCv 'Cv
                    GetPropertyResults = CvL

                Case propertyEnum.propertySonicVelocity 'Sonic Velocity
                    GetPropertyResults = SoundL

                Case propertyEnum.propertyGamma 'Specific Heat Ratio (Cp/Cv)
                    GetPropertyResults = CpL / CvL

                ' Subcooling and superheat are not computed on the liquid-side path, and always
                ' return the flag.
                Case propertyEnum.propertySubcooled
                    GetPropertyResults = GetSpecialOutputFlags(3, False)

                Case propertyEnum.propertySuperheated
                    GetPropertyResults = GetSpecialOutputFlags(3, False)

            End Select

        Else
            Dim Pres_PSIA As Double
            Dim SatTemp As Double

            Select Case PropIndex

                Case propertyEnum.propertyPressure 'Pressure
                    GetPropertyResults = Pres

                Case propertyEnum.propertyTemperature 'Temperature
                    GetPropertyResults = Temp

                Case propertyEnum.propertyEnthalpy 'Enthalpy
                    GetPropertyResults = Enth

                Case propertyEnum.propertyDensity 'Density
                    GetPropertyResults = Rho

                Case propertyEnum.propertySpecificVolume 'Spec Volume
                    If Rho <> 0.0# Then
                        GetPropertyResults = 1.0# / Rho
                    Else
                        GetPropertyResults = 0.0#
                    End If

                Case propertyEnum.propertyEntropy 'Entropy
                    GetPropertyResults = Entrop

                Case propertyEnum.propertyInternalEnergy 'Energy
                    GetPropertyResults = Energy

                Case propertyEnum.propertyQuality 'Quality
                    If Qual < 0.0# Or Qual > 1.0# Then
                        GetPropertyResults = GetSpecialOutputFlags(3, False)
                    Else
                        GetPropertyResults = Qual
                    End If

                Case propertyEnum.propertySaturatedLiquid, propertyEnum.propertySaturatedVapor
                    GetPropertyResults = 0.0#

                    '-------
                Case propertyEnum.propertyPhase 'Quality (s,h, etc)
                    GetPropertyResults = Qual

                Case propertyEnum.propertyThermalConductivity 'Thermal Cond.
                    GetPropertyResults = TCond

                Case propertyEnum.propertyViscosity 'Viscosity
                    GetPropertyResults = DVisc

                Case propertyEnum.propertyCp 'Cp
                    GetPropertyResults = Cp

                Case propertyEnum.propertyCv 'Cv
                    GetPropertyResults = Cv

                Case propertyEnum.propertySonicVelocity 'Sonic Velocity
                    GetPropertyResults = Sound

                Case propertyEnum.propertyGamma 'Specific Heat Ratio (Cp/Cv)
                    GetPropertyResults = Cp / Cv

                Case propertyEnum.propertySubcooled

                    ' Do calculation based on Pressure curve
                    Select Case Qual
                        ' Subcooling is computed only when Qual holds -1. StmCalc is given the
                        ' pressure in psia, and its result is divided by 1.8 so it can be compared
                        ' with Temp in kelvin. The result is saturation temperature minus actual
                        ' temperature, so 373.15 K against 353.15 K gives 20.
                        Case -1
                            'Calculate the DT from the saturation temperature
                            Pres_PSIA = ConvertPressure(Pres, "MPa", "psia")

                            SatTemp = StmCalc(0, -1, 2, 0.0, Pres_PSIA)
                            SatTemp = SatTemp / 1.8
                            GetPropertyResults = SatTemp - Temp
                        Case Else
                            GetPropertyResults = GetSpecialOutputFlags(3, False)
                    End Select

                Case propertyEnum.propertySuperheated

                    Select Case Qual
                        ' Mirrors the subcooled case when Qual holds -2, with the subtraction
                        ' reversed, so a state 30 K above saturation returns 30.
                        Case -2
                            'Calculate the DT from the saturation temperature
                            Pres_PSIA = ConvertPressure(Pres, "MPa", "psia")

                            SatTemp = StmCalc(0, -1, 2, 0.0, Pres_PSIA)
                            SatTemp = SatTemp / 1.8
                            GetPropertyResults = Temp - SatTemp
                        Case Else
                            GetPropertyResults = GetSpecialOutputFlags(3, False)
                    End Select

            End Select
        End If

    End Function

    ''' <summary>
    ''' Converts one input from user units into the base unit and stores it in the matching ByRef
    ''' argument. The caller passes the module fields, so these parameters shadow them and the
    ''' writes land in module state. Types with no assignment, including internal energy and the
    ''' saturated types, leave every argument unchanged.
    ''' </summary>
    Private Sub SetInProp(ByVal IFlag As Integer, ByVal InValue As Double, _
          ByVal InUnits As String, ByRef Pres As Double, ByRef Temp As Double, _
          ByRef Enth As Double, ByRef Rho As Double, ByRef Entrop As Double, _
          ByRef Qual As Double)

        If EXE_Mode Then On Error Resume Next

        '-----------------------------------------------------------

        Select Case IFlag
            Case propertyEnum.propertyPressure  'Pressure
                Pres = ConvertPressure(InValue, InUnits, "MPa")
            Case propertyEnum.propertyTemperature  'Temperature
                Temp = ConvertTemperature(InValue, InUnits, "deg. K", False)
            Case propertyEnum.propertyEnthalpy  'Enthalpy
                Enth = InValue * Convert_To_Btu_p_lbm(InUnits) * _
                                              Convert_From_Btu_p_lbm("kJ/kg")

            Case propertyEnum.propertyDensity
                Rho = InValue * Convert_To_lbm_ft3(InUnits) * _
                                        Convert_From_lbm_ft3("gram/cm3")

            Case propertyEnum.propertySpecificVolume
                Rho = InValue * Convert_To_ft3_lbm(InUnits)
                ' Specific volume is stored as density. The input is converted to ft3/lbm,
                ' inverted to lbm/ft3, then scaled to g/cm3. For example, 0.02 ft3/lbm becomes 50
                ' lbm/ft3 before the last factor is applied.
                Rho = 1.0# / Rho * Convert_From_lbm_ft3("gram/cm3")

            Case propertyEnum.propertyEntropy
                Entrop = InValue * Convert_To_Btu_p_lbm_R(InUnits) * _
                                          Convert_From_Btu_p_lbm_R("kJ/kg-K")

            Case propertyEnum.propertyInternalEnergy

            Case propertyEnum.propertyQuality 'Quality
                ' Quality is stored as a fraction, matching the 0 to 1 range that
                ' GetPropertyResults checks.
                Qual = InValue * Convert_To_Decimal(InUnits)

            Case Else
        End Select

    End Sub

#End Region

End Module
