' Classifies a water or steam state into IAPWS-IF97 regions 1 to 5 and evaluates the backward
' equations T(p,h), T(p,s) and p(h,s) that the region tests and their callers rely on. The region
' finders take pressure, temperature, or enthalpy with entropy, plus a second property coded 2
' temperature, 3 enthalpy, 4 density, 5 specific volume or 6 entropy. They compare the input with
' boundary values that GetASME97PropertyResults computes at the edges of each region. The backward
' equations share the module arrays SmallN_bw, CapI_bw, CapIreal_bw and CapJ_bw with
' NumBackwardEqConstantValues, so the matching Set...ConstantValues call must run before each sum.
' Failures are reported by setting the module-level ErrorFlag and ErrorNumber and returning 0, and
' GetPhase turns a solved point into a phase code.
Option Explicit On
Partial Module ASMEMod97

#Region "Variable Declaration"


    'These are the 9 independent variables that we will use to define the coefficients for each constant value in the backward equations for table 5 

    'critical values added to reduce computation times

    Private Const Tmax As Double = 1073.15
    ''' <summary>
    ''' Upper temperature of region 5; a point between Tmax and this value is region 5 only at or
    ''' below P5max, and anything hotter is rejected with 9110.
    ''' </summary>
    Private Const T5max As Double = 2273.15
    ''' <summary>
    ''' Temperature above which a point hotter than T1max is region 2 without evaluating the 2–3
    ''' boundary pressure.
    ''' </summary>
    Private Const T23max As Double = 863.15

    ''' <summary>
    ''' Lowest pressure accepted by the region and saturation checks; GetRegion97_HandS also tests
    ''' region 2 backward pressures against it with a 0.1% band.
    ''' </summary>
    Private Const Pmin As Double = 0.0006112

    ''' <summary>
    ''' HvMax, SvMax, VvMax and VfMin bound the saturated vapour and liquid values accepted by
    ''' CheckSaturatedPropertyLimits; the critical values split the liquid side from the vapour
    ''' side.
    ''' </summary>
    Private Const HvMax As Double = 2803.3

    Private Const SvMax As Double = 9.1558

    Private Const VvMax As Double = 206.14
    Private Const VfMin As Double = 0.0010002

#End Region

#Region "Table 5-4 Temperature given Pressure and Property, All calculations are in Si Units at the end, MPa for Pressure and kJ/kgC for property"

    ''' <summary>
    ''' Each branch sums SmallN_bw(i) × (p/p* + a)^I(i) × (x/x* + b)^J(i) over the loaded
    ''' coefficients and multiplies by the branch's T*, where a and b are the shifts written in that
    ''' branch. Property2 3 selects enthalpy and 6 selects entropy. Region 2 subregions are numbered
    ''' 1 to 3 and region 3 subregions 4 and 5, as GetSubRegion97 returns them. Any property, region
    ''' or subregion without a branch leaves the result at 0 with no error set.
    ''' </summary>
    Private Function GetTasmeFromBackwardEquations(ByVal Pressure As Double, ByVal Property2 As Integer, ByVal Property2Value As Double, ByVal Region As Integer) As Double
        'all input variables should be in SI Units, and Pressure should be in MPa
        'this function can calculate Temperature only, so it will be used ONLY to get the temperature and ONLY THEN go on to get other properties
        'Input: Pressure(MPa) Property2 Property2Value Output:Temperature(K)
        Dim i As Integer
        Dim SubRegion As Integer
        ' Holds 0 unless a branch below computes a sum, which is what unsupported inputs return.
        Dim BackwardEqResult As Double

        ' Only in EXE_Mode, a runtime error skips to the next statement instead of raising, so a
        ' failed step can leave a partial or zero sum.
        If EXE_Mode Then On Error Resume Next

        Select Case Property2
            Case 3
                Select Case Region
                    Case 1
                        ' Region 1 has no subregions, so SubRegion is still 0 when the
                        ' coefficients are loaded.
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        'set backward equation constant values
                        BackwardEqResult = 0
                        ' The coefficient arrays are read from index 1 through
                        ' NumBackwardEqConstantValues, the count set by the preceding Set call.
                        For i = 1 To NumBackwardEqConstantValues
                            ' In region 1 T(p,h) pressure is used unshifted and the reduced
                            ' enthalpy is shifted by +1.
                            BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar1_BWPH) ^ (CapI_bw(i)) * (Property2Value / HStar1_BWPH + 1) ^ (CapJ_bw(i))
                        Next i
                        ' The sum is dimensionless; scaling by the reference temperature gives
                        ' kelvin.
                        BackwardEqResult = TStar1_BWPH * BackwardEqResult
                    Case 2
                        ' The subregion is chosen from pressure (type 1) and the second property,
                        ' before the coefficients are loaded, because the coefficient set depends
                        ' on it.
                        SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value)
                        ' The load must follow GetSubRegion97; loading before it would fill the
                        ' arrays for subregion 0.
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Select Case SubRegion
                            Case 1
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' Subregion 2a uses unshifted reduced pressure and reduced
                                    ' enthalpy minus 2.1.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar2_BWPH) ^ (CapI_bw(i)) * (Property2Value / HStar2_BWPH - 2.1) ^ (CapJ_bw(i))
                                Next i
                                BackwardEqResult = TStar2_BWPH * BackwardEqResult
                            Case 2
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' Subregion 2b shifts reduced pressure by −2 and reduced
                                    ' enthalpy by −2.6.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar2_BWPH - 2) ^ (CapI_bw(i)) * (Property2Value / HStar2_BWPH - 2.6) ^ (CapJ_bw(i))
                                Next i
                                BackwardEqResult = TStar2_BWPH * BackwardEqResult
                            Case 3
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' Subregion 2c shifts reduced pressure by +25 and reduced
                                    ' enthalpy by −1.8.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar2_BWPH + 25) ^ (CapI_bw(i)) * (Property2Value / HStar2_BWPH - 1.8) ^ (CapJ_bw(i))
                                Next i
                                BackwardEqResult = TStar2_BWPH * BackwardEqResult
                        End Select
                    Case 3
                        SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value)
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Select Case SubRegion
                            Case 4
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' Subregion 3a of T(p,h) uses its own reference values with
                                    ' shifts +0.24 on pressure and −0.615 on enthalpy.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar3_BWPHa + 0.24) ^ (CapI_bw(i)) * (Property2Value / HStar3_BWPHa - 0.615) ^ (CapJ_bw(i))
                                Next i
                                BackwardEqResult = TStar3_BWPHa * BackwardEqResult
                            Case 5
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' Subregion 3b uses shifts +0.298 on pressure and −0.72 on
                                    ' enthalpy, with the 3b reference values.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar3_BWPHb + 0.298) ^ (CapI_bw(i)) * (Property2Value / HStar3_BWPHb - 0.72) ^ (CapJ_bw(i))
                                Next i
                                BackwardEqResult = TStar3_BWPHb * BackwardEqResult
                        End Select
                End Select
            Case 6
                Select Case Region
                    Case 1
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        'set backward equation constant values
                        BackwardEqResult = 0
                        For i = 1 To NumBackwardEqConstantValues
                            ' Region 1 T(p,s) shifts the reduced entropy by +2 and leaves pressure
                            ' unshifted.
                            BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar1_BWPS) ^ (CapI_bw(i)) * (Property2Value / SStar1_BWPS + 2) ^ (CapJ_bw(i))
                        Next i
                        BackwardEqResult = TStar1_BWPS * BackwardEqResult
                    Case 2
                        SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value)
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Select Case SubRegion
                            Case 1
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' The pressure exponents for this subregion come from
                                    ' CapIreal_bw, a separate array from the CapI_bw used by every
                                    ' other sum.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar2_BWPS2a) ^ (CapIreal_bw(i)) * (Property2Value / SStar2_BWPS2a - 2) ^ (CapJ_bw(i))
                                Next i
                                BackwardEqResult = TStar2_BWPS2a * BackwardEqResult
                            Case 2
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' The term is 10 minus s/0.7853. Example: s = 6 gives 10 -
                                    ' 7.6404 = 2.3596.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar2_BWPS2b) ^ (CapI_bw(i)) * (10 - Property2Value / (SStar2_BWPS2b)) ^ (CapJ_bw(i))
                                Next i
                                ' Unlike the shifted forms above, 2b and 2c subtract the reduced
                                ' entropy from a constant.
                                BackwardEqResult = TStar2_BWPS2b * BackwardEqResult
                            Case 3
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' Subregion 2c uses 2 minus the reduced entropy; for example a
                                    ' reduced entropy of 1.5 gives a base of 0.5.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar2_BWPS2c) ^ (CapI_bw(i)) * (2 - Property2Value / (SStar2_BWPS2c)) ^ (CapJ_bw(i))
                                Next i
                                BackwardEqResult = TStar2_BWPS2c * BackwardEqResult
                            ' Any other subregion leaves the result at 0.
                            Case Else
                        End Select
                    Case 3
                        SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value)
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Select Case SubRegion
                            Case 4
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' Subregion 3a of T(p,s) shifts reduced pressure by +0.24 and
                                    ' reduced entropy by −0.703.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar3_BWPS3a + 0.24) ^ (CapI_bw(i)) * (Property2Value / SStar3_BWPS3a - 0.703) ^ (CapJ_bw(i))
                                Next i
                                BackwardEqResult = TStar3_BWPS3a * BackwardEqResult
                            Case 5
                                'set backward equation constant values
                                BackwardEqResult = 0
                                For i = 1 To NumBackwardEqConstantValues
                                    ' Subregion 3b shifts reduced pressure by +0.76 and reduced
                                    ' entropy by −0.818.
                                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Pressure / PStar3_BWPS3b + 0.76) ^ (CapI_bw(i)) * (Property2Value / SStar3_BWPS3b - 0.818) ^ (CapJ_bw(i))
                                Next i
                                BackwardEqResult = TStar3_BWPS3b * BackwardEqResult
                            Case Else
                        End Select
                    ' Regions 4 and 5 have no T(p,s) branch here and return 0.
                    Case Else
                End Select

        End Select


        ' The result is in kelvin for the handled cases, or 0 otherwise.
        Return BackwardEqResult

    End Function

