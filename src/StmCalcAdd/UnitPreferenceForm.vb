''' <summary>
''' Unit Preferences: the unit system, the preferred unit of each unit family and the atmospheric
''' pressure. OK stores them into ParameterData and returns DialogResult.OK; Cancel stores nothing.
''' Both parts show it; each caller saves and refreshes its own way.
''' </summary>
Friend Class UnitPreferenceForm
    Inherits Form

    ' Names of the unit families 0 to 11. Family 30 (temperature difference) has no list of its own:
    ' the code reads PreferredUnits(7) for it.
    Private Shared ReadOnly FamilyNames() As String = {"Pressure", "Enthalpy, Internal Energy", "Density", _
        "Specific Volume", "Entropy, Specific Heat", "Viscosity", "Thermal Conductivity", "Temperature", _
        "Sonic Velocity", "Quality", "Kinematic Viscosity", "Bulk Modulus"}

    ''' <summary>
    ''' The index of each button is the unit-system number (0 English, 1 SI, 2 metric). That number
    ''' indexes ParameterData.UnitSystem and the Defaults order that GetDefaultUnits reads.
    ''' </summary>
    Friend OPT_UnitSystem(2) As RadioButton
    ''' <summary>
    ''' This is indexed by family number across all 38 families. Only families 0 to 11 with real
    ''' unit names get a list. Every other entry stays Nothing and is skipped when reading and
    ''' showing.
    ''' </summary>
    Friend CMB_Units(37) As ComboBox            ' Nothing for a family without a list
    Friend TXT_AtmPressure As New TextBox
    Friend CMB_AtmPressureUnits As ComboBox
    Friend WithEvents BTN_OK As New Button
    Friend BTN_Cancel As New Button
    ''' <summary>
    ''' This is a clone of ParameterData.PreferredUnits, so Cancel leaves the stored preferences
    ''' untouched. OK hands this array itself to ParameterData.
    ''' </summary>
    Private PrefUnits() As String               ' the choices so far, all 38 families
    ''' <summary>
    ''' Loading is True while the constructor checks the system in force. Without it,
    ''' UnitSystem_CheckedChanged would replace the saved units with defaults before PrefUnits is
    ''' even assigned.
    ''' </summary>
    Private Loading As Boolean

    Public Sub New()
        Dim Y As Integer
        Dim SystemNames() As String = {"English", "SI", "Metric"}
        Dim Grp As New GroupBox With {.Text = "Unit System", .Location = New Point(12, 8), .Size = New Size(336, 46)}

        Text = "Unit Preferences"
        SetDialogStyle(Me)
        SetFonts(Me)

        For i As Integer = 0 To 2
            OPT_UnitSystem(i) = New RadioButton With {.Text = SystemNames(i), .Location = New Point(12 + 105 * i, 17), .AutoSize = True}
            AddHandler OPT_UnitSystem(i).CheckedChanged, AddressOf UnitSystem_CheckedChanged
            Grp.Controls.Add(OPT_UnitSystem(i))
        Next
        Controls.Add(Grp)

        Y = 64
        ' UnitFamily must already be built by SetUpUnitArray. The loop covers only the 12 named
        ' families, so family 30 never gets a list even though its table entry has names.
        For i As Integer = 0 To FamilyNames.Length - 1
            If UnitFamily(i).Length = 1 AndAlso UnitFamily(i)(0) = EMPTY_VALUE Then Continue For
            CMB_Units(i) = NewList(UnitFamily(i), 190, Y, 158)
            Controls.Add(New Label With {.Text = FamilyNames(i), .Location = New Point(12, Y + 3), .AutoSize = True})
            ' Each row is 27 pixels high. With all 12 families shown, Y ends at 64 + 12 × 27 =
            ' 388, and the client height becomes 388 + 75 = 463.
            Y += 27
        Next

        Controls.Add(New Label With {.Text = "Atmospheric Pressure", .Location = New Point(12, Y + 3), .AutoSize = True})
        TXT_AtmPressure.SetBounds(190, Y, 70, 21)
        Controls.Add(TXT_AtmPressure)
        ' psig is measured from the atmospheric pressure, so it cannot express it.
        Dim PressureUnits As New List(Of String)
        ' The atmospheric-pressure list leaves out psig. ConvertPressure turns psig into psia
        ' using PAtmPSIA, the very value this entry sets.
        For Each UnitName As String In UnitFamily(0)
            If String.Compare(UnitName, "psig", True) <> 0 Then PressureUnits.Add(UnitName)
        Next
        CMB_AtmPressureUnits = NewList(PressureUnits.ToArray(), 266, Y, 82)

        BTN_OK.Text = "OK"
        BTN_OK.SetBounds(192, Y + 38, 75, 25)
        BTN_Cancel.Text = "Cancel"
        BTN_Cancel.DialogResult = DialogResult.Cancel
        BTN_Cancel.SetBounds(273, Y + 38, 75, 25)
        Controls.AddRange(New Control() {BTN_OK, BTN_Cancel})
        AcceptButton = BTN_OK
        CancelButton = BTN_Cancel
        ClientSize = New Size(360, Y + 75)

        ' The lists open on the preferences in force.
        Loading = True
        ' ParameterData.UnitSystem must be 0, 1 or 2, or this index is out of range.
        OPT_UnitSystem(ParameterData.UnitSystem).Checked = True
        Loading = False
        PrefUnits = CType(ParameterData.PreferredUnits.Clone(), String())
        ShowPrefUnits()
        ' The invariant culture matches the TryParse in BTN_OK_Click, so "14.696" round-trips
        ' whatever the local decimal separator is.
        TXT_AtmPressure.Text = ParameterData.AtmosphericPressure.ToString(Globalization.CultureInfo.InvariantCulture)
        SelectUnits(CMB_AtmPressureUnits, ParameterData.AtmosphericPressureUnits)
    End Sub

    Private Function NewList(ByVal names() As String, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer) As ComboBox
        Dim cmb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        cmb.SetBounds(x, y, width, 21)
        cmb.Items.AddRange(names)
        Controls.Add(cmb)
        Return cmb
    End Function

    ''' <summary>
    ''' Matching ignores case, and the first match wins. A unit not in the list leaves the selection
    ''' as it was, which is nothing on a freshly built list.
    ''' </summary>
    Private Sub SelectUnits(ByVal cmb As ComboBox, ByVal units As String)
        For i As Integer = 0 To cmb.Items.Count - 1
            If String.Compare(CStr(cmb.Items(i)), units, True) = 0 Then
                cmb.SelectedIndex = i
                Return
            End If
        Next
    End Sub

    Private Sub ShowPrefUnits()
        For i As Integer = 0 To CMB_Units.Length - 1
            If CMB_Units(i) IsNot Nothing Then SelectUnits(CMB_Units(i), PrefUnits(i))
        Next
    End Sub

    ''' <summary>A new unit system brings that system's default units into the lists.</summary>
    Private Sub UnitSystem_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' CheckedChanged fires for the button being unchecked too, so only the newly checked one
        ' acts. Every one of the 38 entries is reset to the new system's default, including
        ' families without a list.
        If Loading OrElse Not CType(sender, RadioButton).Checked Then Return
        For i As Integer = 0 To PrefUnits.Length - 1
            PrefUnits(i) = GetDefaultUnits(i, GetOption(OPT_UnitSystem))
        Next
        ShowPrefUnits()
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_OK.Click
        Dim pressure As Double

        ' Validation comes first, so a bad number stores nothing and keeps the dialog open.
        ' "1.01325" is accepted, but "1,01325" is rejected.
        If Not Double.TryParse(Trim(TXT_AtmPressure.Text), Globalization.NumberStyles.Float, _
                Globalization.CultureInfo.InvariantCulture, pressure) Then
            MsgBox("Please enter a number for the atmospheric pressure.", MsgBoxStyle.Exclamation, RENVEVIAAppName)
            TXT_AtmPressure.Focus()
            Return
        End If

        ' Families without a list keep their cloned value, or their default if the unit system was
        ' changed.
        For i As Integer = 0 To CMB_Units.Length - 1
            If CMB_Units(i) IsNot Nothing Then PrefUnits(i) = CStr(CMB_Units(i).SelectedItem)
        Next
        ParameterData.UnitSystem = GetOption(OPT_UnitSystem)
        ParameterData.PreferredUnits = PrefUnits
        ParameterData.AtmosphericPressure = pressure
        ParameterData.AtmosphericPressureUnits = CStr(CMB_AtmPressureUnits.SelectedItem)
        ' This runs after AtmosphericPressureUnits is set, and that unit is never psig. For
        ' example, 0.101325 MPa divided by 0.0068948 MPa per psi gives about 14.696 psia.
        ParameterData.PAtmPSIA = ConvertPressure(pressure, ParameterData.AtmosphericPressureUnits, "psia")

        ' BTN_OK has no DialogResult of its own, so OK is returned only here, after validation
        ' passes.
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
