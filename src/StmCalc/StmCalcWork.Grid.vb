''' <summary>
''' The main window's output grid. Row 0 and column 0 hold the headers; every other cell (r, c)
''' shows SteamMod.ResultsMatrix(r, c). Shown property i sits in row i (rowcolColData) or column i
''' (rowcolRowData), its sets in the other direction.
''' </summary>
Partial Module StmCalcWork

    ''' <summary>The unit choices ChangeCellUnits offers for a double-clicked value.</summary>
    Friend UnitsMenu As ContextMenuStrip

    ''' <summary>The input mode and the row/column order the shown output was calculated in.</summary>
    Private OutputMode As inputmodeEnum
    Private OutputOrder As rowcolEnum

    ''' <summary>The values property 2 took in the last range calculation, one per set.</summary>
    Friend RangeXValues() As Double

#Region " Output Grid "

    ''' <summary>The number of sets the mode calculates: 1, 3 (two points and their difference) or the range's count.</summary>
    Private Function NumSetsFor(ByVal mode As inputmodeEnum) As Integer
        Select Case mode
            Case inputmodeEnum.inputmodeSingle
                Return 1
            Case inputmodeEnum.inputmodeTwoPoints
                Return 3
            Case Else
                Return NumRangeCalcs()
        End Select
    End Function

    ''' <summary>Sizes ResultsMatrix and the grid for the shown properties and the mode's sets, and writes the headers.</summary>
    Friend Sub SetupGridHeaders(ByVal mode As inputmodeEnum)
        Dim NumParams As Integer = OutputData.ShownParameters.Length - 1
        Dim NumSets As Integer = NumSetsFor(mode)

        OutputMode = mode
        OutputOrder = MainForm.RowColumnOrder
        If OutputOrder = rowcolEnum.rowcolColData Then
            ReDim SteamMod.ResultsMatrix(NumParams, NumSets)
        Else
            ReDim SteamMod.ResultsMatrix(NumSets, NumParams)
        End If

        For Each Param As COutputParam In PropOutputParams
            Param.DisplayOrder = -1
        Next
        For ParamIndex As Integer = 1 To NumParams
            PropOutputParams(OutputData.ShownParameters(ParamIndex).PropertyIndex).DisplayOrder = ParamIndex
        Next

        With MainForm.GRD_Output
            .Rows.Clear()
            .Columns.Clear()
            .ColumnCount = SteamMod.ResultsMatrix.GetUpperBound(1) + 1
            .RowCount = SteamMod.ResultsMatrix.GetUpperBound(0) + 1
            For Each Column As DataGridViewColumn In .Columns
                Column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .Rows(0).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font, FontStyle.Bold)
            .Rows(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font, FontStyle.Bold)
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Rows(0).Frozen = True
            .Columns(0).Frozen = True
        End With
        WriteGridHeaders()
    End Sub

    ''' <summary>Property names with their units, and the set titles.</summary>
    Private Sub WriteGridHeaders()
        Dim GRD As DataGridView = MainForm.GRD_Output
        Dim Index As Integer = If(OutputMode = inputmodeEnum.inputmodeSingle, 0, 1)
        Dim Separator As String = If(OutputData.WrapHeaders(Index) <> 0, vbCrLf, " ")
        Dim Header, SetTitle As String

        For ParamIndex As Integer = 1 To OutputData.ShownParameters.Length - 1
            Dim Param As COutputParam = PropOutputParams(OutputData.ShownParameters(ParamIndex).PropertyIndex)
            Header = If(OutputData.ShortNames(Index) <> 0, Param.VRText, Param.OutputCtrlName)
            If Param.UsesUnits Then Header &= Separator & "(" & OutputData.ShownParameters(ParamIndex).Units & ")"
            If OutputOrder = rowcolEnum.rowcolColData Then
                GRD(0, ParamIndex).Value = Header
            Else
                GRD(ParamIndex, 0).Value = Header
            End If
        Next

        For SetIndex As Integer = 1 To NumSetsShown()
            Select Case OutputMode
                Case inputmodeEnum.inputmodeSingle
                    SetTitle = "Value"
                Case inputmodeEnum.inputmodeTwoPoints
                    SetTitle = If(SetIndex = 3, "Difference", "Point " & SetIndex)
                Case Else
                    SetTitle = "Point " & SetIndex
            End Select
            If OutputOrder = rowcolEnum.rowcolColData Then
                GRD(SetIndex, 0).Value = SetTitle
            Else
                GRD(0, SetIndex).Value = SetTitle
            End If
        Next
    End Sub

    Private Function NumSetsShown() As Integer
        If SteamMod.ResultsMatrix Is Nothing Then Return 0
        If OutputOrder = rowcolEnum.rowcolColData Then Return SteamMod.ResultsMatrix.GetUpperBound(1)
        Return SteamMod.ResultsMatrix.GetUpperBound(0)
    End Function

    ''' <summary>Shows ResultsMatrix in the grid: numbers in the output format, markers and phases as text.</summary>
    Friend Sub LoadOutputGrid(ByVal mode As inputmodeEnum)
        Dim GRD As DataGridView = MainForm.GRD_Output
        Dim Prop As Integer

        OutputMode = mode
        WriteGridHeaders()
        For ParamIndex As Integer = 1 To OutputData.ShownParameters.Length - 1
            Prop = OutputData.ShownParameters(ParamIndex).PropertyIndex
            For SetIndex As Integer = 1 To NumSetsShown()
                If OutputOrder = rowcolEnum.rowcolColData Then
                    GRD(SetIndex, ParamIndex).Value = FormatResult(Prop, SteamMod.ResultsMatrix(ParamIndex, SetIndex))
                Else
                    GRD(ParamIndex, SetIndex).Value = FormatResult(Prop, SteamMod.ResultsMatrix(SetIndex, ParamIndex))
                End If
            Next
        Next
    End Sub

    Private Function FormatResult(ByVal prop As Integer, ByVal value As Double) As String
        Dim numberFormat As String

        If PropOutputParams(prop).TextOnlyOutput Then Return GetTextOnlyOutput(value, CType(prop, propertyEnum))
        ' Markers: "N/A" where no value applies, blank where none is valid.
        If value <= GetSpecialOutputFlags(0, True) Then Return GetSpecialOutputText(value)

        numberFormat = GenerateNumberFormat(OutputData.Exponential, OutputData.DecAlign, OutputData.Digits)
        ' A fixed-point number beyond the magnitude limit is shown exponential.
        If OutputData.Exponential = 0 AndAlso OutputData.Limit > 0 AndAlso value <> 0 AndAlso _
                (Math.Abs(value) >= OutputData.Limit OrElse Math.Abs(value) < 1 / OutputData.Limit) Then
            numberFormat = GenerateNumberFormat(1, OutputData.DecAlign, OutputData.Digits)
        End If
        Return String.Format(numberFormat, value)
    End Function

    Friend Sub SizeOutputGrid()
        With MainForm.GRD_Output
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
        End With
    End Sub

    ''' <summary>Empties the grid and the results, and disables what needs output.</summary>
    Friend Sub ClearOutput()
        SteamMod.ResultsMatrix = Nothing
        With MainForm.GRD_Output
            .Rows.Clear()
            .Columns.Clear()
        End With
        For Each param As COutputParam In PropOutputParams
            param.DisplayOrder = -1
        Next
        MainForm.LBL_DemoInfo.Visible = False
        SetToolsEnabled(False)
        SetGraphToolsEnabled(False)
    End Sub

    ''' <summary>The commands that work on the output: save, export and print.</summary>
    Friend Sub SetToolsEnabled(ByVal enabled As Boolean)
        With MainForm
            .CM_MenuStrip_SaveOutput.Enabled = enabled
            .CM_MenuStrip_SaveOutputAs.Enabled = enabled
            .CM_MenuStrip_ExportOutput.Enabled = enabled
            .CM_MenuStrip_Print.Enabled = enabled
            .CM_ToolStrip_Print.Enabled = enabled
        End With
    End Sub

    Friend Sub SetGraphToolsEnabled(ByVal enabled As Boolean)
        With MainForm
            .CM_MenuStrip_CreateGraph.Enabled = enabled
            .CM_MenuStrip_CreateGraph.Visible = enabled
            .CM_MenuStrip_Separator9.Visible = enabled
            .CM_ToolStrip_CreateGraph.Enabled = enabled
            .CM_ToolStrip_CreateGraph.Visible = enabled
            .CM_ToolStrip_Separator3.Visible = enabled
            .BTN_Graph.Enabled = enabled
        End With
    End Sub

