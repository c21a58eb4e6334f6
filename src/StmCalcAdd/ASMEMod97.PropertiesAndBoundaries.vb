' Evaluates thermodynamic properties of water and steam by region number. Each property function
' turns pressure, temperature and density into reduced variables: π = P/PStar, τ = TStar/T or
' Tc/T, and δ = D/Dc. It then combines derivatives of a dimensionless Gibbs function (Regions 1, 2
' and 5) or Helmholtz function (Region 3), summed from shared coefficient arrays. Each region case
' calls SetRegionInterpValues before the series helpers, which read the module-level arrays
' SmallN, CapI, CapJ and their Ideal counterparts up to NumInterpValues. Region 4 states recurse
' into Region 1, 2 or 3 and blend liquid and vapour by quality. Region-boundary equations, a
' subregion chooser and the saturation-pressure equation sit alongside.
Option Strict On
Option Explicit On

Partial Module ASMEMod97
    ''' <summary>
    ''' Temperature limit compared with TVal in every Region 4 branch. At or below it, saturated
    ''' states use the Region 1 (liquid) and Region 2 (vapour) equations; above it, both sides use
    ''' Region 3.
    ''' </summary>
    Private Const T1max As Double = 623.15
    ''' <summary>Get the specific CV (not including the singularity that occurs at a zero fluid density)</summary>
    Private Function GetSpecificCV(ByVal stateSaturation As Integer, ByVal Region As Integer,
     ByVal PVal As Double, ByVal TVal As Double, ByVal DVal As Double, ByVal Qual As Double) As Double
        ' Returns the isochoric heat capacity as a dimensionless ratio; nothing here multiplies by
        ' a gas constant. With EXE_Mode set, a runtime error skips to the next statement, so a
        ' failed step leaves the value last assigned, or 0. Region numbers outside 1 to 5 return
        ' 0. Region 4 dispatches on stateSaturation (0 liquid, 1 vapour, anything else a mixture
        ' weighted by Qual). It recurses with Region 1, 2 or 3, and those cases never call back,
        ' so the recursion is one level deep.
        If EXE_Mode Then On Error Resume Next

        Dim CurrentRegion As Integer
        Dim DeltaVal As Double
        Dim Tau As Double
        Dim PiVal As Double
        Dim CV1 As Double
        Dim CV2 As Double

        CurrentRegion = Region ' just to make the commands shorter in the following

        Select Case CurrentRegion
        Case 1
            SetRegionInterpValues(CurrentRegion, 0)
            ' π and τ are reduced by the Region 1 reference values; each region case uses its own
            ' PStar/TStar pair.
            PiVal = PVal / PStar1
            Tau = TStar1 / TVal
            ' Region 1 uses full Gibbs derivatives (the False flag): cv = −τ²γττ + (γπ −
            ' τγπτ)²/γππ.
            GetSpecificCV = -Tau ^ 2 * GetGammaTauTau(CurrentRegion, PiVal, Tau)
            CV1 = GetGammaPi(CurrentRegion, PiVal, Tau, False) _
             - Tau * GetGammaPiTau(CurrentRegion, PiVal, Tau, False)
            GetSpecificCV = GetSpecificCV + CV1 ^ 2 / GetGammaPiPi(CurrentRegion, PiVal, Tau, False)
        Case 2
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar2
            Tau = TStar2 / TVal
            GetSpecificCV = -Tau ^ 2 * GetGammaTauTau(CurrentRegion, PiVal, Tau)
            ' Regions 2 and 5 request residual parts only, and the constant 1s carry the ideal
            ' part. The ideal γππ is −1/π² (see GetGammaPiPi), and −π²·(−1/π²) = 1, which is the 1
            ' in CV2. So CV2 equals −π² times the full γππ.
            CV1 = 1 + PiVal * GetGammaPi(CurrentRegion, PiVal, Tau, True) _
             - Tau * PiVal * GetGammaPiTau(CurrentRegion, PiVal, Tau, True)
            CV2 = 1 - PiVal ^ 2 * GetGammaPiPi(CurrentRegion, PiVal, Tau, True)
            GetSpecificCV = GetSpecificCV - CV1 ^ 2 / CV2
        Case 3
            SetRegionInterpValues(CurrentRegion, 0)
            ' Region 3 is driven by density: cv is −τ²φττ alone, so DVal must be a valid Region 3
            ' density, and PVal is not read.
            Tau = Tc / TVal
            DeltaVal = DVal / Dc
            GetSpecificCV = -Tau ^ 2 * GetPhiTauTau(CurrentRegion, Tau, DeltaVal)
        Case 4
            Select Case stateSaturation
            Case 0 'saturated liquid
                ' A saturated liquid at or below T1max is evaluated with the Region 1 equation at
                ' the given P and T; above T1max, with Region 3 at the supplied DVal.
                If TVal <= T1max Then  'then use the subregion 1 property
                    SetRegionInterpValues(1, 0) 'sub-region 1
                    GetSpecificCV = GetSpecificCV(stateSaturation, 1, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    GetSpecificCV = GetSpecificCV(stateSaturation, 3, PVal, TVal, DVal, Qual)
                End If
            Case 1 'saturated vapor
                If TVal <= T1max Then  'then use the subregion 2 property
                    SetRegionInterpValues(2, 0) 'sub-region 2
                    ' A saturated vapour at or below T1max uses the Region 2 equation; above it,
                    ' Region 3 at DVal, so DVal must then be the vapour density.
                    GetSpecificCV = GetSpecificCV(stateSaturation, 2, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    GetSpecificCV = GetSpecificCV(stateSaturation, 3, PVal, TVal, DVal, Qual)
                End If
            Case Else
                Dim CVf As Double
                Dim CVg As Double

                ' A mixture needs both end states. Below T1max they come from Regions 1 and 2 at
                ' the same P and T, and DVal is not used.
                If TVal <= T1max Then
                    SetRegionInterpValues(1, 0) 'sub-region 1
                    CVf = GetSpecificCV(stateSaturation, 1, PVal, TVal, DVal, Qual)
                    SetRegionInterpValues(2, 0) 'sub-region 2
                    CVg = GetSpecificCV(stateSaturation, 2, PVal, TVal, DVal, Qual)
                Else
                    ' Above T1max both sides lie in Region 3, each at its own saturated density.
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    ' The call with final argument 0 feeds the liquid value CVf, and the call with
                    ' 1 feeds the vapour value CVg.
                    CVf = GetSpecificCV(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 0), Qual)
                    CVg = GetSpecificCV(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 1), Qual)
                End If
                ' Linear blend in quality: CVf 4, CVg 2 and Qual 0.25 give 4 + 0.25·(2 − 4) = 3.5.
                ' Qual 0 returns the liquid value and 1 the vapour value; values outside 0..1
                ' extrapolate.
                GetSpecificCV = CVf + Qual * (CVg - CVf)
            End Select
        Case 5
            SetRegionInterpValues(CurrentRegion, 0)
            ' Region 5 uses the same formula as Region 2, with its own reference values and τ
            ' series (no 0.5 shift inside GetGammaTau).
            PiVal = PVal / PStar5
            Tau = TStar5 / TVal
            GetSpecificCV = -Tau ^ 2 * GetGammaTauTau(CurrentRegion, PiVal, Tau)
            CV1 = 1 + PiVal * GetGammaPi(CurrentRegion, PiVal, Tau, True) _
             - Tau * PiVal * GetGammaPiTau(CurrentRegion, PiVal, Tau, True)
            CV2 = 1 - PiVal ^ 2 * GetGammaPiPi(CurrentRegion, PiVal, Tau, True)
            GetSpecificCV = GetSpecificCV - CV1 ^ 2 / CV2
        End Select
    End Function

    ''' <summary>Get the specific Speed of Sound</summary>
    Private Function GetSpecificSpeedSound(ByVal stateSaturation As Integer, ByVal Region As Integer,
     ByVal PVal As Double, ByVal TVal As Double, ByVal DVal As Double, ByVal Qual As Double) As Double
        ' Returns the squared speed of sound in dimensionless form; no square root or scaling is
        ' applied here. Region dispatch, EXE_Mode error skipping and the Region 4 recursion match
        ' GetSpecificCV.
        If EXE_Mode Then On Error Resume Next

        Dim CurrentRegion As Integer
        Dim DeltaVal As Double
        Dim Tau As Double
        Dim PiVal As Double
        Dim CV1 As Double
        Dim CV2 As Double

        CurrentRegion = Region ' just to make the commands shorter in the following

        Select Case CurrentRegion
        Case 1
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar1
            Tau = TStar1 / TVal
            CV1 = GetGammaPi(CurrentRegion, PiVal, Tau, False) _
             - Tau * GetGammaPiTau(CurrentRegion, PiVal, Tau, False)
            ' Region 1: w² = γπ² / ((γπ − τγπτ)²/(τ²γττ) − γππ). CV1 and CV2 are reused as scratch
            ' names, not heat capacities.
            CV2 = CV1 ^ 2 / (Tau ^ 2 * GetGammaTauTau(CurrentRegion, PiVal, Tau)) _
             - GetGammaPiPi(CurrentRegion, PiVal, Tau, False)
            GetSpecificSpeedSound = GetGammaPi(CurrentRegion, PiVal, Tau, False) ^ 2 / CV2
        Case 2
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar2
            Tau = TStar2 / TVal
            CV1 = 1 + PiVal * GetGammaPi(CurrentRegion, PiVal, Tau, True) _
             - Tau * PiVal * GetGammaPiTau(CurrentRegion, PiVal, Tau, True)
            ' Regions 2 and 5: the denominator is (1 + πγπ − τπγπτ)²/(τ²γττ) + 1 − π²γππ, using
            ' residual π-derivatives. The ideal part is folded into the constant 1s, as in
            ' GetSpecificCV.
            CV2 = CV1 ^ 2 / (Tau ^ 2 * GetGammaTauTau(CurrentRegion, PiVal, Tau))
            CV2 = CV2 + 1 - PiVal ^ 2 * GetGammaPiPi(CurrentRegion, PiVal, Tau, True)
            ' The numerator 1 + 2πγπ + π²γπ² equals (1 + πγπ)², with the residual γπ evaluated
            ' twice.
            CV1 = 1 + 2 * PiVal * GetGammaPi(CurrentRegion, PiVal, Tau, True) _
             + PiVal ^ 2 * GetGammaPi(CurrentRegion, PiVal, Tau, True) ^ 2
            GetSpecificSpeedSound = CV1 / CV2
        Case 3
            SetRegionInterpValues(CurrentRegion, 0)
            Tau = Tc / TVal
            DeltaVal = DVal / Dc
            ' Region 3: w² = 2δφδ + δ²φδδ − (δφδ − δτφδτ)²/(τ²φττ), assembled in two steps.
            GetSpecificSpeedSound = 2 * DeltaVal * GetPhiDelta(CurrentRegion, Tau, DeltaVal) _
             + DeltaVal ^ 2 * GetPhiDeltaDelta(CurrentRegion, Tau, DeltaVal)
            CV1 = DeltaVal * GetPhiDelta(CurrentRegion, Tau, DeltaVal) - DeltaVal * Tau _
             * GetPhiDeltaTau(CurrentRegion, Tau, DeltaVal)
            CV2 = Tau ^ 2 * GetPhiTauTau(CurrentRegion, Tau, DeltaVal)
            GetSpecificSpeedSound = GetSpecificSpeedSound - CV1 ^ 2 / CV2
        Case 4
            Select Case stateSaturation
            Case 0 'saturated liquid
                If TVal <= T1max Then  'then use the subregion 1 property
                    SetRegionInterpValues(1, 0) 'sub-region 1
                    GetSpecificSpeedSound = GetSpecificSpeedSound(stateSaturation, 1, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    GetSpecificSpeedSound = GetSpecificSpeedSound(stateSaturation, 3, PVal, TVal, DVal, Qual)
                End If
            Case 1 'saturated vapor
                If TVal <= T1max Then  'then use the subregion 2 property
                    SetRegionInterpValues(2, 0) 'sub-region 2
                    GetSpecificSpeedSound = GetSpecificSpeedSound(stateSaturation, 2, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    GetSpecificSpeedSound = GetSpecificSpeedSound(stateSaturation, 3, PVal, TVal, DVal, Qual)
                End If
            Case Else
                Dim Wf As Double
                Dim Wg As Double
                If TVal <= T1max Then
                    SetRegionInterpValues(1, 0) 'sub-region 1
                    Wf = GetSpecificSpeedSound(stateSaturation, 1, PVal, TVal, DVal, Qual)
                    SetRegionInterpValues(2, 0) 'sub-region 2
                    Wg = GetSpecificSpeedSound(stateSaturation, 2, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    Wf = GetSpecificSpeedSound(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 0), Qual)
                    Wg = GetSpecificSpeedSound(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 1), Qual)
                End If
                ' The mixture value is linear in Qual, applied to the squared speeds since no root
                ' is taken.
                GetSpecificSpeedSound = Wf + Qual * (Wg - Wf)
            End Select
        Case 5
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar5
            Tau = TStar5 / TVal
            CV1 = 1 + PiVal * GetGammaPi(CurrentRegion, PiVal, Tau, True) _
             - Tau * PiVal * GetGammaPiTau(CurrentRegion, PiVal, Tau, True)
            CV2 = CV1 ^ 2 / (Tau ^ 2 * GetGammaTauTau(CurrentRegion, PiVal, Tau))
            CV2 = CV2 + 1 - PiVal ^ 2 * GetGammaPiPi(CurrentRegion, PiVal, Tau, True)
            CV1 = 1 + 2 * PiVal * GetGammaPi(CurrentRegion, PiVal, Tau, True) _
             + PiVal ^ 2 * GetGammaPi(CurrentRegion, PiVal, Tau, True) ^ 2
            GetSpecificSpeedSound = CV1 / CV2
        End Select
    End Function

    ''' <summary>
    ''' Returns internal energy as the dimensionless group τγτ − πγπ (Regions 1, 2 and 5) or τφτ
    ''' (Region 3). Region 4 uses the same recursion and quality blend as the other property
    ''' functions. Here GetGammaPi is asked for full, not residual, values in every Gibbs region.
    ''' </summary>
    Private Function GetSpecificInternalEnergy(ByVal stateSaturation As Integer, ByVal Region As Integer,
     ByVal PVal As Double, ByVal TVal As Double, ByVal DVal As Double, ByVal Qual As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim CurrentRegion As Integer
        Dim DeltaVal As Double
        Dim Tau As Double
        Dim PiVal As Double

        CurrentRegion = Region ' just to make the commands shorter in the following

        Select Case CurrentRegion
        Case 1
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar1
            Tau = TStar1 / TVal
            GetSpecificInternalEnergy = Tau * GetGammaTau(CurrentRegion, PiVal, Tau) _
             - PiVal * GetGammaPi(CurrentRegion, PiVal, Tau, False)
        Case 2
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar2
            Tau = TStar2 / TVal
            GetSpecificInternalEnergy = Tau * GetGammaTau(CurrentRegion, PiVal, Tau) _
             - PiVal * GetGammaPi(CurrentRegion, PiVal, Tau, False)
        Case 3
            SetRegionInterpValues(CurrentRegion, 0)
            Tau = Tc / TVal
            DeltaVal = DVal / Dc
            ' Region 3 needs DVal, and the Helmholtz form gives u directly as τφτ.
            GetSpecificInternalEnergy = Tau * GetPhiTau(CurrentRegion, Tau, DeltaVal)
        Case 4
            Select Case stateSaturation
            Case 0 'saturated liquid
                If TVal <= T1max Then  'then use the subregion 1 property
                    SetRegionInterpValues(1, 0) 'sub-region 1
                    GetSpecificInternalEnergy = GetSpecificInternalEnergy(stateSaturation, 1, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    GetSpecificInternalEnergy = GetSpecificInternalEnergy(stateSaturation, 3, PVal, TVal, DVal, Qual)
                End If
            Case 1 'saturated vapor
                If TVal <= T1max Then  'then use the subregion 2 property
                    SetRegionInterpValues(2, 0) 'sub-region 2
                    GetSpecificInternalEnergy = GetSpecificInternalEnergy(stateSaturation, 2, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    GetSpecificInternalEnergy = GetSpecificInternalEnergy(stateSaturation, 3, PVal, TVal, DVal, Qual)
                End If
            Case Else
                Dim uf As Double
                Dim ug As Double

                If TVal <= T1max Then
                    SetRegionInterpValues(1, 0) 'sub-region 1
                    uf = GetSpecificInternalEnergy(stateSaturation, 1, PVal, TVal, DVal, Qual)
                    SetRegionInterpValues(2, 0) 'sub-region 2
                    ug = GetSpecificInternalEnergy(stateSaturation, 2, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    uf = GetSpecificInternalEnergy(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 0), Qual)
                    ug = GetSpecificInternalEnergy(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 1), Qual)
                End If
                ' For example, uf 100, ug 200 and Qual 0.5 give 100 + 0.5·100 = 150.
                GetSpecificInternalEnergy = uf + Qual * (ug - uf)
            End Select
        Case 5
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar5
            Tau = TStar5 / TVal
            GetSpecificInternalEnergy = Tau * GetGammaTau(CurrentRegion, PiVal, Tau) _
             - PiVal * GetGammaPi(CurrentRegion, PiVal, Tau, False)
        End Select
    End Function

    ''' <summary>Get the specific pressure (or do this from other functions generally)</summary>
    Private Function GetSpecificPressure(ByVal stateSaturation As Integer, ByVal Region As Integer,
     ByVal PVal As Double, ByVal TVal As Double, ByVal DVal As Double, ByVal Qual As Double) As Double
        ' Only Region 3 assigns a result: δφδ, the pressure in dimensionless form from density and
        ' temperature. Every other region number falls through an empty case and returns 0.
        ' stateSaturation, PVal and Qual are not read.
        If EXE_Mode Then On Error Resume Next

        Dim DeltaVal As Double

        Select Case Region
        Case 1
        Case 2
        Case 3
            SetRegionInterpValues(Region, 0)
            Dim Tau As Double = Tc / TVal
            DeltaVal = DVal / Dc
            GetSpecificPressure = DeltaVal * GetPhiDelta(Region, Tau, DeltaVal)
        Case 4
        Case 5
        Case Else
        End Select
    End Function

    ''' <summary>
    ''' Entropy is τγτ − γ for Regions 1, 2 and 5, or τφτ − φ for Region 3. Region 4 follows the
    ''' same liquid, vapour or mixture dispatch, recursing once into Region 1, 2 or 3.
    ''' </summary>
    Private Function GetSpecificEntropy(ByVal stateSaturation As Integer, ByVal Region As Integer,
     ByVal PVal As Double, ByVal TVal As Double, ByVal DVal As Double, ByVal Qual As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim CurrentRegion As Integer
        Dim DeltaVal As Double
        Dim Tau As Double
        Dim PiVal As Double

        CurrentRegion = Region ' just to make the commands shorter in the following

        Select Case CurrentRegion
        Case 1
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar1
            Tau = TStar1 / TVal
            GetSpecificEntropy = Tau * GetGammaTau(CurrentRegion, PiVal, Tau) _
             - GetGamma(CurrentRegion, PiVal, Tau)
        Case 2
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar2
            Tau = TStar2 / TVal
            GetSpecificEntropy = Tau * GetGammaTau(Region, PiVal, Tau) _
             - GetGamma(Region, PiVal, Tau)
        Case 3
            SetRegionInterpValues(CurrentRegion, 0)
            Tau = Tc / TVal
            DeltaVal = DVal / Dc
            GetSpecificEntropy = Tau * GetPhiTau(CurrentRegion, Tau, DeltaVal) _
             - GetPhi(CurrentRegion, Tau, DeltaVal)
        Case 4
            Select Case stateSaturation
            Case 0 'saturated liquid
                If TVal <= T1max Then  'then use the subregion 1 property
                    SetRegionInterpValues(1, 0) 'sub-region 1
                    GetSpecificEntropy = GetSpecificEntropy(stateSaturation, 1, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    GetSpecificEntropy = GetSpecificEntropy(stateSaturation, 3, PVal, TVal, DVal, Qual)
                End If
            Case 1 'saturated vapor
                If TVal <= T1max Then  'then use the subregion 2 property
                    SetRegionInterpValues(2, 0) 'sub-region 2
                    GetSpecificEntropy = GetSpecificEntropy(stateSaturation, 2, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    GetSpecificEntropy = GetSpecificEntropy(stateSaturation, 3, PVal, TVal, DVal, Qual)
                End If
            Case Else
                Dim sf As Double
                Dim sg As Double

                If TVal <= T1max Then
                    SetRegionInterpValues(1, 0) 'sub-region 1
                    sf = GetSpecificEntropy(stateSaturation, 1, PVal, TVal, DVal, Qual)
                    SetRegionInterpValues(2, 0) 'sub-region 2
                    sg = GetSpecificEntropy(stateSaturation, 2, PVal, TVal, DVal, Qual)
                Else
                    SetRegionInterpValues(3, 0) 'sub-region 3
                    sf = GetSpecificEntropy(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 0), Qual)
                    sg = GetSpecificEntropy(stateSaturation, 3, PVal, TVal, InitialDensityGuessPT_Region3(PVal, TVal, True, 1), Qual)
                End If
                ' Mixture entropy is linear in Qual: sf 1.3, sg 7.4 and Qual 0.1 give 1.3 + 0.61 =
                ' 1.91.
                GetSpecificEntropy = sf + Qual * (sg - sf)
            End Select
        Case 5
            SetRegionInterpValues(CurrentRegion, 0)
            PiVal = PVal / PStar5
            Tau = TStar5 / TVal
            GetSpecificEntropy = Tau * GetGammaTau(CurrentRegion, PiVal, Tau) _
             - GetGamma(CurrentRegion, PiVal, Tau)
        End Select
    End Function

    ''' <summary>Get gamma-tau(Pi,Tau)</summary>
    Private Function GetGammaTau(ByVal CurrentRegion As Integer, ByVal PiVal As Double,
     ByVal TauVal As Double) As Double
        ' Sums the first τ-derivative of the Gibbs series over the shared arrays for the current
        ' region. Region 1 uses the shifted bases (7.1 − π) and (τ − 1.222). Region 2 shifts τ by
        ' 0.5 in the residual sum, and Region 5 uses π and τ directly. Any other region returns 0.
        ' A zero base with a negative exponent yields infinity rather than an error.
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim GammaTauIdeal As Double
        Dim GammaTauRes As Double

        Select Case CurrentRegion
        Case 1
            GetGammaTau = 0
            For I = 1 To NumInterpValues
                GetGammaTau = GetGammaTau + SmallN(I) * (7.1 - PiVal) ^ CapI(I) * CapJ(I) _
                 * (TauVal - 1.222) ^ (CapJ(I) - 1)
            Next I
        Case 2
            GammaTauIdeal = 0
            For I = 1 To NumInterpValuesIdeal
                ' CapJIdeal(I) since CapIIdeal = 0
                GammaTauIdeal = GammaTauIdeal + SmallNIdeal(I) * CapJIdeal(I) _
                 * TauVal ^ (CapJIdeal(I) - 1)
            Next I
            GammaTauRes = 0
            For I = 1 To NumInterpValues
                GammaTauRes = GammaTauRes + SmallN(I) * PiVal ^ CapI(I) * CapJ(I) _
                 * (TauVal - 0.5) ^ (CapJ(I) - 1)
            Next I
            ' Regions 2 and 5 add an ideal-gas sum, with its own arrays and NumInterpValuesIdeal
            ' count, to the residual sum. Unlike GetGammaPiPi there is no ResidualOnly switch, so
            ' callers always get the total.
            GetGammaTau = GammaTauIdeal + GammaTauRes
        Case 5
            GammaTauIdeal = 0
            For I = 1 To NumInterpValuesIdeal
                ' CapJIdeal(I) since CapIIdeal = 0
                GammaTauIdeal = GammaTauIdeal + SmallNIdeal(I) * CapJIdeal(I) _
                 * TauVal ^ (CapJIdeal(I) - 1)
            Next I
            GammaTauRes = 0
            For I = 1 To NumInterpValues
                GammaTauRes = GammaTauRes + SmallN(I) * PiVal ^ CapI(I) * CapJ(I) _
                 * TauVal ^ (CapJ(I) - 1)
            Next I
            GetGammaTau = GammaTauIdeal + GammaTauRes
        End Select
    End Function

    ''' <summary>Get phi-tau(Tau,Delta)</summary>
    Private Function GetPhiTau(ByVal CurrentRegion As Integer, ByVal TauVal As Double,
     ByVal DeltaVal As Double) As Double
        ' Region 3 only; any other region returns 0. The loop starts at 2 because GetPhiDeltaDelta
        ' treats term 1 as a logarithm in δ (its second δ-derivative is −SmallN(1)/δ²), which has
        ' no τ dependence.
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer

        Select Case CurrentRegion
        Case 3
            GetPhiTau = 0
            For I = 2 To NumInterpValues
                GetPhiTau = GetPhiTau + SmallN(I) * DeltaVal ^ CapI(I) * CapJ(I) _
                 * TauVal ^ (CapJ(I) - 1)
            Next I
        End Select
    End Function

    ''' <summary>Get gamma-tau-tau(Pi,Tau)</summary>
    Private Function GetGammaTauTau(ByVal CurrentRegion As Integer, ByVal PiVal As Double,
     ByVal TauVal As Double) As Double
        ' Second τ-derivative counterpart of GetGammaTau, with the same bases per region. Each
        ' term gains the factor (J − 1) and loses one more power of its τ base. Terms with J equal
        ' to 0 or 1 contribute nothing because of the J·(J − 1) factor.
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim GammaTauTauIdeal As Double
        Dim GammaTauTauRes As Double

        Select Case CurrentRegion
        Case 1
            GetGammaTauTau = 0
            For I = 1 To NumInterpValues
                GetGammaTauTau = GetGammaTauTau + SmallN(I) * (7.1 - PiVal) ^ CapI(I) * CapJ(I) _
                 * (CapJ(I) - 1) * (TauVal - 1.222) ^ (CapJ(I) - 2)
            Next I
        Case 2
            GammaTauTauIdeal = 0
            For I = 1 To NumInterpValuesIdeal
                ' CapJIdeal(I) since CapIIdeal = 0
                GammaTauTauIdeal = GammaTauTauIdeal + SmallNIdeal(I) * CapJIdeal(I) _
                 * (CapJIdeal(I) - 1) * TauVal ^ (CapJIdeal(I) - 2)
            Next I
            GammaTauTauRes = 0
            For I = 1 To NumInterpValues
                GammaTauTauRes = GammaTauTauRes + SmallN(I) * PiVal ^ CapI(I) * CapJ(I) _
                 * (CapJ(I) - 1) * (TauVal - 0.5) ^ (CapJ(I) - 2)
            Next I
            GetGammaTauTau = GammaTauTauIdeal + GammaTauTauRes
        Case 5
            GammaTauTauIdeal = 0
            For I = 1 To NumInterpValuesIdeal
                ' CapJIdeal(I) since CapIIdeal = 0
                GammaTauTauIdeal = GammaTauTauIdeal + SmallNIdeal(I) * CapJIdeal(I) _
                 * (CapJIdeal(I) - 1) * TauVal ^ (CapJIdeal(I) - 2)
            Next I
            GammaTauTauRes = 0
            For I = 1 To NumInterpValues
                GammaTauTauRes = GammaTauTauRes + SmallN(I) * PiVal ^ CapI(I) * CapJ(I) _
                 * (CapJ(I) - 1) * TauVal ^ (CapJ(I) - 2)
            Next I
            GetGammaTauTau = GammaTauTauIdeal + GammaTauTauRes
        End Select
    End Function

    ''' <summary>Get phi-tau-tau(Tau,Delta)</summary>
    Private Function GetPhiTauTau(ByVal CurrentRegion As Integer, ByVal TauVal As Double,
     ByVal DeltaVal As Double) As Double
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer

        Select Case CurrentRegion
        Case 3
            GetPhiTauTau = 0
            ' Starts at 2 for the same reason as GetPhiTau.
            For I = 2 To NumInterpValues
                GetPhiTauTau = GetPhiTauTau + SmallN(I) * DeltaVal ^ CapI(I) * CapJ(I) _
                 * (CapJ(I) - 1) * TauVal ^ (CapJ(I) - 2)
            Next I
        End Select
    End Function

    ''' <summary>Get gamma-pi-pi(Pi,Tau)</summary>
    Private Function GetGammaPiPi(ByVal CurrentRegion As Integer, ByVal PiVal As Double,
     ByVal TauVal As Double, Optional ByVal ResidualOnly As Boolean = False) As Double
        ' Second π-derivative of the Gibbs series. In Region 1 the base is (7.1 − π), and
        ' differentiating it twice gives two minus signs, so the term stays positive. ResidualOnly
        ' is read only for Regions 2 and 5; Region 1 has no ideal split and ignores it.
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim GammaPiPiIdeal As Double
        Dim GammaPiPiRes As Double

        Select Case CurrentRegion
        Case 1
            GetGammaPiPi = 0
            For I = 1 To NumInterpValues
                GetGammaPiPi = GetGammaPiPi + SmallN(I) * CapI(I) * (CapI(I) - 1) _
                 * (7.1 - PiVal) ^ (CapI(I) - 2) * (TauVal - 1.222) ^ CapJ(I)
            Next I
        Case 2
            ' Closed-form ideal part: π = 0.5 gives −1/0.25 = −4, and π = 0 gives infinity.
            GammaPiPiIdeal = -1 / PiVal ^ 2
            GammaPiPiRes = 0
            For I = 1 To NumInterpValues
                GammaPiPiRes = GammaPiPiRes _
                 + SmallN(I) * CapI(I) * (CapI(I) - 1) * PiVal ^ (CapI(I) - 2) * (TauVal - 0.5) ^ CapJ(I)
            Next I
            If ResidualOnly Then
                GetGammaPiPi = GammaPiPiRes
            Else
                GetGammaPiPi = GammaPiPiIdeal + GammaPiPiRes
            End If
        Case 5
            GammaPiPiIdeal = -1 / PiVal ^ 2
            GammaPiPiRes = 0
            For I = 1 To NumInterpValues
                GammaPiPiRes = GammaPiPiRes _
                 + SmallN(I) * CapI(I) * (CapI(I) - 1) * PiVal ^ (CapI(I) - 2) * TauVal ^ CapJ(I)
            Next I
            If ResidualOnly Then
                GetGammaPiPi = GammaPiPiRes
            Else
                GetGammaPiPi = GammaPiPiIdeal + GammaPiPiRes
            End If
        End Select
    End Function

    ''' <summary>Get phi-delta-delta(Tau,Delta)</summary>
    Private Function GetPhiDeltaDelta(ByVal CurrentRegion As Integer, ByVal TauVal As Double,
     ByVal DeltaVal As Double) As Double
        ' Region 3 second δ-derivative of φ: term 1 contributes −SmallN(1)/δ², and the remaining
        ' terms follow the power rule. δ = 0 (zero density) makes the first term infinite.
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer

        ' for phi(Delta,Tau)
        Select Case CurrentRegion
        Case 3
            GetPhiDeltaDelta = -SmallN(1) / DeltaVal ^ 2
            For I = 2 To NumInterpValues
                GetPhiDeltaDelta = GetPhiDeltaDelta _
                 + SmallN(I) * CapI(I) * (CapI(I) - 1) * DeltaVal ^ (CapI(I) - 2) * TauVal ^ CapJ(I)
            Next I
        End Select
    End Function

    ''' <summary>Get the P23 Boundary Condition</summary>
    Private Function GetP23Boundary(ByVal Tlocal As Double) As Double
        ' A quadratic in temperature giving the pressure on the Region 2/3 border. GetT23Boundary
        ' inverts it and shares the 0.0010192970039326 coefficient.
        If EXE_Mode Then On Error Resume Next

        GetP23Boundary = 348.05185628969 - 1.1671859879975 * Tlocal _
         + 0.0010192970039326 * Tlocal ^ 2 ' (IF97 eq. 5)
    End Function

    ''' <summary>Get the H13 Boundary Condition</summary>
    Private Function GetH13Boundary(ByVal Entropy As Double) As Double
        ' Enthalpy on the Region 1/3 boundary as a function of entropy: six terms b·(s/3.8 −
        ' 0.884)^J·(s/3.8 − 0.864)^N, scaled by 1700. Index 0 of each array is unused. For s = 3.8
        ' the two bases are 0.116 and 0.136. Several N are negative, so at s = 3.8·0.864 the
        ' second base is zero and those terms become infinite instead of raising an error.
        Dim I As Integer
        Dim J(6) As Integer
        Dim N(6) As Integer
        Dim b(6) As Double

        If EXE_Mode Then On Error Resume Next

        J(1) = 0
        J(2) = 1
        J(3) = 1
        J(4) = 3
        J(5) = 5
        J(6) = 6
        N(1) = 0
        N(2) = -2
        N(3) = 2
        N(4) = -12
        N(5) = -4
        N(6) = -3
        b(1) = 0.913965547600543
        b(2) = -4.30944856041991E-05
        b(3) = 60.3235694765419
        b(4) = 1.17518273082168E-18
        b(5) = 0.220000904781292
        b(6) = -69.0815545851641

        GetH13Boundary = 0
        For I = 1 To 6
            GetH13Boundary = GetH13Boundary + b(I) * (Entropy / 3.8 - 0.884) ^ J(I) _
             * (Entropy / 3.8 - 0.864) ^ N(I)
        Next I
        GetH13Boundary = 1700 * GetH13Boundary
    End Function

    ''' <summary>Get the T23 Boundary[h,s] Condition</summary>
    Private Function GetT23_HSBoundary(ByVal Enthalpy As Double, ByVal Entropy As Double) As Double
        ' Temperature on the Region 2/3 boundary from enthalpy and entropy: 25 terms b·(h/3000 −
        ' 0.727)^J·(s/5.3 − 0.864)^N, scaled by 900. Both exponent arrays mix negative and
        ' positive values, so either base reaching zero makes some terms infinite. For h = 3000
        ' the first base is 0.273. Index 0 is unused.
        Dim I As Integer
        Dim J(25) As Integer
        Dim N(25) As Integer
        Dim b(25) As Double

        If EXE_Mode Then On Error Resume Next

        J(1) = -12
        J(2) = -10
        J(3) = -8
        J(4) = -4
        J(5) = -3
        J(6) = -2
        J(7) = -2
        J(8) = -2
        J(9) = -2
        J(10) = 0
        J(11) = 1
        J(12) = 1
        J(13) = 1
        J(14) = 3
        J(15) = 3
        J(16) = 5
        J(17) = 6
        J(18) = 6
        J(19) = 8
        J(20) = 8
        J(21) = 8
        J(22) = 12
        J(23) = 12
        J(24) = 14
        J(25) = 14
        N(1) = 10
        N(2) = 8
        N(3) = 3
        N(4) = 4
        N(5) = 3
        N(6) = -6
        N(7) = 2
        N(8) = 3
        N(9) = 4
        N(10) = 0
        N(11) = -3
        N(12) = -2
        N(13) = 10
        N(14) = -2
        N(15) = -1
        N(16) = -5
        N(17) = -6
        N(18) = -3
        N(19) = -8
        N(20) = -2
        N(21) = -1
        N(22) = -12
        N(23) = -1
        N(24) = -12
        N(25) = 1
        b(1) = 0.00062909626082981
        b(2) = -0.000823453502583165
        b(3) = 5.15446951519474E-08
        b(4) = -1.17565945784945
        b(5) = 3.48519684726192
        b(6) = -5.07837382408313E-12
        b(7) = -2.84637670005479
        b(8) = -2.36092263939673
        b(9) = 6.01492324973779
        b(10) = 1.48039650824546
        b(11) = 0.000360075182221907
        b(12) = -0.0126700045009952
        b(13) = -1221843.32521413
        b(14) = 0.149276502463272
        b(15) = 0.698733471798484
        b(16) = -0.0252207040114321
        b(17) = 0.0147151930985213
        b(18) = -1.08618917681849
        b(19) = -0.000936875039816322
        b(20) = 81.9877897570217
        b(21) = -182.041861521835
        b(22) = 2.61907376402688E-06
        b(23) = -29162.6417025961
        b(24) = 1.40660774926165E-05
        b(25) = 7832370.62349385

        GetT23_HSBoundary = 0
        For I = 1 To 25
            GetT23_HSBoundary = GetT23_HSBoundary + b(I) * (Enthalpy / 3000 - 0.727) ^ J(I) _
             * (Entropy / 5.3 - 0.864) ^ N(I)
        Next I
        GetT23_HSBoundary = 900 * GetT23_HSBoundary
    End Function

    ''' <summary>Get the T23 Boundary [P] Condition</summary>
    Private Function GetT23Boundary(ByVal Plocal As Double) As Double
        ' Solves the GetP23Boundary quadratic for T, taking the root at or above 572.54459862746.
        ' For Plocal below 13.91883977887 the radicand is negative and Math.Sqrt returns NaN. At
        ' exactly that pressure the result is 572.54459862746.
        If EXE_Mode Then On Error Resume Next

        GetT23Boundary = 572.54459862746 + Math.Sqrt((Plocal - 13.91883977887) _
         / 0.0010192970039326)
    End Function

    ''' <summary>Get the subregion number for Region 2 or Region 3 based on other property inputs</summary>
    Private Function GetSubRegion97(ByVal Region As Integer, ByVal Property1Type As Integer,
     ByVal Property1 As Double, ByVal Property2Type As Integer, ByVal Property2 As Double) As Integer
        ' Picks a subregion code from a property pair: 1, 2 or 3 inside Region 2, and 4 or 5
        ' inside Region 3. It returns 0 whenever no case matches: other regions, unsupported type
        ' pairs, or Property1Type 2. Type codes follow the inline comments: 1 pressure, 3
        ' enthalpy, 4 density, 5 specific volume, 6 entropy.
        Dim SatDensity As Double

        If EXE_Mode Then On Error Resume Next

        Dim HfromS As Double
        Dim HgfromS As Double
        Dim Psat As Double
        Dim Tsat As Double

        ' first limit the subregions
        Dim Boundary1a2a2b As Double
        Dim Boundary2b2c As Double
        Dim Boundary3a3b As Double
        Const Zero As Double = 0

        ' default return value
        GetSubRegion97 = 0

        Select Case Region
        Case 2
            ' first limit the subregions to the value of only the first property
            Select Case Property1Type
            Case 1 ' P [MPa]
                Select Case Property2Type
                Case 3 ' H [kJ/kg]
                    Boundary2b2c = 1 * (SmallN2b2c_1 _
                     + SmallN2b2c_2 * (Property2 / 1) _
                     + SmallN2b2c_3 * (Property2 / 1) ^ 2)

                    ' P–h: P at or below 4 gives 1 regardless of h. Otherwise the quadratic
                    ' Boundary2b2c in h splits 2 from 3. For example P = 3 gives 1, and P = 10
                    ' with Boundary2b2c = 12 gives 2.
                    If Property1 <= 4 Then
                        GetSubRegion97 = 1
                    ElseIf Property1 <= Boundary2b2c Then
                        GetSubRegion97 = 2
                    Else
                        GetSubRegion97 = 3
                    End If
                Case 6 ' S [kJ/kgK]
                    ' P–s: the same split at 4 on pressure, then entropy at or above 5.85 gives 2
                    ' and below it gives 3.
                    If Property1 <= 4 Then
                        GetSubRegion97 = 1
                    ElseIf Property2 >= 5.85 Then
                        GetSubRegion97 = 2
                    Else
                        GetSubRegion97 = 3
                    End If
                Case 4 ' Density [kg/m^3]
                Case 5 ' SpecificVolume [m^3/kg]
                Case Else
                End Select
            Case 3 ' H [kJ/kg]
                Select Case Property2Type
                Case 6 ' S [kJ/kgK]
                    ' h–s: entropy below 5.85 goes straight to 3. Otherwise h above the cubic
                    ' Boundary1a2a2b in s gives 2, else 1.
                    If Property2 < 5.85 Then
                        GetSubRegion97 = 3
                    Else
                        Boundary1a2a2b = 1 * (SmallN2a2b_1 _
                         + SmallN2a2b_2 * (Property2 / 1) _
                         + SmallN2a2b_3 * (Property2 / 1) ^ 2 _
                         + SmallN2a2b_4 * (Property2 / 1) ^ 3)
                        If Property1 > Boundary1a2a2b Then
                            GetSubRegion97 = 2
                        Else
                            GetSubRegion97 = 1
                        End If
                    End If
                End Select
            Case 2
            End Select 'End Property1Type for Region 2
        Case 3
            ' first limit the subregions to the value of only the first property
            Select Case Property1Type
            Case 1 ' P [MPa]
                Select Case Property2Type
                Case 3 ' H [kJ/kg]
                    ' Above Pc, the cubic Boundary3a3b in pressure divides 4 (h below it) from 5.
                    If Property1 > Pc Then
                        Boundary3a3b = 1 * (SmallN3a3b_1 + SmallN3a3b_2 * (Property1 / 1) _
                         + SmallN3a3b_3 * (Property1 / 1) ^ 2 + SmallN3a3b_4 * (Property1 / 1) ^ 3)
                        If Property2 < Boundary3a3b Then
                            GetSubRegion97 = 4
                        Else
                            GetSubRegion97 = 5
                        End If
                    Else
                        ' At or below Pc, the split is the saturated-liquid enthalpy.
                        ' GetPsatfromHorS and a fixed starting Tsat seed the values,
                        ' IterateToGetPsatTsat runs for saturation state 0 in region 4, and
                        ' GetASME97PropertyResults then evaluates Property2Type (enthalpy here)
                        ' for that state. The order matters because the same Psat, Tsat and
                        ' SatDensity variables feed both calls.
                        Psat = GetPsatfromHorS(Property2, Property2Type)
                        Tsat = 460.123
                        IterateToGetPsatTsat(Property1Type, Property1, 0, 4, Psat, Tsat, SatDensity, Zero)
                        HfromS = GetASME97PropertyResults(Property2Type, 0, 4, Psat, Tsat, SatDensity, Zero)
                        IterateToGetPsatTsat(Property1Type, Property1, 1, 4, Psat, Tsat, SatDensity, Zero)
                        HgfromS = GetASME97PropertyResults(Property2Type, 1, 4, Psat, Tsat, SatDensity, Zero)
                        ' Only HfromS decides: h below the liquid value gives 4, anything else
                        ' gives 5.
                        If Property2 < HfromS Then
                            GetSubRegion97 = 4
                        Else
                            GetSubRegion97 = 5
                        End If
                    End If
                Case 6 ' S [kJ/kgK]
                    ' P–s: entropy at or below Sc gives 4 and above it gives 5; pressure is not
                    ' consulted.
                    If Property2 <= Sc Then
                        GetSubRegion97 = 4
                    Else
                        GetSubRegion97 = 5
                    End If
                Case Else
                End Select
            Case 3 ' H [kJ/kg]
                ' h–s: the first branch can give 4 when h is at or below the saturated-liquid
                ' enthalpy for s in (3.77828134, Sc]. The second can give 5 when h is at or above
                ' the saturated-vapour enthalpy for s below 5.85.
                If Property1 < Hc And Property2 < Sc Then
                    If 3.77828134 < Property2 And Property2 <= Sc Then
                        HfromS = GetHffromS(Property2)
                        If Property1 <= HfromS Then GetSubRegion97 = 4
                    End If
                ElseIf Property1 > Hc And Property2 > Sc Then
                    If Sc <= Property2 And Property2 < 5.85 Then
                        HgfromS = GetHgfromS(Property2)
                        If Property1 >= HgfromS Then GetSubRegion97 = 5
                    End If
                End If
                ' The nested single-line If binds Else to the inner If, so this runs only when the
                ' result is still 0 and then splits on Sc alone. Hence Property1Type 3 never
                ' returns 0.
                If GetSubRegion97 = 0 Then _
                 If Property2 <= Sc Then GetSubRegion97 = 4 Else GetSubRegion97 = 5
            End Select
        Case Else
            GetSubRegion97 = 0 ' default is only for regions 2 and 3
        End Select
    End Function

    ''' <summary>Obtain the Saturation Pressure in MPa based on a given Temperature in Kelvin,
    ''' using the saturation-pressure equation of IAPWS-IF97 Eq. (30) in Section 8.1</summary>
    ''' <param name="TSat">The saturation temperature in K</param>
    Private Function GetPsat(ByVal TSat As Double) As Double
        ' Saturation pressure from a quadratic in the transformed temperature beta. E, F and G are
        ' its coefficients, and the root 2G/(−F + √(F² − 4EG)) is raised to the fourth power. TSat
        ' equal to 650.17534844798 divides by zero and gives infinity.
        Dim beta As Double
        Dim E As Double
        Dim F As Double
        Dim G As Double

        If EXE_Mode Then On Error Resume Next

        beta = TSat - 0.23855557567849 / (TSat - 650.17534844798)
        E = beta ^ 2 + 1167.0521452767 * beta + -724213.16703206
        F = -17.073846940092 * beta ^ 2 + 12020.82470247 * beta + -3232555.0322333
        G = 14.91510861353 * beta ^ 2 - 4823.2657361591 * beta + 405113.40542057
        Dim D As Double = F ^ 2 - 4 * E * G
        ' When the discriminant is not positive, the square root is dropped, avoiding the NaN
        ' Math.Sqrt returns for a negative value. At D = 0 both branches give 2G/(−F), so they
        ' meet there.
        If D > 0 Then
            D = 2 * G / (-F + Math.Sqrt(D))
        Else
            D = 2 * G / (-F)
        End If
        ' The fourth power makes the result non-negative whatever the sign of the quotient.
        GetPsat = D ^ 4
    End Function

End Module
