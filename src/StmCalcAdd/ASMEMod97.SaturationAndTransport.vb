' Evaluates fitted correlations for water and steam: two backward functions that take entropy,
' saturation pressure from enthalpy or entropy, saturation temperature from enthalpy and entropy,
' saturation temperature from pressure, viscosity and thermal conductivity from temperature and
' density, and conversion of input values to SI units. Most correlation functions fill exponent
' arrays J and K and a coefficient array n_, then sum n_(N) * x ^ J(N) * y ^ K(N) over two reduced
' inputs and scale the sum. They share module-level state from other parts of ASMEMod97: EXE_Mode
' controls error skipping, ErrorFlag and ErrorNumber report out-of-range input, and Sc and
' SStar2_BWHS2c act as range bounds or divisors. The SI units produced by SetASME97InProp (MPa, K,
' kg/m3) match the units the transport functions state for their inputs.
Imports System.Math

Partial Module ASMEMod97
#Region "Subregion 2a/2b/2c Backwards Functions"
    ''' <summary>
    ''' Chooses between two coefficient tables by the range Entropy falls in, with the module value
    ''' Sc as the upper bound of the second range. Any entropy outside both ranges sets ErrorFlag
    ''' and ErrorNumber 9270 instead, and the function returns its default of 0.
    ''' </summary>
    Private Function GetHffromS(ByVal Entropy As Double) As Double

        ' With EXE_Mode set, a runtime error such as an overflow in the power terms does not
        ' raise. Execution moves on to the next statement, so the function still returns whatever
        ' partial value it holds.
        If EXE_Mode Then On Error Resume Next
        Dim N As Integer
        Dim I As Integer
        Dim J As Integer()
        Dim K As Integer()
        Dim n_() As Double

        If -1.545495919 <= Entropy And Entropy <= 3.77828134 Then

            ' The arrays run from 0 to I, but the loop starts at 1, so index 0 is never used. When
            ' changing the table, keep the entry count equal to I.
            I = 27 : ReDim J(0 To I) : ReDim K(0 To I) : ReDim n_(0 To I)

            J(1) = 0 : J(2) = 0 : J(3) = 1 : J(4) = 1 : J(5) = 2 : J(6) = 2 : J(7) = 3 : J(8) = 3 : J(9) = 4 : J(10) = 4
            J(11) = 4 : J(12) = 5 : J(13) = 5 : J(14) = 7 : J(15) = 8 : J(16) = 12 : J(17) = 12 : J(18) = 14
            J(19) = 14 : J(20) = 16 : J(21) = 20 : J(22) = 20 : J(23) = 22 : J(24) = 24 : J(25) = 28 : J(26) = 32 : J(27) = 32

            K(1) = 14 : K(2) = 36 : K(3) = 3 : K(4) = 16 : K(5) = 0 : K(6) = 5 : K(7) = 4 : K(8) = 36 : K(9) = 4 : K(10) = 16
            K(11) = 24 : K(12) = 18 : K(13) = 24 : K(14) = 1 : K(15) = 4 : K(16) = 2 : K(17) = 4 : K(18) = 1 : K(19) = 22
            K(20) = 10 : K(21) = 12 : K(22) = 28 : K(23) = 8 : K(24) = 3 : K(25) = 0 : K(26) = 6 : K(27) = 8

            n_(1) = +.332171191705237e0 : n_(2) = +.000611217706323496e0 : n_(3) = -.882092478906822e1 : n_(4) = -.45562819254325e0
            n_(5) = -.0000263483840850452e0 : n_(6) = -.223949661148062e2 : n_(7) = -.428398660164013e1 : n_(8) = -.616679338856916e0 : n_(9) = -.14682303110404e2
            n_(10) = +.284523138727299e3 : n_(11) = -.113398503195444e3 : n_(12) = +.115671380760859e4 : n_(13) = +.395551267359325e3
            n_(14) = -.154891257229285e1 : n_(15) = +.194486637751291e2 : n_(16) = -.357915139457043e1 : n_(17) = -.335369414148819e1
            n_(18) = -.66442679633246e0 : n_(19) = +.323321885383934e5 : n_(20) = +.331766744667084e4 : n_(21) = -.223501257931087e5
            n_(22) = +.573953875852936e7 : n_(23) = +.173226193407919e3 : n_(24) = -.0363968822121321e0 : n_(25) = +.000000834596332878346e0
            n_(26) = +.503611916682674e1 : n_(27) = +.655444787064505e2

            GetHffromS = 0.0
            For N = 1 To I
                ' Worked example: Entropy = 3.8 gives bases 3.8 / 3.8 - 1.09 = -0.09 and 1 +
                ' 0.0000366 = 1.0000366. The first base is near zero, so terms with large J(N)
                ' shrink quickly.
                GetHffromS = GetHffromS + n_(N) * (Entropy / 3.8 - 1.09) ^ J(N) * (Entropy / 3.8 + 0.0000366) ^ K(N)
            Next
            ' The dimensionless sum becomes the result by multiplying it by 1700. Both branches
            ' use the same scale.
            GetHffromS = GetHffromS * 1700.0

        ElseIf 3.77828134 < Entropy And Entropy <= Sc Then
            ' This branch uses the same reduced variables and the same 1700 scale as the first
            ' branch; only the table is different. A result near 3.77828134 should therefore be
            ' continuous across the boundary only so far as the two tables agree there.
            I = 19 : ReDim J(0 To I) : ReDim K(0 To I) : ReDim n_(0 To I)

            J(1) = 0 : J(2) = 0 : J(3) = 0 : J(4) = 0 : J(5) = 2 : J(6) = 3 : J(7) = 4 : J(8) = 4 : J(9) = 5 : J(10) = 5 : J(11) = 6
            J(12) = 7 : J(13) = 7 : J(14) = 7 : J(15) = 10 : J(16) = 10 : J(17) = 10 : J(18) = 32 : J(19) = 32
            K(1) = 1 : K(2) = 4 : K(3) = 10 : K(4) = 16 : K(5) = 1 : K(6) = 36 : K(7) = 3 : K(8) = 16 : K(9) = 20 : K(10) = 36
            K(11) = 4 : K(12) = 2 : K(13) = 28 : K(14) = 32 : K(15) = 14 : K(16) = 32 : K(17) = 36 : K(18) = 0 : K(19) = 6

            n_(1) = +.822673364673336e0 : n_(2) = +.181977213534479e0 : n_(3) = -.0112000260313624e0 : n_(4) = -.000746778287048033e0
            n_(5) = -.179046263257381e0 : n_(6) = +.0424220110836657e0 : n_(7) = -.341355823438768e0 : n_(8) = -.209881740853565e1 : n_(9) = -.822477343323596e1
            n_(10) = -.499684082076008e1 : n_(11) = +.191413958471069e0 : n_(12) = +.0581062241093136e0 : n_(13) = -.1655054987010292e4
            n_(14) = +.1588704434212013e4 : n_(15) = -.850623535172818e2 : n_(16) = -.317714386511207e5 : n_(17) = -.945890406632871e5
            n_(18) = -.13927384708869e-5 : n_(19) = +.63105253224098e0

            GetHffromS = 0.0
            For N = 1 To I
                GetHffromS = GetHffromS + n_(N) * (Entropy / 3.8 - 1.09) ^ J(N) * (Entropy / 3.8 + 0.0000366) ^ K(N)
            Next
            GetHffromS = GetHffromS * 1700.0

        Else
            ' The caller must check ErrorFlag. The return value alone cannot show an error,
            ' because it stays 0.
            ErrorFlag = True
            ErrorNumber = 9270
        End If

    End Function

    ''' <summary>
    ''' Has two branches with different functional forms. The upper range applies 2800 * Exp(sum),
    ''' and the range from Sc up to 5.85 applies 2800 * sum ^ 4. Input outside both ranges sets
    ''' ErrorNumber 9270, the same code GetHffromS uses.
    ''' </summary>
    Private Function GetHgfromS(Entropy As Double) As Double
        If EXE_Mode Then On Error Resume Next
        Dim N As Integer
        Dim I As Integer
        Dim J() As Integer
        Dim K() As Integer
        Dim n_() As Double

        If 5.85 <= Entropy And Entropy <= 9.155759395 Then
            I = 30 : ReDim J(0 To I) : ReDim K(0 To I) : ReDim n_(0 To I)

            J(1) = +1 : J(2) = +1 : J(3) = +2 : J(4) = +2 : J(5) = +4 : J(6) = +4 : J(7) = +7 : J(8) = +8 : J(9) = +8 : J(10) = +10
            J(11) = +12 : J(12) = +12 : J(13) = +18 : J(14) = +20 : J(15) = +24 : J(16) = +28 : J(17) = +28 : J(18) = +28
            J(19) = +28 : J(20) = +28 : J(21) = +32 : J(22) = +32 : J(23) = +32 : J(24) = +32 : J(25) = +32 : J(26) = +36
            J(27) = +36 : J(28) = +36 : J(29) = +36 : J(30) = +36

            K(1) = +8 : K(2) = +24 : K(3) = +4 : K(4) = +32 : K(5) = +1 : K(6) = +2 : K(7) = +7 : K(8) = +5 : K(9) = +12
            K(10) = +1 : K(11) = +0 : K(12) = +7 : K(13) = +10 : K(14) = +12 : K(15) = +32 : K(16) = +8 : K(17) = +12
            K(18) = +20 : K(19) = +22 : K(20) = +24 : K(21) = +2 : K(22) = +7 : K(23) = +12 : K(24) = +14 : K(25) = +24
            K(26) = +10 : K(27) = +12 : K(28) = +20 : K(29) = +22 : K(30) = +28

            n_(1) = -.524581170928788e3 : n_(2) = -.926947218142218e7 : n_(3) = -.237385107491666e3
            n_(4) = +.210770155812776e11 : n_(5) = -.239494562010986e2 : n_(6) = +.221802480294294e3
            n_(7) = -.510472533393438e7 : n_(8) = +.124981396109147e7 : n_(9) = +.200008436996201e10
            n_(10) = -.815158509791035e3 : n_(11) = -.157612685637523e3 : n_(12) = -.114200422332791e11
            n_(13) = +.662364680776872e16 : n_(14) = -.227622818296144e19 : n_(15) = -.171048081348406e32
            n_(16) = +.660788766938091e16 : n_(17) = +.166320055886021e23 : n_(18) = -.218003784381501e30
            n_(19) = -.787276140295618e30 : n_(20) = +.151062329700346e32 : n_(21) = +.795732170300541e7
            n_(22) = +.131957647355347e16 : n_(23) = -.325097068299140e24 : n_(24) = -.418600611419248e26
            n_(25) = +.297478906557467e35 : n_(26) = -.953588761745473e20 : n_(27) = +.166957699620939e25
            n_(28) = -.175407764869978e33 : n_(29) = +.347581490626396e35 : n_(30) = -.710971318427851e39

            GetHgfromS = 0.0
            For N = 1 To I
                ' Worked example: Entropy = 5.85 gives 5.21 / 5.85 - 0.513 ≈ 0.378 and 5.85 / 9.2
                ' - 0.524 ≈ 0.112. These small bases keep the very large coefficients and
                ' exponents in range.
                GetHgfromS = GetHgfromS + n_(N) * (5.21 / Entropy - 0.513) ^ J(N) * (Entropy / 9.2 - 0.524) ^ K(N)
            Next
            ' Exp makes the result positive for any finite sum.
            GetHgfromS = Exp(GetHgfromS) * 2800.0

        ElseIf Sc <= Entropy And Entropy < 5.85 Then
            ' In this range the divisor is the module value SStar2_BWHS2c, not a literal, so the
            ' reduced bases depend on how that value is set elsewhere.
            I = 16
            ReDim J(0 To I)
            ReDim K(0 To I)
            ReDim n_(0 To I)

            J(1) = +0 : J(2) = +0 : J(3) = +0 : J(4) = +1 : J(5) = +1 : J(6) = +5 : J(7) = +6 : J(8) = +7 : J(9) = +8 : J(10) = +8
            J(11) = +12 : J(12) = +16 : J(13) = +22 : J(14) = +22 : J(15) = +24 : J(16) = +36

            K(1) = +0 : K(2) = +3 : K(3) = +4 : K(4) = +0 : K(5) = +12 : K(6) = +36 : K(7) = +12 : K(8) = +16 : K(9) = +2
            K(10) = +20 : K(11) = +32 : K(12) = +36 : K(13) = +2 : K(14) = +32 : K(15) = +7 : K(16) = +20

            n_(1) = +.104351280732769e1 : n_(2) = -.227807912708513e1 : n_(3) = +.180535256723202e1 : n_(4) = +.420440834792042e0
            n_(5) = -.105721244834660e6 : n_(6) = +.436911607493884e25 : n_(7) = -.328032702839753e12 : n_(8) = -.678686760804270e16
            n_(9) = +.0743957464645363e5 : n_(10) = -.356896445355761e20 : n_(11) = +.167590585186801e32 : n_(12) = -.355028625419105e38
            n_(13) = +.396611982166538e12 : n_(14) = -.414716268484468e41 : n_(15) = +.359080103867382e19 : n_(16) = -.116994334851995e41

            GetHgfromS = 0.0
            For N = 1 To I
                GetHgfromS = GetHgfromS + n_(N) * (Entropy / SStar2_BWHS2c - 1.02) ^ J(N) * (Entropy / SStar2_BWHS2c - 0.726) ^ K(N)
            Next
            ' The fourth power makes this branch's result non-negative even when the sum is
            ' negative.
            GetHgfromS = 2800.0 * GetHgfromS ^ 4
        Else
            ErrorFlag = True
            ErrorNumber = 9270
        End If
    End Function

    ''' <summary>
    ''' PropertyType 3 treats PropertyValue as enthalpy, and 6 treats it as entropy. Any other type
    ''' matches no case, so the result is the default 0 and no error flag is set. Neither case
    ''' checks the range of its input.
    ''' </summary>
    Private Function GetPsatfromHorS(ByVal PropertyValue As Double, ByVal PropertyType As Integer) As Double
        If EXE_Mode Then On Error Resume Next
        Const PStarSat3 As Double = 22.0
        Const SStarSat3 As Double = 5.2
        Dim N As Integer
        Dim I As Integer
        Dim J As Integer()
        Dim K As Integer()
        Dim n_() As Double

        Select Case PropertyType
            Case 3 'Enthalpy as input
                I = 14 : ReDim J(0 To I) : ReDim K(0 To I) : ReDim n_(0 To I)
                ' A Const declared inside the Case block is visible only in that block. The
                ' entropy case uses SStarSat3, which is declared at function level.
                Const HStarSat3 As Double = 2600.0

                J(1) = +0 : J(2) = +1 : J(3) = +1 : J(4) = +1 : J(5) = +1 : J(6) = +5 : J(7) = +7 : J(8) = +8 : J(9) = +14
                J(10) = +20 : J(11) = +22 : J(12) = +24 : J(13) = +28 : J(14) = +36

                K(1) = +0 : K(2) = +1 : K(3) = +3 : K(4) = +4 : K(5) = +36 : K(6) = +3 : K(7) = +0 : K(8) = +24 : K(9) = +16
                K(10) = +16 : K(11) = +3 : K(12) = +18 : K(13) = +8 : K(14) = +24

                n_(1) = +.600073641753024e0 : n_(2) = -.936203654849857e1 : n_(3) = +.246590798594147e2
                n_(4) = -.107014222858224e3 : n_(5) = -.91582131580576800e14 : n_(6) = -.862332011700662e4
                n_(7) = -.235837344740032e2 : n_(8) = +.252304969384128e18 : n_(9) = -.389718771997719e19
                n_(10) = -.333775713645296e23 : n_(11) = +.356499469636328e11 : n_(12) = -.148547544720641e27
                n_(13) = +.330611514838798e19 : n_(14) = +.813641294467829e38

                GetPsatfromHorS = 0.0
                For N = 1 To I
                    ' At h = 2600 the two bases are -0.02 and 0.392. The result is scaled by PStarSat3 to
                    ' give MPa.
                    GetPsatfromHorS = GetPsatfromHorS + n_(N) * (PropertyValue / HStarSat3 - 1.02) ^ J(N) * (PropertyValue / HStarSat3 - 0.608) ^
                                      K(N)
                Next
                ' Both cases multiply by PStarSat3 = 22, so the pressure unit is fixed by that
                ' constant.
                GetPsatfromHorS = PStarSat3 * GetPsatfromHorS

            Case 6                            'Entropy as input
                I = 10 : ReDim J(0 To I) : ReDim K(0 To I) : ReDim n_(0 To I)

                J(1) = +0 : J(2) = +1 : J(3) = +1 : J(4) = +4 : J(5) = +12 : J(6) = +12 : J(7) = +16 : J(8) = +24 : J(9) = +28
                J(10) = +32

                K(1) = +0 : K(2) = +1 : K(3) = +32 : K(4) = +7 : K(5) = +4 : K(6) = +14 : K(7) = +36 : K(8) = +10
                K(9) = +0 : K(10) = +18

                n_(1) = +.639767553612785e0 : n_(2) = -.129727445396014e2 : n_(3) = -.224595125848403e16
                n_(4) = +.177466741801846e7 : n_(5) = +.717079349571538e10 : n_(6) = -.378829107169011e18
                n_(7) = -.955586736431328e35 : n_(8) = +.187269814676188e24 : n_(9) = +.119254746466473e12
                n_(10) = +.110649277244882e37

                GetPsatfromHorS = 0.0
                For N = 1 To I
                    ' Worked example: PropertyValue = 5.2 gives bases 1 - 1.03 = -0.03 and 1 -
                    ' 0.699 = 0.301.
                    GetPsatfromHorS = GetPsatfromHorS + n_(N) * (PropertyValue / SStarSat3 - 1.03) ^ J(N) * (PropertyValue /
                        SStarSat3 - 0.699) ^ K(N)
                Next
                GetPsatfromHorS = PStarSat3 * GetPsatfromHorS
        End Select
    End Function

    ''' <summary>
    ''' Takes enthalpy and entropy together and sums 36 terms with one table. It has no range check
    ''' and never sets ErrorFlag, so out-of-range input still returns a number.
    ''' </summary>
    Private Function GetTsatfromHandS(ByVal Enthalpy As Double, ByVal Entropy As Double) As Double
        'Saturation temperature T as function of enthalpy h and entropy s

        Dim N As Integer
        Dim I As Integer
        ' The exponents here are stored as Double with whole values. A negative base raised to
        ' them therefore still gives a real result, as Integer exponents would.
        Dim J(0 To 36) As Double, K(0 To 36) As Double, n_(0 To 36) As Double
        I = 36
        If EXE_Mode Then On Error Resume Next

        J(1) = 0.0 : J(2) = 0.0 : J(3) = 0.0 : J(4) = 1.0 : J(5) = 1.0 : J(6) = 1.0 : J(7) = 1.0
        J(8) = 2.0 : J(9) = 2.0 : J(10) = 2.0 : J(11) = 3
        J(12) = 3 : J(13) = 3.0 : J(14) = 3.0 : J(15) = 4.0 : J(16) = 4.0 : J(17) = 5.0 : J(18) = 5.0 : J(19) = 5.0
        J(20) = 5.0 : J(21) = 6.0 : J(22) = 6.0 : J(23) = 6.0 : J(24) = 8.0
        J(25) = 10.0 : J(26) = 10.0 : J(27) = 12.0 : J(28) = 14.0 : J(29) = 14.0 : J(30) = 16.0 : J(31) = 16.0
        J(32) = 18.0
        J(33) = 18.0 : J(34) = 18.0 : J(35) = 20.0 : J(36) = 28.0

        K(1) = 0.0 : K(2) = 3.0 : K(3) = 12.0 : K(4) = 0.0 : K(5) = 1.0 : K(6) = 2.0 : K(7) = 5.0
        K(8) = 0.0 : K(9) = 5.0 : K(10) = 8.0
        K(11) = 0.0 : K(12) = 2.0 : K(13) = 3.0 : K(14) = 4.0 : K(15) = 0.0 : K(16) = 1.0 : K(17) = 1.0 : K(18) = 2.0
        K(19) = 4.0 : K(20) = 16.0
        K(21) = 6.0 : K(22) = 8.0 : K(23) = 22.0 : K(24) = 1.0 : K(25) = 20.0 : K(26) = 36.0 : K(27) = 24.0 : K(28) = 1.0
        K(29) = 28.0
        K(30) = 12.0 : K(31) = 32.0 : K(32) = 14.0 : K(33) = 22.0 : K(34) = 36.0 : K(35) = 24.0 : K(36) = 36.0

        n_(1) = 1.79882673606601e-1 : n_(2) = -2.67507455199603e-1 : n_(3) = 1.162767226126 : n_(4) = 1.47545428713616e-1
        n_(5) = -5.12871635973248e-1 : n_(6) = 4.21333567697984e-1 : n_(7) = 5.6374952218987e-1 : n_(8) = 4.29274443819153e-1
        n_(9) = -3.3570455214214 : n_(10) = 1.08890916499278e1 : n_(11) = -2.48483390456012e-1
        n_(12) = 3.04153221906390e-1 : n_(13) = -4.94819763939905e-1 : n_(14) = 1.07551674933261 : n_(15) = 7.33888415457688e-2
        n_(16) = 1.40170545411085e-2
        n_(17) = -1.06110975998808e-1 : n_(18) = 1.68324361811875e-2 : n_(19) = 1.25028363714877 : n_(20) = 1.01316840309509e3
        n_(21) = -1.51791558000712 : n_(22) = 5.24277865990866e1 : n_(23) = 2.30495545563912e4 : n_(24) = 2.49459806365456e-2
        n_(25) = 2.10796467412137e6 : n_(26) = 3.66836848613065e8 : n_(27) = -1.44814105365163e8 : n_(28) = -1.79276373003590e-3
        n_(29) = 4.89955602100459e9
        n_(30) = 4.71262212070518e2 : n_(31) = -8.29294390198652e10 : n_(32) = -1.71545662263191e3 : n_(33) = 3.55777682973575e6
        n_(34) = 5.86062760258436e11
        n_(35) = -1.29887635078195e7 : n_(36) = 3.17247449371057e10

        GetTsatfromHandS = 0.0
        For N = 1 To I
            ' Worked example: Enthalpy = 2800 and Entropy = 9.2 give bases 1 - 0.119 = 0.881 and 1
            ' - 1.07 = -0.07.
            GetTsatfromHandS = GetTsatfromHandS + n_(N) * (Enthalpy / 2800.0 - 0.119) ^ J(N) * (Entropy / 9.2 - 1.07) ^ K(N)
        Next
        ' Multiplying by 550 turns the dimensionless sum into the temperature.
        GetTsatfromHandS = 550.0 * GetTsatfromHandS
    End Function
#End Region

#Region "Transport Properties"
    ''' <summary>
    ''' Solves for temperature in closed form in two stages. Each stage takes the root of a
    ''' quadratic, first with coefficients in Beta = PSat ^ 0.25 and then with coefficients in D. No
    ''' iteration is involved.
    ''' </summary>
    Private Function GetTsat(PSat As Double) As Double

        'This function returns saturation temp in deg K from IAPWS-IF97 given Psat in MPa
        If EXE_Mode Then On Error Resume Next

        Dim Beta As Double, E As Double, F As Double, G As Double, D As Double, Disc As Double
        ' A negative PSat gives NaN for Beta, and the NaN carries through every later step.
        Beta = PSat ^ 0.25
        E = Beta ^ 2 + -17.073846940092 * Beta + 14.91510861353
        F = 1167.0521452767 * Beta ^ 2 + 12020.82470247 * Beta + -4823.2657361591
        G = -724213.16703206 * Beta ^ 2 + -3232555.0322333 * Beta + 405113.40542057
        Disc = Sqrt(F ^ 2 - 4 * E * G)
        ' This form, 2G / (-F - sqrt(F^2 - 4EG)), is the same quadratic root as (-F + sqrt(F^2 -
        ' 4EG)) / 2E, written without dividing by E.
        D = 2 * G / (-F - Disc)

        Disc = (650.17534844798 + D) ^ 2 - 4 * (-0.23855557567849 + 650.17534844798 * D)
        ' When the discriminant is not positive, the square-root term is dropped. The result then
        ' falls back to half of 650.17534844798 + D.
        If Disc > 0 Then
            Disc = 650.17534844798 + D - Sqrt(Disc)
        Else
            Disc = 650.17534844798 + D
        End If

        ' Worked example: PSat = 1 gives Beta = 1, E ≈ -1.159, F ≈ 8364.6 and G ≈ -3551655. These
        ' give D ≈ 453.0, the second discriminant ≈ 38875, and the result ≈ (1103.2 - 197.2) / 2 ≈
        ' 453 K.
        GetTsat = Disc / 2
    End Function

    ''' <summary>
    ''' The result is the product of a dilute term V0, which depends only on temperature, and Exp of
    ''' a double sum over reduced temperature and density. That product is scaled by 0.000055071.
    ''' </summary>
    Private Function GetViscosity(TVal As Double, RHOIN As Double) As Double
        'TVal is the temperature in deg K and RHOIN the density in kg/m^3; returns the viscosity in kg/m-sec

        If EXE_Mode Then On Error Resume Next

        Dim I As Integer, J As Integer
        Dim NI As Double, RN As Double, TN As Double, SUM As Double

        Dim H0(0 To 3) As Double
        H0(0) = 1.0000000
        H0(1) = 0.978197
        H0(2) = 0.579829
        H0(3) = -0.202354

        Dim H(0 To 5, 0 To 6) As Double
        H(0, 0) = 0.5132047
        H(1, 0) = 0.3205656
        H(4, 0) = -0.7782567
        H(5, 0) = 0.1885447

        H(0, 1) = 0.2151778
        H(1, 1) = 0.7317883
        H(2, 1) = 1.241044
        H(3, 1) = 1.476783

        H(0, 2) = -0.2818107
        H(1, 2) = -1.070786
        H(2, 2) = -1.263184

        H(0, 3) = 0.1778064
        H(1, 3) = 0.460504
        H(2, 3) = 0.2340379
        H(3, 3) = -0.4924179

        H(0, 4) = -0.0417661
        H(3, 4) = 0.1600435

        H(1, 5) = -0.01578386
        H(3, 6) = -0.003629481

        RN = RHOIN / 317.763
        TN = TVal / 647.226
        NI = 1 / TN - 1
        RN = RN - 1

        SUM = 0.0

        For I = 0 To 3
            SUM = SUM + H0(I) / TN ^ I
        Next

        Dim V0 As Double
        ' V0 is sqrt(TN) divided by a polynomial in 1 / TN. At TN = 1 that polynomial is 1 +
        ' 0.978197 + 0.579829 - 0.202354 = 2.355672.
        V0 = Sqrt(TN) / SUM

        Dim NIP As Double
        Dim V1 As Double
        Dim RNP As Double
        SUM = 0.0
        For I = 0 To 5
            NIP = NI ^ I
            For J = 0 To 6
                ' Entries of H that are never assigned stay 0 and would add nothing to the sum.
                ' Skipping them avoids the power evaluations for those entries.
                If H(I, J) <> 0 Then
                    RNP = RN ^ J
                    SUM = SUM + H(I, J) * NIP * RNP
                End If
            Next
        Next
        ' The double sum is multiplied by the reduced density itself, not by the shifted RN, so V1
        ' is 0 at zero density.
        V1 = SUM * (RHOIN / 317.763)

        Dim V2 As Double
        V2 = Exp(V1)

        ' Worked example: TVal = 647.226 and RHOIN = 317.763 give TN = 1, NI = 0 and RN = 0. Only
        ' H(0,0) then counts, so V1 = 0.5132047, and the result ≈ (1 / 2.355672) * 1.6707 *
        ' 0.000055071 ≈ 3.91e-5 kg/m-sec.
        GetViscosity = V0 * V2 * 0.000055071

    End Function

    ''' <summary>
    ''' Adds three parts: a term Lambda0 in temperature only, a term LambdaBar in density only, and
    ''' a term LambdaBar2 that mixes temperature and density. LambdaBar2 contains a factor whose
    ''' form switches at TBAR = 1.
    ''' </summary>
    Private Function GetThermCond(TVal As Double, RHOIN As Double) As Double
        'Returns the thermal conductivity in W/m-K for TVal in deg K and RHOIN in kg/m^3
        If EXE_Mode Then On Error Resume Next

        Dim K0(0 To 3) As Double
        K0(0) = 0.0102811
        K0(1) = 0.0299621
        K0(2) = 0.0156146
        K0(3) = -0.00422464

        Dim A(0 To 2) As Double
        A(0) = -0.397070
        A(1) = 0.400302
        A(2) = 1.060000

        Dim B(0 To 2) As Double : B(1) = -0.171587 : B(2) = 2.392190

        Dim K(0 To 4) As Double : K(1) = 0.0701309 : K(2) = 0.011852 : K(3) = 0.00169937 : K(4) = -1.02

        Dim Q(0 To 6) As Double
        Q(1) = 0.642857
        Q(2) = -4.11717
        Q(3) = -6.17937
        Q(4) = 0.00308976
        Q(5) = 0.0822994
        Q(6) = 10.0932

        Dim Tbar As Double, rhobar As Double, Lambda0 As Double, Z As Double, LambdaBar As Double
        Dim bq As Double, LambdaBar2 As Double, Expo As Double, Fac As Double, Arg As Double

        ' These reducing divisors are separate from those in GetViscosity, so changing one
        ' function does not change the other.
        TBAR = TVal / 647.26
        RHOBAR = RHOIN / 317.7

        Dim I As Integer, S As Double

        S = 0.0
        For I = 0 To 3
            S = S + K0(I) * TBAR ^ I
        Next
        Lambda0 = Sqrt(TBAR) * S

        Z = B(1) * (RHOBAR + B(2)) ^ 2.0
        LambdaBar = A(0) + A(1) * RHOBAR + A(2) * Exp(Z)

        ' Adding Q(4) keeps bq positive even at TBAR = 1, so neither division by bq can be by
        ' zero.
        bq = Abs(TBAR - 1.0) + Q(4)
        ' Worked example: at TBAR = 1, bq = 0.00308976 and bq ^ 0.6 ≈ 0.0312. This gives Expo ≈ 2
        ' + 2.64 = 4.64 and, on the upper branch, Fac ≈ 324.
        Expo = 2.0 + Q(5) / bq ^ 0.6
        ' At and above TBAR = 1 the factor is 1 / bq; below it the factor is Q(6) / bq ^ 0.6.
        If TBAR >= 1.0 Then
            Fac = 1.0 / bq
        Else
            Fac = Q(6) / bq ^ 0.6
        End If

        Arg = Q(1) * (1.0 - RHOBAR ^ 2.8)
        S = (K(1) / TBAR ^ 10.0 + K(2)) * RHOBAR ^ 1.8 * Exp(Arg)
        Arg = Expo / (1.0 + Expo) * (1.0 - RHOBAR ^ (1.0 + Expo))
        S = S + K(3) * Fac * RHOBAR ^ Expo * Exp(Arg)
        ' At RHOBAR = 0, Q(3) / RHOBAR ^ 5 is negative infinity in Double arithmetic. Exp of it is
        ' then 0, so this term drops out instead of raising an error.
        Arg = Q(2) * TBAR ^ 1.5 + Q(3) / RHOBAR ^ 5.0
        LambdaBar2 = S + K(4) * Exp(Arg)

        GetThermCond = Lambda0 + LambdaBar + LambdaBar2
    End Function

    ''' <summary>
    ''' IFlag picks the quantity: 1 pressure to MPa, 2 temperature to K, 3 enthalpy and 7 internal
    ''' energy to kJ/kg, 4 density to kg/m3, 5 specific volume to m3/kg, 6 entropy to kJ/kg-K and 8
    ''' through Convert_To_Decimal. Any other flag returns the value unchanged.
    ''' </summary>
    Private Function SetASME97InProp(ByVal IFlag As Integer, ByVal InValue As Double, ByVal InUnits As String) As Double
        If EXE_Mode Then On Error Resume Next

        ' Cases 3 to 6 each multiply two factors. The first takes InUnits to the English unit
        ' named in the call, and the second takes that unit to the SI target. The conversion is
        ' therefore a pure scale with no offset, unlike the temperature case, which goes through
        ' ConvertTemperature.
        Select Case IFlag
            Case 1
                SetASME97InProp = Units.ConvertPressure(InValue, InUnits, "MPa")
            Case 2
                SetASME97InProp = Units.ConvertTemperature(InValue, InUnits, "deg. K", False)
            Case 3, 7
                SetASME97InProp = InValue * Units.Convert_To_Btu_p_lbm(InUnits) * Units.Convert_From_Btu_p_lbm("kJ/kg")
            Case 4
                SetASME97InProp = InValue * Units.Convert_To_lbm_ft3(InUnits) * Units.Convert_From_lbm_ft3("kg/m3")
            Case 5
                SetASME97InProp = InValue * Units.Convert_To_ft3_lbm(InUnits) * Units.Convert_From_ft3_lbm("m3/kg")
            Case 6
                SetASME97InProp = InValue * Units.Convert_To_Btu_p_lbm_R(InUnits) * Units.Convert_From_Btu_p_lbm_R("kJ/kg-K")
            Case 8
                SetASME97InProp = InValue * Units.Convert_To_Decimal(InUnits)
            Case Else
                ' An unknown flag gives no error and no flag. The value passes through in whatever
                ' units it arrived in.
                SetASME97InProp = InValue
        End Select
    End Function

#End Region
End Module