#End Region

#Region "Tables 6-4 and 7-4 Pressure Given Enthalpy and Entropy"

    ''' <summary>
    ''' Evaluates p(h,s) as a sum of SmallN_bw(i) × (h/h* + a)^I(i) × (s/s* + b)^J(i), with the
    ''' final step differing by subregion. Region 1 and 3a multiply the reference pressure by the
    ''' sum, region 2 multiplies it by the sum to the fourth power, and 3b divides the reference
    ''' pressure by the sum. GetRegion97_HandS calls this both to split regions 2 and 3 and to check
    ''' the outer pressure limits.
    ''' </summary>
    Private Function GetPasmeFromBackwardEquations(ByVal Enthalpy As Double, ByVal Entropy As Double, ByVal Region As Integer) As Double
        'all input variables should be in SI Units, and Pressure should be in MPa
        Dim i As Integer
        Dim SubRegion As Integer
        Dim BackwardEqResult As Double

        ' Only in EXE_Mode, runtime errors are skipped rather than raised, and the result may stay
        ' 0.
        If EXE_Mode Then On Error Resume Next


        Select Case Region
            Case 1
                ' Region 1 has one coefficient set, so subregion 0 is passed.
                Call SetPressureBackwardEquationConstantValues(Region, 0)
                BackwardEqResult = 0
                For i = 1 To NumBackwardEqConstantValues
                    ' Both reduced enthalpy and reduced entropy are shifted by +0.05 in region 1.
                    BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Enthalpy / HStar1_BWHS + 0.05) ^ (CapI_bw(i)) * (Entropy / SStar1_BWHS + 0.05) ^ (CapJ_bw(i))
                Next i
                BackwardEqResult = PStar1_BWHS * BackwardEqResult

            Case 2
                ' GetSubRegion97 is called with enthalpy as property type 3 and entropy as type 6,
                ' so the region 2 split is made on h and s.
                SubRegion = GetSubRegion97(Region, 3, Enthalpy, 6, Entropy)
                Call SetPressureBackwardEquationConstantValues(Region, SubRegion)
                Select Case SubRegion
                    Case 1
                        'set backward equation constant values
                        BackwardEqResult = 0
                        For i = 1 To NumBackwardEqConstantValues
                            BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Enthalpy / HStar2_BWHS2a - 0.5) ^ (CapI_bw(i)) * (Entropy / SStar2_BWHS2a - 1.2) ^ (CapJ_bw(i))
                        Next i
                        ' Region 2 raises the sum to the fourth power; for example a sum of 0.5
                        ' gives 0.0625 × p*.
                        BackwardEqResult = PStar2_BWHS2a * (BackwardEqResult) ^ 4
                    Case 2
                        'set backward equation constant values
                        BackwardEqResult = 0
                        For i = 1 To NumBackwardEqConstantValues
                            BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Enthalpy / HStar2_BWHS2b - 0.6) ^ (CapI_bw(i)) * (Entropy / SStar2_BWHS2b - 1.01) ^ (CapJ_bw(i))
                        Next i
                        ' Subregion 2b uses shifts −0.6 on enthalpy and −1.01 on entropy before
                        ' the same fourth-power step.
                        BackwardEqResult = PStar2_BWHS2b * (BackwardEqResult) ^ 4
                    Case 3
                        'set backward equation constant values
                        BackwardEqResult = 0
                        For i = 1 To NumBackwardEqConstantValues
                            BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Enthalpy / HStar2_BWHS2c - 0.7) ^ (CapI_bw(i)) * (Entropy / SStar2_BWHS2c - 1.1) ^ (CapJ_bw(i))
                        Next i
                        ' Subregion 2c uses shifts −0.7 and −1.1 before the same fourth-power
                        ' step.
                        BackwardEqResult = PStar2_BWHS2c * (BackwardEqResult) ^ 4
                End Select
            Case 3
                SubRegion = GetSubRegion97(Region, 3, Enthalpy, 6, Entropy)
                Call SetPressureBackwardEquationConstantValues(Region, SubRegion)
                Select Case SubRegion
                    Case 4
                        'set backward equation constant values
                        BackwardEqResult = 0
                        For i = 1 To NumBackwardEqConstantValues
                            BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Enthalpy / HStar3_BWHS3a - 1.01) ^ (CapI_bw(i)) * (Entropy / SStar3_BWHS3a - 0.75) ^ (CapJ_bw(i))
                        Next i
                        ' Subregion 3a scales the sum directly, with no power.
                        BackwardEqResult = PStar3_BWHS3a * BackwardEqResult
                    Case 5
                        'set backward equation constant values
                        BackwardEqResult = 0
                        For i = 1 To NumBackwardEqConstantValues
                            BackwardEqResult = BackwardEqResult + SmallN_bw(i) * (Enthalpy / HStar3_BWHS3b - 0.681) ^ (CapI_bw(i)) * (Entropy / SStar3_BWHS3b - 0.792) ^ (CapJ_bw(i))
                        Next i
                        ' Subregion 3b is reciprocal: a sum of 2 gives half the reference
                        ' pressure, and a sum of 0 yields no finite pressure.
                        BackwardEqResult = PStar3_BWHS3b / BackwardEqResult
                    Case Else
                End Select
            ' Regions 4 and 5, and any unknown subregion, return 0.
            Case Else
        End Select

        Return BackwardEqResult

    End Function

#End Region

#Region "Check Saturated Property Limits"

    ''' <summary>
    ''' Returns True when the value is outside the saturation range for its property, so True means
    ''' the check failed. PropertyType uses the module codes 1 pressure, 2 temperature, 3 enthalpy,
    ''' 4 density, 5 specific volume and 6 entropy. stateSaturation 0 tests the liquid side and 1
    ''' the vapour side. Any other side or property code returns False. Only ErrorNumber is set;
    ''' ErrorFlag is left for the caller.
    ''' </summary>
    Private Function CheckSaturatedPropertyLimits(ByVal PropertyType As Integer, ByVal PropertyValueIn As Double, ByVal stateSaturation As Integer) As Boolean
        If EXE_Mode Then On Error Resume Next

        CheckSaturatedPropertyLimits = False

        ' A working copy is kept so that a density input can be turned into a volume below.
        Dim PropertyValueIn2 As Double : PropertyValueIn2 = PropertyValueIn

        Select Case PropertyType
            Case 1 'Pressure
                ' Saturation pressure runs from Pmin up to the critical pressure; outside that
                ' gives 9200.
                If PropertyValueIn2 < Pmin Or PropertyValueIn2 > Pc Then
                    CheckSaturatedPropertyLimits = True : ErrorNumber = 9200
                End If
            Case 2 'Temperature
                ' Saturation temperature runs from Tmin up to the critical temperature; outside
                ' that gives 9210.
                If PropertyValueIn2 < Tmin Or PropertyValueIn2 > Tc Then
                    CheckSaturatedPropertyLimits = True : ErrorNumber = 9210
                End If
            Case 3 'Enthalpy
                Select Case stateSaturation
                    Case 0 'Liquid
                        ' Saturated liquid enthalpy must lie between HfMin and the critical
                        ' enthalpy, and saturated vapour enthalpy between the critical enthalpy
                        ' and HvMax.
                        If PropertyValueIn2 < HfMin Or PropertyValueIn2 > Hc Then
                            CheckSaturatedPropertyLimits = True : ErrorNumber = 9220
                        End If
                    Case 1 'Vapor
                        If PropertyValueIn2 < Hc Or PropertyValueIn2 > HvMax Then
                            CheckSaturatedPropertyLimits = True : ErrorNumber = 9220
                        End If
                End Select
            Case 4, 5 'Density or nu
                ' Density is inverted so both codes compare volumes; for example a density of 1000
                ' gives 0.001, which is below VfMin 0.0010002, so the liquid check returns True
                ' with 9240.
                If PropertyType = 4 Then PropertyValueIn2 = 1 / PropertyValueIn2
                Select Case stateSaturation
                    Case 0 'Liquid
                        If PropertyValueIn2 < VfMin Or PropertyValueIn2 > Vc Then
                            CheckSaturatedPropertyLimits = True
                            ' 9230 marks a specific volume input and 9240 a density input, though
                            ' both were compared as volumes.
                            If PropertyType = 5 Then ErrorNumber = 9230 Else ErrorNumber = 9240
                        End If
                    Case 1 'Vapor
                        ' Vapour volumes must lie between the critical volume and VvMax.
                        If PropertyValueIn2 < Vc Or PropertyValueIn2 > VvMax Then
                            CheckSaturatedPropertyLimits = True
                            If PropertyType = 5 Then ErrorNumber = 9230 Else ErrorNumber = 9240
                        End If
                End Select
            Case 6 'Entropy
                Select Case stateSaturation
                    Case 0 'Liquid
                        ' Saturated liquid entropy runs from Sfmin to the critical entropy, and
                        ' vapour entropy from there up to SvMax; outside that gives 9250.
                        If PropertyValueIn2 < Sfmin Or PropertyValueIn2 > Sc Then
                            CheckSaturatedPropertyLimits = True : ErrorNumber = 9250
                        End If
                    Case 1 'Vapor
                        If PropertyValueIn2 < Sc Or PropertyValueIn2 > SvMax Then
                            CheckSaturatedPropertyLimits = True : ErrorNumber = 9250
                        End If
                End Select
        End Select

    End Function

