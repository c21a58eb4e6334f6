''' <summary>
''' Unit families, conversions and preferred-unit defaults. A family index is what
''' COutputParam.UnitType and ParameterData.PreferredUnits use: 0 pressure, 1 enthalpy, 2 density,
''' 3 specific volume, 4 entropy and heat capacity, 5 dynamic viscosity, 6 thermal conductivity,
''' 7 temperature, 8 velocity, 9 fraction, 10 kinematic viscosity, 11 bulk modulus (a pressure
''' difference), 30 temperature difference; the others are empty. Unit names compare without case.
''' </summary>
Friend Module Units

    Friend Const UNITSYSTEM_ENGLISH As Integer = 0
    Friend Const UNITSYSTEM_SI As Integer = 1
    Friend Const UNITSYSTEM_METRIC As Integer = 2

    Private Const NUM_FAMILIES As Integer = 38
    Private Const PSI_PA As Double = 6894.75729316836         ' Pa in one psi
    Private Const LBMFT3_KGM3 As Double = 0.45359237 / 0.3048 / 0.3048 / 0.3048
    Private Const LBMFTSEC_PASEC As Double = 0.45359237 / 0.3048
    Private Const BTUHRFTR_WMK As Double = 4186.8 * 0.45359237 / 3600.0# / 0.3048

    ''' <summary>The unit names of each family (EMPTY_VALUE alone for an empty one); built by SetUpUnitArray.</summary>
    Friend UnitFamily As String()()

    Private Class FamilyData
        Friend Names() As String
        Friend Factors() As Double      ' how many of each unit make one of the family's first unit
        Friend Defaults() As String     ' English, SI, metric; Nothing for an empty family
    End Class

    Private ReadOnly Families() As FamilyData = BuildFamilies()

    Private Function NewFamily(ByVal names() As String, ByVal factors() As Double, ByVal defaults() As String) As FamilyData
        Dim f As New FamilyData
        f.Names = names
        f.Factors = factors
        f.Defaults = defaults
        Return f
    End Function

    Private Function BuildFamilies() As FamilyData()
        Dim t(NUM_FAMILIES - 1) As FamilyData
        Dim psiMPa As Double = PSI_PA / 1000000.0#
        Dim temperature As FamilyData = NewFamily({"deg. F", "deg. R", "deg. C", "deg. K"}, {1, 1, 5 / 9, 5 / 9}, {"deg. F", "deg. C", "deg. C"})

        t(0) = NewFamily({"psia", "psig", "MPa", "kPa", "bar", "atm"}, {1, 1, psiMPa, psiMPa * 1000, psiMPa * 10, PSI_PA / 101325}, {"psia", "MPa", "bar"})
        t(1) = NewFamily({"Btu/lbm", "kJ/kg", "kcal/kg"}, {1, 2.326, 2.326 / 4.1868}, {"Btu/lbm", "kJ/kg", "kcal/kg"})
        t(2) = NewFamily({"lbm/ft3", "kg/m3", "gram/cm3"}, {1, LBMFT3_KGM3, LBMFT3_KGM3 / 1000}, {"lbm/ft3", "kg/m3", "kg/m3"})
        t(3) = NewFamily({"ft3/lbm", "m3/kg", "cm3/gram"}, {1, 1 / LBMFT3_KGM3, 1000 / LBMFT3_KGM3}, {"ft3/lbm", "m3/kg", "m3/kg"})
        t(4) = NewFamily({"Btu/lbm-R", "kJ/kg-K", "kcal/kg-K"}, {1, 4.1868, 1}, {"Btu/lbm-R", "kJ/kg-K", "kcal/kg-K"})
        t(5) = NewFamily({"lbm/ft-sec", "lbm/ft-hr", "Pa-sec", "cP"}, {1, 3600, LBMFTSEC_PASEC, LBMFTSEC_PASEC * 1000}, {"lbm/ft-hr", "Pa-sec", "cP"})
        t(6) = NewFamily({"Btu/hr-ft-R", "W/m-K", "kcal/hr-m-K"}, {1, BTUHRFTR_WMK, BTUHRFTR_WMK * 3.6 / 4.1868}, {"Btu/hr-ft-R", "W/m-K", "kcal/hr-m-K"})
        t(7) = temperature
        t(8) = NewFamily({"ft/sec", "meters/sec"}, {1, 0.3048}, {"ft/sec", "meters/sec", "meters/sec"})
        t(9) = NewFamily({"decimal", "percent"}, {1, 100}, {"decimal", "decimal", "decimal"})
        t(10) = NewFamily({"ft2/sec", "m2/sec", "centistoke"}, {1, 0.09290304, 92903.04}, {"ft2/sec", "m2/sec", "centistoke"})
        t(11) = NewFamily({"psi", "MPa", "kPa", "bar"}, {1, psiMPa, psiMPa * 1000, psiMPa * 10}, {"psi", "MPa", "bar"})
        t(UnitEnumType.specialUnit) = temperature
        For i As Integer = 0 To NUM_FAMILIES - 1
            If t(i) Is Nothing Then t(i) = NewFamily(New String() {}, New Double() {}, Nothing)
        Next
        Return t
    End Function

    Private Function SameUnits(ByVal a As String, ByVal b As String) As Boolean
        Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>How many units make one of the family's first unit; 1 for a unit not in the family.</summary>
    Private Function Factor(ByVal family As Integer, ByVal units As String) As Double
        Dim f As FamilyData = Families(family)
        For i As Integer = 0 To f.Names.Length - 1
            If SameUnits(f.Names(i), units) Then Return f.Factors(i)
        Next
        Return 1
    End Function

    ''' <summary>Builds UnitFamily from the family table.</summary>
    Friend Sub SetUpUnitArray()
        ReDim UnitFamily(NUM_FAMILIES - 1)
        For i As Integer = 0 To NUM_FAMILIES - 1
            If Families(i).Names.Length = 0 Then
                UnitFamily(i) = New String() {EMPTY_VALUE}
            Else
                UnitFamily(i) = CType(Families(i).Names.Clone(), String())
            End If
        Next
    End Sub

    Friend Function IsUnitsInFamily(ByVal index As Integer, ByVal units As String) As Boolean
        If Families(index).Names.Length = 0 Then Return SameUnits(units, EMPTY_VALUE)
        For Each name As String In Families(index).Names
            If SameUnits(name, units) Then Return True
        Next
        Return False
    End Function

    Friend Function GetDefaultUnits(ByVal index As Integer, ByVal unitSystem As Integer) As String
        If Families(index).Defaults Is Nothing Then Return EMPTY_VALUE
        Return Families(index).Defaults(unitSystem)
    End Function

    ''' <summary>The defaults of ParameterData.UnitSystem: preferred units and atmospheric pressure.</summary>
    Friend Sub LoadUnitPrefDefaults()
        ReDim ParameterData.PreferredUnits(NUM_FAMILIES - 1)
        For i As Integer = 0 To NUM_FAMILIES - 1
            ParameterData.PreferredUnits(i) = GetDefaultUnits(i, ParameterData.UnitSystem)
        Next
        Select Case ParameterData.UnitSystem
            Case UNITSYSTEM_SI
                ParameterData.AtmosphericPressure = 0.101325
                ParameterData.AtmosphericPressureUnits = "MPa"
            Case UNITSYSTEM_METRIC
                ParameterData.AtmosphericPressure = 1.01325
                ParameterData.AtmosphericPressureUnits = "bar"
            Case Else
                ParameterData.AtmosphericPressure = 14.696
                ParameterData.AtmosphericPressureUnits = "psia"
        End Select
        ParameterData.PAtmPSIA = ConvertPressure(ParameterData.AtmosphericPressure, ParameterData.AtmosphericPressureUnits, "psia")
    End Sub

    ''' <summary>The factor that takes a value in fromUnits to toUnits (no offsets: family 7 and 30 give temperature differences).</summary>
    Friend Function GetConversionFactor(ByVal family As Integer, ByVal fromUnits As String, ByVal toUnits As String) As Double
        Return Factor(family, toUnits) / Factor(family, fromUnits)
    End Function

    ''' <summary>Pressure in family 0 or 11 units; psig is psia less ParameterData.PAtmPSIA.</summary>
    Friend Function ConvertPressure(ByVal value As Double, ByVal fromUnits As String, ByVal toUnits As String) As Double
        Dim psia As Double
        If SameUnits(fromUnits, "psig") Then
            psia = value + ParameterData.PAtmPSIA
        Else
            psia = value / PressureFactor(fromUnits)
        End If
        If SameUnits(toUnits, "psig") Then Return psia - ParameterData.PAtmPSIA
        Return psia * PressureFactor(toUnits)
    End Function

    Private Function PressureFactor(ByVal units As String) As Double
        If IsUnitsInFamily(0, units) Then Return Factor(0, units)
        Return Factor(11, units)
    End Function

    ''' <summary>
    ''' Temperature from fromUnits to toUnits. isDifference True converts a temperature difference
    ''' (scale only); False an absolute temperature (scale and offset).
    ''' </summary>
    Friend Function ConvertTemperature(ByVal value As Double, ByVal fromUnits As String, ByVal toUnits As String, ByVal isDifference As Boolean) As Double
        If isDifference Then Return value * GetConversionFactor(7, fromUnits, toUnits)
        Dim rankine As Double = (value + ZeroOffset(fromUnits)) / Factor(7, fromUnits)
        Return rankine * Factor(7, toUnits) - ZeroOffset(toUnits)
    End Function

    ''' <summary>The value of absolute zero below the unit's zero.</summary>
    Private Function ZeroOffset(ByVal units As String) As Double
        If SameUnits(units, "deg. F") Then Return 459.67
        If SameUnits(units, "deg. C") Then Return 273.15
        Return 0
    End Function

    ' Convert_To_X(u): the factor from u to the English unit X; Convert_From_X(u): from X to u.
    Friend Function Convert_To_lbm_ft3(ByVal units As String) As Double
        Return 1 / Factor(2, units)
    End Function

    Friend Function Convert_From_lbm_ft3(ByVal units As String) As Double
        Return Factor(2, units)
    End Function

    Friend Function Convert_To_ft3_lbm(ByVal units As String) As Double
        Return 1 / Factor(3, units)
    End Function

    Friend Function Convert_From_ft3_lbm(ByVal units As String) As Double
        Return Factor(3, units)
    End Function

    Friend Function Convert_To_Btu_p_lbm(ByVal units As String) As Double
        Return 1 / Factor(1, units)
    End Function

    Friend Function Convert_From_Btu_p_lbm(ByVal units As String) As Double
        Return Factor(1, units)
    End Function

    Friend Function Convert_To_Btu_p_lbm_R(ByVal units As String) As Double
        Return 1 / Factor(4, units)
    End Function

    Friend Function Convert_From_Btu_p_lbm_R(ByVal units As String) As Double
        Return Factor(4, units)
    End Function

    Friend Function Convert_To_lbm_p_sec_ft(ByVal units As String) As Double
        Return 1 / Factor(5, units)
    End Function

    Friend Function Convert_From_lbm_p_sec_ft(ByVal units As String) As Double
        Return Factor(5, units)
    End Function

    Friend Function Convert_To_Btu_p_hr_ft_R(ByVal units As String) As Double
        Return 1 / Factor(6, units)
    End Function

    Friend Function Convert_From_Btu_p_hr_ft_R(ByVal units As String) As Double
        Return Factor(6, units)
    End Function

    Friend Function Convert_To_FPS(ByVal units As String) As Double
        Return 1 / Factor(8, units)
    End Function

    Friend Function Convert_From_FPS(ByVal units As String) As Double
        Return Factor(8, units)
    End Function

    Friend Function Convert_To_Decimal(ByVal units As String) As Double
        Return 1 / Factor(9, units)
    End Function

    Friend Function Convert_From_Decimal(ByVal units As String) As Double
        Return Factor(9, units)
    End Function

    ''' <summary>The factor from centistoke to a kinematic viscosity unit.</summary>
    Friend Function Convert_From_Centistoke(ByVal units As String) As Double
        Return GetConversionFactor(10, "centistoke", units)
    End Function

    ''' <summary>
    ''' Reads "value,units" (e.g. "14.7,psia"). On success errLocation is cleared; a value that is
    ''' not a number or units in no family leave value and units as they were and add the text to
    ''' errLocation.
    ''' </summary>
    Friend Sub SplitValueAndUnits(ByVal buffer As String, ByRef value As Double, ByRef units As String, ByRef errLocation As String)
        Dim pos As Integer = buffer.IndexOf(","c)
        Dim number As Double
        Dim name As String = If(pos < 0, "", Trim(buffer.Substring(pos + 1)))
        Dim known As Boolean = False
        For i As Integer = 0 To NUM_FAMILIES - 1
            If Families(i).Names.Length > 0 AndAlso IsUnitsInFamily(i, name) Then known = True
        Next
        If pos < 0 OrElse Not known OrElse Not Double.TryParse(Trim(buffer.Substring(0, pos)), _
                Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then
            errLocation = Trim(errLocation & " '" & buffer & "'")
            Return
        End If
        value = number
        units = name
        errLocation = ""
    End Sub

    ''' <summary>The unit configuration of [Unit Preferences]: the number of families in the table.</summary>
    Friend Sub WriteUnitConfig(ByVal fileNum As Integer)
        PrintLine(fileNum, "Unit Families= " & NUM_FAMILIES)
    End Sub

    ''' <summary>Sets errLocation when the preferred units were written for a table of another size.</summary>
    Friend Sub ReadUnitConfig(ByRef errLocation As String)
        Dim length As Long
        Dim buffer As String = ""
        GetInputLine("Unit Families", length, buffer, errLocation)
        If length > 0 AndAlso CInteger(buffer) <> NUM_FAMILIES Then errLocation = "Unit Families"
    End Sub

End Module
