''' <summary>
''' The main window's start path and input editing (a module, as the other modules call these
''' routines bare too); they work on MainForm.
''' </summary>
Friend Module MainWindowInput

#Region " Start "

    ''' <summary>
    ''' Reads the INI file (unit preferences, property database) and sets the default output: every
    ''' property marked AppDefault, in enum order, in its preferred units.
    ''' </summary>
    Friend Sub ReadApplicationInitializationFile()
        Read_INI_File(0)

        Dim shown As New List(Of CompData.ShownParameterType)
        shown.Add(New CompData.ShownParameterType)
        For i As Integer = 1 To PropOutputParams.Length - 1
            If PropOutputParams(i).AppDefault = 1 Then
                Dim param As New CompData.ShownParameterType
                param.PropertyIndex = i
                param.Units = DefaultOutputUnits(i)
                shown.Add(param)
            End If
        Next
        With OutputData
            .ShownParameters = shown.ToArray()
            .RowColOrder(0) = rowcolEnum.rowcolColData
            .RowColOrder(1) = rowcolEnum.rowcolColData
            .Digits = 5
            .Exponential = 2
            .DecAlign = 0
            .Limit = 1000000.0
            .ShortNames(0) = 0
            .ShortNames(1) = 0
            .WrapHeaders(0) = 0
            .WrapHeaders(1) = 0
        End With
        Read_INI_OutputPref()
        ReadRecentFiles()
    End Sub

    ''' <summary>Forgets the results and the selection of the previous project.</summary>
    Friend Sub InitializeProjectObjects()
        SteamMod.ResultsMatrix = Nothing
        MainForm.SelectedProperty = 0
        SetProjectFileName("")
    End Sub

    ''' <summary>The property database in use, in the menu and the label, as its menu command sets them.</summary>
    Friend Sub InitialInfo()
        If CalcASME Then MainForm.CM_MenuStrip_ASME.PerformClick() Else MainForm.CM_MenuStrip_NBS.PerformClick()
    End Sub

    ''' <summary>The default inputs: single point, pressure and temperature in preferred units, no values.</summary>
    Friend Sub NewProject()
        LoadInputStateSelections(1, True)
        LoadInputStateSelections(2, True)
        LoadStateUnits(MainForm.CMB_Property1, MainForm.CMB_Property1Units)
        LoadStateUnits(MainForm.CMB_Property2, MainForm.CMB_Property2Units)
        MainForm.InputMode = inputmodeEnum.inputmodeSingle
        SetInputControls()
        ClearAllFields()
    End Sub

#End Region

#Region " Input Editing "

    Private Function IsSaturatedChoice(ByVal prop As propertyEnum) As Boolean
        Return prop = propertyEnum.propertySaturatedLiquid OrElse prop = propertyEnum.propertySaturatedVapor
    End Function

    ''' <summary>
    ''' The input pairs both databases solve: pressure or temperature with any other input but
    ''' internal energy, enthalpy with entropy, and enthalpy, density, specific volume or entropy
    ''' at saturation.
    ''' </summary>
    Private Function ValidInputPair(ByVal type1 As propertyEnum, ByVal type2 As propertyEnum) As Boolean
        If type1 = type2 Then Return False
        If type1 > type2 Then Swap(type1, type2)
        Select Case type1
            Case propertyEnum.propertyPressure, propertyEnum.propertyTemperature
                Return type2 <> propertyEnum.propertyInternalEnergy
            Case propertyEnum.propertyEnthalpy
                Return type2 = propertyEnum.propertyEntropy OrElse IsSaturatedChoice(type2)
            Case propertyEnum.propertyDensity, propertyEnum.propertySpecificVolume, propertyEnum.propertyEntropy
                Return IsSaturatedChoice(type2)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Fills property list 1 (every input that has a partner) or 2 (the inputs valid with
    ''' property 1). useDefault selects the default property; otherwise the previous choice stays
    ''' where it is still offered. Property 2's values are cleared when its choice changes.
    ''' </summary>
    Friend Sub LoadInputStateSelections(ByVal propertyNumber As Integer, ByVal useDefault As Boolean)
        Dim CMB As RENVEVIAComboBox = If(propertyNumber = 1, MainForm.CMB_Property1, MainForm.CMB_Property2)
        Dim defaultType As propertyEnum = If(propertyNumber = 1, MainForm.DefaultProperty1Type, MainForm.DefaultProperty2Type)
        Dim previous As propertyEnum = CType(CMB.RENVEVIAListSelectedValue(), propertyEnum)
        Dim offered As Boolean

        CMB.Items.Clear()
        For i As Integer = 1 To PropOutputParams.Length - 1
            If Not PropOutputParams(i).InputType Then Continue For
            If propertyNumber = 1 Then
                offered = False
                For j As Integer = 1 To PropOutputParams.Length - 1
                    If PropOutputParams(j).InputType AndAlso ValidInputPair(i, j) Then offered = True
                Next
            Else
                offered = ValidInputPair(MainForm.Property1Type, i)
            End If
            If offered Then CMB.Items.Add(New RENVEVIAComboBox.ListItem(PropOutputParams(i).OutputCtrlName, CType(i, propertyEnum)))
        Next

        If Not useDefault Then CMB.RENVEVIAListSetSelectedItem(previous)
        If CMB.SelectedIndex < 0 Then CMB.RENVEVIAListSetSelectedItem(defaultType)
        If CMB.SelectedIndex < 0 Then CMB.RENVEVIAListSetSelectedItem(MainForm.DefaultProperty1Type)
        If CMB.SelectedIndex < 0 AndAlso CMB.Items.Count > 0 Then CMB.SelectedIndex = 0

        If propertyNumber = 2 AndAlso MainForm.Property2Type <> previous Then
            MainForm.TXT_Property2Value1.Clear()
            MainForm.TXT_Property2Value2.Clear()
            MainForm.TXT_Property2Inc.Clear()
        End If
    End Sub

    ''' <summary>The units of the chosen property's family, its preferred unit selected; none for saturated liquid or vapour.</summary>
    Friend Sub LoadStateUnits(ByVal propertyCombo As RENVEVIAComboBox, ByVal unitsCombo As RENVEVIAComboBox)
        Dim prop As Integer = CType(propertyCombo.RENVEVIAListSelectedValue(), propertyEnum)

        unitsCombo.Items.Clear()
        If PropOutputParams(prop).UsesUnits Then
            For Each unitName As String In Units.UnitFamily(PropOutputParams(prop).UnitType)
                unitsCombo.Items.Add(unitName)
            Next
            unitsCombo.RENVEVIAListSetSelectedItem(DefaultOutputUnits(prop))
            If unitsCombo.SelectedIndex < 0 AndAlso unitsCombo.Items.Count > 0 Then unitsCombo.SelectedIndex = 0
        End If
        unitsCombo.Enabled = unitsCombo.Items.Count > 0
    End Sub

    Friend Function ValueBoxes() As TextBox()
        Return New TextBox() {MainForm.TXT_Property1Value1, MainForm.TXT_Property1Value2, MainForm.TXT_Property1Inc, _
                              MainForm.TXT_Property2Value1, MainForm.TXT_Property2Value2, MainForm.TXT_Property2Inc}
    End Function

    ''' <summary>
    ''' Whether ValueBoxes()(index) takes a value: a saturated choice takes none; otherwise the 1st
    ''' value always, the 2nd value in two-point mode, and property 2's 2nd value (the range's last)
    ''' and increment in range mode.
    ''' </summary>
    Private Function ValueBoxNeeded(ByVal index As Integer) As Boolean
        If IsSaturatedChoice(If(index < 3, MainForm.Property1Type, MainForm.Property2Type)) Then Return False
        Select Case index Mod 3
            Case 0
                Return True
            Case 1
                Return MainForm.InputMode = inputmodeEnum.inputmodeTwoPoints OrElse _
                       (index = 4 AndAlso MainForm.InputMode = inputmodeEnum.inputmode2ndRange)
            Case Else
                Return index = 5 AndAlso MainForm.InputMode = inputmodeEnum.inputmode2ndRange
        End Select
    End Function

    ''' <summary>Shows the value and increment boxes the input mode and the properties take.</summary>
    Friend Sub SetInputControls()
        Dim labels() As Label = {MainForm.LBL_Property1Value1, MainForm.LBL_Property1Value2, MainForm.LBL_Property1Inc, _
                                 MainForm.LBL_Property2Value1, MainForm.LBL_Property2Value2, MainForm.LBL_Property2Inc}
        Dim boxes() As TextBox = ValueBoxes()
        ' Visible reads False before the window shows, so each is set from the rule itself.
        For i As Integer = 0 To boxes.Length - 1
            boxes(i).Visible = ValueBoxNeeded(i)
            labels(i).Visible = ValueBoxNeeded(i)
        Next
        MainForm.LBL_Property1Sat.Visible = IsSaturatedChoice(MainForm.Property1Type)
        MainForm.LBL_Property2Sat.Visible = IsSaturatedChoice(MainForm.Property2Type)
        MainForm.CMB_Property1Units.Visible = Not IsSaturatedChoice(MainForm.Property1Type)
        MainForm.CMB_Property2Units.Visible = Not IsSaturatedChoice(MainForm.Property2Type)
    End Sub

    ''' <summary>True when both properties are chosen and every box the inputs take holds a number (a range also needs a ranged property).</summary>
    Friend Function CheckCalcButtonEnabled() As Boolean
        Dim number As Double
        Dim boxes() As TextBox = ValueBoxes()

        If MainForm.CMB_Property1.SelectedIndex < 0 OrElse MainForm.CMB_Property2.SelectedIndex < 0 Then Return False
        If MainForm.InputMode = inputmodeEnum.inputmode2ndRange AndAlso GetPropertyTypeForRange() < 0 Then Return False
        For i As Integer = 0 To boxes.Length - 1
            If ValueBoxNeeded(i) AndAlso Not Double.TryParse(Trim(boxes(i).Text), Globalization.NumberStyles.Float, _
                    Globalization.CultureInfo.InvariantCulture, number) Then Return False
        Next
        Return True
    End Function

    Friend Sub InputTextChanged()
        If MainForm.Loading Then Return
        ModelSavedFlag = False
        MainForm.BTN_Calculate.Enabled = CheckCalcButtonEnabled()
    End Sub

    ''' <summary>Empties every value box and the output.</summary>
    Friend Sub ClearAllFields()
        For Each TXT As TextBox In ValueBoxes()
            TXT.Clear()
        Next
        ClearOutput()
        MainForm.BTN_Calculate.Enabled = CheckCalcButtonEnabled()
    End Sub

#End Region

End Module
