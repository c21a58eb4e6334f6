' Computes one water/steam property from two given properties. CalcASME97Props orders and converts
' the inputs and picks a region: 4 for saturation inputs, otherwise the result of the region
' finders. It then solves for whichever of pressure, temperature, density or quality is missing
' and asks GetASME97PropertyResults for the target. Region 3 states and saturated states at or
' above T1max get their density from IterateToGetDasme, starting from
' InitialDensityGuessPT_Region3. The solvers share ErrorFlag and ErrorNumber; ErrorMessage turns
' that number into text after a call.
Partial Friend Module ASMEMod97

    '*****CONSTANTS********************************************

    Private Const Tmin As Double = 273.15               '  Minimum temperature (K) (= 0 deg Celsius)
    ''' <summary>
    ''' With pressure input in region 2, pressures below this start the temperature search at the
    ''' saturation temperature; pressures at or above it start at the region 2/3 boundary
    ''' temperature.
    ''' </summary>
    Private Const P3Min As Double = 16.529              ' min pressure for region 3  (Mpa)
    ''' <summary>
    ''' Splits the saturated-vapor enthalpy search into two temperature brackets, Tmin to T_HvMax
    ''' and T_HvMax to Tc.
    ''' </summary>
    Private Const T_HvMax As Double = 508.15            ' temperature of maximum saturated vapor enthalpy (K)
    ''' <summary>
    ''' A saturated-vapor enthalpy at or below this value is searched over one bracket; a larger
    ''' value can match two saturation temperatures, so both brackets are searched.
    ''' </summary>
    Private Const HvatTmin As Double = 2500.9           ' saturated vapor enthalpy at Tmin

    ''' <summary>
    ''' Returns the target property in user units, or a special flag value on error. Property types
    ''' handled here are 1 pressure, 2 temperature, 3 enthalpy, 4 density, 5 specific volume, 6
    ''' entropy, 8 quality, 9 saturated liquid and 10 saturated vapor. Cancel_Op is set only when no
    ''' region case matches. The result is then the function's default 0, without unit conversion.
    ''' </summary>
    Friend Function CalcASME97Props(Property1Type As Integer, Property1Value As Double, Property1Units As String, Property2Type As Integer, Property2Value As Double, Property2Units As String, _
                                    TargetPropertyType As GlobalMod.propertyEnum, ByRef Cancel_Op As Boolean) As Double
        ' In EXE mode a runtime error skips to the next statement, so later steps run on whatever
        ' values were already set; the same switch appears in each routine below.
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If
        ' Module-level error state is reset on every call, so a failure from an earlier call
        ' cannot block this one.
        CurrentInterpValRegion = 0
        ErrorFlag = False
        ErrorNumber = 0

        Dim Dasme, Pasme, InProp1, InProp2, Quality As Double
        Dim Region As Integer
        Dim IsSaturated As Boolean
        Dim SatState As Integer
        Dim Tasme, DasmeLiq, DasmeVap, PropLiq, PropVap, MinOutputFlag As Double

        ' Inputs are ordered by type number so each pair is handled one way only. For example,
        ' entropy (6) with pressure (1) is swapped to pressure first, entropy second.
        If Property1Type > Property2Type Then
            Common.Swap(Property1Type, Property2Type)
            Common.Swap(Property1Value, Property2Value)
            Common.Swap(Property1Units, Property2Units)
        End If

        ' Saturated liquid and vapor fix quality at 0 and 1 with SatState 0 or 1. A quality input
        ' uses SatState 2 with the given value, which must lie in 0 to 1 or error 9180 is raised.
        If Property2Type = 9 Then
            IsSaturated = True
            SatState = 0
            Quality = 0
        ElseIf Property2Type = 10 Then
            IsSaturated = True
            SatState = 1
            Quality = 1
        ElseIf Property2Type = 8 Then
            IsSaturated = True
            SatState = 2
            Quality = SetASME97InProp(Property2Type, Property2Value, Property2Units)
            If Quality < 0 Or Quality > 1 Then
                ErrorNumber = 9180
                ErrorFlag = True
            End If
        Else
            IsSaturated = False
            SatState = 2
            ' For a single-phase pair no quality applies, so Quality holds a special flag value.
            Quality = Common.GetSpecialOutputFlags(3, False)
        End If

        If Not ErrorFlag Then
            If IsSaturated Then
                ' Every saturation input is treated as region 4, and the first property is checked
                ' against the saturation limits for its state before anything is solved.
                InProp1 = SetASME97InProp(Property1Type, Property1Value, Property1Units)
                Region = 4
                ErrorFlag = CheckSaturatedPropertyLimits(Property1Type, InProp1, SatState)
                If Not ErrorFlag Then
                    If Property1Type = 2 Then
                        Tasme = InProp1
                        Pasme = GetPsat(Tasme)
                        ' At or above T1max the saturated densities come from region-3 solves
                        ' rather than region-4 formulas.
                        If Tasme >= T1max Then
                            If SatState = 2 Then
                                ' For a mixture, liquid and vapor densities are each solved at the
                                ' saturation pressure, matching the given temperature (type 2),
                                ' before the quality mix below.
                                DasmeLiq = InitialDensityGuessPT_Region3(Pasme, Tasme, True, 0)
                                IterateToGetDasme(2, InProp1, SatState, Region, Pasme, Tasme, DasmeLiq)
                                DasmeVap = InitialDensityGuessPT_Region3(Pasme, Tasme, True, 1)
                                IterateToGetDasme(2, InProp1, SatState, Region, Pasme, Tasme, DasmeVap)
                                ' The two-phase specific volume is taken linearly on quality
                                ' between the liquid and vapor volumes. For example, liquid 600,
                                ' vapor 100 and quality 0.25 give 1 / (1/600 + 0.25 × (1/100 −
                                ' 1/600)) = 267.
                                Dasme = 1 / (1 / DasmeLiq + Quality * (1 / DasmeVap - 1 / DasmeLiq))
                            Else
                                Dasme = InitialDensityGuessPT_Region3(Pasme, Tasme, True, SatState)
                                IterateToGetDasme(2, InProp1, SatState, Region, Pasme, Tasme, Dasme)
                            End If
                        Else
                            ' Below T1max the region-4 result for property 4 (density) is used
                            ' directly, with the current quality.
                            Dasme = GetASME97PropertyResults(4, SatState, Region, Pasme, Tasme, Dasme, Quality)
                        End If
                    ElseIf Property1Type = 1 Then
                        Pasme = InProp1
                        Tasme = GetTsat(Pasme)
                        If Tasme >= T1max Then
                            If SatState = 2 Then
                                DasmeLiq = InitialDensityGuessPT_Region3(Pasme, Tasme, True, 0)
                                ' Same two-density approach as the temperature branch, except that
                                ' each solve matches the given pressure (type 1).
                                IterateToGetDasme(1, InProp1, SatState, Region, Pasme, Tasme, DasmeLiq)
                                DasmeVap = InitialDensityGuessPT_Region3(Pasme, Tasme, True, 1)
                                IterateToGetDasme(1, InProp1, SatState, Region, Pasme, Tasme, DasmeVap)
                                Dasme = 1 / (1 / DasmeLiq + Quality * (1 / DasmeVap - 1 / DasmeLiq))
                            Else
                                Dasme = InitialDensityGuessPT_Region3(Pasme, Tasme, True, SatState)
                                IterateToGetDasme(1, InProp1, SatState, Region, Pasme, Tasme, Dasme)
                            End If
                        Else
                            Dasme = GetASME97PropertyResults(4, SatState, Region, Pasme, Tasme, Dasme, Quality)
                        End If
                    Else
                        ' Other saturation inputs, such as enthalpy or density, are found by
                        ' searching along the saturation line. A fixed starting temperature and
                        ' its saturation pressure are set first; the search then overwrites
                        ' pressure, temperature and density.
                        Tasme = 460.123
                        Pasme = GetPsat(Tasme)
                        IterateToGetPsatTsat(Property1Type, InProp1, SatState, Region, Pasme, Tasme, Dasme, Quality)
                    End If
                    If Not ErrorFlag Then
                        ' Interpolation values are set for region 4 only if the saturation solve
                        ' succeeded.
                        SetRegionInterpValues(Region, 0)
                    End If
                End If
            Else
                InProp1 = SetASME97InProp(Property1Type, Property1Value, Property1Units)
                InProp2 = SetASME97InProp(Property2Type, Property2Value, Property2Units)
                ' Because of the swap, only first types 1, 2 and 3 reach a region finder. A pair
                ' starting with type 4 or 5 leaves Region at 0, which later ends in the
                ' unexpected-region message and Cancel_Op.
                Select Case Property1Type
                    Case 1
                        Region = GetRegion97_Pressure(InProp1, Property2Type, InProp2)
                    Case 2
                        Region = GetRegion97_Temperature(InProp1, Property2Type, InProp2)
                    Case 3
                        Region = GetRegion97_HandS(InProp1, InProp2)
                End Select
                SetRegionInterpValues(Region, 0)
            End If
        End If

        If Not ErrorFlag Then
            Select Case Region
                Case 1, 2, 5
                    Select Case Property1Type
                        Case 1
                            ' Each region gets its own starting temperature for the Newton
                            ' searches below; a given temperature, or a backward equation result,
                            ' replaces it.
                            Pasme = InProp1
                            If Region = 1 Then
                                Tasme = 450
                            ElseIf Region = 2 Then
                                If Pasme < P3Min Then
                                    Tasme = GetTsat(Pasme)
                                Else
                                    Tasme = GetT23Boundary(Pasme)
                                End If
                            Else
                                Tasme = 1600
                            End If
                            ' Enthalpy and entropy in regions 1 and 2 use backward equations
                            ' directly; region 5, density and specific volume need the Newton
                            ' temperature search.
                            Select Case Property2Type
                                Case 2
                                    Tasme = InProp2
                                Case 3
                                    If Region = 1 Or Region = 2 Then
                                        Tasme = GetTasmeFromBackwardEquations(Pasme, 3, InProp2, Region)
                                    Else
                                        IterateToGetTasme(3, InProp2, SatState, Region, Pasme, Tasme, Dasme)
                                    End If
                                Case 4
                                    IterateToGetTasme(4, InProp2, SatState, Region, Pasme, Tasme, Dasme)
                                Case 5
                                    IterateToGetTasme(5, InProp2, SatState, Region, Pasme, Tasme, Dasme)
                                Case 6
                                    If Region = 1 Or Region = 2 Then
                                        Tasme = GetTasmeFromBackwardEquations(Pasme, 6, InProp2, Region)
                                    Else
                                        IterateToGetTasme(6, InProp2, SatState, Region, Pasme, Tasme, Dasme)
                                    End If
                                Case Else
                                    ErrorFlag = True
                                    ErrorNumber = 9300
                            End Select
                        Case 2
                            Tasme = InProp1
                            If Region = 1 Then
                                ' Fixed starting pressures per region for the Newton pressure
                                ' search, which keeps pressure positive.
                                Pasme = 10
                            ElseIf Region = 2 Then
                                Pasme = 0.01
                            Else
                                Pasme = 5
                            End If
                            Select Case Property2Type
                                Case 4
                                    IterateToGetPasme(4, InProp2, SatState, Region, Pasme, Tasme, Dasme)
                                Case 5
                                    IterateToGetPasme(5, InProp2, SatState, Region, Pasme, Tasme, Dasme)
                                Case 3
                                    IterateToGetPasme(3, InProp2, SatState, Region, Pasme, Tasme, Dasme)
                                Case 6
                                    IterateToGetPasme(6, InProp2, SatState, Region, Pasme, Tasme, Dasme)
                                Case Else
                                    ErrorFlag = True
                                    ErrorNumber = 9300
                            End Select
                        Case 3
                            ' From enthalpy only entropy is accepted as a second property.
                            ' Pressure comes from both, then temperature from that pressure and
                            ' the enthalpy.
                            Select Case Property2Type
                                Case 6
                                    Pasme = GetPasmeFromBackwardEquations(InProp1, InProp2, Region)
                                    Tasme = GetTasmeFromBackwardEquations(Pasme, 3, InProp1, Region)
                                Case Else
                                    ErrorFlag = True
                                    ErrorNumber = 9300
                            End Select
                    End Select
                Case 3
                    Select Case Property1Type
                        Case 1
                            Pasme = InProp1
                            Select Case Property2Type
                                ' With P and T fixed, density is solved until it reproduces the
                                ' given pressure.
                                Case 2
                                    Tasme = InProp2
                                    Dasme = InitialDensityGuessPT_Region3(Pasme, Tasme, False, 0)
                                    IterateToGetDasme(1, InProp1, SatState, Region, Pasme, Tasme, Dasme)
                                Case 3
                                    Tasme = GetTasmeFromBackwardEquations(Pasme, 3, InProp2, Region)
                                    Dasme = GetDasmeFromBackwardEquations(Pasme, 3, InProp2, Region)
                                Case 4
                                    ' Density fixed, temperature is searched from a fixed start
                                    ' until the computed pressure matches the given one. Specific
                                    ' volume is first inverted to density.
                                    Dasme = InProp2
                                    Tasme = 740
                                    IterateToGetTasme(1, InProp1, SatState, Region, Pasme, Tasme, Dasme)
                                Case 5
                                    Dasme = 1 / InProp2
                                    Tasme = 740
                                    IterateToGetTasme(1, InProp1, SatState, Region, Pasme, Tasme, Dasme)
                                Case 6
                                    Tasme = GetTasmeFromBackwardEquations(Pasme, 6, InProp2, Region)
                                    Dasme = GetDasmeFromBackwardEquations(Pasme, 6, InProp2, Region)
                                Case Else
                                    ErrorFlag = True
                                    ErrorNumber = 9300
                            End Select
                        Case 2
                            Tasme = InProp1
                            Select Case Property2Type
                                Case 4
                                    Dasme = InProp2
                                    ' With temperature and density known, pressure is evaluated
                                    ' directly rather than searched.
                                    Pasme = GetASME97PropertyResults(1, SatState, Region, Pasme, Tasme, Dasme, Quality)
                                Case 5
                                    Dasme = 1 / InProp2
                                    Pasme = GetASME97PropertyResults(1, SatState, Region, Pasme, Tasme, Dasme, Quality)
                                Case 3
                                    ' Enthalpy or entropy at fixed temperature needs the bracketed
                                    ' pressure-and-density search.
                                    IterateToGetPasmeDasmeRegion3(3, InProp2, Pasme, Tasme, Dasme)
                                Case 6
                                    IterateToGetPasmeDasmeRegion3(6, InProp2, Pasme, Tasme, Dasme)
                                Case Else
                                    ErrorFlag = True
                                    ErrorNumber = 9300
                            End Select
                        Case 3
                            Select Case Property2Type
                                Case 6
                                    Pasme = GetPasmeFromBackwardEquations(InProp1, InProp2, Region)
                                    Tasme = GetTasmeFromBackwardEquations(Pasme, Property1Type, InProp1, Region)
                                    Dasme = GetDasmeFromBackwardEquations(Pasme, Property1Type, InProp1, Region)
                                Case Else
                                    ErrorFlag = True
                                    ErrorNumber = 9300
                            End Select
                    End Select
                Case 4
                    ' Single-phase inputs that the region finder placed in region 4 get their
                    ' quality from the saturated liquid and vapor values at that pressure or
                    ' temperature.
                    If Not IsSaturated Then
                        Select Case Property1Type
                            Case 1
                                Pasme = InProp1
                                Tasme = GetTsat(Pasme)
                                Select Case Property2Type
                                    Case 2
                                        ' Pressure and temperature are tied together on the
                                        ' saturation line, so they cannot fix quality; error 9260
                                        ' explains this to the user.
                                        ErrorFlag = True
                                        ErrorNumber = 9260
                                    Case 3
                                        PropLiq = GetASME97PropertyResults(3, 0, Region, Pasme, Tasme, Dasme, Quality)
                                        PropVap = GetASME97PropertyResults(3, 1, Region, Pasme, Tasme, Dasme, Quality)
                                        ' Lever rule. For example, liquid 1000, vapor 2800 and
                                        ' input 1900 give (1900 − 1000) / 1800 = 0.5.
                                        Quality = (InProp2 - PropLiq) / (PropVap - PropLiq)
                                    Case 4
                                        PropLiq = GetASME97PropertyResults(4, 0, Region, Pasme, Tasme, Dasme, Quality)
                                        PropVap = GetASME97PropertyResults(4, 1, Region, Pasme, Tasme, Dasme, Quality)
                                        ' Density is mixed through specific volume. For example,
                                        ' liquid 800, vapor 4 and input 8 give (0.125 − 0.00125) /
                                        ' (0.25 − 0.00125) ≈ 0.4975.
                                        Quality = (1 / InProp2 - 1 / PropLiq) / (1 / PropVap - 1 / PropLiq)
                                    Case 5
                                        PropLiq = GetASME97PropertyResults(5, 0, Region, Pasme, Tasme, Dasme, Quality)
                                        PropVap = GetASME97PropertyResults(5, 1, Region, Pasme, Tasme, Dasme, Quality)
                                        Quality = (InProp2 - PropLiq) / (PropVap - PropLiq)
                                    Case 6
                                        PropLiq = GetASME97PropertyResults(6, 0, Region, Pasme, Tasme, Dasme, Quality)
                                        PropVap = GetASME97PropertyResults(6, 1, Region, Pasme, Tasme, Dasme, Quality)
                                        Quality = (InProp2 - PropLiq) / (PropVap - PropLiq)
                                    Case Else
                                        ErrorFlag = True
                                        ErrorNumber = 9300
                                End Select
                            Case 2
                                Tasme = InProp1
                                Pasme = GetPsat(Tasme)
                                Select Case Property2Type
                                    Case 3
                                        PropLiq = GetASME97PropertyResults(3, 0, Region, Pasme, Tasme, Dasme, Quality)
                                        PropVap = GetASME97PropertyResults(3, 1, Region, Pasme, Tasme, Dasme, Quality)
                                        Quality = (InProp2 - PropLiq) / (PropVap - PropLiq)
                                    Case 4
                                        PropLiq = GetASME97PropertyResults(4, 0, Region, Pasme, Tasme, Dasme, Quality)
                                        PropVap = GetASME97PropertyResults(4, 1, Region, Pasme, Tasme, Dasme, Quality)
                                        Quality = (1 / InProp2 - 1 / PropLiq) / (1 / PropVap - 1 / PropLiq)
                                    Case 5
                                        PropLiq = GetASME97PropertyResults(5, 0, Region, Pasme, Tasme, Dasme, Quality)
                                        PropVap = GetASME97PropertyResults(5, 1, Region, Pasme, Tasme, Dasme, Quality)
                                        Quality = (InProp2 - PropLiq) / (PropVap - PropLiq)
                                    Case 6
                                        PropLiq = GetASME97PropertyResults(6, 0, Region, Pasme, Tasme, Dasme, Quality)
                                        PropVap = GetASME97PropertyResults(6, 1, Region, Pasme, Tasme, Dasme, Quality)
                                        Quality = (InProp2 - PropLiq) / (PropVap - PropLiq)
                                    Case Else
                                        ErrorFlag = True
                                        ErrorNumber = 9300
                                End Select
                            Case 3
                                ' Enthalpy with entropy gives a saturation temperature. A result
                                ' above the critical temperature has no two-phase state and is
                                ' rejected.
                                Tasme = GetTsatfromHandS(InProp1, InProp2)
                                If Tasme > Tc Then
                                    ErrorFlag = True
                                    ErrorNumber = 9300
                                End If
                                If Not ErrorFlag Then
                                    Pasme = GetPsat(Tasme)
                                    Select Case Property2Type
                                        Case 6
                                            PropLiq = GetASME97PropertyResults(3, 0, Region, Pasme, Tasme, Dasme, Quality)
                                            PropVap = GetASME97PropertyResults(3, 1, Region, Pasme, Tasme, Dasme, Quality)
                                            ' Quality comes from the enthalpy lever rule; entropy
                                            ' was used only to find the temperature.
                                            Quality = (InProp1 - PropLiq) / (PropVap - PropLiq)
                                        Case Else
                                            ErrorFlag = True
                                            ErrorNumber = 9300
                                    End Select
                                End If
                        End Select
                    End If
                Case Else
                    ' No region case matched; the user is told the region number and the operation
                    ' is cancelled.
                    MsgBox("Region = " & Region, MsgBoxStyle.Exclamation, GlobalMod.RENVEVIAAppName)
                    Cancel_Op = True
                    Exit Function
            End Select
        End If

        ' Text-only targets return the value in internal units. Other targets are converted only
        ' when larger than the flag value from GetSpecialOutputFlags(0, True), so flag results
        ' pass through unchanged.
        If GlobalMod.PropOutputParams(TargetPropertyType).TextOnlyOutput Then
            If Not ErrorFlag Then
                CalcASME97Props = GetASME97PropertyResults(TargetPropertyType, SatState, Region, Pasme, Tasme, Dasme, Quality)
            Else
                CalcASME97Props = Common.GetSpecialOutputFlags(3, False)
            End If
        Else
            If Not ErrorFlag Then
                CalcASME97Props = GetASME97PropertyResults(TargetPropertyType, SatState, Region, Pasme, Tasme, Dasme, Quality)
            Else
                CalcASME97Props = Common.GetSpecialOutputFlags(3, False)
            End If
            MinOutputFlag = Common.GetSpecialOutputFlags(0, True)
            If CalcASME97Props > MinOutputFlag Then
                CalcASME97Props = SteamMod.GetASME97ResultsInUserUnits(CalcASME97Props, TargetPropertyType)
            End If
        End If
    End Function

    ''' <summary>
    ''' Estimates a region-3 density by interpolating in temperature between densities at two
    ''' boundary temperatures. Above Pc the ends are region 1 at T1max and region 2 at the region
    ''' 2/3 boundary. Below Pc the phase picks one side: saturated vapor at Tsat up to the boundary,
    ''' or region 1 at T1max up to saturated liquid at Tsat.
    ''' </summary>
    Private Function InitialDensityGuessPT_Region3(Pressure As Double, Temperature As Double, Optional IsSaturated As Boolean = False, Optional SaturatedState As Integer = 0) As Double
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If
        Dim IsVapor As Boolean
        Dim Density1, Density2, T23 As Double
        If Pressure > Pc Then
            T23 = GetT23Boundary(Pressure)
            Density1 = GetASME97PropertyResults(4, 2, 1, Pressure, T1max, Density1, 0)
            Density2 = GetASME97PropertyResults(4, 2, 2, Pressure, T23, Density2, 0)
            InitialDensityGuessPT_Region3 = Common.Interpolate_Y(Temperature, T1max, T23, Density1, Density2)
            Exit Function
        End If
        Dim Tsat As Double = GetTsat(Pressure)
        ' A saturated request takes its phase from SaturatedState; otherwise temperature above
        ' Tsat means vapor.
        If IsSaturated Then
            If SaturatedState = 1 Then
                IsVapor = True
            Else
                IsVapor = False
            End If
        ElseIf Temperature > Tsat Then
            IsVapor = True
        Else
            IsVapor = False
        End If
        If IsVapor Then
            T23 = GetT23Boundary(Pressure)
            ' The saturated density comes from the saturation search with pressure as input, which
            ' also sets Tsat to the solved temperature.
            IterateToGetPsatTsat(1, Pressure, 1, 4, Pressure, Tsat, Density1, 0)
            Density2 = GetASME97PropertyResults(4, 2, 2, Pressure, T23, Density2, 0)
            InitialDensityGuessPT_Region3 = Common.Interpolate_Y(Temperature, Tsat, T23, Density1, Density2)
        Else
            Density1 = GetASME97PropertyResults(4, 2, 1, Pressure, T1max, Density1, 0)
            IterateToGetPsatTsat(1, Pressure, 0, 4, Pressure, Tsat, Density2, 0)
            InitialDensityGuessPT_Region3 = Common.Interpolate_Y(Temperature, T1max, Tsat, Density1, Density2)
        End If
    End Function

    ''' <summary>
    ''' Maps the ErrorNumber left by the last calculation to user text. Any number not listed here,
    ''' 0 included, gives an empty string.
    ''' </summary>
    Friend Function ErrorMessage() As String
        ErrorMessage = ""
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If
        Select Case ErrorNumber
            Case 9100
                ErrorMessage = "Invalid Input Property - Pressure Out of Range"
            Case 9110
                ErrorMessage = "Invalid Input Property - Temperature Out of Range"
            Case 9120
                ErrorMessage = "Invalid Input Property - Enthalpy Out of Range"
            Case 9130
                ErrorMessage = "Invalid Input Property - Specific Volume Out of Range"
            Case 9140
                ErrorMessage = "Invalid Input Property - Density Out of Range"
            Case 9150
                ErrorMessage = "Invalid Input Property - Entropy Out of Range"
            Case 9160
                ErrorMessage = "Enthalpy/Entropy Combination in High Pressure Region 5 - Unable to Determine Properties"
            Case 9170
                ErrorMessage = "Invalid Enthalpy/Entropy Combination - Out of Range"
            Case 9180
                ErrorMessage = "Invalid Input Property - Quality Out of Range"
            Case 9200
                ErrorMessage = "Invalid Saturation Property - Invalid Saturation Pressure"
            Case 9210
                ErrorMessage = "Invalid Saturation Property - Invalid Saturation Temperature"
            Case 9220
                ErrorMessage = "Invalid Saturation Property - Invalid Saturation Enthalpy"
            Case 9230
                ErrorMessage = "Invalid Saturation Property - Invalid Saturation Specific Volume"
            Case 9240
                ErrorMessage = "Invalid Saturation Property - Invalid Saturation Density"
            Case 9250
                ErrorMessage = "Invalid Saturation Property - Invalid Saturation Entropy"
            Case 9260
                ErrorMessage = "The results are in the saturated region. Saturation properties cannot be determined using both pressure and temperature without knowing the quality. Use either pressure or temperature and select saturated liquid or vapor as the second property."
            Case 9270
                ErrorMessage = "Invalid Saturation Liquid Property - Invalid Saturation Entropy"
            Case 9280
                ErrorMessage = "Invalid Saturation Vapor Property - Invalid Saturation Entropy"
            Case 9290
                ErrorMessage = "Enthalpy/Entropy Combination in the Two-Phase Region - Unable to Determine Properties"
            Case 9300
                ErrorMessage = "Invalid Property Combination"
            Case 9400
                ErrorMessage = "Error Determining Property Region"
            Case 9500
                ErrorMessage = "Error in Pressure Solution - Maximum Iterations Exceeded"
            Case 9510
                ErrorMessage = "Error in Temperature Solution - Maximum Iterations Exceeded"
            Case 9520
                ErrorMessage = "Error in Density Solution - Maximum Iterations Exceeded"
            Case 9530
                ErrorMessage = "Error in Saturated Pressure/Temperature Solution - Maximum Iterations Exceeded"
            Case 9540
                ErrorMessage = "Error in Temperature/Density Solution - Maximum Iterations Exceeded"
            Case 9550
                ErrorMessage = "Error in Pressure/Density Solution - Maximum Iterations Exceeded"
            Case 9560
                ErrorMessage = "Error in Enthalpy/Entropy Solution"
        End Select
    End Function

    ''' <summary>
    ''' At fixed pressure, searches region 3 for the temperature whose computed property equals
    ''' PropValue. The search keeps a bracket [T1, T2] with known end values. Every guess gets its
    ''' density from a solve that matches the pressure. Above Pc the tolerance is tighter, and more
    ''' than 1000 passes raises error 9540.
    ''' </summary>
    Private Sub IterateToGetTasmeDasmeRegion3(PropType As Integer, PropValue As Double, Pressure As Double, ByRef Temperature As Double, ByRef Density As Double)
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If
        Dim Dguess, DsatLiq, DsatVap As Double
        Dim Iter As Integer
        Dim Tolerance As Double
        If Pressure < Pc Then
            Tolerance = 0.0001
        Else
            Tolerance = 0.000001
        End If
        Dim PropSatLiq, PropSatVap, Prop2, Prop1 As Double
        Dim RegionNum As Integer = 3
        Dim Direction, Tguess, T2 As Double
        Dim T1 As Double = T1max
        If Pressure > Pc Then
            T2 = GetT23Boundary(Pressure)
            Prop1 = GetASME97PropertyResults(PropType, 0, 1, Pressure, T1, 0, 0)
            Prop2 = GetASME97PropertyResults(PropType, 0, 2, Pressure, T2, 0, 0)
        Else
            T2 = GetTsat(Pressure)
            IterateToGetPsatTsat(1, Pressure, 0, 4, Pressure, T2, DsatLiq, 0)
            IterateToGetPsatTsat(1, Pressure, 1, 4, Pressure, T2, DsatVap, 0)
            PropSatLiq = GetASME97PropertyResults(PropType, 0, 4, Pressure, T2, DsatLiq, 0)
            PropSatVap = GetASME97PropertyResults(PropType, 1, 4, Pressure, T2, DsatVap, 0)
            ' Below Pc the bracket sits on one side of the saturation dome: above the
            ' saturated-vapor value it runs from Tsat to the 2/3 boundary, otherwise from T1max to
            ' Tsat.
            If PropValue > PropSatVap Then
                T1 = T2
                T2 = GetT23Boundary(Pressure)
                Prop1 = PropSatVap
                Prop2 = GetASME97PropertyResults(PropType, 0, 2, Pressure, T2, 0, 0)
            Else
                Prop1 = GetASME97PropertyResults(PropType, 0, 1, Pressure, T1, 0, 0)
                Prop2 = PropSatLiq
            End If
        End If
        ' Direction lets one comparison keep the bracket whether the property rises or falls with
        ' temperature.
        If Prop2 < Prop1 Then
            Direction = -1
        Else
            Direction = 1
        End If
        Iter = 0
        Dim PropCalc, RelError As Double
        Do
            Iter += 1
            If Iter < 6 Then
                ' First five passes use false position. For example, T1 600, T2 640, Prop1 1500,
                ' Prop2 1900 and target 1700 give 620. Later passes bisect so a stalled end cannot
                ' slow convergence.
                Tguess = T1 + (T2 - T1) / (Prop2 - Prop1) * (PropValue - Prop1)
            Else
                Tguess = (T1 + T2) * 0.5
            End If
            Dguess = InitialDensityGuessPT_Region3(Pressure, Tguess, False, 0)
            IterateToGetDasme(1, Pressure, 2, RegionNum, Pressure, Tguess, Dguess)
            ' Any error from the density solve ends the search at once, leaving the output
            ' arguments unchanged.
            If ErrorNumber > 0 Then
                Exit Sub
            End If
            PropCalc = GetASME97PropertyResults(PropType, 2, RegionNum, Pressure, Tguess, Dguess, 0)
            ' Error is relative unless the target is zero, which would divide by zero, so the
            ' absolute difference is used.
            If PropValue <> 0 Then
                RelError = (PropValue - PropCalc) / PropValue
            Else
                RelError = PropValue - PropCalc
            End If
            ' The guess replaces whichever end lies on the same side of the target, so the root
            ' stays inside [T1, T2].
            If Direction * PropCalc > Direction * PropValue Then
                T2 = Tguess
                Prop2 = PropCalc
            Else
                T1 = Tguess
                Prop1 = PropCalc
            End If
        Loop While Math.Abs(RelError) >= Tolerance And Iter <= 1000
        If Iter > 1000 Then
            ErrorFlag = True
            ErrorNumber = 9540
            Exit Sub
        End If
        Temperature = Tguess
        Density = Dguess
    End Sub

    ''' <summary>
    ''' At fixed temperature, searches region 3 for the pressure whose computed property equals
    ''' PropValue. The false-position-then-bisection scheme matches the temperature search above.
    ''' The upper end starts at Pmax; each guess gets its density from a solve that matches the
    ''' temperature. More than 1000 passes raises error 9550.
    ''' </summary>
    Private Sub IterateToGetPasmeDasmeRegion3(PropType As Integer, PropValue As Double, ByRef Pressure As Double, Temperature As Double, ByRef Density As Double)
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If
        Dim Dguess, DsatLiq, DsatVap As Double
        Dim Iter As Integer
        Dim Tolerance As Double
        If Temperature < Tc Then
            Tolerance = 0.0001
        Else
            Tolerance = 0.000001
        End If
        Dim Pguess, P2, P1, PropSatLiq, PropSatVap, Prop2, Prop1 As Double
        Dim RegionNum As Integer = 3
        P2 = Pmax
        ' Above Tc the bracket runs from the region 2/3 boundary pressure to Pmax. Below Tc, a
        ' value under the saturated-liquid value brackets from Psat to Pmax; otherwise it brackets
        ' from the boundary pressure to Psat.
        If Temperature > Tc Then
            P1 = GetP23Boundary(Temperature)
            Prop1 = GetASME97PropertyResults(PropType, 0, 1, P1, Temperature, 0, 0)
            Prop2 = GetASME97PropertyResults(PropType, 0, 2, P2, Temperature, 0, 0)
        Else
            P1 = GetPsat(Temperature)
            IterateToGetPsatTsat(2, Temperature, 0, 4, P1, Temperature, DsatLiq, 0)
            IterateToGetPsatTsat(2, Temperature, 1, 4, P1, Temperature, DsatVap, 0)
            PropSatLiq = GetASME97PropertyResults(PropType, 0, 4, P1, Temperature, DsatLiq, 0)
            PropSatVap = GetASME97PropertyResults(PropType, 1, 4, P1, Temperature, DsatVap, 0)
            If PropValue < PropSatLiq Then
                Prop1 = PropSatLiq
                Prop2 = GetASME97PropertyResults(PropType, 0, 2, P2, Temperature, 0, 0)
            Else
                P2 = P1
                P1 = GetP23Boundary(Temperature)
                Prop1 = GetASME97PropertyResults(PropType, 0, 1, P1, Temperature, 0, 0)
                Prop2 = PropSatVap
            End If
        End If
        Dim Direction As Double
        If Prop2 < Prop1 Then
            Direction = -1
        Else
            Direction = 1
        End If
        Iter = 0
        Dim PropCalc, RelError As Double
        Do
            Iter += 1
            If Iter < 6 Then
                Pguess = P1 + (P2 - P1) / (Prop2 - Prop1) * (PropValue - Prop1)
            Else
                Pguess = (P1 + P2) * 0.5
            End If
            Dguess = InitialDensityGuessPT_Region3(Pguess, Temperature, False, 0)
            ' Density is solved at the guessed pressure until it reproduces the fixed temperature
            ' (type 2).
            IterateToGetDasme(2, Temperature, 2, RegionNum, Pguess, Temperature, Dguess)
            If ErrorNumber > 0 Then
                Exit Sub
            End If
            PropCalc = GetASME97PropertyResults(PropType, 2, RegionNum, Pguess, Temperature, Dguess, 0)
            If PropValue <> 0 Then
                RelError = (PropValue - PropCalc) / PropValue
            Else
                RelError = PropValue - PropCalc
            End If
            If Direction * PropCalc > Direction * PropValue Then
                P2 = Pguess
                Prop2 = PropCalc
            Else
                P1 = Pguess
                Prop1 = PropCalc
            End If
        Loop While Math.Abs(RelError) >= Tolerance And Iter <= 1000
        If Iter > 1000 Then
            ErrorFlag = True
            ErrorNumber = 9550
            Exit Sub
        End If
        Pressure = Pguess
        Density = Dguess
    End Sub

    ''' <summary>
    ''' Newton search on temperature with pressure and density held fixed. The slope comes from a
    ''' forward difference 0.5% above the current temperature. Convergence is a relative difference
    ''' below 1e-6, and 100 steps without it raise error 9510. For example, T 500 with values 1000
    ''' and 1010 at 502.5 gives slope 4, so a target of 1040 moves T to 510.
    ''' </summary>
    Private Sub IterateToGetTasme(UserPropType As Integer, PropInASMEUnits As Double, stateSaturation As Integer, Region As Integer, Pasme As Double, ByRef Tasme As Double, Dasme As Double)
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If
        Dim Slope As Double
        Dim Iter As Integer = 0
        Do
            Dim Tdelta As Double
            Dim PropCalc As Double = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, Tasme, Dasme, 0)
            If Math.Abs((PropCalc - PropInASMEUnits) / PropInASMEUnits) < 0.000001 Then
                Exit Do
            End If
            Iter += 1
            Tdelta = Tasme * 1.005
            Dim PropDelta As Double = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, Tdelta, Dasme, 0)
            Slope = (PropCalc - PropDelta) / (Tasme - Tdelta)
            If Slope <> 0 Then
                Tasme = Tasme + (PropInASMEUnits - PropCalc) / Slope
            Else
                ' A flat slope would divide by zero, so the temperature is nudged up 1% instead.
                Tasme = Tasme * 1.01
            End If
        Loop While Iter < 100
        If Iter >= 100 Then
            ErrorFlag = True
            ErrorNumber = 9510
        End If
    End Sub

    ''' <summary>
    ''' Finds a saturation point whose property of type UserPropType equals PropValue. It brackets
    ''' temperature along the saturation line, usually Tmin to the critical point, and uses five
    ''' false-position passes and then bisection. ErrorFlag is cleared on entry, while ErrorNumber
    ''' is left as it is. Pressure, temperature and density are returned through the ByRef
    ''' arguments.
    ''' </summary>
    Private Sub IterateToGetPsatTsat(UserPropType As Integer, PropValue As Double, stateSaturation As Integer, Region As Integer, ByRef Pasme As Double, ByRef Tasme As Double, ByRef Dasme As Double, Qual As Double)
        Dim D1, P1, T1, Prop1, Dguess, DsatLiqGuess, DsatVapGuess As Double
        Dim AboveHvTmin As Boolean
        Dim Index, Iter, HvRange As Integer
        Dim Pguess As Double
        Dim TsatArr(2), PsatArr(2), DsatArr(2) As Double
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If
        ErrorFlag = False
        ' Fixed starting densities for the liquid and vapor region-3 density solves used at or
        ' above T1max.
        DsatLiqGuess = 516.26
        DsatVapGuess = 152.11
        ' Only saturated-vapor enthalpy above HvatTmin takes two passes; every other input takes
        ' one.
        If UserPropType = 3 And stateSaturation = 1 Then
            If PropValue <= HvatTmin Then
                AboveHvTmin = False
                HvRange = 1
            Else
                AboveHvTmin = True
                HvRange = 2
            End If
        Else
            AboveHvTmin = False
            HvRange = 1
        End If
        Dim Direction, Tguess, D2 As Double
        ' Saturated vapor enthalpy peaks at T_HvMax, so a value above HvatTmin can match two
        ' saturation temperatures: each bracket is solved into its own slot.
        For Index = 1 To HvRange
            Dim P2, T2, Prop2, PropCalc, RelError As Double
            Select Case UserPropType
                Case 3
                    ' First pass brackets Tmin to T_HvMax and then clears AboveHvTmin, so the
                    ' second pass falls to the T_HvMax-to-Tc bracket below.
                    If AboveHvTmin And stateSaturation = 1 Then
                        T1 = Tmin
                        P1 = GetPsat(T1)
                        D1 = GetASME97PropertyResults(4, stateSaturation, Region, P1, T1, D1, 0)
                        Prop1 = GetASME97PropertyResults(UserPropType, stateSaturation, Region, P1, T1, D1, Qual)
                        T2 = T_HvMax
                        P2 = GetPsat(T2)
                        D2 = GetASME97PropertyResults(4, stateSaturation, Region, P2, T2, D2, 0)
                        Prop2 = GetASME97PropertyResults(UserPropType, stateSaturation, Region, P2, T2, D2, Qual)
                        AboveHvTmin = False
                    ElseIf stateSaturation = 1 Then
                        T1 = T_HvMax
                        P1 = GetPsat(T1)
                        D1 = GetASME97PropertyResults(4, stateSaturation, Region, P1, T1, D1, 0)
                        Prop1 = GetASME97PropertyResults(UserPropType, stateSaturation, Region, P1, T1, D1, Qual)
                        ' The upper end is the critical point itself, using its pressure and
                        ' density instead of computed ones.
                        T2 = Tc
                        P2 = Pc
                        D2 = Dc
                        Prop2 = GetASME97PropertyResults(UserPropType, stateSaturation, Region, P2, T2, D2, Qual)
                    Else
                        T1 = Tmin
                        P1 = GetPsat(T1)
                        D1 = GetASME97PropertyResults(4, stateSaturation, Region, P1, T1, D1, 0)
                        Prop1 = GetASME97PropertyResults(UserPropType, stateSaturation, Region, P1, T1, D1, Qual)
                        T2 = Tc
                        P2 = Pc
                        D2 = Dc
                        Prop2 = GetASME97PropertyResults(UserPropType, stateSaturation, Region, P2, T2, D2, Qual)
                    End If
                Case Else
                    T1 = Tmin
                    P1 = GetPsat(T1)
                    D1 = GetASME97PropertyResults(4, stateSaturation, Region, P1, T1, D1, 0)
                    Prop1 = GetASME97PropertyResults(UserPropType, stateSaturation, Region, P1, T1, D1, Qual)
                    T2 = Tc
                    P2 = Pc
                    D2 = Dc
                    Prop2 = GetASME97PropertyResults(UserPropType, stateSaturation, Region, P2, T2, D2, Qual)
            End Select
            If Prop2 < Prop1 Then
                Direction = -1
            Else
                Direction = 1
            End If
            Iter = 0
            Do
                Iter += 1
                If Iter < 6 Then
                    Tguess = T1 + (T2 - T1) / (Prop2 - Prop1) * (PropValue - Prop1)
                Else
                    Tguess = (T1 + T2) * 0.5
                End If
                Pguess = GetPsat(Tguess)
                ' At or above T1max the density at the guess is solved in region 3 to match the
                ' guessed saturation pressure; below it, the region-4 value is used.
                If Tguess >= T1max Then
                    If stateSaturation = 0 Then
                        Dguess = DsatLiqGuess
                    Else
                        Dguess = DsatVapGuess
                    End If
                    IterateToGetDasme(1, Pguess, stateSaturation, 3, Pguess, Tguess, Dguess)
                    If ErrorNumber > 0 Then
                        Exit Sub
                    End If
                Else
                    Dguess = GetASME97PropertyResults(4, stateSaturation, Region, Pguess, Tguess, Dguess, 0)
                End If
                PropCalc = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pguess, Tguess, Dguess, Qual)
                If PropValue <> 0 Then
                    RelError = (PropValue - PropCalc) / PropValue
                Else
                    RelError = PropValue - PropCalc
                End If
                If Direction * PropCalc > Direction * PropValue Then
                    T2 = Tguess
                    P2 = Pguess
                    D2 = Dguess
                    Prop2 = PropCalc
                Else
                    T1 = Tguess
                    P1 = Pguess
                    D1 = Dguess
                    Prop1 = PropCalc
                End If
            Loop While Math.Abs(RelError) >= 0.0001 And Iter <= 1000
            ' Failure is reported only if the pass ran out of iterations without meeting the
            ' tolerance.
            If Iter > 1000 And Math.Abs(RelError) >= 0.0001 Then
                ErrorFlag = True
                ErrorNumber = 9530
                Exit Sub
            End If
            ' Each pass stores its solution in its own slot, 1 or 2, so both roots are available
            ' afterwards.
            TsatArr(Index) = Tguess
            PsatArr(Index) = Pguess
            DsatArr(Index) = Dguess
        Next
        ' Two solutions are shown in the preferred units by MultipleSolutionResultsForm, which puts
        ' the user's choice in EnthalpyRange; without a choice the input gets error 9295.
        Index = 1
        ' With one solution slot 1 is used. With two, EnthalpyRange must already be 1 or 2 to pick
        ' one.
        If HvRange = 2 Then
            For Index = 1 To 2
                MultTemperature(Index) = SteamMod.GetASME97ResultsInUserUnits(TsatArr(Index), GlobalMod.propertyEnum.propertyTemperature)
                MultPressure(Index) = SteamMod.GetASME97ResultsInUserUnits(PsatArr(Index), GlobalMod.propertyEnum.propertyPressure)
            Next
            If EnthalpyRange <> 1 And EnthalpyRange <> 2 Then
                ErrorNumber = 9295
                ErrorFlag = True
                Exit Sub
            End If
            Index = EnthalpyRange
        End If
        ' A property that was itself the input keeps the given value exactly rather than the
        ' iterated one. For example, a pressure input of 10 returns Pasme = 10.
        If UserPropType <> 2 Then
            Tasme = TsatArr(Index)
        Else
            Tasme = PropValue
        End If
        If UserPropType <> 1 Then
            Pasme = PsatArr(Index)
        Else
            Pasme = PropValue
        End If
        If UserPropType <> 4 Then
            Dasme = DsatArr(Index)
        Else
            Dasme = PropValue
        End If
    End Sub

    ''' <summary>
    ''' Newton search on density with pressure and temperature fixed, until the computed property of
    ''' type UserPropType matches the target within a relative 1e-6. Dasme must hold a starting
    ''' guess and receives the result. The slope comes from a forward difference at 1.005 times the
    ''' density. Up to 1001 steps are allowed before error 9520.
    ''' </summary>
    Private Sub IterateToGetDasme(UserPropType As Integer, PropInASMEUnits As Double, stateSaturation As Integer, Region As Integer, Pasme As Double, Tasme As Double, ByRef Dasme As Double)
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If
        Dim Ddelta, Slope As Double
        Dim Iter As Integer = 0
        Do
            Dim PropCalc As Double = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, Tasme, Dasme, 0)
            If Math.Abs((PropCalc - PropInASMEUnits) / PropInASMEUnits) < 0.000001 Then
                Exit Do
            End If
            Iter += 1
            Ddelta = Dasme * 1.005
            Dim PropDelta As Double = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, Tasme, Ddelta, 0)
            Slope = (PropCalc - PropDelta) / (Dasme - Ddelta)
            If Slope <> 0 Then
                Dasme = Dasme + (PropInASMEUnits - PropCalc) / Slope
            Else
                ' With a flat slope the density is raised 1% so the next step can find a usable
                ' slope.
                Dasme = Dasme * 1.01
            End If
        Loop While Iter <= 1000
        If Iter > 1000 Then
            ErrorFlag = True
            ErrorNumber = 9520
        End If
    End Sub

    ''' <summary>
    ''' Newton search on pressure with temperature and density fixed. Iter starts at its default 0.
    ''' The slope comes from a forward difference at 1.005 times the pressure. Convergence is a
    ''' relative difference below 1e-6, and 100 steps without it raise error 9500.
    ''' </summary>
    Private Sub IterateToGetPasme(UserPropType As Integer, PropInASMEUnits As Double, stateSaturation As Integer, Region As Integer, ByRef Pasme As Double, Tasme As Double, Dasme As Double)
        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If
        Dim Slope As Double
        Dim Iter As Integer
        Do
            Dim Pdelta As Double
            Dim PropCalc As Double = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, Tasme, Dasme, 0)
            If Math.Abs((PropCalc - PropInASMEUnits) / PropInASMEUnits) < 0.000001 Then
                Exit Do
            End If
            Iter += 1
            Pdelta = Pasme * 1.005
            Dim PropDelta As Double = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pdelta, Tasme, Dasme, 0)
            Slope = (PropCalc - PropDelta) / (Pasme - Pdelta)
            ' A flat slope would divide by zero, so pressure is nudged up 1%; a step to zero or below
            ' halves the pressure instead.
            If Slope = 0 Then
                Pasme = Pasme * 1.01
            ElseIf Pasme + (PropInASMEUnits - PropCalc) / Slope > 0 Then
                Pasme = Pasme + (PropInASMEUnits - PropCalc) / Slope
            Else
                Pasme = Pasme / 2
            End If
        Loop While Iter < 100
        If Iter >= 100 Then
            ErrorFlag = True
            ErrorNumber = 9500
        End If
    End Sub

End Module
