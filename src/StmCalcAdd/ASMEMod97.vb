Option Explicit On
Imports System.Math

Partial Module ASMEMod97

#Region "Constants"

#Region "Declare Global variables that can be changed by the programmer"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'These variables determine the coefficients for the current "Region"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private NumInterpValues As Integer
    ''' <summary>
    ''' Term tables for the polynomial of the region last loaded. The sums index them from 1 to
    ''' NumInterpValues, with CapI and CapJ as integer exponents and SmallN as each term's
    ''' coefficient, so all three must be at least NumInterpValues + 1 elements long.
    ''' </summary>
    Private CapI() As Integer
    Private CapJ() As Integer
    Private SmallN() As Double
    ''' <summary>
    ''' Ideal-gas part read in GetGamma for regions 2 and 5: NumInterpValuesIdeal terms of the form
    ''' SmallNIdeal * Tau ^ CapJIdeal, added on top of Log(Pi).
    ''' </summary>
    Private NumInterpValuesIdeal As Integer
    Private CapJIdeal() As Integer
    Private SmallNIdeal() As Double

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'This variable is used to indicate the current energy equation when region 1, 2, or 5
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private CurrentInterpValRegion As Integer

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'These variables determine the coefficients for the current "Region"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private NumBackwardEqConstantValues As Integer
    ''' <summary>
    ''' Parallel term tables for the backward sets, sized by NumBackwardEqConstantValues.
    ''' CapIreal_bw is typed Double, so its exponents need not be whole numbers.
    ''' </summary>
    Private CapI_bw() As Integer
    Private CapJ_bw() As Integer
    Private SmallN_bw() As Double
    Private CapIreal_bw() As Double
    Friend EnthalpyRange As Integer  '1 = 2a, 2 = 2b, 3 = 2c, 4 = 3b

#End Region

#Region " Constants"
    ''' <summary>
    ''' Critical-point values. Tc and Dc also serve as the region 3 reducing temperature and density
    ''' in GetSpecificEnthalpy and GetSpecificCP (Tau = Tc / T, Delta = D / Dc).
    ''' </summary>
    Private Const Tc As Double = 647.096               'K
    Private Const Pc As Double = 22.064             'MPa
    Private Const Dc As Double = 322.0#                'kg/m3
    ''' <summary>
    ''' Critical specific volume, 1 / 322 ≈ 0.0031056 m3/kg, fixed at compile time.
    ''' </summary>
    Private Const Vc As Double = 1.0# / Dc
    Private Const Hc As Double = 2087.5              'kJ/kg
    Private Const Sc As Double = 4.41202148223476      'kJ/kgK
    ''' <summary>
    ''' Upper pressure limits in MPa. CalcBulkModulus caps its upper probe with the literal 100 MPa
    ''' below Tmax, and with P5max (10 MPa) at or above Tmax.
    ''' </summary>
    Private Const Pmax = 100.0#              'MPa
    Private Const P5max = 10.0#
    Private Const HfMin = -0.042           'kJ/kg
    Private Const Sfmin = -0.0002          'kJ/kgK
    Private Const DvMin = 0.0048511  'kg/m3
    Private Const DfMax = 999.8           'kg/m3
    ''' <summary>
    ''' Specific gas constant in kJ/(kg K). Every dimensionless result below is made dimensional by
    ''' multiplying by Rgas (entropy, cp, cv), by Rgas * T (enthalpy, internal energy), or by Rgas *
    ''' T / P / 1000 (specific volume).
    ''' </summary>
    Private Const Rgas = 0.461526      'kJ/kgK
#End Region

#Region " Region Boundary and Reducing Constants"
    ''' <summary>
    ''' Coefficients for the 2b-2c, 2a-2b and 3a-3b boundary relations.
    ''' </summary>
    Private Const SmallN2b2c_1 As Double = 905.84278514723
    Private Const SmallN2b2c_2 As Double = -0.67955786399241
    Private Const SmallN2b2c_3 As Double = 0.00012809002730136
    Private Const SmallN2a2b_1 As Double = -3498.98083432139
    Private Const SmallN2a2b_2 As Double = 2575.60716905876
    Private Const SmallN2a2b_3 As Double = -421.073558227969
    Private Const SmallN2a2b_4 As Double = 27.6349063799944
    Private Const SmallN3a3b_1 As Double = 2014.64004206875
    Private Const SmallN3a3b_2 As Double = 3.74696550136983
    Private Const SmallN3a3b_3 As Double = -0.0219921901054187
    Private Const SmallN3a3b_4 As Double = 0.000087513168600995

    ''' <summary>
    ''' Region 1 reducing values: Pi = P / 16.53 and Tau = 1386 / T. For P = 10 MPa and T = 300 K
    ''' this gives Pi ≈ 0.605 and Tau = 4.62, which GetGamma then shifts to 7.1 - Pi ≈ 6.495 and Tau
    ''' - 1.222 = 3.398.
    ''' </summary>
    Private Const PStar1 As Double = 16.53
    Private Const TStar1 As Integer = 1386
    ''' <summary>
    ''' Reducing values for the region 1 backward sets. Each suffix group supplies one scale for P,
    ''' T, h or s, and a value of 1 leaves that variable unscaled.
    ''' </summary>
    Private Const PStar1_BWPH As Double = 1.0#
    Private Const TStar1_BWPH As Double = 1.0#
    Private Const HStar1_BWPH As Integer = 2500
    Private Const PStar1_BWPS As Double = 1.0#
    Private Const TStar1_BWPS As Double = 1.0#
    Private Const SStar1_BWPS As Double = 1.0#
    Private Const PStar1_BWHS As Double = 100.0#
    Private Const HStar1_BWHS As Double = 3400.0#
    Private Const SStar1_BWHS As Double = 7.6

    ''' <summary>
    ''' Region 2 reducing values: Pi equals P in MPa unchanged and Tau = 540 / T, so at T = 540 K
    ''' Tau is 1 and the residual factor Tau - 0.5 is 0.5.
    ''' </summary>
    Private Const PStar2 As Double = 1.0#
    Private Const TStar2 As Integer = 540
    Private Const PStar2_BWPH As Double = 1.0#
    Private Const TStar2_BWPH As Double = 1.0#
    Private Const HStar2_BWPH As Integer = 2000
    Private Const PStar2_BWPS2a As Double = 1.0#
    Private Const TStar2_BWPS2a As Double = 1.0#
    Private Const SStar2_BWPS2a As Double = 2.0#
    Private Const PStar2_BWPS2b As Double = 1.0#
    Private Const TStar2_BWPS2b As Double = 1.0#
    Private Const SStar2_BWPS2b As Double = 0.7853
    Private Const PStar2_BWPS2c As Double = 1.0#
    Private Const TStar2_BWPS2c As Double = 1.0#
    Private Const SStar2_BWPS2c As Double = 2.9251
    Private Const PStar2_BWHS2a As Double = 4.0#
    Private Const HStar2_BWHS2a As Double = 4200.0#
    Private Const SStar2_BWHS2a As Double = 12.0#
    Private Const PStar2_BWHS2b As Double = 100.0#
    Private Const HStar2_BWHS2b As Double = 4100.0#
    Private Const SStar2_BWHS2b As Double = 7.9
    Private Const PStar2_BWHS2c As Double = 100.0#
    Private Const HStar2_BWHS2c As Double = 3500.0#
    Private Const SStar2_BWHS2c As Double = 5.9

    ''' <summary>
    ''' TStar3 and DStar3 carry the same values as Tc and Dc.
    ''' </summary>
    Private Const PStar3_BWHS3a As Double = 99.0#
    Private Const HStar3_BWHS3a As Double = 2300.0#
    Private Const SStar3_BWHS3a As Double = 4.4
    Private Const PStar3_BWHS3b As Double = 16.6
    Private Const HStar3_BWHS3b As Double = 2800.0#
    Private Const SStar3_BWHS3b As Double = 5.3
    Private Const TStar3 As Double = 647.096
    Private Const DStar3 As Double = 322.0#
    Private Const PStar3_BWPHa As Double = 100.0#
    Private Const TStar3_BWPHa As Double = 760.0#
    Private Const HStar3_BWPHa As Double = 2300.0#
    Private Const PStar3_BWPHb As Double = 100.0#
    Private Const TStar3_BWPHb As Double = 860.0#
    Private Const HStar3_BWPHb As Double = 2800.0#
    Private Const PStar3_BWVPHa As Double = 100.0#
    Private Const VStar3_BWVPHa As Double = 0.0028
    Private Const HStar3_BWVPHa As Double = 2100.0#
    Private Const PStar3_BWVPHb As Double = 100.0#
    Private Const VStar3_BWVPHb As Double = 0.0088
    Private Const HStar3_BWVPHb As Double = 2800.0#
    Private Const PStar3_BWPS3a As Double = 100.0#
    Private Const TStar3_BWPS3a As Double = 760.0#
    Private Const SStar3_BWPS3a As Double = 4.4
    Private Const PStar3_BWPS3b As Double = 100.0#
    Private Const TStar3_BWPS3b As Double = 860.0#
    Private Const SStar3_BWPS3b As Double = 5.3
    Private Const PStar3_BWVPSa As Double = 100.0#
    Private Const VStar3_BWVPSa As Double = 0.0028
    Private Const SStar3_BWVPSa As Double = 4.4
    Private Const PStar3_BWVPSb As Double = 100.0#
    Private Const VStar3_BWVPSb As Double = 0.0088
    Private Const SStar3_BWVPSb As Double = 5.3

    ''' <summary>
    ''' Region 5 reducing values: Pi = P and Tau = 1000 / T, so T = 2000 K gives Tau = 0.5.
    ''' </summary>
    Private Const PStar5 As Double = 1.0#
    Private Const TStar5 As Integer = 1000
#End Region

#End Region

#Region "Namespace Variables"
    ''' <summary>
    ''' Module-wide state point, readable from the rest of the program. CalcBulkModulus declares
    ''' locals with the same names, which hide these inside that function.
    ''' </summary>
    Friend Temperature As Double
    Friend Pressure As Double
    ''' <summary>
    ''' Each array has three elements (indexes 0 to 2), with a parallel units string per value.
    ''' </summary>
    Friend MultTemperature(2) As Double
    Friend MultTemperatureUnits(2) As String
    Friend MultPressure(2) As Double
    Friend MultPressureUnits(2) As String

    Friend ErrorFlag As Boolean
    Friend ErrorNumber As Integer

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Sums the dimensionless Gibbs function for region 1, 2 or 5 from whatever coefficients the
    ''' arrays currently hold, so the caller must already have loaded that region's tables. Any
    ''' other region leaves the Double default of 0. Region 1 uses the shifted variables (7.1 - Pi)
    ''' and (Tau - 1.222). Region 2 adds an ideal part, Log(Pi) plus SmallNIdeal * Tau ^ CapJIdeal,
    ''' to a residual in Pi and (Tau - 0.5). Region 5 has the same split with an unshifted Tau in
    ''' the residual.
    ''' </summary>
    Private Function GetGamma(ByVal CurrentRegion As Integer, ByVal PiVal As Double, ByVal TauVal As Double) As Double
        ' With EXE_Mode set, a runtime error, such as an index beyond the loaded table, skips to
        ' the next statement. The function then returns whatever partial value it had reached
        ' instead of raising.
        If EXE_Mode Then On Error Resume Next

        Dim CurrentI As Integer, GammaIdeal As Double, GammaResidual As Double

        Select Case CurrentRegion
            Case 1
                GetGamma = 0
                For CurrentI = 1 To NumInterpValues
                    GetGamma = GetGamma + SmallN(CurrentI) * (7.1 - PiVal) ^ CapI(CurrentI) * (TauVal - 1.222) ^ CapJ(CurrentI)
                Next
            Case 2
                ' The ideal part needs Pi > 0. For Pi = 1 (P = 1 MPa with PStar2 = 1) it starts
                ' from Log(1) = 0.
                GammaIdeal = Log(PiVal)
                For CurrentI = 1 To NumInterpValuesIdeal
                    GammaIdeal = GammaIdeal + SmallNIdeal(CurrentI) * TauVal ^ CapJIdeal(CurrentI)
                Next
                GammaResidual = 0
                For CurrentI = 1 To NumInterpValues
                    GammaResidual = GammaResidual + SmallN(CurrentI) * PiVal ^ CapI(CurrentI) * (TauVal - 0.5) ^ CapJ(CurrentI)
                Next
                GetGamma = GammaIdeal + GammaResidual
            Case 5
                GammaIdeal = Log(PiVal)
                For CurrentI = 1 To NumInterpValuesIdeal
                    GammaIdeal = GammaIdeal + SmallNIdeal(CurrentI) * TauVal ^ CapJIdeal(CurrentI)
                Next
                GammaResidual = 0
                For CurrentI = 1 To NumInterpValues
                    GammaResidual = GammaResidual + SmallN(CurrentI) * PiVal ^ CapI(CurrentI) * TauVal ^ CapJ(CurrentI)
                Next
                GetGamma = GammaIdeal + GammaResidual
        End Select

    End Function

    ''' <summary>
    ''' Sums the region 3 dimensionless Helmholtz function. The first coefficient multiplies
    ''' Log(Delta), and the terms from index 2 onward are SmallN * Delta ^ CapI * Tau ^ CapJ, so the
    ''' exponents at index 1 are not read here. Regions other than 3 return 0.
    ''' </summary>
    Private Function GetPhi(ByVal CurrentRegion As Integer, ByVal TauVal As Double, ByVal DeltaVal As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim CurrentI As Integer

        Select Case CurrentRegion
            Case 3
                GetPhi = SmallN(1) * Log(DeltaVal)
                For CurrentI = 2 To NumInterpValues
                    GetPhi = GetPhi + SmallN(CurrentI) * DeltaVal ^ CapI(CurrentI) * TauVal ^ CapJ(CurrentI)
                Next
        End Select

    End Function

    ''' <summary>
    ''' Partial derivative of the region 1, 2 or 5 Gibbs function with respect to Pi;
    ''' GetSpecificVolume uses it as Pi * GammaPi. In region 1 each term differentiates (7.1 - Pi) ^
    ''' I, which brings in the leading minus sign. In regions 2 and 5 the ideal part contributes 1 /
    ''' Pi, which ResidualOnly drops. Region 1 has no ideal part and ignores the flag.
    ''' </summary>
    Private Function GetGammaPi(ByVal CurrentRegion As Integer, ByVal PiVal As Double, ByVal TauVal As Double, Optional ByVal ResidualOnly As Boolean = False) As Double
        If EXE_Mode Then On Error Resume Next

        Dim CurrentI As Integer, GammaIdealPi As Double, GammaResidualPi As Double

        Select Case CurrentRegion
            Case 1
                GetGammaPi = 0
                For CurrentI = 1 To NumInterpValues
                    GetGammaPi = GetGammaPi - SmallN(CurrentI) * _
                        CapI(CurrentI) * (7.1 - PiVal) ^ (CapI(CurrentI) - 1) * _
                        (TauVal - 1.222) ^ CapJ(CurrentI)
                Next

            Case 2
                ' Derivative of Log(Pi). At Pi = 2 it is 0.5, so the ideal part alone makes Pi *
                ' GammaPi equal to 1.
                GammaIdealPi = 1 / PiVal

                GammaResidualPi = 0
                For CurrentI = 1 To NumInterpValues
                    GammaResidualPi = GammaResidualPi + SmallN(CurrentI) * _
                        CapI(CurrentI) * PiVal ^ (CapI(CurrentI) - 1) * _
                        (TauVal - 0.5) ^ CapJ(CurrentI)
                Next

                If ResidualOnly = True Then
                    GetGammaPi = GammaResidualPi
                Else
                    GetGammaPi = GammaIdealPi + GammaResidualPi
                End If

            Case 5
                GammaIdealPi = 1 / PiVal

                GammaResidualPi = 0
                For CurrentI = 1 To NumInterpValues
                    GammaResidualPi = GammaResidualPi + SmallN(CurrentI) * _
                        CapI(CurrentI) * PiVal ^ (CapI(CurrentI) - 1) * _
                        TauVal ^ CapJ(CurrentI)
                Next

                If ResidualOnly = True Then
                    GetGammaPi = GammaResidualPi
                Else
                    GetGammaPi = GammaIdealPi + GammaResidualPi
                End If

        End Select

    End Function

    ''' <summary>
    ''' Derivative of the region 3 Helmholtz function with respect to Delta. The logarithmic first
    ''' term becomes SmallN(1) / Delta, and the remaining terms bring down their CapI exponent.
    ''' GetSpecificEnthalpy multiplies this value by Delta, and GetSpecificCP uses it inside both Ux
    ''' and Xx.
    ''' </summary>
    Private Function GetPhiDelta(ByVal CurrentRegion As Integer, ByVal TauVal As Double, ByVal DeltaVal As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim CurrentI As Integer

        Select Case CurrentRegion
            Case 3
                GetPhiDelta = SmallN(1) / DeltaVal
                For CurrentI = 2 To NumInterpValues
                    GetPhiDelta = GetPhiDelta + SmallN(CurrentI) * _
                        CapI(CurrentI) * DeltaVal ^ (CapI(CurrentI) - 1) * _
                        TauVal ^ CapJ(CurrentI)
                Next

        End Select

    End Function

    ''' <summary>
    ''' Mixed second derivative of the Gibbs function in Pi and Tau for regions 1, 2 and 5. The
    ''' ideal parts are 0 because Log(Pi) has no Tau dependence and the Tau power terms have no Pi
    ''' dependence, so ResidualOnly returns the same value either way.
    ''' </summary>
    Private Function GetGammaPiTau(ByVal CurrentRegion As Integer, ByVal PiVal As Double, ByVal TauVal As Double, Optional ByVal ResidualOnly As Boolean = False) As Double
        If EXE_Mode Then On Error Resume Next

        Dim CurrentI As Integer, GammaIdealPiTau As Double, GammaResidualPiTau As Double

        Select Case CurrentRegion
            Case 1
                GetGammaPiTau = 0
                For CurrentI = 1 To NumInterpValues
                    ' Region 1 terms keep the minus sign from differentiating (7.1 - Pi) and
                    ' multiply in J * (Tau - 1.222) ^ (J - 1) for the Tau derivative.
                    GetGammaPiTau = GetGammaPiTau - SmallN(CurrentI) * _
                        CapI(CurrentI) * (7.1 - PiVal) ^ (CapI(CurrentI) - 1) * _
                        CapJ(CurrentI) * (TauVal - 1.222) ^ (CapJ(CurrentI) - 1)
                Next

            Case 2
                GammaIdealPiTau = 0

                GammaResidualPiTau = 0
                For CurrentI = 1 To NumInterpValues
                    GammaResidualPiTau = GammaResidualPiTau + SmallN(CurrentI) * _
                        CapI(CurrentI) * PiVal ^ (CapI(CurrentI) - 1) * _
                        CapJ(CurrentI) * (TauVal - 0.5) ^ (CapJ(CurrentI) - 1)
                Next

                If ResidualOnly = True Then
                    GetGammaPiTau = GammaResidualPiTau
                Else
                    GetGammaPiTau = GammaIdealPiTau + GammaResidualPiTau
                End If

            Case 5
                GammaIdealPiTau = 0
                GammaResidualPiTau = 0
                For CurrentI = 1 To NumInterpValues
                    GammaResidualPiTau = GammaResidualPiTau + SmallN(CurrentI) * _
                        CapI(CurrentI) * PiVal ^ (CapI(CurrentI) - 1) * _
                        CapJ(CurrentI) * TauVal ^ (CapJ(CurrentI) - 1)
                Next

                If ResidualOnly = True Then
                    GetGammaPiTau = GammaResidualPiTau
                Else
                    GetGammaPiTau = GammaIdealPiTau + GammaResidualPiTau
                End If

        End Select

    End Function

    ''' <summary>
    ''' Mixed Delta-Tau derivative of the region 3 Helmholtz function. The Log(Delta) term has no
    ''' Tau dependence, so the sum starts at 0 and at index 2. In the code shown it feeds the Ux
    ''' term of the region 3 cp.
    ''' </summary>
    Private Function GetPhiDeltaTau(ByVal CurrentRegion As Integer, ByVal TauVal As Double, ByVal DeltaVal As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim CurrentI As Integer

        Select Case CurrentRegion
            Case 3
                GetPhiDeltaTau = 0
                For CurrentI = 2 To NumInterpValues
                    GetPhiDeltaTau = GetPhiDeltaTau + SmallN(CurrentI) * _
                        CapI(CurrentI) * DeltaVal ^ (CapI(CurrentI) - 1) * _
                        CapJ(CurrentI) * TauVal ^ (CapJ(CurrentI) - 1)
                Next

        End Select

    End Function

#Region " Get Thermodynamic Property Results"
    ''' <summary>
    ''' Returns one property, chosen by Index, for a state given as region, phase code, P (MPa), T
    ''' (K), density DVal and quality. Index 1 is P, 2 T, 3 h, 4 density, 5 v, 6 s, 7 u, 8 quality,
    ''' 11 phase or quality, 12 and 13 the GetThermCond and GetViscosity results, 14 cp, 15 cv, 16
    ''' speed of sound, 17 w^2 / (P v), 18 Prandtl number, 19 a pressure ratio, 20 kinematic
    ''' viscosity, 21 bulk modulus, 22 and 23 Tsat and Psat, and 24 and 25 the differences from
    ''' Tsat. Any other index leaves 0. Several cases recompute stateSaturation from GetPhase, which
    ''' changes only the local copy.
    ''' </summary>
    Private Function GetASME97PropertyResults(ByVal Index As Integer, ByVal stateSaturation As Integer, _
    ByVal Region As Integer, ByVal PVal As Double, ByVal TVal As Double, _
    ByVal DVal As Double, ByVal Qual As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim CurrentDensity As Double, CurrentVal As Double
        'CurrentVal is used as a placeholder
        'in cases where you want to read in a property value,
        'make some modifications to it, and output it again

        Select Case Index
            Case 1  'Pressure (MPa)
                ' Region 3 has no pressure input, so P is rebuilt from the dimensionless ratio
                ' that GetSpecificPressure returns. rho * Rgas * T is in kPa, and dividing by 1000
                ' gives MPa. At rho = 322 and T = 647.096 K that product is about 96.17 MPa, so a
                ' ratio of 0.2 yields about 19.2 MPa.
                If Region = 3 Then
                    GetASME97PropertyResults = GetSpecificPressure(stateSaturation, Region, PVal, TVal, DVal, Qual) _
                        * DVal * Rgas * TVal / 1000.0#
                Else
                    GetASME97PropertyResults = PVal
                End If

            Case 2  'Temperature (K)
                GetASME97PropertyResults = TVal

            Case 4  'Density (kg/m3)
                ' In region 3, and on the saturation line at or above T1max, density comes
                ' straight from DVal. Otherwise the dimensionless Pi * GammaPi is scaled by Rgas *
                ' T / P, which is in units of 1e-3 m3/kg, and then divided by 1000. A value of 1
                ' at 0.1 MPa and 373.15 K gives v ≈ 1.722 m3/kg and a density of about 0.581
                ' kg/m3.
                If ((Region = 4) And (TVal >= T1max)) Or (Region = 3) Then
                    GetASME97PropertyResults = DVal
                Else
                    CurrentVal = GetSpecificVolume(stateSaturation, Region, PVal, TVal, DVal, Qual) _
                        * Rgas * _
                        TVal / PVal / 1000.0#
                    GetASME97PropertyResults = 1.0# / CurrentVal
                End If

            Case 5  'Specific Volume (m3/kg)
                ' Same branch as case 4, without taking the reciprocal.
                If ((Region = 4) And (TVal >= T1max)) Or (Region = 3) Then
                    GetASME97PropertyResults = 1.0# / DVal
                Else
                    CurrentVal = GetSpecificVolume(stateSaturation, Region, PVal, TVal, DVal, Qual) _
                        * Rgas * _
                        TVal / PVal / 1000.0#
                    GetASME97PropertyResults = CurrentVal
                End If

            ' Entropy is the dimensionless s / R, so only Rgas is applied. Enthalpy and internal
            ' energy below are h / (R T) and u / (R T), so they also need T.
            Case 6  'Specific Entropy (kJ/kg K)
                GetASME97PropertyResults = _
                GetSpecificEntropy(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas

            Case 7  'Specific Internal Energy (kJ/kg)
                GetASME97PropertyResults = _
                    GetSpecificInternalEnergy(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal

            ' A dimensionless value of 2.5 at 400 K gives 2.5 * 0.461526 * 400 ≈ 461.5 kJ/kg.
            Case 3  'Specific Enthalpy (kJ/kg)
                GetASME97PropertyResults = _
                    GetSpecificEnthalpy(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal

            Case 8
                GetASME97PropertyResults = Qual

            ' Returns the quality when it is 0 or more, otherwise the phase code from GetPhase.
            Case 11
                'If the property is phase type, change to dimensionless or integer value
                stateSaturation = GetPhase(Region, PVal, TVal, DVal)
                If Qual >= 0 Then
                    GetASME97PropertyResults = Qual
                Else
                    GetASME97PropertyResults = stateSaturation
                End If
            ' Thermal conductivity needs density, taken from DVal or rebuilt from the volume
            ' exactly as in case 4. Cases 13, 18, 19 and 20 repeat this same density step.
            Case 12
                If ((Region = 4) And (TVal >= T1max)) Or (Region = 3) Then
                    CurrentDensity = DVal
                Else
                    CurrentDensity = GetSpecificVolume(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal / PVal / 1000.0#
                    CurrentDensity = 1.0# / CurrentDensity
                End If

                GetASME97PropertyResults = GetThermCond(TVal, CurrentDensity)

            Case 13
                If ((Region = 4) And (TVal >= T1max)) Or (Region = 3) Then
                    CurrentDensity = DVal
                Else
                    CurrentDensity = GetSpecificVolume(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal / PVal / 1000.0#
                    CurrentDensity = 1.0# / CurrentDensity
                End If

                GetASME97PropertyResults = GetViscosity(TVal, CurrentDensity)

            Case 14  'Cp (kJ/(kgK))
                GetASME97PropertyResults = GetSpecificCP(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas

            Case 15 'Cv (kJ/(kgK))
                GetASME97PropertyResults = GetSpecificCV(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas

            Case 16
                ' Speed of sound: the dimensionless w^2 / (R T) times Rgas * T is in kJ/kg, and
                ' the factor 1000 converts it to J/kg (m2/s2) before the square root. A
                ' dimensionless 1.3 at 400 K gives sqrt(1.3 * 0.461526 * 400 * 1000) ≈ 490 m/s.
                GetASME97PropertyResults = Sqrt(GetSpecificSpeedSound(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal * 1000.0#)

            ' Starts from the speed of sound, then divides its square by P * v, with P converted
            ' to Pa. In this case CurrentDensity holds specific volume, not density. For an ideal
            ' gas w^2 = k R T and P v = R T, so the ratio is k.
            Case 17
                GetASME97PropertyResults = Sqrt(GetSpecificSpeedSound(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal * 1000.0#)

                If ((Region = 4) And (TVal >= T1max)) Or (Region = 3) Then
                    CurrentDensity = 1.0# / DVal
                Else
                    CurrentDensity = GetSpecificVolume(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal / PVal / 1000.0#
                End If

                ' With w = 490 m/s, P = 0.1 MPa and v = 1.8 m3/kg, the ratio is 240100 / 180000 ≈
                ' 1.33.
                GetASME97PropertyResults = GetASME97PropertyResults ^ 2 / (PVal * 1000000.0# * CurrentDensity)

            Case 18 'Prandtl Number (Cp*Viscosity/Thermal Cond)
                If ((Region = 4) And (TVal >= T1max)) Or (Region = 3) Then
                    CurrentDensity = DVal
                Else
                    CurrentDensity = GetSpecificVolume(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal / PVal / 1000.0#
                    CurrentDensity = 1.0# / CurrentDensity
                End If

                ' Prandtl number: viscosity times cp, divided by thermal conductivity. The factor
                ' 1000 converts cp from kJ to J per kg K.
                GetASME97PropertyResults = 1000.0# * (GetViscosity(TVal, CurrentDensity) * (GetSpecificCP(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas) / GetThermCond(TVal, CurrentDensity))

            ' Phases -1, 0 and 2 return the special output flag, and codes in neither list leave
            ' 0. The listed single-phase codes return 1000 * P / (rho * Rgas * T). At 0.1 MPa,
            ' 373.15 K and rho = 0.5806 that is 100 / 99.99 ≈ 1.0.
            Case 19 'Coeff of Volume Expansion (1/k)
                If ((Region = 4) And (TVal >= T1max)) Or (Region = 3) Then
                    CurrentDensity = DVal
                Else
                    CurrentDensity = GetSpecificVolume(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal / PVal / 1000.0#
                    CurrentDensity = 1.0# / CurrentDensity
                End If

                stateSaturation = GetPhase(Region, PVal, TVal, DVal)

                Select Case stateSaturation
                    Case -1, 0, 2
                        GetASME97PropertyResults = GetSpecialOutputFlags(3, False)
                    Case -3, -2, 1, 5, 6
                        GetASME97PropertyResults = 1 / (CurrentDensity / PVal * Rgas * TVal / 1000.0#)
                End Select

            ' Kinematic viscosity: dynamic viscosity over density, scaled by 1e6 for output.
            Case 20 'Kinematic Viscosity
                If ((Region = 4) And (TVal >= T1max)) Or (Region = 3) Then
                    CurrentDensity = DVal
                Else
                    CurrentDensity = GetSpecificVolume(stateSaturation, Region, PVal, TVal, DVal, Qual) * Rgas * TVal / PVal / 1000.0#
                    CurrentDensity = 1.0# / CurrentDensity
                End If

                GetASME97PropertyResults = GetViscosity(TVal, CurrentDensity) / CurrentDensity * 1000000.0#
            ' Phase 2 gets the special flag. Every other phase goes to CalcBulkModulus, which
            ' calls back into this function for densities, Psat and case 17.
            Case 21
                stateSaturation = GetPhase(Region, PVal, TVal, DVal)
                Select Case stateSaturation
                    Case 2
                        GetASME97PropertyResults = GetSpecialOutputFlags(3, False)
                    Case Else
                        GetASME97PropertyResults = CalcBulkModulus(Region, stateSaturation, PVal, TVal, DVal)
                End Select
            ' Saturation temperature at the given pressure for the listed phase codes. A code in
            ' neither list leaves 0.
            Case 22
                stateSaturation = GetPhase(Region, PVal, TVal, DVal)
                Select Case stateSaturation
                    Case -2, -1, 0, 1, 2, 6
                        GetASME97PropertyResults = GetTsat(PVal)
                    ' Phases -3 and 5 (above the critical pressure) return the special output flag for
                    ' both saturation temperature and saturation pressure.
                    Case -3, 5
                        GetASME97PropertyResults = GetSpecialOutputFlags(3, False)
                End Select

            ' Saturation pressure at the given temperature, with the same phase split as case 22.
            ' CalcBulkModulus uses this case to locate the saturation line.
            Case 23
                stateSaturation = GetPhase(Region, PVal, TVal, DVal)
                Select Case stateSaturation
                    Case -2, -1, 0, 1, 2, 6
                        GetASME97PropertyResults = GetPsat(TVal)
                    Case -3, 5
                        GetASME97PropertyResults = GetSpecialOutputFlags(3, False)
                End Select

            ' Subcooling, Tsat(P) - T, given only for region 1 or 3 with phase -1. Regions 1 and 3
            ' with other phases, and regions 2, 4 and 5, get the special flag. T = 400 K with Tsat
            ' = 450 K gives 50 K.
            Case 24
                stateSaturation = GetPhase(Region, PVal, TVal, DVal)
                Select Case Region
                    Case 1, 3
                        Select Case stateSaturation
                            Case -1
                                GetASME97PropertyResults = GetTsat(PVal) - TVal
                            Case Else
                                GetASME97PropertyResults = GetSpecialOutputFlags(3, False)
                        End Select
                    Case 2, 4, 5
                        GetASME97PropertyResults = GetSpecialOutputFlags(3, False)
                End Select

            Case 25
                stateSaturation = GetPhase(Region, PVal, TVal, DVal)
                Select Case Region
                    ' Superheat, T - Tsat(P), is given only in regions 2, 3 and 5 with phase -2 or 6.
                    Case 2, 3, 5
                        Select Case stateSaturation
                            Case -2, 6
                                ' T = 500 K with Tsat = 450 K gives 50 K of superheat. A region
                                ' outside the listed ones leaves 0.
                                GetASME97PropertyResults = TVal - GetTsat(PVal)
                            Case Else
                                GetASME97PropertyResults = GetSpecialOutputFlags(3, False)
                        End Select
                    Case 1, 4
                        GetASME97PropertyResults = GetSpecialOutputFlags(3, False)

                End Select

        End Select

    End Function

    ''' <summary>
    ''' Estimates the bulk modulus in MPa at fixed T by stepping the pressure up to PressMax and
    ''' down to PressMin. It finds the density at each probe (pmin_rho at PressMax, pmax_rho at
    ''' PressMin) and forms rho * (PressMax - PressMin) / (pmin_rho - pmax_rho). For phases other
    ''' than -1, 0, -3 and 5 it instead multiplies the dimensionless case 17 result by P.
    ''' </summary>
    Private Function CalcBulkModulus(ByVal Region As Integer, ByVal Phase As Integer, ByVal PVal As Double, ByVal TVal As Double, ByVal DVal As Double) As Double
        Dim pmin_rho As Double, pmax_rho As Double, CurrentDensity As Double, BulkModulus As Double

        Dim SatP As Double, dp As Double, dm As Double, PressMin As Double, PressMax As Double
        Dim Pressure As Double, Temperature As Double
        Dim Region_pmin As Integer, Region_pmax As Integer

        Pressure = PVal
        Temperature = TVal

        CurrentDensity = 0
        If Region = 3 Then
            CurrentDensity = DVal
        Else
            ' Outside region 3 the density is computed from P and T, but on the saturation line at
            ' or above T1max it is DVal.
            CurrentDensity = GetASME97PropertyResults(4, Phase, Region, Pressure, Temperature, DVal, 1.0#)
        End If

        ' Saturation pressure at T from case 23, used to size the pressure steps.
        SatP = GetASME97PropertyResults(23, Phase, Region, PVal, TVal, DVal, 1)

        ' The default probes are 1 % above and below P: at 10 MPa, PressMax = 10.1 and PressMin =
        ' 9.9.
        dm = 0.01 * Pressure
        dp = dm

        ' When the 1 % step would reach the saturation pressure, it is reshaped by phase. Phase 1
        ' steps only downward (dm = 0, dp doubled) and phase 0 only upward (dp = 0, dm doubled).
        ' For phase -1 at P = 1 MPa and SatP = 0.995 MPa, dp becomes 0.005 * 0.999 = 0.004995 MPa,
        ' so the lower probe stays above saturation.
        If dm > Abs(Pressure - SatP) Then
            Select Case Phase
                Case 1
                    dm = 0
                    dp = dp * 2.0#
                Case 0
                    dp = 0
                    dm = dm * 2.0#
                Case 2
                    BulkModulus = GetSpecialOutputFlags(3, False)
                    Exit Function
                ' Phase -3 keeps the symmetric 1 % steps even when the saturation pressure is
                ' close.
                Case -3
                Case -1
                    dp = Abs(Pressure - SatP) - 0.001 * Abs(Pressure - SatP)
                    dm = Minimum(dp, 2.0# * dm)
                ' Mirror of phase -1. With P = 1 MPa and SatP = 1.005 MPa, dm becomes 0.004995
                ' MPa, so the upper probe stays below saturation, and dp is bounded by Minimum(dm,
                ' 2 * dp).
                Case -2
                    dm = Abs(Pressure - SatP) - 0.001 * Abs(Pressure - SatP)
                    dp = Minimum(dm, 2.0# * dp)
            End Select
        End If

        PressMax = Pressure + dm
        PressMin = Pressure - dp

        ' The probes are clipped: the upper one to 100 MPa below Tmax or to P5max at or above it,
        ' and the lower one to Pmin. Clipping changes PressMax - PressMin, and the difference
        ' below uses the clipped values as they are.
        If Temperature < Tmax Then
            If PressMax > 100.0# Then
                PressMax = 100.0#
            End If
        Else
            If PressMax > P5max Then
                PressMax = P5max
            End If
        End If

        If PressMin < Pmin Then
            PressMin = Pmin
        End If

        'determine pressure_min value
        pmin_rho = 0
        pmax_rho = 0
        ' Phase 1 reuses the current density for the upper probe, matching the dm = 0 reshaping.
        ' Otherwise the probe's own region is found. A region 3 density is seeded by
        ' InitialDensityGuessPT_Region3 and passed to IterateToGetDasme, while other regions use
        ' case 4.
        If Phase = 1 Then
            pmin_rho = CurrentDensity
        Else
            Region_pmin = GetRegion97_Pressure(PressMax, 2, Temperature)
            If Region_pmin = 3 Then
                pmin_rho = InitialDensityGuessPT_Region3(PressMax, Temperature, False, 0)
                IterateToGetDasme(1, PressMax, Phase, Region_pmin, PressMax, Temperature, pmin_rho)
            Else
                pmin_rho = GetASME97PropertyResults(4, Phase, Region_pmin, PressMax, Temperature, pmin_rho, 1.0#)
            End If
        End If

        ' Phase 0 reuses the current density for the lower probe, the counterpart of dp = 0 above.
        If Phase = 0 Then
            pmax_rho = CurrentDensity
        Else
            Region_pmax = GetRegion97_Pressure(PressMin, 2, Temperature)
            If Region_pmax = 3 Then
                pmax_rho = InitialDensityGuessPT_Region3(PressMin, Temperature, False, 0)
                IterateToGetDasme(1, PressMin, Phase, Region_pmax, PressMin, Temperature, pmax_rho)
            Else
                ' A compressed-liquid probe in the 0.001 MPa band that counts as saturated (region
                ' 4) takes the liquid side, quality 0.
                pmax_rho = GetASME97PropertyResults(4, Phase, Region_pmax, PressMin, Temperature, pmax_rho, If(Phase = -1, 0, 1.0#))
            End If
        End If

        ' Guards the division: equal probe densities give a bulk modulus of 0.
        If pmin_rho - pmax_rho <> 0 Then
            If (Phase = -1 Or _
            Phase = 0 Or _
            Phase = -3 Or Phase = 5) Then
                BulkModulus = (CurrentDensity / Pressure) * (PressMax - PressMin) / (pmin_rho - pmax_rho) * Pressure
            Else
                ' Remaining phases use the case 17 ratio w^2 / (P v) times P. For an ideal gas
                ' this is k * P, for example 1.33 * 0.1 = 0.133 MPa.
                BulkModulus = GetASME97PropertyResults(17, Phase, Region, Pressure, Temperature, CurrentDensity, 1.0#) * Pressure
            End If
        Else
            BulkModulus = 0
        End If

        CalcBulkModulus = BulkModulus

    End Function

    ''' <summary>
    ''' Returns the dimensionless volume Pi * GammaPi, equal to P v / (R T), for regions 1, 2 and 5;
    ''' callers convert it to m3/kg with Rgas * T / P / 1000. Region 3 falls into an empty case and
    ''' returns 0, because callers read region 3 density from DVal. In region 4, phase 0 takes the
    ''' region 1 liquid value, phase 1 the region 2 vapour value, and other phases blend the two by
    ''' quality. At or above T1max the single-side branches return 1 / DVal instead.
    ''' </summary>
    Private Function GetSpecificVolume(ByVal stateSaturation As Integer, _
    ByVal Region As Integer, ByVal PVal As Double, ByVal TVal As Double, _
    ByVal DVal As Double, ByVal Qual As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim PiVal As Double, TauVal As Double

        Select Case Region
            Case 1
                ' Loads this region's tables into the shared arrays that GetGammaPi reads. Without
                ' it the sum would use whichever region was loaded last.
                SetRegionInterpValues(Region, 0&)
                PiVal = PVal / PStar1
                TauVal = TStar1 / TVal

                ' For region 1 at P = 10 MPa and T = 300 K, Pi ≈ 0.605 multiplies the derivative
                ' evaluated at Tau = 4.62.
                GetSpecificVolume = PiVal * GetGammaPi(Region, PiVal, TauVal, False)

            Case 2
                SetRegionInterpValues(Region, 0&)
                PiVal = PVal / PStar2
                TauVal = TStar2 / TVal

                GetSpecificVolume = PiVal * GetGammaPi(Region, PiVal, TauVal, False)

            Case 3

            Case 4
                'need to take into account the different temperature interpolations
                Select Case stateSaturation
                    Case 0
                        If TVal <= T1max Then
                            SetRegionInterpValues(1, 0&)
                            GetSpecificVolume = GetSpecificVolume(stateSaturation, 1, PVal, TVal, DVal, Qual)
                        Else
                            GetSpecificVolume = 1.0# / DVal
                        End If
                    Case 1
                        If TVal <= T1max Then
                            SetRegionInterpValues(2, 0&)
                            GetSpecificVolume = GetSpecificVolume(stateSaturation, 2, PVal, TVal, DVal, Qual)
                        Else
                            GetSpecificVolume = 1.0# / DVal
                        End If
                    Case Else
                        Dim Vf As Double, Vg As Double
                        If TVal <= T1max Then
                            SetRegionInterpValues(1, 0&)
                            Vf = GetSpecificVolume(stateSaturation, 1, PVal, TVal, DVal, Qual)
                        Else
                            SetRegionInterpValues(3, 0&)
                            Vf = GetSpecificVolume(stateSaturation, 3, PVal, TVal, DVal, Qual)

                        End If
                        ' The liquid evaluation left the region 1 or 3 tables loaded, so region 2
                        ' must be reloaded before the vapour volume is computed.
                        SetRegionInterpValues(2, 0&)
                        Vg = GetSpecificVolume(stateSaturation, 2, PVal, TVal, DVal, Qual)

                        ' Lever rule in quality: Vf = 0.001, Vg = 0.2 and Qual = 0.25 give 0.001 +
                        ' 0.25 * 0.199 = 0.05075.
                        GetSpecificVolume = Vf + Qual * (Vg - Vf)
                End Select

            Case 5
                SetRegionInterpValues(Region, 0&)
                PiVal = PVal / PStar5
                TauVal = TStar5 / TVal

                GetSpecificVolume = PiVal * GetGammaPi(Region, PiVal, TauVal, False)

        End Select

    End Function

    ''' <summary>
    ''' Returns dimensionless h / (R T): Tau * GammaTau for regions 1, 2 and 5, and Tau * PhiTau +
    ''' Delta * PhiDelta for region 3 using DVal. Region 4 picks the liquid side (region 1, or
    ''' region 3 above T1max) for phase 0 and the vapour side (region 2, or region 3) for phase 1;
    ''' other phases interpolate by quality. Both sides are evaluated at the same TVal, so blending
    ''' the dimensionless values matches blending dimensional enthalpies.
    ''' </summary>
    Private Function GetSpecificEnthalpy(ByVal stateSaturation As Integer, _
    ByVal Region As Integer, ByVal PVal As Double, ByVal TVal As Double, _
    ByVal DVal As Double, ByVal Qual As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim PiVal As Double, TauVal As Double, DeltaVal As Double

        Select Case Region
            Case 1
                SetRegionInterpValues(Region, 0&)
                PiVal = PVal / PStar1
                TauVal = TStar1 / TVal

                GetSpecificEnthalpy = TauVal * GetGammaTau(Region, PiVal, TauVal)

            Case 2
                SetRegionInterpValues(Region, 0&)
                PiVal = PVal / PStar2
                TauVal = TStar2 / TVal

                GetSpecificEnthalpy = TauVal * GetGammaTau(Region, PiVal, TauVal)

            Case 3
                SetRegionInterpValues(Region, 0&)
                TauVal = Tc / TVal

                ' Delta = DVal / 322, so DVal = 644 kg/m3 gives Delta = 2.
                DeltaVal = DVal / Dc

                GetSpecificEnthalpy = TauVal * GetPhiTau(Region, TauVal, DeltaVal) _
                    + DeltaVal * GetPhiDelta(Region, TauVal, DeltaVal)

            Case 4
                'need to take into account the different temperature interpolations
                Select Case stateSaturation
                    Case 0
                        If TVal <= T1max Then
                            SetRegionInterpValues(1, 0&)
                            GetSpecificEnthalpy = GetSpecificEnthalpy(stateSaturation, 1, PVal, TVal, DVal, Qual)
                        Else
                            SetRegionInterpValues(3, 0&)
                            GetSpecificEnthalpy = GetSpecificEnthalpy(stateSaturation, 3, PVal, TVal, DVal, Qual)
                        End If
                    Case 1
                        If TVal <= T1max Then
                            SetRegionInterpValues(2, 0&)
                            GetSpecificEnthalpy = GetSpecificEnthalpy(stateSaturation, 2, PVal, TVal, DVal, Qual)
                        Else
                            SetRegionInterpValues(3, 0&)
                            GetSpecificEnthalpy = GetSpecificEnthalpy(stateSaturation, 3, PVal, TVal, DVal, Qual)
                        End If
                    Case Else
                        Dim hf As Double, hg As Double
                        If TVal <= T1max Then
                            SetRegionInterpValues(1, 0&)
                            hf = GetSpecificEnthalpy(stateSaturation, 1, PVal, TVal, DVal, Qual)
                            SetRegionInterpValues(2, 0&)
                            hg = GetSpecificEnthalpy(stateSaturation, 2, PVal, TVal, DVal, Qual)
                        Else
                            SetRegionInterpValues(3, 0&)
                            ' Above T1max both sides come from region 3. Each uses a density from
                            ' InitialDensityGuessPT_Region3 instead of DVal, passing 0 for the hf
                            ' value and 1 for the hg value.
                            hf = GetSpecificEnthalpy(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 0), Qual)
                            hg = GetSpecificEnthalpy(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 1), Qual)
                        End If

                        ' hf = 0.5, hg = 2.0 and Qual = 0.4 give 0.5 + 0.4 * 1.5 = 1.1.
                        GetSpecificEnthalpy = hf + Qual * (hg - hf)
                End Select

            Case 5
                SetRegionInterpValues(Region, 0&)
                PiVal = PVal / PStar5
                TauVal = TStar5 / TVal

                GetSpecificEnthalpy = TauVal * GetGammaTau(Region, PiVal, TauVal)

        End Select

    End Function

    ''' <summary>
    ''' Returns dimensionless cp / R: -Tau^2 * GammaTauTau for regions 1, 2 and 5. Region 3 adds the
    ''' term Ux^2 / Xx, built from the Delta derivatives, to -Tau^2 * PhiTauTau. Region 4 follows
    ''' the same side selection and quality blend as GetSpecificEnthalpy.
    ''' </summary>
    Private Function GetSpecificCP(ByVal stateSaturation As Integer, _
    ByVal Region As Integer, ByVal PVal As Double, ByVal TVal As Double, _
    ByVal DVal As Double, ByVal Qual As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim PiVal As Double, TauVal As Double, DeltaVal As Double
        Dim Ux As Double, Xx As Double

        Select Case Region
            Case 1
                SetRegionInterpValues(Region, 0&)
                PiVal = PVal / PStar1
                TauVal = TStar1 / TVal

                GetSpecificCP = -TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal)

            Case 2
                SetRegionInterpValues(Region, 0&)
                PiVal = PVal / PStar2
                TauVal = TStar2 / TVal

                GetSpecificCP = -TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal)

            Case 3
                SetRegionInterpValues(Region, 0&)
                TauVal = Tc / TVal

                DeltaVal = DVal / Dc

                GetSpecificCP = -TauVal ^ 2 * GetPhiTauTau(Region, TauVal, DeltaVal)
                ' Ux is Delta * PhiDelta - Delta * Tau * PhiDeltaTau, and Xx is 2 * Delta *
                ' PhiDelta + Delta^2 * PhiDeltaDelta. As Xx approaches 0, the added term Ux^2 / Xx
                ' grows without bound.
                Ux = DeltaVal * GetPhiDelta(Region, TauVal, DeltaVal) - _
                    DeltaVal * TauVal * GetPhiDeltaTau(Region, TauVal, DeltaVal)

                Xx = 2 * DeltaVal * GetPhiDelta(Region, TauVal, DeltaVal) + _
                    DeltaVal ^ 2 * GetPhiDeltaDelta(Region, TauVal, DeltaVal)

                GetSpecificCP = GetSpecificCP + Ux ^ 2 / Xx

            Case 4
                'need to take into account the different temperature interpolations
                Select Case stateSaturation
                    Case 0
                        If TVal <= T1max Then
                            SetRegionInterpValues(1, 0&)
                            GetSpecificCP = GetSpecificCP(stateSaturation, 1, PVal, TVal, DVal, Qual)
                        Else
                            SetRegionInterpValues(3, 0&)
                            GetSpecificCP = GetSpecificCP(stateSaturation, 3, PVal, TVal, DVal, Qual)
                        End If
                    Case 1
                        If TVal <= T1max Then
                            SetRegionInterpValues(2, 0&)
                            GetSpecificCP = GetSpecificCP(stateSaturation, 2, PVal, TVal, DVal, Qual)
                        Else
                            SetRegionInterpValues(3, 0&)
                            GetSpecificCP = GetSpecificCP(stateSaturation, 3, PVal, TVal, DVal, Qual)
                        End If
                    Case Else
                        Dim Cpf As Double, Cpg As Double
                        If TVal <= T1max Then
                            SetRegionInterpValues(1, 0&)
                            Cpf = GetSpecificCP(stateSaturation, 1, PVal, TVal, DVal, Qual)
                            SetRegionInterpValues(2, 0&)
                            Cpg = GetSpecificCP(stateSaturation, 2, PVal, TVal, DVal, Qual)
                        Else
                            SetRegionInterpValues(3, 0&)
                            ' Above T1max both sides are region 3 states, at the densities
                            ' InitialDensityGuessPT_Region3 returns for arguments 0 and 1.
                            Cpf = GetSpecificCP(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 0), Qual)
                            Cpg = GetSpecificCP(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 1), Qual)
                        End If

                        ' Linear blend in quality, as for enthalpy: Cpf = 1, Cpg = 3 and Qual =
                        ' 0.5 give 2.
                        GetSpecificCP = Cpf + Qual * (Cpg - Cpf)
                End Select

            Case 5
                SetRegionInterpValues(Region, 0&)
                PiVal = PVal / PStar5
                TauVal = TStar5 / TVal

                ' Region 5 uses the same cp form as regions 1 and 2. At T = 2000 K, Tau = 0.5, so
                ' the factor -Tau^2 is -0.25.
                GetSpecificCP = -TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal)

        End Select

    End Function

#End Region

#End Region

End Module
