' Stand-in for the NBS/NRC (1984) steam-table DLL (StmProp, StmCalc), a Windows DLL that cannot be
' had here. Every property is computed through the program's own IAPWS-IF97 module (ASMEMod97), so
' NBS results equal ASME ones. Values go in and come out in the DLL's base units.

Friend Module SteamDLL

    ' The DLL's base units for preferred-unit families 0..9; CalcASME97Props answers in preferred
    ' units, so these stand in for the user's during a call.
    Private ReadOnly BaseUnits() As String = {"MPa", "kJ/kg", "gram/cm3", "cm3/gram", "kJ/kg-K", "Pa-sec", "W/m-K", "deg. K", "meters/sec", "decimal"}
    ' Input units by property type (1 P, 2 T, 3 H, 4 density, 5 specific volume sent as density, 6 S, 8 quality).
    Private ReadOnly InUnits() As String = {"", "MPa", "deg. K", "kJ/kg", "gram/cm3", "gram/cm3", "kJ/kg-K", "", "decimal"}
    ' What StmProp fills, in this order: P, T, phase (quality 0..1, or -1 liquid, -2 vapour, -3 above
    ' the critical pressure), H, density, S, U, Cp, Cv, sound speed, conductivity, viscosity.
    Private ReadOnly StateTargets() As Integer = {1, 2, 11, 3, 4, 6, 7, 14, 15, 16, 12, 13}

    ''' <summary>
    ''' Flag = type1*10 + type2; -type1*10 asks for saturated liquid and +type1*10 for saturated
    ''' vapour at type1. The inputs are read from their fields (a specific volume arrives as density in
    ''' Rho). The plain fields get the state (the mixture for a quality input, the vapour at
    ''' saturation), the fields ending in L the saturated liquid when the state is saturated, else 0.
    ''' Flag2 is not read: both sides are always given. ErrCode out: 0 done, -1 invalid combination,
    ''' 1 failed to converge, 2 indeterminate, 3 saturation properties, 4 or 5 the first or second
    ''' input out of range.
    ''' </summary>
    Friend Sub StmProp(ByVal Flag As Integer, ByVal Flag2 As Integer, ByRef Pres As Double, ByRef Temp As Double, ByRef Enth As Double, _
                       ByRef Rho As Double, ByRef Entrop As Double, ByRef Energy As Double, ByRef Qual As Double, ByRef Gibbs As Double, _
                       ByRef Cp As Double, ByRef Cv As Double, ByRef Sound As Double, ByRef TCond As Double, ByRef DVisc As Double, _
                       ByRef EnthL As Double, ByRef RhoL As Double, ByRef EntL As Double, ByRef EnrgL As Double, ByRef CpL As Double, _
                       ByRef CvL As Double, ByRef SoundL As Double, ByRef TCondL As Double, ByRef DViscL As Double, ByRef ErrCode As Integer)
        Dim type1 As Integer = Math.Abs(Flag) \ 10
        Dim type2 As Integer = Math.Abs(Flag) Mod 10
        If Flag < 0 Then
            type2 = propertyEnum.propertySaturatedLiquid
        ElseIf type2 = 0 Then
            type2 = propertyEnum.propertySaturatedVapor
        End If
        Dim firstType As Integer = type1
        If type1 > type2 Then Common.Swap(type1, type2)
        ' The pairs ASMEMod97 can solve: P or T with any other but U, H with S, and P, T, H, D, V or
        ' S at saturation.
        If type1 < propertyEnum.propertyPressure OrElse type1 >= type2 OrElse _
           type1 = propertyEnum.propertyInternalEnergy OrElse type2 = propertyEnum.propertyInternalEnergy OrElse _
           type1 >= propertyEnum.propertyQuality OrElse _
           Not (type1 <= propertyEnum.propertyTemperature OrElse type2 >= propertyEnum.propertySaturatedLiquid OrElse _
                (type1 = propertyEnum.propertyEnthalpy AndAlso type2 = propertyEnum.propertyEntropy)) Then
            ErrCode = -1
            Exit Sub
        End If

        Dim values() As Double = {0, Pres, Temp, Enth, Rho, Rho, Entrop, 0, Qual, 0, 0}
        Dim v1 As Double = values(type1)
        Dim t1 As Integer = If(type1 = propertyEnum.propertySpecificVolume, propertyEnum.propertyDensity, type1)
        Dim st() As Double = Nothing, liq(StateTargets.Length - 1) As Double
        Dim errNo As Integer = CalcState(t1, v1, InUnits(type1), _
            If(type2 = propertyEnum.propertySpecificVolume, propertyEnum.propertyDensity, type2), values(type2), _
            If(type2 > propertyEnum.propertyQuality, "", InUnits(type2)), st)
        ' The given side first; then the vapour and the liquid at its pressure.
        If errNo = 0 AndAlso type2 = propertyEnum.propertySaturatedLiquid Then _
            errNo = CalcState(propertyEnum.propertyPressure, st(0), "MPa", propertyEnum.propertySaturatedVapor, 0, "", st)
        If errNo = 0 AndAlso st(2) >= 0 AndAlso st(2) <= 1 Then _
            errNo = CalcState(propertyEnum.propertyPressure, st(0), "MPa", propertyEnum.propertySaturatedLiquid, 0, "", liq)
        If errNo <> 0 Then
            ErrCode = NBSErrorCode(errNo, firstType)
            Exit Sub
        End If

        ' ASMEMod97's 5 and 6, above one critical value only, are the DLL's -3 and -2.
        If st(2) = 5 Then st(2) = -3 Else If st(2) = 6 Then st(2) = -2
        Pres = st(0) : Temp = st(1) : Qual = If(type2 = propertyEnum.propertySaturatedLiquid, 0, st(2))
        Enth = st(3) : Rho = st(4) : Entrop = st(5) : Energy = st(6) : Cp = st(7) : Cv = st(8)
        Sound = st(9) : TCond = st(10) : DVisc = st(11)
        Gibbs = Enth - Temp * Entrop
        EnthL = liq(3) : RhoL = liq(4) : EntL = liq(5) : EnrgL = liq(6) : CpL = liq(7) : CvL = liq(8)
        SoundL = liq(9) : TCondL = liq(10) : DViscL = liq(11)
        ErrCode = 0
    End Sub

    ''' <summary>
    ''' Only the call the code makes: StmCalc(0, -1, 2, guess, P in psia) gives the saturation
    ''' temperature in deg. R (the guess is not needed).
    ''' </summary>
    Friend Function StmCalc(ByVal Flag1 As Integer, ByVal Flag2 As Integer, ByVal Flag3 As Integer, ByVal Guess As Double, ByVal Value As Double) As Double
        Dim st() As Double = Nothing
        CalcState(propertyEnum.propertyPressure, Units.ConvertPressure(Value, "psia", "MPa"), "MPa", _
                  propertyEnum.propertySaturatedVapor, 0, "", st)
        Return st(1) * 1.8
    End Function

    ''' <summary>
    ''' The StateTargets of one state through CalcASME97Props, in base units. Returns 0, or the
    ''' module's ErrorNumber (9400 when it cancels).
    ''' </summary>
    Private Function CalcState(ByVal type1 As Integer, ByVal value1 As Double, ByVal units1 As String, _
                               ByVal type2 As Integer, ByVal value2 As Double, ByVal units2 As String, ByRef results() As Double) As Integer
        Dim saved() As String = CType(ParameterData.PreferredUnits.Clone(), String())
        ReDim results(StateTargets.Length - 1)
        Try
            BaseUnits.CopyTo(ParameterData.PreferredUnits, 0)
            For i As Integer = 0 To StateTargets.Length - 1
                Dim cancel As Boolean
                results(i) = ASMEMod97.CalcASME97Props(type1, value1, units1, type2, value2, units2, CType(StateTargets(i), propertyEnum), cancel)
                If cancel Then Return 9400
                If ASMEMod97.ErrorFlag Then Return ASMEMod97.ErrorNumber
            Next
            Return 0
        Finally
            saved.CopyTo(ParameterData.PreferredUnits, 0)
        End Try
    End Function

    ''' <summary>The DLL's error code for an ASMEMod97 error number.</summary>
    Private Function NBSErrorCode(ByVal errNo As Integer, ByVal firstType As Integer) As Integer
        ' The property each range error (9100, 9110 ... 9180) is about; density stands for volume.
        Dim rangeType() As Integer = {1, 2, 3, 4, 4, 6, 0, 0, 8}
        Select Case errNo
            Case 9300
                Return -1
            Case 9100 To 9150, 9180
                Dim t As Integer = rangeType((errNo - 9100) \ 10)
                Return If(t = If(firstType = propertyEnum.propertySpecificVolume, propertyEnum.propertyDensity, firstType), 4, 5)
            Case 9200 To 9250, 9270, 9280, 9295
                Return 3
            Case 9500 To 9560
                Return 1
            Case Else
                Return 2
        End Select
    End Function

End Module