#End Region

#Region " Range "

    ''' <summary>The property stepped in range mode (property 2), or -1 where nothing is ranged.</summary>
    Friend Function GetPropertyTypeForRange() As Integer
        If MainForm.InputMode <> inputmodeEnum.inputmode2ndRange Then Return -1
        Select Case MainForm.Property2Type
            Case propertyEnum.propertyUndefined, propertyEnum.propertySaturatedLiquid, propertyEnum.propertySaturatedVapor
                Return -1
            Case Else
                Return MainForm.Property2Type
        End Select
    End Function

    ''' <summary>Property 2's first value, second (last) value and increment.</summary>
    Friend Sub GetRangeSettings(ByRef RangeSetting As inputmodeEnum, ByRef RangeValue1 As Double, _
                                ByRef RangeValue2 As Double, ByRef RangeIncr As Double)
        RangeSetting = MainForm.InputMode
        RangeValue1 = MainForm.Property2Value1
        RangeValue2 = MainForm.Property2Value2
        RangeIncr = MainForm.Property2Increment
    End Sub

    ''' <summary>The values from the first to the second by the increment, both ends included; 0 for a bad range.</summary>
    Friend Function NumRangeCalcs() As Integer
        Dim RangeSetting As inputmodeEnum
        Dim RangeValue1, RangeValue2, RangeIncr As Double

        GetRangeSettings(RangeSetting, RangeValue1, RangeValue2, RangeIncr)
        If RangeIncr = 0 OrElse (RangeValue2 - RangeValue1) * RangeIncr < 0 Then Return 0
        Return CInt(Math.Floor((RangeValue2 - RangeValue1) / RangeIncr + 0.000001)) + 1
    End Function

    ''' <summary>Tells the user and returns False when the increment cannot step from the first value to the second.</summary>
    Friend Function RangeCheck() As Boolean
        If NumRangeCalcs() > 0 Then Return True
        MsgBox("The increment must be non-zero and step from the 1st value toward the 2nd value.", _
               MsgBoxStyle.Exclamation, RENVEVIAAppName)
        Return False
    End Function

