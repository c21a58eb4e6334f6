''' <summary>
''' Output Control: which properties the grid shows and in what order, each one's units, the number
''' format and, for single-point (index 0) and multi-point (index 1) output, short names, wrapped
''' headers and row/column order. OK stores them into OutputData, saves them in the INI file and
''' recalculates; Cancel changes nothing.
''' </summary>
Friend Class OutputControlForm
    Inherits Form

    Friend LST_Properties As New CheckedListBox    ' checked = shown, top to bottom = order
    Friend WithEvents BTN_Up As New Button
    Friend WithEvents BTN_Down As New Button
    Friend WithEvents CMB_Units As New ComboBox
    Friend TXT_Digits As New TextBox
    Friend CMB_Format As New ComboBox              ' index = OutputData.Exponential
    Friend CHK_DecAlign As New CheckBox
    Friend TXT_Limit As New TextBox
    Friend CHK_ShortNames(1) As CheckBox
    Friend CHK_WrapHeaders(1) As CheckBox
    Friend CMB_RowColOrder(1) As ComboBox          ' index = rowcolEnum
    Friend WithEvents BTN_OK As New Button
    Friend BTN_Cancel As New Button
    ''' <summary>
    ''' Holds units by property number 1 to 25, with slot 0 unused. It keeps a choice made for an
    ''' unchecked property too, and OK reads it only for the checked ones.
    ''' </summary>
    Private PropUnits(25) As String                ' the units chosen so far, by property

    ''' <summary>
    ''' OutputData is only read here. Nothing in it changes until BTN_OK_Click passes its checks,
    ''' which is why Cancel needs no code.
    ''' </summary>
    Public Sub New()
        Dim Listed As New List(Of Integer)
        Dim ModeNames() As String = {"Single Point", "Two Points and Range"}

        Text = "Output Control"
        SetDialogStyle(Me)
        SetFonts(Me)

        Controls.Add(New Label With {.Text = "Properties shown (check), in order:", .Location = New Point(12, 8), .AutoSize = True})
        LST_Properties.SetBounds(12, 26, 200, 330)
        LST_Properties.CheckOnClick = True
        BTN_Up.Text = "Up"
        BTN_Up.SetBounds(12, 362, 97, 25)
        BTN_Down.Text = "Down"
        BTN_Down.SetBounds(115, 362, 97, 25)
        Controls.Add(New Label With {.Text = "Units of the selected property:", .Location = New Point(12, 395), .AutoSize = True})
        CMB_Units.DropDownStyle = ComboBoxStyle.DropDownList
        CMB_Units.SetBounds(12, 413, 200, 21)
        Controls.AddRange(New Control() {LST_Properties, BTN_Up, BTN_Down, CMB_Units})

        AddField("Digits", TXT_Digits, 10)
        AddField("Number format", CMB_Format, 40)
        CMB_Format.DropDownStyle = ComboBoxStyle.DropDownList
        CMB_Format.Items.AddRange(New String() {"Fixed", "Exponential", "General"})
        AddField("Magnitude limit", TXT_Limit, 70)
        CHK_DecAlign.Text = "Align columns on the decimal point"
        CHK_DecAlign.SetBounds(230, 100, 240, 21)
        Controls.Add(CHK_DecAlign)
        For i As Integer = 0 To 1
            ' Each iteration builds one group for output mode i (0 is single point, 1 is
            ' multi-point) and loads it from the matching slots of OutputData.
            Dim Grp As New GroupBox With {.Text = ModeNames(i), .Location = New Point(230, 130 + 110 * i), .Size = New Size(240, 100)}
            CHK_ShortNames(i) = New CheckBox With {.Text = "Short property names", .Location = New Point(10, 18), .AutoSize = True}
            CHK_WrapHeaders(i) = New CheckBox With {.Text = "Wrap headers", .Location = New Point(10, 42), .AutoSize = True}
            CMB_RowColOrder(i) = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(10, 68), .Width = 220}
            CMB_RowColOrder(i).Items.AddRange(New String() {"Properties in rows", "Properties in columns"})
            Grp.Controls.AddRange(New Control() {CHK_ShortNames(i), CHK_WrapHeaders(i), CMB_RowColOrder(i)})
            Controls.Add(Grp)
            CHK_ShortNames(i).Checked = OutputData.ShortNames(i) <> 0
            CHK_WrapHeaders(i).Checked = OutputData.WrapHeaders(i) <> 0
            CMB_RowColOrder(i).SelectedIndex = OutputData.RowColOrder(i)
        Next

        BTN_OK.Text = "OK"
        BTN_OK.SetBounds(314, 410, 75, 25)
        BTN_Cancel.Text = "Cancel"
        BTN_Cancel.DialogResult = DialogResult.Cancel
        BTN_Cancel.SetBounds(395, 410, 75, 25)
        Controls.AddRange(New Control() {BTN_OK, BTN_Cancel})
        AcceptButton = BTN_OK
        CancelButton = BTN_Cancel
        ClientSize = New Size(482, 446)

        ' The shown properties first, in their order, then the others.
        For p As Integer = 1 To 25
            ' Every property starts in its preferred units, so one that is not shown yet opens on
            ' those units.
            PropUnits(p) = DefaultOutputUnits(p)
        Next
        For i As Integer = 1 To OutputData.ShownParameters.Length - 1
            Listed.Add(OutputData.ShownParameters(i).PropertyIndex)
            ' Shown properties keep the units they are displayed in now, replacing the default.
            PropUnits(OutputData.ShownParameters(i).PropertyIndex) = OutputData.ShownParameters(i).Units
        Next
        ' Properties already listed are skipped, so each appears once, after the shown ones.
        For p As Integer = 1 To 25
            ' Saturated liquid and vapour are input choices only.
            If Not Listed.Contains(p) AndAlso p <> propertyEnum.propertySaturatedLiquid AndAlso _
                    p <> propertyEnum.propertySaturatedVapor Then Listed.Add(p)
        Next
        ' The shown properties fill the first places in Listed, so item i is checked exactly when
        ' i is below the shown count; with 4 shown, items 0 to 3 start checked.
        For i As Integer = 0 To Listed.Count - 1
            LST_Properties.Items.Add(New RENVEVIAComboBox.ListItem(PropOutputParams(Listed(i)).OutputCtrlName, Listed(i)), _
                                     i < OutputData.ShownParameters.Length - 1)
        Next
        ' Setting SelectedIndex to 0 afterwards raises this handler, so CMB_Units opens on the
        ' first property's unit family.
        AddHandler LST_Properties.SelectedIndexChanged, AddressOf LST_Properties_SelectedIndexChanged
        LST_Properties.SelectedIndex = 0

        TXT_Digits.Text = CStr(OutputData.Digits)
        CMB_Format.SelectedIndex = OutputData.Exponential
        CHK_DecAlign.Checked = OutputData.DecAlign <> 0
        TXT_Limit.Text = CStr(OutputData.Limit)
    End Sub

    Private Sub AddField(ByVal caption As String, ByVal ctrl As Control, ByVal y As Integer)
        Controls.Add(New Label With {.Text = caption, .Location = New Point(230, y + 3), .AutoSize = True})
        ctrl.SetBounds(340, y, 130, 21)
        Controls.Add(ctrl)
    End Sub

    Private Function SelectedProperty() As Integer
        Return CInt(CType(LST_Properties.SelectedItem, RENVEVIAComboBox.ListItem).Value)
    End Function

    ''' <summary>The units list shows the selected property's unit family.</summary>
    Private Sub LST_Properties_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If LST_Properties.SelectedIndex < 0 Then Return
        Dim prop As Integer = SelectedProperty()
        CMB_Units.Items.Clear()
        ' A property without units gets an empty, disabled list, and its PropUnits entry stays as
        ' it is.
        CMB_Units.Enabled = PropOutputParams(prop).UsesUnits
        If Not CMB_Units.Enabled Then Return
        CMB_Units.Items.AddRange(UnitFamily(PropOutputParams(prop).UnitType))
        For i As Integer = 0 To CMB_Units.Items.Count - 1
            ' The match ignores case. If no entry matches, nothing is selected and PropUnits keeps
            ' its old value.
            If String.Compare(CStr(CMB_Units.Items(i)), PropUnits(prop), True) = 0 Then CMB_Units.SelectedIndex = i
        Next
    End Sub

    Private Sub CMB_Units_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_Units.SelectedIndexChanged
        ' The check ignores the -1 that clearing the list causes, so a switch of property never
        ' writes an empty unit.
        If CMB_Units.SelectedIndex >= 0 Then PropUnits(SelectedProperty()) = CStr(CMB_Units.SelectedItem)
    End Sub

    Private Sub BTN_Move_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Up.Click, BTN_Down.Click
        Dim index As Integer = LST_Properties.SelectedIndex
        ' One handler serves both buttons, and the sender sets the step: -1 for Up, +1 for Down.
        Dim target As Integer = index + If(sender Is BTN_Up, -1, 1)
        ' Up on the first item or Down on the last item does nothing, as does a click with no
        ' selection.
        If index < 0 OrElse target < 0 OrElse target >= LST_Properties.Items.Count Then Return
        Dim item As Object = LST_Properties.Items(index)
        Dim isChecked As Boolean = LST_Properties.GetItemChecked(index)
        ' Removing and inserting the item drops its check, so the check is saved and restored.
        ' Reselecting the item lets repeated clicks keep moving it.
        LST_Properties.Items.RemoveAt(index)
        LST_Properties.Items.Insert(target, item)
        LST_Properties.SetItemChecked(target, isChecked)
        LST_Properties.SelectedIndex = target
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_OK.Click
        Dim digits As Integer
        Dim limit As Double
        Dim shownItems As New List(Of Integer)

        ' All input is checked before OutputData is touched, so a rejected entry leaves the
        ' settings unchanged and the dialog open.
        If Not Integer.TryParse(Trim(TXT_Digits.Text), digits) OrElse digits < 1 OrElse digits > 15 Then
            MsgBox("Digits must be a whole number from 1 to 15.", MsgBoxStyle.Exclamation, RENVEVIAAppName)
            TXT_Digits.Focus()
            Return
        End If
        ' Parsing with the invariant culture means the limit always takes "." as the decimal
        ' point, whatever the user's locale.
        If Not Double.TryParse(Trim(TXT_Limit.Text), Globalization.NumberStyles.Float, _
                Globalization.CultureInfo.InvariantCulture, limit) Then
            MsgBox("Please enter a number for the magnitude limit.", MsgBoxStyle.Exclamation, RENVEVIAAppName)
            TXT_Limit.Focus()
            Return
        End If
        For i As Integer = 0 To LST_Properties.Items.Count - 1
            If LST_Properties.GetItemChecked(i) Then shownItems.Add(CInt(CType(LST_Properties.Items(i), RENVEVIAComboBox.ListItem).Value))
        Next
        If shownItems.Count = 0 Then
            MsgBox("Please check at least one property to show.", MsgBoxStyle.Exclamation, RENVEVIAAppName)
            Return
        End If

        ' The array is redimensioned to the count, giving slots 0 to count with slot 0 unused, the
        ' same layout ReadShownParameters builds. With 3 checked, the array has 4 slots.
        ReDim OutputData.ShownParameters(shownItems.Count)
        For i As Integer = 1 To shownItems.Count
            OutputData.ShownParameters(i).PropertyIndex = shownItems(i - 1)
            OutputData.ShownParameters(i).Units = PropUnits(shownItems(i - 1))
        Next
        OutputData.Digits = digits
        OutputData.Exponential = CMB_Format.SelectedIndex
        OutputData.DecAlign = If(CHK_DecAlign.Checked, 1, 0)
        OutputData.Limit = limit
        For i As Integer = 0 To 1
            OutputData.ShortNames(i) = If(CHK_ShortNames(i).Checked, 1, 0)
            OutputData.WrapHeaders(i) = If(CHK_WrapHeaders(i).Checked, 1, 0)
            ' The combo's index is the enum value: 0 for properties in rows and 1 for properties
            ' in columns.
            OutputData.RowColOrder(i) = CType(CMB_RowColOrder(i).SelectedIndex, rowcolEnum)
        Next
        ' The INI file is written before the recalculation, so the saved settings match what the
        ' grid is about to show.
        Write_INI_OutputPref()

        DialogResult = DialogResult.OK
        Close()
        ' The dialog closes first. A recalculation then redraws the grid in the new layout; when
        ' Calculate is disabled, the old results are cleared instead of being left in the old
        ' layout.
        If MainForm.BTN_Calculate.Enabled Then
            MainForm.BTN_Calculate.PerformClick()
        Else
            ClearOutput()
        End If
    End Sub

End Class

''' <summary>The Options menu's Output Control and Unit Preferences, and the output preferences in the INI file.</summary>
Friend Module OutputControl

    Friend Sub ShowOutputControl()
        ' Using disposes the dialog. OutputControlForm applies and saves its own changes on OK, so
        ' the result is not checked here.
        Using frm As New OutputControlForm
            frm.ShowDialog(MainForm)
        End Using
    End Sub

    Friend Sub ShowUnitPrefs()
        Using frm As New UnitPreferenceForm
            ' Changes apply only on OK; Cancel leaves the preferences and output as they were.
            If frm.ShowDialog(MainForm) = DialogResult.OK Then UnitPrefsChanged()
        End Using
    End Sub

    ''' <summary>
    ''' After OK in Unit Preferences: both are saved, the input unit lists and the grid's units take
    ''' the new preferences, and the results in the old units go.
    ''' </summary>
    Friend Sub UnitPrefsChanged()
        ' The shown properties' units are reset to the new preferred units, dropping any chosen in
        ' Output Control, and are then saved. The input unit lists reload so new entries use the
        ' new preferences.
        Write_INI_UnitPref()
        For i As Integer = 1 To OutputData.ShownParameters.Length - 1
            OutputData.ShownParameters(i).Units = DefaultOutputUnits(OutputData.ShownParameters(i).PropertyIndex)
        Next
        Write_INI_OutputPref()
        LoadStateUnits(MainForm.CMB_Property1, MainForm.CMB_Property1Units)
        LoadStateUnits(MainForm.CMB_Property2, MainForm.CMB_Property2Units)
        ClearOutput()
    End Sub

    ''' <summary>A property's preferred output units; a temperature difference takes the temperature's.</summary>
    Friend Function DefaultOutputUnits(ByVal prop As Integer) As String
        ' A property without units has no default, which matches the empty units a unitless shown
        ' property carries.
        If Not PropOutputParams(prop).UsesUnits Then Return ""
        If PropOutputParams(prop).UnitType = CompData.UnitEnum.unitDiffT Then Return ParameterData.PreferredUnits(7)
        Return ParameterData.PreferredUnits(PropOutputParams(prop).UnitType)
    End Function

    ''' <summary>
    ''' Reads what SaveOutputPrefs wrote under [Output Preferences], or, when sectionLoaded, in the
    ''' section LoadHeadingData kept last (a project file's). Without the file or the section it
    ''' returns False and OutputData stays as it was; a missing key leaves its value.
    ''' </summary>
    Friend Function Read_INI_OutputPref(Optional ByVal sectionLoaded As Boolean = False) As Boolean
        Dim ff As Integer
        Dim length As Long
        Dim buffer As String = ""
        Dim errLocation As String = ""

        ' With sectionLoaded the file is not opened; GetInputLine reads whatever section
        ' LoadHeadingData loaded last.
        If Not sectionLoaded Then
            If Not FileExists(INI_FileName) Then Return False
            ff = FreeFile()
            FileOpen(ff, INI_FileName, OpenMode.Input)
            LoadHeadingData(ff, "[Output Preferences]", length, False)
            FileClose(ff)
            ' A length of 0 means the section was not found, and OutputData is left untouched.
            If length = 0 Then Return False
        End If

        ' Each key is applied only when GetInputLine returns a length above zero, so a key missing
        ' from the file keeps its current value.
        GetInputLine("Property Order", length, buffer, errLocation)
        If length > 0 Then
            Dim order As String = buffer
            ' The units are read only with an order, because ReadShownParameters pairs them by
            ' position with the properties.
            GetInputLine("Property Units", length, buffer, errLocation)
            ReadShownParameters(order, buffer)
        End If
        GetInputLine("Digits", length, buffer, errLocation)
        If length > 0 Then OutputData.Digits = CInteger(buffer)
        GetInputLine("Use Exponential", length, buffer, errLocation)
        If length > 0 Then OutputData.Exponential = CInteger(buffer)
        GetInputLine("Column Alignment", length, buffer, errLocation)
        If length > 0 Then OutputData.DecAlign = CInteger(buffer)
        GetInputLine("Magnitude Limit", length, buffer, errLocation)
        If length > 0 Then OutputData.Limit = CDouble(buffer, False, False)
        ' Each of these keys holds two comma-separated values, the first for single point and the
        ' second for multi-point.
        For Each key As String In New String() {"Use Short Names", "Wrap Headers", "Row Col Order"}
            GetInputLine(key, length, buffer, errLocation)
            If length = 0 Then Continue For
            Dim pair() As String = buffer.Split(","c)
            ' At most two values are used: "1,0" sets slot 0 to 1 and slot 1 to 0, while "1" alone
            ' sets only slot 0.
            For i As Integer = 0 To Math.Min(pair.Length, 2) - 1
                Select Case key
                    Case "Use Short Names" : OutputData.ShortNames(i) = CInteger(pair(i))
                    Case "Wrap Headers" : OutputData.WrapHeaders(i) = CInteger(pair(i))
                    Case Else : OutputData.RowColOrder(i) = CType(CInteger(pair(i)), rowcolEnum)
                End Select
            Next
        Next
        Return True
    End Function

    ''' <summary>The shown properties from the "Property Order" and "Property Units" values SaveOutputPrefs writes.</summary>
    Friend Sub ReadShownParameters(ByVal orderText As String, ByVal unitsText As String)
        ' For example, an order of "3,5" with units of "bar" gives property 3 in bar, while
        ' property 5 gets "" because no unit is paired with it.
        Dim order() As String = orderText.Split(","c)
        Dim units() As String = unitsText.Split(","c)
        ' The array is 1-based, with slot 0 unused, matching the layout BTN_OK_Click writes.
        ReDim OutputData.ShownParameters(order.Length)
        For i As Integer = 1 To order.Length
            OutputData.ShownParameters(i).PropertyIndex = CInteger(order(i - 1))
            OutputData.ShownParameters(i).Units = If(i <= units.Length, Trim(units(i - 1)), "")
            ' SaveOutputPrefs writes EMPTY_VALUE for no units.
            If OutputData.ShownParameters(i).Units = EMPTY_VALUE Then OutputData.ShownParameters(i).Units = ""
        Next
    End Sub

End Module
