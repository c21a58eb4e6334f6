''' <summary>
''' Main window of a steam-property calculator. Its properties wrap the input controls (input-mode
''' tab, two property selectors with unit lists, and value, range-end and increment text boxes) so
''' other code can read and set inputs as typed values. Menu, toolbar and button clicks are passed
''' on to helper routines. Most input changes follow one pattern: mark the project unsaved, clear
''' the output, then re-check whether Calculate is enabled. The Loading flag is shared by form load
''' and the output-grid selection handler so that selection changes made during load, or by the
''' handler itself, are ignored. Clicking Calculate fills the grid through
''' StmCalcWork.CalculateOutput, and selecting grid cells records which output property is selected.
''' </summary>
Friend Class StmCalcMain

    ''' <summary>
    ''' True while the form loads and while the grid selection handler runs;
    ''' GRD_Output_SelectionChanged returns at once while it is set, which stops its own cell
    ''' selections from re-entering it.
    ''' </summary>
    Friend Loading As Boolean
    Friend Const DefaultProperty1Type As propertyEnum = propertyEnum.propertyPressure
    Friend Const DefaultProperty2Type As propertyEnum = propertyEnum.propertyTemperature
    ''' <summary>
    ''' The four recent-file menu items in index order 0 to 3. The array is built at the start of
    ''' Load, so RecentFile and ShowRecentFile need Load to have run.
    ''' </summary>
    Private CM_MenuStrip_RecentFiles As ToolStripItem()
    Friend PrintFormats() As FlagNameType
    Friend PrintSectionsOnNewPages As Boolean
    ''' <summary>
    ''' Index into PropOutputParams (0 to 25) of the property whose DisplayOrder matches the single
    ''' grid row or column selected; it keeps its previous value when no entry matches.
    ''' </summary>
    Friend SelectedProperty As Integer
    ''' <summary>
    ''' Default indexed property over the recent-file menu texts; the setter ignores an index
    ''' outside 0 to Count-1, so with four items an index of 4 changes nothing.
    ''' </summary>
    Friend Default Property RecentFile(ByVal Index As Integer) As String
        Get
            Return CM_MenuStrip_RecentFiles(Index).Text
        End Get
        Set(ByVal value As String)
            If Index >= 0 AndAlso Index < CM_MenuStrip_RecentFiles.Count() Then
                CM_MenuStrip_RecentFiles(Index).Text = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Showing any recent file also shows the separator, so the separator appears as soon as one
    ''' entry is visible; an out-of-range index does nothing.
    ''' </summary>
    Friend Sub ShowRecentFile(ByVal Index As Integer)
        If Index >= 0 AndAlso Index < CM_MenuStrip_RecentFiles.Count() Then
            CM_MenuStrip_RecentFiles(Index).Visible = True
            CM_MenuStrip_RecentFileSeparator.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Default names come from fixed PropOutputParams slots: slot 1 for the first property and slot
    ''' 2 for the second.
    ''' </summary>
    Friend ReadOnly Property DefaultProperty1Name() As String
        Get
            Return PropOutputParams(1).OutputCtrlName
        End Get
    End Property
    Friend ReadOnly Property DefaultProperty2Name() As String
        Get
            Return PropOutputParams(2).OutputCtrlName
        End Get
    End Property
    ''' <summary>
    ''' RowColOrder holds two settings: entry 0 is used in single-input mode and entry 1 in every
    ''' other mode. The mode is read through MainForm.
    ''' </summary>
    Friend ReadOnly Property RowColumnOrder() As rowcolEnum
        Get
            Return OutputData.RowColOrder(If(MainForm.InputMode = inputmodeEnum.inputmodeSingle, 0, 1))
        End Get
    End Property
    ''' <summary>
    ''' Maps the mode directly onto the tab index, so the cast depends on inputmodeEnum values
    ''' matching the tab order.
    ''' </summary>
    Friend Property InputMode() As inputmodeEnum
        Get
            Return CType(TAB_InputMode.SelectedIndex, inputmodeEnum)
        End Get
        Set(ByVal value As inputmodeEnum)
            TAB_InputMode.SelectedIndex = value
        End Set
    End Property
    ''' <summary>
    ''' The selected combo value is cast to propertyEnum; the setter selects the combo item by that
    ''' enum value.
    ''' </summary>
    Friend Property Property1Type() As propertyEnum
        Get
            Return CType(CMB_Property1.RENVEVIAListSelectedValue(), propertyEnum)
        End Get
        Set(ByVal value As propertyEnum)
            CMB_Property1.RENVEVIAListSetSelectedItem(value)
        End Set
    End Property
    Friend ReadOnly Property Property1Name() As String
        Get
            Return CMB_Property1.RENVEVIAListSelectedNameText()
        End Get
    End Property
    Friend Property Property2Type() As propertyEnum
        Get
            Return CType(CMB_Property2.RENVEVIAListSelectedValue(), propertyEnum)
        End Get
        Set(ByVal value As propertyEnum)
            CMB_Property2.RENVEVIAListSetSelectedItem(value)
        End Set
    End Property
    Friend ReadOnly Property Property2Name() As String
        Get
            Return CMB_Property2.RENVEVIAListSelectedNameText()
        End Get
    End Property
    ''' <summary>
    ''' Units are handled by display text, not by an enum, in both directions.
    ''' </summary>
    Friend Property Property1Units() As String
        Get
            Return CMB_Property1Units.RENVEVIAListSelectedNameText()
        End Get
        Set(ByVal value As String)
            CMB_Property1Units.RENVEVIAListSetSelectedItem(value)
        End Set
    End Property
    Friend Property Property2Units() As String
        Get
            Return CMB_Property2Units.RENVEVIAListSelectedNameText()
        End Get
        Set(ByVal value As String)
            CMB_Property2Units.RENVEVIAListSetSelectedItem(value)
        End Set
    End Property
    ''' <summary>
    ''' The six value properties share one pattern: the getter parses the text box with
    ''' CDouble(text, False, False), and the setter writes value.ToString(), which uses the current
    ''' culture's number format.
    ''' </summary>
    Friend Property Property1Value1() As Double
        Get
            Return CDouble(TXT_Property1Value1.Text, False, False)
        End Get
        Set(ByVal value As Double)
            TXT_Property1Value1.Text = value.ToString()
        End Set
    End Property
    Friend Property Property1Value2() As Double
        Get
            Return CDouble(TXT_Property1Value2.Text, False, False)
        End Get
        Set(ByVal value As Double)
            TXT_Property1Value2.Text = value.ToString()
        End Set
    End Property
    Friend Property Property1Increment() As Double
        Get
            Return CDouble(TXT_Property1Inc.Text, False, False)
        End Get
        Set(ByVal value As Double)
            TXT_Property1Inc.Text = value.ToString()
        End Set
    End Property
    Friend Property Property2Value1() As Double
        Get
            Return CDouble(TXT_Property2Value1.Text, False, False)
        End Get
        Set(ByVal value As Double)
            TXT_Property2Value1.Text = value.ToString()
        End Set
    End Property
    Friend Property Property2Value2() As Double
        Get
            Return CDouble(TXT_Property2Value2.Text, False, False)
        End Get
        Set(ByVal value As Double)
            TXT_Property2Value2.Text = value.ToString()
        End Set
    End Property
    Friend Property Property2Increment() As Double
        Get
            Return CDouble(TXT_Property2Inc.Text, False, False)
        End Get
        Set(ByVal value As Double)
            TXT_Property2Inc.Text = value.ToString()
        End Set
    End Property
#Region " User Interface Menu Commands "
#Region " File Menu Commands "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' CancelAction(True) returning True aborts the new project. After the reset, ModelSavedFlag is
    ''' set True so the fresh, untouched project does not count as unsaved.
    ''' </summary>
    Private Sub New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_New.Click
        If CancelAction(True) Then Return
        InitializeProjectObjects()
        NewProject()
        ModelSavedFlag = True
    End Sub
    Private Sub Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_Open.Click, CM_ToolStrip_Open.Click
        OpenProjectDialog()
    End Sub
    Private Sub Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_Save.Click, CM_ToolStrip_Save.Click
        SaveProjectDialog(False)
    End Sub
    Private Sub SaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_SaveAs.Click
        SaveProjectAsDialog(False)
    End Sub
    Private Sub SaveOutput_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_SaveOutput.Click
        SaveOutputDialog()
    End Sub
    Private Sub SaveOutputAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_SaveOutputAs.Click
        SaveOutputAsDialog()
    End Sub
    Private Sub ExportOutput_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_ExportOutput.Click
        ExportOutputDialog()
    End Sub
    Private Sub Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_Print.Click, CM_ToolStrip_Print.Click
        ShowPrintPreview()
    End Sub
    Private Sub Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_Exit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Menu items 1 to 4 map to zero-based indexes 0 to 3, the same indexing that RecentFile uses.
    ''' </summary>
    Private Sub RecentFile1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_RecentFile1.Click
        OpenRecentFile(0)
    End Sub
    Private Sub RecentFile2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_RecentFile2.Click
        OpenRecentFile(1)
    End Sub
    Private Sub RecentFile3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_RecentFile3.Click
        OpenRecentFile(2)
    End Sub
    Private Sub RecentFile4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_RecentFile4.Click
        OpenRecentFile(3)
    End Sub
    Private Sub CreatePDF_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
#End Region
#Region " Edit Menu Commands "
    ''' <summary>
    ''' Cut acts only on a focused text box; for any other control it beeps.
    ''' </summary>
    Private Sub Cut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_Cut.Click, CM_ToolStrip_Cut.Click
        If TypeOf ActiveControl Is TextBox Then
            Dim TXT As TextBox = DirectCast(ActiveControl, TextBox)
            TXT.Cut()
        Else
            Beep()
        End If
    End Sub
    ''' <summary>
    ''' Text boxes copy their own selection; the output grid is copied through OutputEditCopy; any
    ''' other control beeps.
    ''' </summary>
    Private Sub Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_Copy.Click, CM_ToolStrip_Copy.Click
        If TypeOf ActiveControl Is TextBox Then
            Dim TXT As TextBox = DirectCast(ActiveControl, TextBox)
            TXT.Copy()
        ElseIf TypeOf ActiveControl Is DataGridView Then
            Dim GRD As DataGridView = DirectCast(ActiveControl, DataGridView)
            OutputEditCopy(GRD)
        Else
            Beep()
        End If
    End Sub
    ''' <summary>
    ''' Unlike Cut and Copy, Paste does nothing at all, without a beep, when the focus is not in a
    ''' text box.
    ''' </summary>
    Private Sub Paste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_Paste.Click, CM_ToolStrip_Paste.Click
        If TypeOf ActiveControl Is TextBox Then
            Dim TXT As TextBox = DirectCast(ActiveControl, TextBox)
            TXT.Paste()
        End If
    End Sub
    Private Sub ClearAllFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_ClearAllFields.Click
        ClearAllFields()
    End Sub
#End Region
#Region " Options Menu Commands "
    Private Sub OutputControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_OutputControl.Click, CM_ToolStrip_OutputControl.Click
        ShowOutputControl()
    End Sub
    Private Sub UnitPrefs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_UnitPrefs.Click, CM_ToolStrip_UnitPrefs.Click
        ShowUnitPrefs()
    End Sub
    ''' <summary>
    ''' The ASME and NBS items work as a two-way choice: checking one unchecks the other, and
    ''' CalcASME records the choice. The output is cleared because any shown results came from the
    ''' other table set.
    ''' </summary>
    Private Sub ASME_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_ASME.Click
        CM_MenuStrip_ASME.Checked = True
        CM_MenuStrip_NBS.Checked = False
        LBL_PropertySourceName.Text = "ASME Steam Tables (IAPWS-IF97)"
        CalcASME = True
        ClearOutput()
    End Sub
    Private Sub NBS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_NBS.Click
        CM_MenuStrip_ASME.Checked = False
        CM_MenuStrip_NBS.Checked = True
        LBL_PropertySourceName.Text = "NBS Steam Tables (1984)"
        CalcASME = False
        ClearOutput()
    End Sub
    Private Sub CreateGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_CreateGraph.Click, CM_ToolStrip_CreateGraph.Click
        CreateGraph()
    End Sub
    Private Sub PrintContent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_PrintContent.Click
        PrintContentDialog()
    End Sub
    Private Sub Calculator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_Calculator.Click
        OpenCalculator()
    End Sub
#End Region
#Region " Help Menu Commands "
    Private Sub eLicenseInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowLicenseManager()
    End Sub
    Private Sub ContentsAndIndex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_ContentsAndIndex.Click
        GetHelp(Me, Nothing)
    End Sub
    Private Sub HowToOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_HowToOrder.Click
        ShowOrderForm()
    End Sub
    Private Sub TechSupport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_TechSupport.Click
        ShowSupportForm()
    End Sub
    Private Sub AboutApp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_AboutApp.Click
        ShowAboutForm()
    End Sub
#End Region
#End Region
    ''' <summary>
    ''' When EXE_Mode is set, On Error Resume Next lets each following statement run even if an
    ''' earlier one raises an error.
    ''' </summary>
    Private Sub TAB_InputMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TAB_InputMode.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next
        SetInputControls()
        BTN_Calculate.Enabled = CheckCalcButtonEnabled()
    End Sub
    ''' <summary>
    ''' Closing is cancelled if CancelAction cancels or Quit returns False; because of OrElse, Quit
    ''' is not called once CancelAction has already cancelled.
    ''' </summary>
    Private Sub StmCalcMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If CancelAction(True) OrElse Not Quit(False, True) Then e.Cancel = True
    End Sub
    Private Sub StmCalcMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Built before any other step so that RecentFile and ShowRecentFile have menu items to
        ' index.
        Me.CM_MenuStrip_RecentFiles = New ToolStripItem() {CM_MenuStrip_RecentFile1, CM_MenuStrip_RecentFile2, CM_MenuStrip_RecentFile3, CM_MenuStrip_RecentFile4}
        Loading = True
        ' Fixing the minimum size at the designed size lets the window grow but never shrink below
        ' its layout.
        Me.MinimumSize = Me.Size
        SetFonts(Me)
        ReadApplicationInitializationFile()
        InitializeProjectObjects()
        InitialInfo()
        NewProject()
        SetupPrintFormatting()
        SetInputControls()
        ' DoubleBuffered is a protected Control property, so it is set through reflection with
        ' NonPublic binding to cut flicker when the grid redraws.
        GRD_Output.GetType().InvokeMember("DoubleBuffered", _
 Reflection.BindingFlags.SetProperty Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, _
 GRD_Output, New Object() {True})
        ' Cleared only after every setup step, so grid selection events raised during setup are
        ' ignored.
        Loading = False
    End Sub
    ''' <summary>
    ''' A new first property reloads the second property's choices with LoadInputStateSelections(2,
    ''' False) and then the units of both combos, because the second property's options follow the
    ''' first. Only the first property's value boxes are cleared.
    ''' </summary>
    Private Sub CMB_Property1_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Property1.SelectionChangeCommitted
        If EXE_Mode Then On Error Resume Next
        ModelSavedFlag = False
        LoadInputStateSelections(2, False)
        LoadStateUnits(CMB_Property1, CMB_Property1Units)
        LoadStateUnits(CMB_Property2, CMB_Property2Units)
        SetInputControls()
        TXT_Property1Value1.Clear()
        TXT_Property1Value2.Clear()
        TXT_Property1Inc.Clear()
        ClearOutput()
        BTN_Calculate.Enabled = CheckCalcButtonEnabled()
        ' Focus moves only when the box is visible and enabled, since focusing a hidden or
        ' disabled box would have no effect.
        If TXT_Property1Value1.Visible And TXT_Property1Value1.Enabled Then TXT_Property1Value1.Focus()
    End Sub
    ''' <summary>
    ''' A new second property affects only its own units and value boxes; the first property's
    ''' inputs are kept.
    ''' </summary>
    Private Sub CMB_Property2_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Property2.SelectionChangeCommitted
        If EXE_Mode Then On Error Resume Next
        ModelSavedFlag = False
        LoadStateUnits(CMB_Property2, CMB_Property2Units)
        SetInputControls()
        TXT_Property2Value1.Clear()
        TXT_Property2Value2.Clear()
        TXT_Property2Inc.Clear()
        ClearOutput()
        BTN_Calculate.Enabled = CheckCalcButtonEnabled()
        If TXT_Property2Value1.Visible And TXT_Property2Value1.Enabled Then TXT_Property2Value1.Focus()
    End Sub
    ''' <summary>
    ''' A unit change keeps the entered values but makes the shown output stale, so the output is
    ''' cleared.
    ''' </summary>
    Private Sub CMB_Property1Units_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Property1Units.SelectionChangeCommitted
        ClearOutput()
        ModelSavedFlag = False
    End Sub
    Private Sub CMB_Property2Units_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Property2Units.SelectionChangeCommitted
        ClearOutput()
        ModelSavedFlag = False
    End Sub
#Region " Calculate Button "
    ''' <summary>
    ''' Friend, and also reached through PerformClick when Enter is pressed. The Graph button is
    ''' enabled only after a successful calculation in second-range mode; this handler never
    ''' disables it.
    ''' </summary>
    Friend Sub BTN_Calculate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Calculate.Click
        If StmCalcWork.CalculateOutput Then
            GRD_Output.ClearSelection()
            If InputMode = inputmodeEnum.inputmode2ndRange Then
                BTN_Graph.Enabled = True
            End If
        End If
    End Sub
#End Region
#Region " Output Grid "
    ''' <summary>
    ''' The clicked cell's row and column indexes are passed straight to ChangeCellUnits.
    ''' </summary>
    Private Sub GRD_Output_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GRD_Output.CellDoubleClick
        ChangeCellUnits(e.RowIndex, e.ColumnIndex)
    End Sub
    Private Sub GRD_Output_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_Output.SelectionChanged
        If Loading Then Return
        ' Set so that the cell selections below, which raise SelectionChanged again, return at
        ' once instead of recursing.
        Loading = True
        Dim I, J As Integer
        ' Row 0 and column 0 act as headers. Cell (0,0) selects everything, a column-0 cell
        ' selects its row from column 1 onward, and a row-0 cell selects its column from row 1
        ' onward.
        For Each C As DataGridViewCell In GRD_Output.SelectedCells
            If C.ColumnIndex = 0 AndAlso C.RowIndex = 0 Then
                GRD_Output.SelectAll()
            ElseIf C.ColumnIndex = 0 Then
                For J = 1 To GRD_Output.ColumnCount - 1
                    GRD_Output.Rows(C.RowIndex).Cells(J).Selected = True
                Next
            ElseIf C.RowIndex = 0 Then
                For I = 1 To GRD_Output.RowCount - 1
                    GRD_Output.Rows(I).Cells(C.ColumnIndex).Selected = True
                Next
            End If
        Next
        ' Ind starts at -1, takes the first selected cell's row (column-data order) or column, and
        ' drops to 0 once cells span more than one. For example, cells in rows 3 and 3 give 3,
        ' while rows 3 and 5 give 0.
        Dim Ind As Integer = -1
        For Each C As DataGridViewCell In GRD_Output.SelectedCells
            If RowColumnOrder = rowcolEnum.rowcolColData Then
                If Ind = -1 Then
                    Ind = C.RowIndex
                ElseIf Ind <> C.RowIndex Then
                    Ind = 0
                End If
            Else
                If Ind = -1 Then
                    Ind = C.ColumnIndex
                ElseIf Ind <> C.ColumnIndex Then
                    Ind = 0
                End If
            End If
        Next
        ' Scans the 26 slots 0 to 25 and takes the first whose DisplayOrder equals Ind. When Ind
        ' is 0, the match is whichever slot has DisplayOrder 0. With no selected cells Ind stays
        ' -1 and matches only a slot whose DisplayOrder is -1.
        For J = 0 To 25
            If PropOutputParams(J).DisplayOrder = Ind Then
                SelectedProperty = J
                Exit For
            End If
        Next
        Loading = False
    End Sub
#End Region
    ''' <summary>
    ''' Pressing Enter in any of the six value boxes acts like clicking Calculate when it is
    ''' enabled, and beeps otherwise.
    ''' </summary>
    Private Sub TXT_EnterPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_Property2Inc.KeyDown, TXT_Property2Value2.KeyDown, TXT_Property2Value1.KeyDown, TXT_Property1Value1.KeyDown, TXT_Property1Inc.KeyDown, TXT_Property1Value2.KeyDown
        If e.KeyCode = Keys.Enter Then
            If BTN_Calculate.Enabled Then
                BTN_Calculate.PerformClick()
            Else
                Beep()
            End If
        End If
    End Sub
    Private Sub HomePage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_HomePage.Click
        ShowHomePage()
    End Sub
    Private Sub LatestRelease_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CM_MenuStrip_LatestRelease.Click
        ShowLatestRelease()
    End Sub
    Private Sub BTN_Tester_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim F As New OrderForm
        F.ShowDialog()
    End Sub
    ''' <summary>
    ''' All six value boxes share one handler, so every edit goes through InputTextChanged.
    ''' </summary>
    Private Sub TXT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Property2Inc.TextChanged, TXT_Property2Value2.TextChanged, TXT_Property2Value1.TextChanged, TXT_Property1Value2.TextChanged, TXT_Property1Value1.TextChanged, TXT_Property1Inc.TextChanged
        InputTextChanged()
    End Sub
    ''' <summary>
    ''' The Graph button and the Create Graph menu and toolbar items all call the same CreateGraph
    ''' routine.
    ''' </summary>
    Private Sub BTN_Graph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Graph.Click
        CreateGraph()
    End Sub
End Class