#End Region

#Region " Table 2-3, Get Region From Pressure and Property "
    ''' <summary>
    ''' Returns region 1 to 5 for a pressure in MPa plus a temperature, enthalpy, density, volume or
    ''' entropy. For the property branches the order is: region 5 at or below P5max, then the
    ''' overall bounds, then the two-phase band below the critical pressure, then the split between
    ''' regions 1, 2 and 3 by the T1max isotherm and the 2–3 boundary. Out-of-range input sets
    ''' ErrorFlag with a 91xx code and returns 0. An unlisted property code returns 0 without an
    ''' error.
    ''' </summary>
    Private Function GetRegion97_Pressure(ByVal Pressure As Double, ByVal PropertyType As Integer, ByVal PropertyValueIn As Double) As Integer

        ' Only in EXE_Mode, runtime errors from the boundary calls are skipped instead of raised.
        If EXE_Mode Then On Error Resume Next

        'Table 2-3 page 30 green

        Dim BoundaryLow As Double
        Dim SubRegion As Integer
        Dim Density1 As Double, Density2 As Double
        Dim V1T As Double, V2T As Double
        Dim H1P As Double, H2P As Double
        Dim S1T As Double, S2T As Double
        Dim BoundaryHighEnthalpy As Double, BoundaryLowEnthalpy As Double
        Dim BoundaryHighEntropy As Double, BoundaryLowEntropy As Double
        Dim BoundaryHighVoverV As Double, BoundaryLowVoverV As Double
        Dim PsatBand As Double
        Dim TemperatureBoundary As Double 'used to GET dBoundary
        Dim PsatTolerance As Double, PsatLocal As Double
        Dim PropertyValueIn2 As Double : PropertyValueIn2 = PropertyValueIn

        ' PsatTolerance serves as a pressure tolerance around the saturation line, not as a
        ' density.
        PsatTolerance = 0.001 'used for to use PsatTolerance*P5max if pressure is close to zero or 0.00001 for other cases
        ' 0 means no region has been found yet, and it is what an early exit returns.
        SubRegion = 0

        ' Every branch first needs the pressure inside Pmin..Pmax; otherwise 9100.
        If (Pressure < Pmin Or Pressure > Pmax) Then
            ErrorFlag = True : ErrorNumber = 9100
            Return 0
        End If

        Select Case PropertyType

            Case 2 'input Temperature 

                ' Temperature must lie between Tmin and T5max; otherwise 9110.
                If (PropertyValueIn2 < Tmin Or PropertyValueIn2 > T5max) Then
                    ErrorFlag = True : ErrorNumber = 9110
                    Return 0
                ElseIf (PropertyValueIn2 >= Tmax And Pressure > P5max) Then
                    ErrorFlag = True : ErrorNumber = 9100
                    Return 0
                ElseIf (Pressure <= P5max And PropertyValueIn2 >= Tmax And PropertyValueIn2 <= T5max) Then
                    Return 5
                ElseIf PropertyValueIn2 > Tmax Then 'case for 10<P<100 Mpa and Triple point<Temp<1073.15 
                    ErrorFlag = True : ErrorNumber = 9110
                    Return 0
                ElseIf PropertyValueIn2 <= T1max Then
                    'Region 1 or Saturated Liquid in Region 4
                    SubRegion = 1

                    ' A point below both critical values may sit on the saturation line; otherwise
                    ' it stays region 1.
                    If Pressure < Pc And PropertyValueIn2 < Tc Then
                        'We know it is saturated liquid in region 4

                        PsatLocal = GetPsat(PropertyValueIn2)

                        ' Below 0.01 MPa (PsatTolerance × P5max) the band around Psat is
                        ' relative; otherwise it is a fixed 0.001 MPa. Example: Psat = 0.004 MPa
                        ' gives ±0.000004 MPa, while at 5 MPa the band is ±0.001 MPa.
                        If Pressure < PsatTolerance * P5max Then
                            PsatBand = PsatLocal * PsatTolerance
                        Else
                            PsatBand = PsatTolerance
                        End If

                        ' Within the band around Psat the point is treated as saturated, region 4.
                        If Math.Abs(Pressure - PsatLocal) <= PsatBand Then
                            SubRegion = 4 : Return SubRegion
                        ElseIf Pressure < PsatLocal Then
                            SubRegion = 2 : Return SubRegion
                        End If
                    End If

                    Return SubRegion

                Else 'case for 10<P<100 Mpa and 623.15<Temp<1073.15 
                    ' Between T1max and Tmax the saturation band is a fixed 0.001 MPa, with no
                    ' relative form.
                    If Pressure < Pc And PropertyValueIn2 < Tc Then
                        PsatLocal = GetPsat(PropertyValueIn2)
                        If Math.Abs(Pressure - PsatLocal) <= PsatTolerance Then
                            SubRegion = 4 : Return SubRegion
                        End If
                    End If
                    ' Above T23max only region 2 remains; below it, pressures above the 2–3
                    ' boundary pressure at this temperature are region 3.
                    If PropertyValueIn2 > T23max Then
                        SubRegion = 2
                    Else
                        BoundaryLow = GetP23Boundary(PropertyValueIn2)
                        If Pressure > BoundaryLow Then
                            SubRegion = 3
                        Else
                            SubRegion = 2
                        End If
                    End If
                    Return SubRegion
                End If

            Case 3 'input Enthalpy

                ' The region 5 enthalpy at Tmax and at T5max, both at this pressure, bound region
                ' 5: above the T5max value is an error (9120), above the Tmax value is region 5.
                If Pressure <= P5max Then
                    ' The arguments follow the pattern property code, saturation side, region,
                    ' pressure, temperature, density; the density argument is 1 where the region
                    ' does not use it.
                    BoundaryLowEnthalpy = GetASME97PropertyResults(3, 0, 5, Pressure, Tmax, 1, 1)
                    BoundaryHighEnthalpy = GetASME97PropertyResults(3, 0, 5, Pressure, T5max, 1, 1)
                    If PropertyValueIn2 > BoundaryHighEnthalpy Then
                        ErrorFlag = True : ErrorNumber = 9120
                        Return 0
                    ElseIf PropertyValueIn2 > BoundaryLowEnthalpy Then
                        SubRegion = 5 : Return SubRegion
                    End If
                End If

                'Check smallest possible value
                BoundaryLowEnthalpy = GetASME97PropertyResults(3, 0, 1, Pressure, Tmin, 1, 1)
                ' The widest enthalpy range at this pressure runs from region 1 at Tmin to region
                ' 2 at Tmax.
                BoundaryHighEnthalpy = GetASME97PropertyResults(3, 0, 2, Pressure, Tmax, 1, 1)
                If PropertyValueIn2 < BoundaryLowEnthalpy Or PropertyValueIn2 > BoundaryHighEnthalpy Then
                    ErrorFlag = True : ErrorNumber = 9120
                    Return 0
                End If

                'get Boundaries for more than 165.29 Pmin<P<10 MPa
                If Pressure < Pc Then
                    ' The saturated densities at Tsat come from iteration, and any nonzero
                    ' ErrorNumber after each iteration ends the search with 0.
                    TemperatureBoundary = GetTsat(Pressure)
                    IterateToGetPsatTsat(1, Pressure, 0, 4, Pressure, TemperatureBoundary, Density1, 1)
                    If ErrorNumber > 0 Then Return 0
                    IterateToGetPsatTsat(1, Pressure, 1, 4, Pressure, TemperatureBoundary, Density2, 1)
                    If ErrorNumber > 0 Then Return 0
                    ' Saturated liquid (side 0) and vapour (side 1) enthalpies at this pressure
                    ' bracket the two-phase band.
                    H1P = GetASME97PropertyResults(3, 0, 4, Pressure, TemperatureBoundary, Density1, 1)
                    H2P = GetASME97PropertyResults(3, 1, 4, Pressure, TemperatureBoundary, Density2, 1)
                    ' Inputs between h' and h'' inclusive are region 4.
                    If PropertyValueIn2 >= H1P And PropertyValueIn2 <= H2P Then
                        SubRegion = 4
                        Return SubRegion
                    End If

                End If

                'for Pmin<P<165.29 kPa
                If Pressure <= P3Min Then
                    'Continue for pressure ranges of 0 to 16.529 MPa
                    If PropertyValueIn2 < H1P Then
                        ' Up to P3Min only regions 1 and 2 exist outside the dome: below h' is
                        ' liquid, above h'' is vapour.
                        SubRegion = 1 : Return SubRegion
                    ElseIf PropertyValueIn2 > H2P Then
                        SubRegion = 2 : Return SubRegion
                    Else
                        ' Exit Function returns the Integer default 0 without setting ErrorFlag.
                        Exit Function
                    End If
                End If

                'Check for ranges below or beyond M5 line
                BoundaryLowEnthalpy = GetASME97PropertyResults(3, 0, 1, Pressure, T1max, 1, 1)
                ' At or below the region 1 enthalpy on the T1max isotherm the point is region 1.
                If PropertyValueIn2 <= BoundaryLowEnthalpy Then
                    SubRegion = 1
                    Return SubRegion
                End If

                ' The region 2 enthalpy on the 2–3 boundary temperature at this pressure separates
                ' region 2 (at or above) from region 3.
                TemperatureBoundary = GetT23Boundary(Pressure)
                BoundaryHighEnthalpy = GetASME97PropertyResults(3, 0, 2, Pressure, TemperatureBoundary, 1, 1)
                If PropertyValueIn2 >= BoundaryHighEnthalpy Then
                    SubRegion = 2
                    Return SubRegion
                End If
                SubRegion = 3
                Return SubRegion

            Case 4, 5 'input Density or Nu

                ' Density is inverted so the tests below compare volumes; for example 500 gives
                ' 0.002.
                If PropertyType = 4 Then PropertyValueIn2 = 1 / PropertyValueIn2

                'Check the largest value for pressures less than P5max
                If Pressure <= P5max Then
                    ' Here BoundaryHighVoverV holds the volume at Tmax and BoundaryLowVoverV the
                    ' larger volume at T5max; above the T5max value is an error, between the two
                    ' is region 5.
                    BoundaryHighVoverV = GetASME97PropertyResults(5, 0, 5, Pressure, Tmax, 1, 1)
                    BoundaryLowVoverV = GetASME97PropertyResults(5, 0, 5, Pressure, T5max, 1, 1)
                    If PropertyValueIn2 > BoundaryLowVoverV Then
                        ErrorFlag = True
                        If PropertyType = 5 Then ErrorNumber = 9130 Else ErrorNumber = 9140
                        Return 0
                    ElseIf PropertyValueIn2 > BoundaryHighVoverV Then
                        SubRegion = 5 : Return SubRegion
                    End If
                End If

                'Check smallest possible value
                BoundaryLowVoverV = GetASME97PropertyResults(5, 0, 1, Pressure, Tmin, 1, 1)
                ' The volume range runs from region 1 at Tmin to region 2 at Tmax; codes 9130 and
                ' 9140 separate volume from density input.
                BoundaryHighVoverV = GetASME97PropertyResults(5, 0, 2, Pressure, Tmax, 1, 1)
                If PropertyValueIn2 < BoundaryLowVoverV Or PropertyValueIn2 > BoundaryHighVoverV Then
                    ErrorFlag = True
                    If PropertyType = 5 Then ErrorNumber = 9130 Else ErrorNumber = 9140
                    Return 0
                End If

                'get Boundaries for Pmin<P<16.529 MPa
                If Pressure < Pc Then
                    ' PsatLocal holds the saturation temperature here, and V1T and V2T hold the
                    ' liquid and vapor volumes.
                    PsatLocal = GetTsat(Pressure)
                    ' Above T1max the saturated volumes are the inverse of iterated densities;
                    ' otherwise the region 4 property call returns the volumes directly.
                    If PsatLocal > T1max Then 'if Tsat is less than 623.15 then use the point on the Hsat line at coordinate P,Tc
                        IterateToGetPsatTsat(1, Pressure, 0, 4, Pressure, PsatLocal, Density1, 1)
                        If ErrorNumber > 0 Then Return 0
                        IterateToGetPsatTsat(1, Pressure, 1, 4, Pressure, PsatLocal, Density2, 1)
                        If ErrorNumber > 0 Then Return 0
                        V1T = 1 / Density1
                        V2T = 1 / Density2
                    Else
                        V1T = GetASME97PropertyResults(5, 0, 4, Pressure, PsatLocal, 1, 1)
                        V2T = GetASME97PropertyResults(5, 1, 4, Pressure, PsatLocal, 1, 1)
                    End If
                    ' Volumes between v' and v'' inclusive are two-phase.
                    If PropertyValueIn2 >= V1T And PropertyValueIn2 <= V2T Then
                        SubRegion = 4 : Return SubRegion
                    End If
                End If

                'Continue for pressure ranges of 0 to 16.529 MPa
                If Pressure <= P3Min Then
                    ' Up to P3Min, volumes below v' are region 1 and above v'' region 2.
                    If PropertyValueIn2 < V1T Then
                        SubRegion = 1 : Return SubRegion
                    ElseIf PropertyValueIn2 > V2T Then
                        SubRegion = 2 : Return SubRegion
                    Else
                        Exit Function
                    End If
                End If

                ' BoundaryLowEnthalpy holds the region 1 volume on the T1max isotherm here; at or
                ' below it is region 1.
                BoundaryLowEnthalpy = GetASME97PropertyResults(5, 0, 1, Pressure, T1max, 1, 1)
                If (PropertyValueIn2 <= BoundaryLowEnthalpy) Then
                    SubRegion = 1
                    Return SubRegion
                End If

                ' The region 2 volume on the 2–3 boundary temperature splits region 2 (at or
                ' above) from region 3.
                TemperatureBoundary = GetT23Boundary(Pressure)
                BoundaryHighEnthalpy = GetASME97PropertyResults(5, 0, 2, Pressure, TemperatureBoundary, 1, 1)
                If (PropertyValueIn2 >= BoundaryHighEnthalpy) Then
                    SubRegion = 2
                    Return SubRegion
                Else
                    SubRegion = 3
                    Return SubRegion
                End If


            Case 6 'input Entropy

                ' BoundaryHighEntropy holds the region 5 entropy at Tmax and BoundaryLowEntropy
                ' the one at T5max; at or above the Tmax value, up to the T5max value, is region
                ' 5.
                If Pressure <= P5max Then
                    BoundaryHighEntropy = GetASME97PropertyResults(6, 0, 5, Pressure, Tmax, 1, 1)
                    BoundaryLowEntropy = GetASME97PropertyResults(6, 0, 5, Pressure, T5max, 1, 1)
                    If (PropertyValueIn2 > BoundaryLowEntropy) Then
                        ErrorFlag = True : ErrorNumber = 9150
                        Return 0
                    ElseIf (PropertyValueIn2 >= BoundaryHighEntropy) Then
                        SubRegion = 5 : Return SubRegion
                    End If
                End If

                'get Boundaries For more than 165.29 kPa
                BoundaryHighEntropy = GetASME97PropertyResults(6, 0, 1, Pressure, Tmin, 1, 1)
                BoundaryLowEntropy = GetASME97PropertyResults(6, 0, 2, Pressure, Tmax, 1, 1)
                If PropertyValueIn2 < BoundaryHighEntropy Or PropertyValueIn2 > BoundaryLowEntropy Then
                    ErrorFlag = True : ErrorNumber = 9150
                    Return 0
                End If

                If (Pressure < Pc) Then
                    ' PsatLocal holds the saturation temperature here, and the iterated densities
                    ' feed the saturated entropies.
                    PsatLocal = GetTsat(Pressure)
                    IterateToGetPsatTsat(1, Pressure, 0, 4, Pressure, PsatLocal, Density1, 1)
                    If ErrorNumber > 0 Then Return 0
                    IterateToGetPsatTsat(1, Pressure, 1, 4, Pressure, PsatLocal, Density2, 1)
                    If ErrorNumber > 0 Then Return 0

                    S1T = GetASME97PropertyResults(6, 0, 4, Pressure, PsatLocal, Density1, 1)
                    S2T = GetASME97PropertyResults(6, 1, 4, Pressure, PsatLocal, Density2, 1)
                    ' Entropies between s' and s'' inclusive are region 4.
                    If (PropertyValueIn2 >= S1T And PropertyValueIn2 <= S2T) Then
                        SubRegion = 4 : Return SubRegion
                    End If
                End If

                ' Up to P3Min, entropy below s' is region 1 and above s'' region 2; between them
                ' the function exits with 0.
                If (Pressure <= P3Min) Then
                    If PropertyValueIn2 < S1T Then
                        SubRegion = 1 : Return SubRegion
                    ElseIf PropertyValueIn2 > S2T Then
                        SubRegion = 2 : Return SubRegion
                    Else
                        Exit Function
                    End If
                End If

                'get Boundaries For less than 165.29 kPa
                BoundaryLowEntropy = GetASME97PropertyResults(6, 0, 1, Pressure, T1max, 1, 1)
                ' At or below the region 1 entropy on the T1max isotherm the point is region 1.
                If (PropertyValueIn2 <= BoundaryLowEntropy) Then
                    SubRegion = 1 : Return SubRegion
                End If

                ' The region 2 entropy at the 2–3 boundary temperature splits region 2 (at or
                ' above) from region 3.
                TemperatureBoundary = GetT23Boundary(Pressure)
                BoundaryHighEntropy = GetASME97PropertyResults(6, 0, 2, Pressure, TemperatureBoundary, 1, 1)
                If (PropertyValueIn2 >= BoundaryHighEntropy) Then
                    SubRegion = 2 : Return SubRegion
                End If

                SubRegion = 3 : Return SubRegion

        End Select

    End Function

    ''' <summary>
    ''' Returns region 1 to 5 for a temperature in kelvin plus enthalpy, density, volume or entropy.
    ''' Tmax through T5max is region 5 when the property lies between its values at P5max and Pmin.
    ''' Below Tmax the property must lie between its value on the Pmax isobar and its region 2 value
    ''' at Pmin. The region on the Pmax isobar is 2 at or above T23max, 3 at or above T1max, else 1.
    ''' Then the saturation band, the T1max isotherm and the 2–3 boundary decide the region.
    ''' Failures set ErrorFlag, with 9400 when no test matched.
    ''' </summary>
    Private Function GetRegion97_Temperature(ByVal Temperature As Double, ByVal PropertyType As Integer, ByVal PropertyValueIn As Double) As Integer

        ' Only in EXE_Mode, runtime errors are skipped rather than raised.
        If EXE_Mode Then On Error Resume Next

        Dim BoundaryLow As Double
        Dim SubRegion As Integer
        Dim BoundaryHigh As Double
        Dim DensityBoundary As Double
        Dim Density1 As Double, Density2 As Double
        Dim RegionAtPmax As Integer
        Dim SatLiquidValue As Double, SatVaporValue As Double
        Dim PressureBoundary23 As Double, EnthalpySaturation As Double
        Dim FlagLiquidBounded As Boolean
        Dim PsatLocal As Double
        Dim PropertyValueIn2 As Double : PropertyValueIn2 = PropertyValueIn

        SubRegion = 0
        RegionAtPmax = 0

        ' Temperature must lie between Tmin and T5max; otherwise 9110.
        If (Temperature < Tmin Or Temperature > T5max) Then
            ErrorFlag = True : ErrorNumber = 9110
            Return 0
        End If

        Select Case PropertyType

            Case 3 'input Enthalpy

                ' In region 5 the enthalpy at P5max is the lower limit and the value at Pmin the
                ' upper, despite the variable names.
                If Temperature >= Tmax And Temperature <= T5max Then
                    BoundaryHigh = GetASME97PropertyResults(3, 0, 5, P5max, Temperature, 1, 1)
                    BoundaryLow = GetASME97PropertyResults(3, 0, 5, Pmin, Temperature, 1, 1)
                    If (PropertyValueIn2 < BoundaryHigh Or PropertyValueIn2 > BoundaryLow) Then
                        ErrorFlag = True : ErrorNumber = 9120
                        Return 0
                    End If

                    SubRegion = 5 : Return SubRegion
                End If

                ' A density of 1 is passed where region 1 or 2 ignores it; only region 3 replaces
                ' it with an iterated value.
                DensityBoundary = 1 'initialize variable

                If Temperature >= T23max Then
                    RegionAtPmax = 2
                ElseIf Temperature >= T1max Then
                    RegionAtPmax = 3
                    ' Region 3 is evaluated from density, so the density at Pmax and this
                    ' temperature is found by iteration from an initial guess before the enthalpy
                    ' is taken.
                    DensityBoundary = InitialDensityGuessPT_Region3(Pmax, Temperature, False, 0)
                    IterateToGetDasme(1, Pmax, 0, RegionAtPmax, Pmax, Temperature, DensityBoundary)
                    If ErrorNumber > 0 Then Return 0
                Else
                    RegionAtPmax = 1
                End If

                ' BoundaryHigh is the lower enthalpy limit, at Pmax, and BoundaryLow the upper
                ' limit, region 2 at Pmin.
                BoundaryHigh = GetASME97PropertyResults(3, 0, RegionAtPmax, Pmax, Temperature, DensityBoundary, 1)
                BoundaryLow = GetASME97PropertyResults(3, 0, 2, Pmin, Temperature, 1, 1)

                'check if the results could lead to a point under saturation curve

                FlagLiquidBounded = True

                ' When the saturated liquid enthalpy lies below the Pmax value and the input does
                ' not exceed the Pmax value, h' becomes the lower limit and the flag is cleared,
                ' which later skips the region 4 test and changes the region 1/2 ordering.
                If Temperature < Tc And Temperature < T1max Then
                    PsatLocal = GetPsat(Temperature)
                    EnthalpySaturation = GetASME97PropertyResults(3, 0, 4, PsatLocal, Temperature, 1, 1)
                    If EnthalpySaturation < BoundaryHigh Then
                        If PropertyValueIn2 > BoundaryHigh Then
                            FlagLiquidBounded = True
                        Else
                            BoundaryHigh = EnthalpySaturation
                            FlagLiquidBounded = False
                        End If
                    End If
                End If

                ' Outside the possibly lowered limits gives 9120.
                If PropertyValueIn2 < BoundaryHigh Or PropertyValueIn2 > BoundaryLow Then
                    ErrorFlag = True : ErrorNumber = 9120
                    Return 0
                End If

                ' Saturated enthalpies come from iterated liquid and vapour densities at Psat; an
                ' iteration error ends the search with 0.
                If Temperature < Tc Then
                    PsatLocal = GetPsat(Temperature)
                    IterateToGetPsatTsat(2, Temperature, 0, 4, PsatLocal, Temperature, Density1, 1)
                    If ErrorNumber > 0 Then Return 0
                    IterateToGetPsatTsat(2, Temperature, 1, 4, PsatLocal, Temperature, Density2, 1)
                    If ErrorNumber > 0 Then Return 0
                    SatLiquidValue = GetASME97PropertyResults(3, 0, 4, PsatLocal, Temperature, Density1, 1)
                    SatVaporValue = GetASME97PropertyResults(3, 1, 4, PsatLocal, Temperature, Density2, 1)
                    ' The region 4 test runs only while the lower limit is still the Pmax value.
                    If FlagLiquidBounded Then
                        If PropertyValueIn2 >= SatLiquidValue And PropertyValueIn2 <= SatVaporValue Then
                            SubRegion = 4 : Return SubRegion
                        End If
                    End If
                End If

                ' With the flag set, below h' is region 1 and above h'' region 2. Without it,
                ' above h'' is region 2 and above h' region 1. A value that fits neither falls
                ' through to 9400.
                If Temperature <= T1max Then
                    If FlagLiquidBounded Then
                        If PropertyValueIn2 < SatLiquidValue Then
                            SubRegion = 1 : Return SubRegion
                        ElseIf PropertyValueIn2 > SatVaporValue Then
                            SubRegion = 2 : Return SubRegion
                        End If
                    Else
                        If PropertyValueIn2 > SatVaporValue Then
                            SubRegion = 2 : Return SubRegion
                        ElseIf PropertyValueIn2 > SatLiquidValue Then
                            SubRegion = 1 : Return SubRegion
                        End If
                    End If
                Else

                    ' Above T23max only region 2 remains between T1max and Tmax.
                    If Temperature > T23max Then
                        SubRegion = 2 : Return SubRegion
                    End If
                    ' BoundaryLow holds the 2–3 boundary pressure, and BoundaryHigh the region 2
                    ' enthalpy there; at or above it is region 2.
                    BoundaryLow = GetP23Boundary(Temperature)
                    BoundaryHigh = GetASME97PropertyResults(3, 0, 2, BoundaryLow, Temperature, 1, 1)
                    If PropertyValueIn2 >= BoundaryHigh Then
                        SubRegion = 2 : Return SubRegion
                    Else
                        SubRegion = 3 : Return SubRegion
                    End If
                End If

                ' In a single-line If both statements after Then are conditional, so ErrorFlag and
                ' 9400 are set only when nothing returned a region.
                If SubRegion = 0 Then ErrorFlag = True : ErrorNumber = 9400
                Return SubRegion

            Case 4, 5 'input Density or Nu

                ' Density is inverted so all tests below compare volumes.
                If PropertyType = 4 Then PropertyValueIn2 = 1 / PropertyValueIn2

                If Temperature >= Tmax And Temperature <= T5max Then
                    ' Region 5 volumes run from the value at P5max up to the value at Pmin.
                    BoundaryLow = GetASME97PropertyResults(5, 0, 5, P5max, Temperature, 1, 1)
                    BoundaryHigh = GetASME97PropertyResults(5, 0, 5, Pmin, Temperature, 1, 1)
                    If (PropertyValueIn2 < BoundaryLow Or PropertyValueIn2 > BoundaryHigh) Then
                        ErrorFlag = True
                        If PropertyType = 5 Then ErrorNumber = 9130 Else ErrorNumber = 9140
                        Return 0
                    End If

                    SubRegion = 5 : Return SubRegion
                End If

                DensityBoundary = 1 'initialize variable

                If Temperature >= T23max Then
                    RegionAtPmax = 2
                ElseIf Temperature >= T1max Then
                    RegionAtPmax = 3
                    DensityBoundary = InitialDensityGuessPT_Region3(Pmax, Temperature, False, 0)
                    IterateToGetDasme(1, Pmax, 0, RegionAtPmax, Pmax, Temperature, DensityBoundary)
                    If ErrorNumber > 0 Then Return 0
                Else
                    RegionAtPmax = 1
                End If

                ' The volume range runs from the Pmax isobar value up to the region 2 value at
                ' Pmin.
                BoundaryLow = GetASME97PropertyResults(5, 0, RegionAtPmax, Pmax, Temperature, DensityBoundary, 1)
                BoundaryHigh = GetASME97PropertyResults(5, 0, 2, Pmin, Temperature, 1, 1)


                If PropertyValueIn2 < BoundaryLow Or PropertyValueIn2 > BoundaryHigh Then
                    ErrorFlag = True
                    If PropertyType = 5 Then ErrorNumber = 9130 Else ErrorNumber = 9140
                    Return 0
                End If

                If Temperature < Tc Then
                    PsatLocal = GetPsat(Temperature)
                    ' Above T1max the saturation volumes are 1/density from the iterated
                    ' densities. At or below T1max they come from the region 4 property call.
                    ' SatLiquidValue and SatVaporValue hold volumes in this branch.
                    If Temperature > T1max Then 'if Tsat is less than 623.15 then use the point on the Hsat line at coordinate P,Tc
                        IterateToGetPsatTsat(2, Temperature, 0, 4, PsatLocal, Temperature, Density1, 1)
                        If ErrorNumber > 0 Then Return 0
                        IterateToGetPsatTsat(2, Temperature, 1, 4, PsatLocal, Temperature, Density2, 1)
                        If ErrorNumber > 0 Then Return 0
                        SatLiquidValue = 1 / Density1
                        SatVaporValue = 1 / Density2
                    Else
                        SatLiquidValue = GetASME97PropertyResults(5, 0, 4, PsatLocal, Temperature, 1, 1)
                        SatVaporValue = GetASME97PropertyResults(5, 1, 4, PsatLocal, Temperature, 1, 1)
                    End If
                    ' Volumes between v' and v'' inclusive are region 4.
                    If (PropertyValueIn2 >= SatLiquidValue And PropertyValueIn2 <= SatVaporValue) Then
                        SubRegion = 4 : Return SubRegion
                    End If
                End If

                ' At or below T1max, volumes below v' are region 1 and above v'' region 2; no
                ' other case remains after the saturation test.
                If Temperature <= T1max Then
                    If PropertyValueIn2 < SatLiquidValue Then
                        SubRegion = 1 : Return SubRegion
                    ElseIf PropertyValueIn2 > SatVaporValue Then
                        SubRegion = 2 : Return SubRegion
                    End If
                Else
                    ' Above T23max only region 2 remains.
                    If Temperature > T23max Then
                        SubRegion = 2 : Return SubRegion
                    End If

                    ' PressureBoundary23 holds the 2–3 boundary pressure, and EnthalpySaturation
                    ' holds the region 2 volume there. Inputs at or above that volume are region
                    ' 2.
                    PressureBoundary23 = GetP23Boundary(Temperature)
                    EnthalpySaturation = GetASME97PropertyResults(5, 0, 2, PressureBoundary23, Temperature, 1, 1)
                    If PropertyValueIn2 >= EnthalpySaturation Then
                        SubRegion = 2 : Return SubRegion
                    Else
                        SubRegion = 3 : Return SubRegion
                    End If
                End If


                If SubRegion = 0 Then ErrorFlag = True : ErrorNumber = 9400
                Return SubRegion

            Case 6 'input Entropy

                ' In region 5 the entropy at P5max is the lower limit and the value at Pmin the
                ' upper.
                If Temperature >= Tmax And Temperature <= T5max Then
                    BoundaryHigh = GetASME97PropertyResults(6, 0, 5, P5max, Temperature, 1, 1)
                    BoundaryLow = GetASME97PropertyResults(6, 0, 5, Pmin, Temperature, 1, 1)
                    If (PropertyValueIn2 < BoundaryHigh Or PropertyValueIn2 > BoundaryLow) Then
                        ErrorFlag = True : ErrorNumber = 9150
                        Return 0
                    End If
                    SubRegion = 5 : Return SubRegion
                End If

                DensityBoundary = 1 'initialize variable

                If Temperature >= T23max Then
                    RegionAtPmax = 2
                ElseIf Temperature >= T1max Then
                    RegionAtPmax = 3
                    ' As for enthalpy, the region 3 entropy at Pmax needs an iterated density
                    ' first.
                    DensityBoundary = InitialDensityGuessPT_Region3(Pmax, Temperature, False, 0)
                    IterateToGetDasme(1, Pmax, 0, RegionAtPmax, Pmax, Temperature, DensityBoundary)
                    If ErrorNumber > 0 Then Return 0
                Else
                    RegionAtPmax = 1
                End If

                BoundaryHigh = GetASME97PropertyResults(6, 0, RegionAtPmax, Pmax, Temperature, DensityBoundary, 1)
                BoundaryLow = GetASME97PropertyResults(6, 0, 2, Pmin, Temperature, 1, 1)

                ' Outside the range from the Pmax isobar to region 2 at Pmin gives 9150.
                If PropertyValueIn2 < BoundaryHigh Or PropertyValueIn2 > BoundaryLow Then
                    ErrorFlag = True : ErrorNumber = 9150
                    Return 0
                End If

                If Temperature < Tc Then
                    PsatLocal = GetPsat(Temperature)
                    ' Iterated saturated densities at Psat feed the saturated entropies; an
                    ' iteration error ends the search with 0.
                    IterateToGetPsatTsat(2, Temperature, 0, 4, PsatLocal, Temperature, Density1, 1)
                    If ErrorNumber > 0 Then Return 0
                    IterateToGetPsatTsat(2, Temperature, 1, 4, PsatLocal, Temperature, Density2, 1)
                    If ErrorNumber > 0 Then Return 0
                    ' SatLiquidValue and SatVaporValue hold the saturated liquid and vapor entropies here.
                    SatLiquidValue = GetASME97PropertyResults(6, 0, 4, PsatLocal, Temperature, Density1, 1)
                    SatVaporValue = GetASME97PropertyResults(6, 1, 4, PsatLocal, Temperature, Density2, 1)
                    If (PropertyValueIn2 >= SatLiquidValue And PropertyValueIn2 <= SatVaporValue) Then
                        SubRegion = 4 : Return SubRegion
                    End If
                End If

                ' At or below T1max, entropy below s' is region 1 and above s'' region 2.
                If (Temperature <= T1max) Then
                    If PropertyValueIn2 < SatLiquidValue Then
                        SubRegion = 1 : Return SubRegion
                    ElseIf PropertyValueIn2 > SatVaporValue Then
                        SubRegion = 2 : Return SubRegion
                    End If
                Else
                    'get Boundaries For less than 165.29 kPa
                    If Temperature > T23max Then
                        SubRegion = 2 : Return SubRegion
                    End If
                    ' PressureBoundary23 is the 2–3 boundary pressure, and EnthalpySaturation
                    ' holds the region 2 entropy there; at or above it is region 2.
                    PressureBoundary23 = GetP23Boundary(Temperature)
                    EnthalpySaturation = GetASME97PropertyResults(6, 0, 2, PressureBoundary23, Temperature, 1, 1)
                    If PropertyValueIn2 >= EnthalpySaturation Then
                        SubRegion = 2 : Return SubRegion
                    Else
                        SubRegion = 3 : Return SubRegion
                    End If
                End If


                ' Reached only when no branch returned; both statements after Then are
                ' conditional.
                If SubRegion = 0 Then ErrorFlag = True : ErrorNumber = 9400
                Return SubRegion
        End Select

    End Function