#End Region

#Region " Cell Units and Copy "

    ''' <summary>A value of a unit family from one unit to another (family 30: a temperature difference).</summary>
    Friend Function ConvertUnitsInFamily(ByVal family As Integer, ByVal value As Double, _
                                         ByVal fromUnits As String, ByVal toUnits As String) As Double
        Select Case family
            Case 0
                Return Units.ConvertPressure(value, fromUnits, toUnits)
            Case 7
                Return Units.ConvertTemperature(value, fromUnits, toUnits, False)
            Case Else
                Return value * Units.GetConversionFactor(family, fromUnits, toUnits)
        End Select
    End Function

    ''' <summary>
    ''' Double-click on a grid cell: offers the other units of that property's family; the choice
    ''' converts the property's row or column (SetShownUnits).
    ''' </summary>
    Friend Sub ChangeCellUnits(ByVal row As Integer, ByVal col As Integer)
        If SteamMod.ResultsMatrix Is Nothing OrElse row < 0 OrElse col < 0 Then Return
        Dim ParamIndex As Integer = If(OutputOrder = rowcolEnum.rowcolColData, row, col)
        If ParamIndex < 1 OrElse ParamIndex > OutputData.ShownParameters.Length - 1 Then Return
        Dim Param As COutputParam = PropOutputParams(OutputData.ShownParameters(ParamIndex).PropertyIndex)
        If Not Param.UsesUnits Then
            Beep()
            Return
        End If

        UnitsMenu = New ContextMenuStrip
        For Each UnitName As String In Units.UnitFamily(Param.UnitType)
            Dim Item As ToolStripMenuItem = New ToolStripMenuItem(UnitName)
            Item.Checked = String.Equals(UnitName, OutputData.ShownParameters(ParamIndex).Units, StringComparison.OrdinalIgnoreCase)
            Item.Tag = ParamIndex
            AddHandler Item.Click, AddressOf UnitsMenu_Click
            UnitsMenu.Items.Add(Item)
        Next
        Dim Cell As Rectangle = MainForm.GRD_Output.GetCellDisplayRectangle(col, row, False)
        UnitsMenu.Show(MainForm.GRD_Output, Cell.Left, Cell.Bottom)
    End Sub

    Private Sub UnitsMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Item As ToolStripItem = CType(sender, ToolStripItem)
        SetShownUnits(CInt(Item.Tag), Item.Text)
    End Sub

    ''' <summary>Shows shown property ParamIndex in newUnits: its results are converted and the grid reloaded.</summary>
    Friend Sub SetShownUnits(ByVal ParamIndex As Integer, ByVal newUnits As String)
        Dim OldUnits As String = OutputData.ShownParameters(ParamIndex).Units
        Dim Param As COutputParam = PropOutputParams(OutputData.ShownParameters(ParamIndex).PropertyIndex)
        Dim Family As Integer = Param.UnitType
        Dim ColData As Boolean = OutputOrder = rowcolEnum.rowcolColData
        Dim Value As Double

        If String.Equals(OldUnits, newUnits, StringComparison.OrdinalIgnoreCase) Then Return
        For SetIndex As Integer = 1 To NumSetsShown()
            Value = If(ColData, SteamMod.ResultsMatrix(ParamIndex, SetIndex), SteamMod.ResultsMatrix(SetIndex, ParamIndex))
            If Value > GetSpecialOutputFlags(0, True) Then
                ' The two-point difference converts as a difference: by the factor alone.
                If OutputMode = inputmodeEnum.inputmodeTwoPoints AndAlso SetIndex = 3 Then
                    Value *= Units.GetConversionFactor(Family, OldUnits, newUnits)
                Else
                    Value = ConvertUnitsInFamily(Family, Value, OldUnits, newUnits)
                End If
                If ColData Then
                    SteamMod.ResultsMatrix(ParamIndex, SetIndex) = Value
                Else
                    SteamMod.ResultsMatrix(SetIndex, ParamIndex) = Value
                End If
            End If
        Next
        OutputData.ShownParameters(ParamIndex).Units = newUnits
        ModelSavedFlag = False
        LoadOutputGrid(OutputMode)
        SizeOutputGrid()
    End Sub

    ''' <summary>The selected cells as tab-separated lines on the clipboard; unselected cells inside the selection's span stay empty.</summary>
    Friend Sub OutputEditCopy(ByVal GRD As DataGridView)
        If GRD.SelectedCells.Count = 0 Then
            Beep()
            Return
        End If
        Dim firstRow As Integer = Integer.MaxValue, lastRow As Integer = -1
        Dim firstCol As Integer = Integer.MaxValue, lastCol As Integer = -1
        For Each C As DataGridViewCell In GRD.SelectedCells
            firstRow = Math.Min(firstRow, C.RowIndex)
            lastRow = Math.Max(lastRow, C.RowIndex)
            firstCol = Math.Min(firstCol, C.ColumnIndex)
            lastCol = Math.Max(lastCol, C.ColumnIndex)
        Next

        Dim text As New System.Text.StringBuilder
        For r As Integer = firstRow To lastRow
            For c As Integer = firstCol To lastCol
                If c > firstCol Then text.Append(vbTab)
                If GRD(c, r).Selected Then text.Append(Convert.ToString(GRD(c, r).Value).Replace(vbCrLf, " ").Trim())
            Next
            text.Append(vbCrLf)
        Next
        Clipboard.SetText(text.ToString())
    End Sub

#End Region

End Module