#End Region

#Region " Region From Enthalpy and Entropy, Phase "
    ''' <summary>
    ''' Returns the region (1 to 4) of a point given enthalpy in kJ/kg and entropy in kJ/kg-K, from
    ''' the boundary equations of the IAPWS-IF97 supplementary releases on p(h,s). Returns 0 with
    ''' ErrorFlag set: 9170 out of range, 9160 in region 5, 9290 two-phase below s''(623.15 K),
    ''' where the Tsat(h,s) equation the caller uses for region 4 is not valid.
    ''' </summary>
    Private Function GetRegion97_HandS(ByVal Enthalpy As Double, ByVal Entropy As Double) As Integer

        ' Only in EXE_Mode, runtime errors are skipped rather than raised.
        If EXE_Mode Then On Error Resume Next

        Const HfatTmin As Double = -0.041587826, SfatTmin As Double = -0.00015454959
        Const S1at100MPaTmin As Double = -0.0085823
        ' These entropy and enthalpy constants mark where the lines compared below start or end;
        ' the B23 limits bound the box in which the 2–3 boundary must be evaluated.
        Const S1at100MPaT1max As Double = 3.397782955   'start of the B13 line
        Const SfatT1max As Double = 3.77828134
        Const SgatT1max As Double = 5.210887825
        Const S2bc As Double = 5.85
        Const SgatTmin As Double = 9.155759395
        Const SB23Min As Double = 5.048096828, SB23Max As Double = 5.260578707
        Const HB23Min As Double = 2563.592004, HB23Max As Double = 2812.942061
        Dim SubRegion As Integer
        Dim PBoundary As Double, TBoundary As Double

        ' The triple line (the Tmin isotherm, slope Tmin) bounds every region from below, and the
        ' liquid at Tmin and 100 MPa has the least entropy.
        If Entropy < S1at100MPaTmin Or (Entropy <= SgatTmin And Enthalpy < HfatTmin + Tmin * (Entropy - SfatTmin)) Then
            ErrorFlag = True : ErrorNumber = 9170
            Return 0
        End If

        ' Below the saturated liquid (h'1, h'3a) or saturated vapour (h''2c3b, h''2ab) line the
        ' point is two-phase. Liquid above h'1 is region 1 up to the B13 line, region 3 beyond it.
        If Entropy <= SfatT1max Then
            ' Entropies up to SfatT1max have the saturated liquid line below them: under it the
            ' point is region 4, at or above it region 1 or 3.
            If Enthalpy < GetHffromS(Entropy) Then
                SubRegion = 4
            ElseIf Entropy <= S1at100MPaT1max Then
                SubRegion = 1
            ElseIf Enthalpy <= GetH13Boundary(Entropy) Then
                SubRegion = 1
            Else
                SubRegion = 3
            End If
        ElseIf Entropy <= Sc Then
            ' From SfatT1max to the critical entropy, liquid-side points above h' are region 3.
            If Enthalpy < GetHffromS(Entropy) Then SubRegion = 4 Else SubRegion = 3
        ElseIf Entropy <= SgatTmin Then
            ' On the vapour side up to SgatTmin, below h'' is two-phase; s at or above S2bc, or
            ' outside the B23 box on the high side, is region 2; below the box on the low side is
            ' region 3.
            If Enthalpy < GetHgfromS(Entropy) Then
                SubRegion = 4
            ElseIf Entropy >= S2bc Or Entropy > SB23Max Or Enthalpy > HB23Max Then
                SubRegion = 2
            ElseIf Entropy < SB23Min Or Enthalpy < HB23Min Then
                SubRegion = 3
            Else
                ' Within the range of TB23(h,s): region 3 when p2c(h,s) lies above pB23(TB23).
                PBoundary = GetP23Boundary(GetT23_HSBoundary(Enthalpy, Entropy))
                ' The region 2 backward pressure is compared with the 2–3 boundary pressure at the
                ' boundary temperature TB23(h,s): higher means region 3.
                If GetPasmeFromBackwardEquations(Enthalpy, Entropy, 2) > PBoundary Then
                    SubRegion = 3
                Else
                    SubRegion = 2
                End If
            End If
        Else
            ' Entropies above the saturated vapour entropy at Tmin are always region 2 once past
            ' the lower checks.
            SubRegion = 2
        End If

        If SubRegion = 4 Then
            ' Below SgatT1max the saturated temperature equation from h and s does not apply, so
            ' the point is rejected with 9290 instead of returning region 4.
            If Entropy < SgatT1max Then
                ErrorFlag = True : ErrorNumber = 9290
                Return 0
            End If
            Return SubRegion
        End If

        ' The outer edges are checked on the backward pressure (100 MPa; Pmin in region 2) and, in
        ' region 2, the backward temperature (Tmax, with region 5 above it up to P5max). The small
        ' bands allow for the error of the backward equations themselves.
        PBoundary = GetPasmeFromBackwardEquations(Enthalpy, Entropy, SubRegion)
        ' 0.1% beyond Pmax in any region, or 0.1% below Pmin in region 2, is out of range with
        ' 9170.
        If PBoundary > Pmax * 1.001 Or (SubRegion = 2 And PBoundary < Pmin * 0.999) Then
            ErrorFlag = True : ErrorNumber = 9170
            Return 0
        End If
        If SubRegion = 2 Then
            ' The region 2 T(p,h) equation is evaluated at the backward pressure just found;
            ' SubRegion is 2 here and is passed as the region.
            TBoundary = GetTasmeFromBackwardEquations(PBoundary, 3, Enthalpy, SubRegion)
            ' A 0.1 K margin above Tmax is tolerated; beyond it the point is region 5 (9160) when
            ' within P5max and T5max, otherwise out of range (9170).
            If TBoundary > Tmax + 0.1 Then
                ErrorFlag = True
                If PBoundary <= P5max And TBoundary <= T5max Then ErrorNumber = 9160 Else ErrorNumber = 9170
                Return 0
            End If
        End If

        ' Regions 1, 2 and 3 are returned only after the outer pressure checks pass.
        Return SubRegion

    End Function

    ''' <summary>
    ''' Phase code of a point: -1 liquid, -2 vapour, -3 above the critical pressure and temperature,
    ''' 5 above the critical pressure only (super critical liquid), 6 above the critical temperature
    ''' only (super critical vapour), and in region 4 0 saturated liquid, 1 saturated vapour, 2
    ''' mixture.
    ''' </summary>
    Private Function GetPhase(ByVal Region As Integer, ByVal PVal As Double, ByVal TVal As Double, ByVal DVal As Double) As Integer

        ' Only in EXE_Mode, runtime errors are skipped rather than raised.
        If EXE_Mode Then On Error Resume Next

        Dim DensLiq As Double, DensVap As Double

        If Region = 4 Then
            ' DVal is compared with the saturated densities found the way CalcASME97Props finds
            ' them; a density between the two is a mixture.
            If TVal >= T1max Then
                ' At or above T1max the saturated densities come from the region 3 initial-guess
                ' routine with side 0 and 1; below it from the region 4 density result.
                DensLiq = InitialDensityGuessPT_Region3(PVal, TVal, True, 0)
                DensVap = InitialDensityGuessPT_Region3(PVal, TVal, True, 1)
            Else
                DensLiq = GetASME97PropertyResults(4, 0, 4, PVal, TVal, DVal, 0)
                DensVap = GetASME97PropertyResults(4, 1, 4, PVal, TVal, DVal, 0)
            End If
            ' Matching uses a 0.1% relative tolerance: with a liquid density of 600, any density
            ' within 0.6 of it is saturated liquid.
            If Math.Abs(DVal - DensLiq) <= 0.001 * DensLiq Then
                Return 0
            ElseIf Math.Abs(DVal - DensVap) <= 0.001 * DensVap Then
                Return 1
            Else
                Return 2
            End If
        End If
        ' Region 3 is fixed by density and temperature; its pressure is taken from them.
        If Region = 3 Then PVal = GetASME97PropertyResults(1, 0, 3, PVal, TVal, DVal, 0)
        ' The combined case is tested first, so a point above both critical values returns −3
        ' rather than 5 or 6.
        If PVal > Pc And TVal > Tc Then
            Return -3
        ElseIf PVal > Pc Then
            Return 5
        ElseIf TVal > Tc Then
            Return 6
        ElseIf Region = 1 Or (Region = 3 And DVal > Dc) Then
            Return -1
        Else
            Return -2
        End If

    End Function

    ''' <summary>
    ''' Returns the smaller value; on a tie, or when Value1 is NaN, the comparison is False and
    ''' Value2 is returned.
    ''' </summary>
    Private Function Minimum(ByVal Value1 As Double, ByVal Value2 As Double) As Double
        If Value1 < Value2 Then Return Value1 Else Return Value2
    End Function

#End Region

End Module
