<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StmCalcMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StmCalcMain))
        Me.TAB_InputMode = New System.Windows.Forms.TabControl
        Me.TAB_InputMode_Page0 = New System.Windows.Forms.TabPage
        Me.TAB_InputMode_Page1 = New System.Windows.Forms.TabPage
        Me.TAB_InputMode_Page2 = New System.Windows.Forms.TabPage
        Me.GRD_Output = New System.Windows.Forms.DataGridView
        Me.LBL_PropertySource = New System.Windows.Forms.Label
        Me.LBL_PropertySourceName = New System.Windows.Forms.Label
        Me.LBL_DemoInfo = New System.Windows.Forms.Label
        Me.CM_ToolStrip = New System.Windows.Forms.ToolStrip
        Me.CM_ToolStrip_Open = New System.Windows.Forms.ToolStripButton
        Me.CM_ToolStrip_Save = New System.Windows.Forms.ToolStripButton
        Me.CM_ToolStrip_Separator0 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_ToolStrip_Print = New System.Windows.Forms.ToolStripButton
        Me.CM_ToolStrip_Separator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_ToolStrip_Cut = New System.Windows.Forms.ToolStripButton
        Me.CM_ToolStrip_Copy = New System.Windows.Forms.ToolStripButton
        Me.CM_ToolStrip_Paste = New System.Windows.Forms.ToolStripButton
        Me.CM_ToolStrip_Separator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_ToolStrip_OutputControl = New System.Windows.Forms.ToolStripButton
        Me.CM_ToolStrip_UnitPrefs = New System.Windows.Forms.ToolStripButton
        Me.CM_ToolStrip_Separator3 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_ToolStrip_CreateGraph = New System.Windows.Forms.ToolStripButton
        Me.CM_MenuStrip = New System.Windows.Forms.MenuStrip
        Me.CM_MenuStrip_File = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_New = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_Save = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_SaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_SaveOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_SaveOutputAs = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_ExportOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator3 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_Print = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator4 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_RecentFile1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_RecentFile2 = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_RecentFile3 = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_RecentFile4 = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_RecentFileSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Cut = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Copy = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Paste = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_ClearAllFields = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Options = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_OutputControl = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_UnitPrefs = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator7 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_SelectDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_ASME = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_NBS = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator8 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_CreateGraph = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator9 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_PrintContent = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator10 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_Calculator = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Help = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_ContentsAndIndex = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_HowToOrder = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_TechSupport = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator12 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_HomePage = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_LatestRelease = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_MenuStrip_Separator13 = New System.Windows.Forms.ToolStripSeparator
        Me.CM_MenuStrip_AboutApp = New System.Windows.Forms.ToolStripMenuItem
        Me.BTN_Calculate = New System.Windows.Forms.Button
        Me.LBL_Property1 = New System.Windows.Forms.Label
        Me.LBL_Property2 = New System.Windows.Forms.Label
        Me.LBL_Property2Value1 = New System.Windows.Forms.Label
        Me.LBL_Property1Value1 = New System.Windows.Forms.Label
        Me.TXT_Property1Value1 = New System.Windows.Forms.TextBox
        Me.TXT_Property2Value1 = New System.Windows.Forms.TextBox
        Me.LBL_Property2Value2 = New System.Windows.Forms.Label
        Me.TXT_Property1Value2 = New System.Windows.Forms.TextBox
        Me.LBL_Property1Value2 = New System.Windows.Forms.Label
        Me.TXT_Property2Value2 = New System.Windows.Forms.TextBox
        Me.LBL_Property1Inc = New System.Windows.Forms.Label
        Me.LBL_Property2Inc = New System.Windows.Forms.Label
        Me.TXT_Property1Inc = New System.Windows.Forms.TextBox
        Me.TXT_Property2Inc = New System.Windows.Forms.TextBox
        Me.LBL_Property1Sat = New System.Windows.Forms.Label
        Me.LBL_Property2Sat = New System.Windows.Forms.Label
        Me.BTN_Graph = New System.Windows.Forms.Button
        Me.CMB_Property2Units = New RENVEVIAComboBox
        Me.CMB_Property1Units = New RENVEVIAComboBox
        Me.CMB_Property2 = New RENVEVIAComboBox
        Me.PNL_Property2 = New RENVEVIAPanel
        Me.CMB_Property1 = New RENVEVIAComboBox
        Me.PNL_Property1 = New RENVEVIAPanel
        Me.TAB_InputMode.SuspendLayout()
        CType(Me.GRD_Output, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CM_ToolStrip.SuspendLayout()
        Me.CM_MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TAB_InputMode
        '
        Me.TAB_InputMode.Controls.Add(Me.TAB_InputMode_Page0)
        Me.TAB_InputMode.Controls.Add(Me.TAB_InputMode_Page1)
        Me.TAB_InputMode.Controls.Add(Me.TAB_InputMode_Page2)
        Me.TAB_InputMode.Location = New System.Drawing.Point(12, 61)
        Me.TAB_InputMode.Name = "TAB_InputMode"
        Me.TAB_InputMode.SelectedIndex = 0
        Me.TAB_InputMode.Size = New System.Drawing.Size(466, 179)
        Me.TAB_InputMode.TabIndex = 0
        Me.TAB_InputMode.TabStop = False
        '
        'TAB_InputMode_Page0
        '
        Me.TAB_InputMode_Page0.Location = New System.Drawing.Point(4, 22)
        Me.TAB_InputMode_Page0.Name = "TAB_InputMode_Page0"
        Me.TAB_InputMode_Page0.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_InputMode_Page0.Size = New System.Drawing.Size(458, 153)
        Me.TAB_InputMode_Page0.TabIndex = 0
        Me.TAB_InputMode_Page0.Text = "Single Point"
        Me.TAB_InputMode_Page0.UseVisualStyleBackColor = True
        '
        'TAB_InputMode_Page1
        '
        Me.TAB_InputMode_Page1.Location = New System.Drawing.Point(4, 22)
        Me.TAB_InputMode_Page1.Name = "TAB_InputMode_Page1"
        Me.TAB_InputMode_Page1.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_InputMode_Page1.Size = New System.Drawing.Size(458, 153)
        Me.TAB_InputMode_Page1.TabIndex = 1
        Me.TAB_InputMode_Page1.Text = "Two Points"
        Me.TAB_InputMode_Page1.UseVisualStyleBackColor = True
        '
        'TAB_InputMode_Page2
        '
        Me.TAB_InputMode_Page2.Location = New System.Drawing.Point(4, 22)
        Me.TAB_InputMode_Page2.Name = "TAB_InputMode_Page2"
        Me.TAB_InputMode_Page2.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_InputMode_Page2.Size = New System.Drawing.Size(458, 153)
        Me.TAB_InputMode_Page2.TabIndex = 2
        Me.TAB_InputMode_Page2.Text = "Range"
        Me.TAB_InputMode_Page2.UseVisualStyleBackColor = True
        '
        'GRD_Output
        '
        Me.GRD_Output.AllowUserToAddRows = False
        Me.GRD_Output.AllowUserToDeleteRows = False
        Me.GRD_Output.AllowUserToResizeColumns = False
        Me.GRD_Output.AllowUserToResizeRows = False
        Me.GRD_Output.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRD_Output.ColumnHeadersVisible = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GRD_Output.DefaultCellStyle = DataGridViewCellStyle1
        Me.GRD_Output.Location = New System.Drawing.Point(11, 250)
        Me.GRD_Output.Name = "GRD_Output"
        Me.GRD_Output.ReadOnly = True
        Me.GRD_Output.RowHeadersVisible = False
        Me.GRD_Output.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GRD_Output.Size = New System.Drawing.Size(583, 313)
        Me.GRD_Output.TabIndex = 0
        Me.GRD_Output.TabStop = False
        '
        'LBL_PropertySource
        '
        Me.LBL_PropertySource.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_PropertySource.AutoSize = True
        Me.LBL_PropertySource.Location = New System.Drawing.Point(12, 568)
        Me.LBL_PropertySource.Name = "LBL_PropertySource"
        Me.LBL_PropertySource.Size = New System.Drawing.Size(86, 13)
        Me.LBL_PropertySource.TabIndex = 2
        Me.LBL_PropertySource.Text = "Property Source:"
        '
        'LBL_PropertySourceName
        '
        Me.LBL_PropertySourceName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_PropertySourceName.Location = New System.Drawing.Point(96, 568)
        Me.LBL_PropertySourceName.Name = "LBL_PropertySourceName"
        Me.LBL_PropertySourceName.Size = New System.Drawing.Size(183, 13)
        Me.LBL_PropertySourceName.TabIndex = 3
        Me.LBL_PropertySourceName.Text = "ASME Steam Tables (IAPWS-IF97)"
        '
        'LBL_DemoInfo
        '
        Me.LBL_DemoInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_DemoInfo.ForeColor = System.Drawing.Color.Red
        Me.LBL_DemoInfo.Location = New System.Drawing.Point(273, 568)
        Me.LBL_DemoInfo.Name = "LBL_DemoInfo"
        Me.LBL_DemoInfo.Size = New System.Drawing.Size(325, 13)
        Me.LBL_DemoInfo.TabIndex = 4
        Me.LBL_DemoInfo.Text = "Input values have changed. Results are based on inputs shown."
        Me.LBL_DemoInfo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LBL_DemoInfo.Visible = False
        '
        'CM_ToolStrip
        '
        Me.CM_ToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.CM_ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CM_ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CM_ToolStrip_Open, Me.CM_ToolStrip_Save, Me.CM_ToolStrip_Separator0, Me.CM_ToolStrip_Print, Me.CM_ToolStrip_Separator1, Me.CM_ToolStrip_Cut, Me.CM_ToolStrip_Copy, Me.CM_ToolStrip_Paste, Me.CM_ToolStrip_Separator2, Me.CM_ToolStrip_OutputControl, Me.CM_ToolStrip_UnitPrefs, Me.CM_ToolStrip_Separator3, Me.CM_ToolStrip_CreateGraph})
        Me.CM_ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.CM_ToolStrip.Name = "CM_ToolStrip"
        Me.CM_ToolStrip.Padding = New System.Windows.Forms.Padding(4, 0, 1, 0)
        Me.CM_ToolStrip.Size = New System.Drawing.Size(609, 25)
        Me.CM_ToolStrip.TabIndex = 5
        Me.CM_ToolStrip.Text = "ToolStrip"
        '
        'CM_ToolStrip_Open
        '
        Me.CM_ToolStrip_Open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CM_ToolStrip_Open.Image = My.Resources.Resources.Open
        Me.CM_ToolStrip_Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CM_ToolStrip_Open.Name = "CM_ToolStrip_Open"
        Me.CM_ToolStrip_Open.Size = New System.Drawing.Size(23, 22)
        Me.CM_ToolStrip_Open.Text = "Open"
        '
        'CM_ToolStrip_Save
        '
        Me.CM_ToolStrip_Save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CM_ToolStrip_Save.Image = My.Resources.Resources.Save
        Me.CM_ToolStrip_Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CM_ToolStrip_Save.Name = "CM_ToolStrip_Save"
        Me.CM_ToolStrip_Save.Size = New System.Drawing.Size(23, 22)
        Me.CM_ToolStrip_Save.Text = "Save"
        '
        'CM_ToolStrip_Separator0
        '
        Me.CM_ToolStrip_Separator0.Name = "CM_ToolStrip_Separator0"
        Me.CM_ToolStrip_Separator0.Size = New System.Drawing.Size(6, 25)
        '
        'CM_ToolStrip_Print
        '
        Me.CM_ToolStrip_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CM_ToolStrip_Print.Image = My.Resources.Resources.Print
        Me.CM_ToolStrip_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CM_ToolStrip_Print.Name = "CM_ToolStrip_Print"
        Me.CM_ToolStrip_Print.Size = New System.Drawing.Size(23, 22)
        Me.CM_ToolStrip_Print.Text = "Print"
        '
        'CM_ToolStrip_Separator1
        '
        Me.CM_ToolStrip_Separator1.Name = "CM_ToolStrip_Separator1"
        Me.CM_ToolStrip_Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'CM_ToolStrip_Cut
        '
        Me.CM_ToolStrip_Cut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CM_ToolStrip_Cut.Image = My.Resources.Resources.Cut
        Me.CM_ToolStrip_Cut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CM_ToolStrip_Cut.Name = "CM_ToolStrip_Cut"
        Me.CM_ToolStrip_Cut.Size = New System.Drawing.Size(23, 22)
        Me.CM_ToolStrip_Cut.Text = "Cut"
        '
        'CM_ToolStrip_Copy
        '
        Me.CM_ToolStrip_Copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CM_ToolStrip_Copy.Image = My.Resources.Resources.Copy
        Me.CM_ToolStrip_Copy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CM_ToolStrip_Copy.Name = "CM_ToolStrip_Copy"
        Me.CM_ToolStrip_Copy.Size = New System.Drawing.Size(23, 22)
        Me.CM_ToolStrip_Copy.Text = "Copy"
        '
        'CM_ToolStrip_Paste
        '
        Me.CM_ToolStrip_Paste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CM_ToolStrip_Paste.Image = My.Resources.Resources.Paste
        Me.CM_ToolStrip_Paste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CM_ToolStrip_Paste.Name = "CM_ToolStrip_Paste"
        Me.CM_ToolStrip_Paste.Size = New System.Drawing.Size(23, 22)
        Me.CM_ToolStrip_Paste.Text = "Paste"
        '
        'CM_ToolStrip_Separator2
        '
        Me.CM_ToolStrip_Separator2.Name = "CM_ToolStrip_Separator2"
        Me.CM_ToolStrip_Separator2.Size = New System.Drawing.Size(6, 25)
        '
        'CM_ToolStrip_OutputControl
        '
        Me.CM_ToolStrip_OutputControl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CM_ToolStrip_OutputControl.Image = CType(resources.GetObject("CM_ToolStrip_OutputControl.Image"), System.Drawing.Image)
        Me.CM_ToolStrip_OutputControl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CM_ToolStrip_OutputControl.Name = "CM_ToolStrip_OutputControl"
        Me.CM_ToolStrip_OutputControl.Size = New System.Drawing.Size(23, 22)
        Me.CM_ToolStrip_OutputControl.Text = "Output Control"
        '
        'CM_ToolStrip_UnitPrefs
        '
        Me.CM_ToolStrip_UnitPrefs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CM_ToolStrip_UnitPrefs.Image = My.Resources.Resources.UnitPrefs
        Me.CM_ToolStrip_UnitPrefs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CM_ToolStrip_UnitPrefs.Name = "CM_ToolStrip_UnitPrefs"
        Me.CM_ToolStrip_UnitPrefs.Size = New System.Drawing.Size(23, 22)
        Me.CM_ToolStrip_UnitPrefs.Text = "Unit Preferences"
        '
        'CM_ToolStrip_Separator3
        '
        Me.CM_ToolStrip_Separator3.Name = "CM_ToolStrip_Separator3"
        Me.CM_ToolStrip_Separator3.Size = New System.Drawing.Size(6, 25)
        Me.CM_ToolStrip_Separator3.Visible = False
        '
        'CM_ToolStrip_CreateGraph
        '
        Me.CM_ToolStrip_CreateGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CM_ToolStrip_CreateGraph.Enabled = False
        Me.CM_ToolStrip_CreateGraph.Image = My.Resources.Resources.CreateGraph
        Me.CM_ToolStrip_CreateGraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CM_ToolStrip_CreateGraph.Name = "CM_ToolStrip_CreateGraph"
        Me.CM_ToolStrip_CreateGraph.Size = New System.Drawing.Size(23, 22)
        Me.CM_ToolStrip_CreateGraph.Text = "Create Graph"
        Me.CM_ToolStrip_CreateGraph.Visible = False
        '
        'CM_MenuStrip
        '
        Me.CM_MenuStrip.GripMargin = New System.Windows.Forms.Padding(2)
        Me.CM_MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CM_MenuStrip_File, Me.CM_MenuStrip_Edit, Me.CM_MenuStrip_Options, Me.CM_MenuStrip_Help})
        Me.CM_MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.CM_MenuStrip.Name = "CM_MenuStrip"
        Me.CM_MenuStrip.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.CM_MenuStrip.Size = New System.Drawing.Size(609, 24)
        Me.CM_MenuStrip.TabIndex = 6
        Me.CM_MenuStrip.Text = "MenuStrip"
        '
        'CM_MenuStrip_File
        '
        Me.CM_MenuStrip_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CM_MenuStrip_New, Me.CM_MenuStrip_Open, Me.CM_MenuStrip_Separator1, Me.CM_MenuStrip_Save, Me.CM_MenuStrip_SaveAs, Me.CM_MenuStrip_Separator2, Me.CM_MenuStrip_SaveOutput, Me.CM_MenuStrip_SaveOutputAs, Me.CM_MenuStrip_ExportOutput, Me.CM_MenuStrip_Separator3, Me.CM_MenuStrip_Print, Me.CM_MenuStrip_Separator4, Me.CM_MenuStrip_RecentFile1, Me.CM_MenuStrip_RecentFile2, Me.CM_MenuStrip_RecentFile3, Me.CM_MenuStrip_RecentFile4, Me.CM_MenuStrip_RecentFileSeparator, Me.CM_MenuStrip_Exit})
        Me.CM_MenuStrip_File.Name = "CM_MenuStrip_File"
        Me.CM_MenuStrip_File.Size = New System.Drawing.Size(37, 20)
        Me.CM_MenuStrip_File.Text = "&File"
        '
        'CM_MenuStrip_New
        '
        Me.CM_MenuStrip_New.Image = My.Resources.Resources.NewFile
        Me.CM_MenuStrip_New.Name = "CM_MenuStrip_New"
        Me.CM_MenuStrip_New.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.CM_MenuStrip_New.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_New.Text = "&New"
        '
        'CM_MenuStrip_Open
        '
        Me.CM_MenuStrip_Open.Image = My.Resources.Resources.Open
        Me.CM_MenuStrip_Open.Name = "CM_MenuStrip_Open"
        Me.CM_MenuStrip_Open.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.CM_MenuStrip_Open.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_Open.Text = "&Open..."
        '
        'CM_MenuStrip_Separator1
        '
        Me.CM_MenuStrip_Separator1.Name = "CM_MenuStrip_Separator1"
        Me.CM_MenuStrip_Separator1.Size = New System.Drawing.Size(190, 6)
        '
        'CM_MenuStrip_Save
        '
        Me.CM_MenuStrip_Save.Image = My.Resources.Resources.Save
        Me.CM_MenuStrip_Save.Name = "CM_MenuStrip_Save"
        Me.CM_MenuStrip_Save.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.CM_MenuStrip_Save.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_Save.Text = "&Save"
        '
        'CM_MenuStrip_SaveAs
        '
        Me.CM_MenuStrip_SaveAs.Image = My.Resources.Resources.SaveAs
        Me.CM_MenuStrip_SaveAs.Name = "CM_MenuStrip_SaveAs"
        Me.CM_MenuStrip_SaveAs.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_SaveAs.Text = "Save &As..."
        '
        'CM_MenuStrip_Separator2
        '
        Me.CM_MenuStrip_Separator2.Name = "CM_MenuStrip_Separator2"
        Me.CM_MenuStrip_Separator2.Size = New System.Drawing.Size(190, 6)
        '
        'CM_MenuStrip_SaveOutput
        '
        Me.CM_MenuStrip_SaveOutput.Name = "CM_MenuStrip_SaveOutput"
        Me.CM_MenuStrip_SaveOutput.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_SaveOutput.Text = "Sa&ve Output..."
        '
        'CM_MenuStrip_SaveOutputAs
        '
        Me.CM_MenuStrip_SaveOutputAs.Name = "CM_MenuStrip_SaveOutputAs"
        Me.CM_MenuStrip_SaveOutputAs.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_SaveOutputAs.Text = "Save O&utput As..."
        '
        'CM_MenuStrip_ExportOutput
        '
        Me.CM_MenuStrip_ExportOutput.Name = "CM_MenuStrip_ExportOutput"
        Me.CM_MenuStrip_ExportOutput.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_ExportOutput.Text = "&Export Output..."
        '
        'CM_MenuStrip_Separator3
        '
        Me.CM_MenuStrip_Separator3.Name = "CM_MenuStrip_Separator3"
        Me.CM_MenuStrip_Separator3.Size = New System.Drawing.Size(190, 6)
        '
        'CM_MenuStrip_Print
        '
        Me.CM_MenuStrip_Print.Image = My.Resources.Resources.Print
        Me.CM_MenuStrip_Print.Name = "CM_MenuStrip_Print"
        Me.CM_MenuStrip_Print.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.CM_MenuStrip_Print.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_Print.Text = "Print Previe&w..."
        '
        'CM_MenuStrip_Separator4
        '
        Me.CM_MenuStrip_Separator4.Name = "CM_MenuStrip_Separator4"
        Me.CM_MenuStrip_Separator4.Size = New System.Drawing.Size(190, 6)
        '
        'CM_MenuStrip_RecentFile1
        '
        Me.CM_MenuStrip_RecentFile1.Name = "CM_MenuStrip_RecentFile1"
        Me.CM_MenuStrip_RecentFile1.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_RecentFile1.Text = "&1 "
        Me.CM_MenuStrip_RecentFile1.Visible = False
        '
        'CM_MenuStrip_RecentFile2
        '
        Me.CM_MenuStrip_RecentFile2.Name = "CM_MenuStrip_RecentFile2"
        Me.CM_MenuStrip_RecentFile2.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_RecentFile2.Text = "&2 "
        Me.CM_MenuStrip_RecentFile2.Visible = False
        '
        'CM_MenuStrip_RecentFile3
        '
        Me.CM_MenuStrip_RecentFile3.Name = "CM_MenuStrip_RecentFile3"
        Me.CM_MenuStrip_RecentFile3.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_RecentFile3.Text = "&3 "
        Me.CM_MenuStrip_RecentFile3.Visible = False
        '
        'CM_MenuStrip_RecentFile4
        '
        Me.CM_MenuStrip_RecentFile4.Name = "CM_MenuStrip_RecentFile4"
        Me.CM_MenuStrip_RecentFile4.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_RecentFile4.Text = "&4 "
        Me.CM_MenuStrip_RecentFile4.Visible = False
        '
        'CM_MenuStrip_RecentFileSeparator
        '
        Me.CM_MenuStrip_RecentFileSeparator.Name = "CM_MenuStrip_RecentFileSeparator"
        Me.CM_MenuStrip_RecentFileSeparator.Size = New System.Drawing.Size(190, 6)
        Me.CM_MenuStrip_RecentFileSeparator.Visible = False
        '
        'CM_MenuStrip_Exit
        '
        Me.CM_MenuStrip_Exit.Name = "CM_MenuStrip_Exit"
        Me.CM_MenuStrip_Exit.Size = New System.Drawing.Size(193, 22)
        Me.CM_MenuStrip_Exit.Text = "E&xit"
        '
        'CM_MenuStrip_Edit
        '
        Me.CM_MenuStrip_Edit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CM_MenuStrip_Cut, Me.CM_MenuStrip_Copy, Me.CM_MenuStrip_Paste, Me.CM_MenuStrip_Separator, Me.CM_MenuStrip_ClearAllFields})
        Me.CM_MenuStrip_Edit.Name = "CM_MenuStrip_Edit"
        Me.CM_MenuStrip_Edit.Size = New System.Drawing.Size(39, 20)
        Me.CM_MenuStrip_Edit.Text = "&Edit"
        '
        'CM_MenuStrip_Cut
        '
        Me.CM_MenuStrip_Cut.Image = My.Resources.Resources.Cut
        Me.CM_MenuStrip_Cut.Name = "CM_MenuStrip_Cut"
        Me.CM_MenuStrip_Cut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CM_MenuStrip_Cut.Size = New System.Drawing.Size(151, 22)
        Me.CM_MenuStrip_Cut.Text = "Cu&t"
        '
        'CM_MenuStrip_Copy
        '
        Me.CM_MenuStrip_Copy.Image = My.Resources.Resources.Copy
        Me.CM_MenuStrip_Copy.Name = "CM_MenuStrip_Copy"
        Me.CM_MenuStrip_Copy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CM_MenuStrip_Copy.Size = New System.Drawing.Size(151, 22)
        Me.CM_MenuStrip_Copy.Text = "&Copy"
        '
        'CM_MenuStrip_Paste
        '
        Me.CM_MenuStrip_Paste.Image = My.Resources.Resources.Paste
        Me.CM_MenuStrip_Paste.Name = "CM_MenuStrip_Paste"
        Me.CM_MenuStrip_Paste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.CM_MenuStrip_Paste.Size = New System.Drawing.Size(151, 22)
        Me.CM_MenuStrip_Paste.Text = "&Paste"
        '
        'CM_MenuStrip_Separator
        '
        Me.CM_MenuStrip_Separator.Name = "CM_MenuStrip_Separator"
        Me.CM_MenuStrip_Separator.Size = New System.Drawing.Size(148, 6)
        '
        'CM_MenuStrip_ClearAllFields
        '
        Me.CM_MenuStrip_ClearAllFields.Image = My.Resources.Resources.Delete
        Me.CM_MenuStrip_ClearAllFields.Name = "CM_MenuStrip_ClearAllFields"
        Me.CM_MenuStrip_ClearAllFields.Size = New System.Drawing.Size(151, 22)
        Me.CM_MenuStrip_ClearAllFields.Text = "Clear All Fields"
        '
        'CM_MenuStrip_Options
        '
        Me.CM_MenuStrip_Options.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CM_MenuStrip_OutputControl, Me.CM_MenuStrip_UnitPrefs, Me.CM_MenuStrip_Separator7, Me.CM_MenuStrip_SelectDatabase, Me.CM_MenuStrip_Separator8, Me.CM_MenuStrip_CreateGraph, Me.CM_MenuStrip_Separator9, Me.CM_MenuStrip_PrintContent, Me.CM_MenuStrip_Separator10, Me.CM_MenuStrip_Calculator})
        Me.CM_MenuStrip_Options.Name = "CM_MenuStrip_Options"
        Me.CM_MenuStrip_Options.Size = New System.Drawing.Size(61, 20)
        Me.CM_MenuStrip_Options.Text = "&Options"
        '
        'CM_MenuStrip_OutputControl
        '
        Me.CM_MenuStrip_OutputControl.Image = CType(resources.GetObject("CM_MenuStrip_OutputControl.Image"), System.Drawing.Image)
        Me.CM_MenuStrip_OutputControl.Name = "CM_MenuStrip_OutputControl"
        Me.CM_MenuStrip_OutputControl.Size = New System.Drawing.Size(204, 22)
        Me.CM_MenuStrip_OutputControl.Text = "&Output Control..."
        '
        'CM_MenuStrip_UnitPrefs
        '
        Me.CM_MenuStrip_UnitPrefs.Image = My.Resources.Resources.UnitPrefs
        Me.CM_MenuStrip_UnitPrefs.Name = "CM_MenuStrip_UnitPrefs"
        Me.CM_MenuStrip_UnitPrefs.Size = New System.Drawing.Size(204, 22)
        Me.CM_MenuStrip_UnitPrefs.Text = "&Unit Preferences..."
        '
        'CM_MenuStrip_Separator7
        '
        Me.CM_MenuStrip_Separator7.Name = "CM_MenuStrip_Separator7"
        Me.CM_MenuStrip_Separator7.Size = New System.Drawing.Size(201, 6)
        '
        'CM_MenuStrip_SelectDatabase
        '
        Me.CM_MenuStrip_SelectDatabase.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CM_MenuStrip_ASME, Me.CM_MenuStrip_NBS})
        Me.CM_MenuStrip_SelectDatabase.Name = "CM_MenuStrip_SelectDatabase"
        Me.CM_MenuStrip_SelectDatabase.Size = New System.Drawing.Size(204, 22)
        Me.CM_MenuStrip_SelectDatabase.Text = "&Select Property Database"
        '
        'CM_MenuStrip_ASME
        '
        Me.CM_MenuStrip_ASME.Name = "CM_MenuStrip_ASME"
        Me.CM_MenuStrip_ASME.Size = New System.Drawing.Size(249, 22)
        Me.CM_MenuStrip_ASME.Text = "ASME Steam Tables (IAPWS-IF97)"
        '
        'CM_MenuStrip_NBS
        '
        Me.CM_MenuStrip_NBS.Name = "CM_MenuStrip_NBS"
        Me.CM_MenuStrip_NBS.Size = New System.Drawing.Size(249, 22)
        Me.CM_MenuStrip_NBS.Text = "NBS Steam Tables (1984)"
        '
        'CM_MenuStrip_Separator8
        '
        Me.CM_MenuStrip_Separator8.Name = "CM_MenuStrip_Separator8"
        Me.CM_MenuStrip_Separator8.Size = New System.Drawing.Size(201, 6)
        '
        'CM_MenuStrip_CreateGraph
        '
        Me.CM_MenuStrip_CreateGraph.Enabled = False
        Me.CM_MenuStrip_CreateGraph.Image = My.Resources.Resources.CreateGraph
        Me.CM_MenuStrip_CreateGraph.Name = "CM_MenuStrip_CreateGraph"
        Me.CM_MenuStrip_CreateGraph.Size = New System.Drawing.Size(204, 22)
        Me.CM_MenuStrip_CreateGraph.Text = "Create &Graph..."
        Me.CM_MenuStrip_CreateGraph.Visible = False
        '
        'CM_MenuStrip_Separator9
        '
        Me.CM_MenuStrip_Separator9.Name = "CM_MenuStrip_Separator9"
        Me.CM_MenuStrip_Separator9.Size = New System.Drawing.Size(201, 6)
        Me.CM_MenuStrip_Separator9.Visible = False
        '
        'CM_MenuStrip_PrintContent
        '
        Me.CM_MenuStrip_PrintContent.Image = My.Resources.Resources.PrintContent
        Me.CM_MenuStrip_PrintContent.Name = "CM_MenuStrip_PrintContent"
        Me.CM_MenuStrip_PrintContent.Size = New System.Drawing.Size(204, 22)
        Me.CM_MenuStrip_PrintContent.Text = "&Print Content..."
        '
        'CM_MenuStrip_Separator10
        '
        Me.CM_MenuStrip_Separator10.Name = "CM_MenuStrip_Separator10"
        Me.CM_MenuStrip_Separator10.Size = New System.Drawing.Size(201, 6)
        '
        'CM_MenuStrip_Calculator
        '
        Me.CM_MenuStrip_Calculator.Image = My.Resources.Resources.Calculator
        Me.CM_MenuStrip_Calculator.Name = "CM_MenuStrip_Calculator"
        Me.CM_MenuStrip_Calculator.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.CM_MenuStrip_Calculator.ShowShortcutKeys = False
        Me.CM_MenuStrip_Calculator.Size = New System.Drawing.Size(204, 22)
        Me.CM_MenuStrip_Calculator.Text = "C&alculator..."
        '
        'CM_MenuStrip_Help
        '
        Me.CM_MenuStrip_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CM_MenuStrip_ContentsAndIndex, Me.CM_MenuStrip_HowToOrder, Me.CM_MenuStrip_TechSupport, Me.CM_MenuStrip_Separator12, Me.CM_MenuStrip_HomePage, Me.CM_MenuStrip_LatestRelease, Me.CM_MenuStrip_Separator13, Me.CM_MenuStrip_AboutApp})
        Me.CM_MenuStrip_Help.Name = "CM_MenuStrip_Help"
        Me.CM_MenuStrip_Help.Size = New System.Drawing.Size(44, 20)
        Me.CM_MenuStrip_Help.Text = "&Help"
        '
        'CM_MenuStrip_ContentsAndIndex
        '
        Me.CM_MenuStrip_ContentsAndIndex.Image = My.Resources.Resources.Contents
        Me.CM_MenuStrip_ContentsAndIndex.Name = "CM_MenuStrip_ContentsAndIndex"
        Me.CM_MenuStrip_ContentsAndIndex.Size = New System.Drawing.Size(238, 22)
        Me.CM_MenuStrip_ContentsAndIndex.Text = "&Contents and Index..."
        '
        'CM_MenuStrip_HowToOrder
        '
        Me.CM_MenuStrip_HowToOrder.Name = "CM_MenuStrip_HowToOrder"
        Me.CM_MenuStrip_HowToOrder.Size = New System.Drawing.Size(238, 22)
        Me.CM_MenuStrip_HowToOrder.Text = "&How to Order RENVEVIA SteamCalc..."
        Me.CM_MenuStrip_HowToOrder.Visible = False
        '
        'CM_MenuStrip_TechSupport
        '
        Me.CM_MenuStrip_TechSupport.Name = "CM_MenuStrip_TechSupport"
        Me.CM_MenuStrip_TechSupport.Size = New System.Drawing.Size(238, 22)
        Me.CM_MenuStrip_TechSupport.Text = "&Technical Support..."
        '
        'CM_MenuStrip_Separator12
        '
        Me.CM_MenuStrip_Separator12.Name = "CM_MenuStrip_Separator12"
        Me.CM_MenuStrip_Separator12.Size = New System.Drawing.Size(235, 6)
        '
        'CM_MenuStrip_HomePage
        '
        Me.CM_MenuStrip_HomePage.Name = "CM_MenuStrip_HomePage"
        Me.CM_MenuStrip_HomePage.Size = New System.Drawing.Size(238, 22)
        Me.CM_MenuStrip_HomePage.Text = "&Internet: Home Page..."
        '
        'CM_MenuStrip_LatestRelease
        '
        Me.CM_MenuStrip_LatestRelease.Name = "CM_MenuStrip_LatestRelease"
        Me.CM_MenuStrip_LatestRelease.Size = New System.Drawing.Size(238, 22)
        Me.CM_MenuStrip_LatestRelease.Text = "Internet: &Latest Release..."
        '
        'CM_MenuStrip_Separator13
        '
        Me.CM_MenuStrip_Separator13.Name = "CM_MenuStrip_Separator13"
        Me.CM_MenuStrip_Separator13.Size = New System.Drawing.Size(235, 6)
        '
        'CM_MenuStrip_AboutApp
        '
        Me.CM_MenuStrip_AboutApp.Name = "CM_MenuStrip_AboutApp"
        Me.CM_MenuStrip_AboutApp.Size = New System.Drawing.Size(238, 22)
        Me.CM_MenuStrip_AboutApp.Text = "&About RENVEVIA SteamCalc..."
        '
        'BTN_Calculate
        '
        Me.BTN_Calculate.Enabled = False
        Me.BTN_Calculate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Calculate.Image = My.Resources.Resources.calculator32
        Me.BTN_Calculate.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_Calculate.Location = New System.Drawing.Point(499, 89)
        Me.BTN_Calculate.Name = "BTN_Calculate"
        Me.BTN_Calculate.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.BTN_Calculate.Size = New System.Drawing.Size(95, 63)
        Me.BTN_Calculate.TabIndex = 0
        Me.BTN_Calculate.TabStop = False
        Me.BTN_Calculate.Text = "&Calculate"
        Me.BTN_Calculate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Calculate.UseVisualStyleBackColor = True
        '
        'LBL_Property1
        '
        Me.LBL_Property1.AutoSize = True
        Me.LBL_Property1.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Property1.Location = New System.Drawing.Point(24, 100)
        Me.LBL_Property1.Name = "LBL_Property1"
        Me.LBL_Property1.Size = New System.Drawing.Size(65, 13)
        Me.LBL_Property1.TabIndex = 26
        Me.LBL_Property1.Text = "Property #1:"
        '
        'LBL_Property2
        '
        Me.LBL_Property2.AutoSize = True
        Me.LBL_Property2.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Property2.Location = New System.Drawing.Point(24, 180)
        Me.LBL_Property2.Name = "LBL_Property2"
        Me.LBL_Property2.Size = New System.Drawing.Size(65, 13)
        Me.LBL_Property2.TabIndex = 27
        Me.LBL_Property2.Text = "Property #2:"
        '
        'LBL_Property2Value1
        '
        Me.LBL_Property2Value1.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Property2Value1.Location = New System.Drawing.Point(168, 180)
        Me.LBL_Property2Value1.Name = "LBL_Property2Value1"
        Me.LBL_Property2Value1.Size = New System.Drawing.Size(70, 13)
        Me.LBL_Property2Value1.TabIndex = 0
        Me.LBL_Property2Value1.Text = "1st Value:"
        Me.LBL_Property2Value1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBL_Property1Value1
        '
        Me.LBL_Property1Value1.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Property1Value1.Location = New System.Drawing.Point(168, 108)
        Me.LBL_Property1Value1.Name = "LBL_Property1Value1"
        Me.LBL_Property1Value1.Size = New System.Drawing.Size(70, 13)
        Me.LBL_Property1Value1.TabIndex = 0
        Me.LBL_Property1Value1.Text = "1st Value:"
        Me.LBL_Property1Value1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_Property1Value1
        '
        Me.TXT_Property1Value1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Property1Value1.Location = New System.Drawing.Point(241, 105)
        Me.TXT_Property1Value1.Name = "TXT_Property1Value1"
        Me.TXT_Property1Value1.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Property1Value1.TabIndex = 2
        '
        'TXT_Property2Value1
        '
        Me.TXT_Property2Value1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Property2Value1.Location = New System.Drawing.Point(241, 177)
        Me.TXT_Property2Value1.Name = "TXT_Property2Value1"
        Me.TXT_Property2Value1.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Property2Value1.TabIndex = 7
        '
        'LBL_Property2Value2
        '
        Me.LBL_Property2Value2.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Property2Value2.Location = New System.Drawing.Point(168, 205)
        Me.LBL_Property2Value2.Name = "LBL_Property2Value2"
        Me.LBL_Property2Value2.Size = New System.Drawing.Size(70, 13)
        Me.LBL_Property2Value2.TabIndex = 0
        Me.LBL_Property2Value2.Text = "2nd Value:"
        Me.LBL_Property2Value2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_Property1Value2
        '
        Me.TXT_Property1Value2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Property1Value2.Location = New System.Drawing.Point(241, 132)
        Me.TXT_Property1Value2.Name = "TXT_Property1Value2"
        Me.TXT_Property1Value2.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Property1Value2.TabIndex = 4
        '
        'LBL_Property1Value2
        '
        Me.LBL_Property1Value2.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Property1Value2.Location = New System.Drawing.Point(168, 133)
        Me.LBL_Property1Value2.Name = "LBL_Property1Value2"
        Me.LBL_Property1Value2.Size = New System.Drawing.Size(70, 13)
        Me.LBL_Property1Value2.TabIndex = 0
        Me.LBL_Property1Value2.Text = "2nd Value:"
        Me.LBL_Property1Value2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXT_Property2Value2
        '
        Me.TXT_Property2Value2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Property2Value2.Location = New System.Drawing.Point(241, 204)
        Me.TXT_Property2Value2.Name = "TXT_Property2Value2"
        Me.TXT_Property2Value2.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Property2Value2.TabIndex = 9
        '
        'LBL_Property1Inc
        '
        Me.LBL_Property1Inc.AutoSize = True
        Me.LBL_Property1Inc.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Property1Inc.Location = New System.Drawing.Point(347, 135)
        Me.LBL_Property1Inc.Name = "LBL_Property1Inc"
        Me.LBL_Property1Inc.Size = New System.Drawing.Size(57, 13)
        Me.LBL_Property1Inc.TabIndex = 0
        Me.LBL_Property1Inc.Text = "Increment:"
        '
        'LBL_Property2Inc
        '
        Me.LBL_Property2Inc.AutoSize = True
        Me.LBL_Property2Inc.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Property2Inc.Location = New System.Drawing.Point(347, 207)
        Me.LBL_Property2Inc.Name = "LBL_Property2Inc"
        Me.LBL_Property2Inc.Size = New System.Drawing.Size(57, 13)
        Me.LBL_Property2Inc.TabIndex = 0
        Me.LBL_Property2Inc.Text = "Increment:"
        '
        'TXT_Property1Inc
        '
        Me.TXT_Property1Inc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Property1Inc.Location = New System.Drawing.Point(410, 132)
        Me.TXT_Property1Inc.Name = "TXT_Property1Inc"
        Me.TXT_Property1Inc.Size = New System.Drawing.Size(58, 20)
        Me.TXT_Property1Inc.TabIndex = 5
        '
        'TXT_Property2Inc
        '
        Me.TXT_Property2Inc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Property2Inc.Location = New System.Drawing.Point(410, 204)
        Me.TXT_Property2Inc.Name = "TXT_Property2Inc"
        Me.TXT_Property2Inc.Size = New System.Drawing.Size(58, 20)
        Me.TXT_Property2Inc.TabIndex = 10
        '
        'LBL_Property1Sat
        '
        Me.LBL_Property1Sat.Location = New System.Drawing.Point(238, 108)
        Me.LBL_Property1Sat.Name = "LBL_Property1Sat"
        Me.LBL_Property1Sat.Size = New System.Drawing.Size(123, 13)
        Me.LBL_Property1Sat.TabIndex = 30
        Me.LBL_Property1Sat.Text = "Saturated"
        Me.LBL_Property1Sat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_Property2Sat
        '
        Me.LBL_Property2Sat.Location = New System.Drawing.Point(238, 180)
        Me.LBL_Property2Sat.Name = "LBL_Property2Sat"
        Me.LBL_Property2Sat.Size = New System.Drawing.Size(123, 13)
        Me.LBL_Property2Sat.TabIndex = 31
        Me.LBL_Property2Sat.Text = "Saturated"
        Me.LBL_Property2Sat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTN_Graph
        '
        Me.BTN_Graph.Enabled = False
        Me.BTN_Graph.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Graph.Image = My.Resources.Resources.chart_line_32
        Me.BTN_Graph.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_Graph.Location = New System.Drawing.Point(499, 165)
        Me.BTN_Graph.Name = "BTN_Graph"
        Me.BTN_Graph.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.BTN_Graph.Size = New System.Drawing.Size(95, 63)
        Me.BTN_Graph.TabIndex = 32
        Me.BTN_Graph.TabStop = False
        Me.BTN_Graph.Text = "&Graph"
        Me.BTN_Graph.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Graph.UseVisualStyleBackColor = True
        '
        'CMB_Property2Units
        '
        Me.CMB_Property2Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Property2Units.FormattingEnabled = True
        Me.CMB_Property2Units.Location = New System.Drawing.Point(347, 177)
        Me.CMB_Property2Units.Name = "CMB_Property2Units"
        Me.CMB_Property2Units.Size = New System.Drawing.Size(121, 21)
        Me.CMB_Property2Units.TabIndex = 8
        '
        'CMB_Property1Units
        '
        Me.CMB_Property1Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Property1Units.FormattingEnabled = True
        Me.CMB_Property1Units.Location = New System.Drawing.Point(347, 105)
        Me.CMB_Property1Units.Name = "CMB_Property1Units"
        Me.CMB_Property1Units.Size = New System.Drawing.Size(121, 21)
        Me.CMB_Property1Units.TabIndex = 3
        '
        'CMB_Property2
        '
        Me.CMB_Property2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Property2.FormattingEnabled = True
        Me.CMB_Property2.Location = New System.Drawing.Point(27, 196)
        Me.CMB_Property2.Name = "CMB_Property2"
        Me.CMB_Property2.Size = New System.Drawing.Size(121, 21)
        Me.CMB_Property2.Sorted = True
        Me.CMB_Property2.TabIndex = 6
        '
        'PNL_Property2
        '
        Me.PNL_Property2.Location = New System.Drawing.Point(12, 160)
        Me.PNL_Property2.Name = "PNL_Property2"
        Me.PNL_Property2.Size = New System.Drawing.Size(464, 79)
        Me.PNL_Property2.TabIndex = 29
        '
        'CMB_Property1
        '
        Me.CMB_Property1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Property1.FormattingEnabled = True
        Me.CMB_Property1.Location = New System.Drawing.Point(27, 116)
        Me.CMB_Property1.Name = "CMB_Property1"
        Me.CMB_Property1.Size = New System.Drawing.Size(121, 21)
        Me.CMB_Property1.Sorted = True
        Me.CMB_Property1.TabIndex = 1
        '
        'PNL_Property1
        '
        Me.PNL_Property1.Location = New System.Drawing.Point(12, 82)
        Me.PNL_Property1.Name = "PNL_Property1"
        Me.PNL_Property1.Size = New System.Drawing.Size(464, 78)
        Me.PNL_Property1.TabIndex = 28
        '
        'StmCalcMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(609, 586)
        Me.Controls.Add(Me.BTN_Graph)
        Me.Controls.Add(Me.LBL_Property2Sat)
        Me.Controls.Add(Me.LBL_Property1Sat)
        Me.Controls.Add(Me.CMB_Property2Units)
        Me.Controls.Add(Me.CMB_Property1Units)
        Me.Controls.Add(Me.TXT_Property2Inc)
        Me.Controls.Add(Me.LBL_Property2Inc)
        Me.Controls.Add(Me.CMB_Property2)
        Me.Controls.Add(Me.TXT_Property2Value2)
        Me.Controls.Add(Me.LBL_Property2Value2)
        Me.Controls.Add(Me.TXT_Property2Value1)
        Me.Controls.Add(Me.LBL_Property2Value1)
        Me.Controls.Add(Me.LBL_Property2)
        Me.Controls.Add(Me.PNL_Property2)
        Me.Controls.Add(Me.TXT_Property1Inc)
        Me.Controls.Add(Me.LBL_Property1Inc)
        Me.Controls.Add(Me.CMB_Property1)
        Me.Controls.Add(Me.LBL_Property1Value2)
        Me.Controls.Add(Me.TXT_Property1Value2)
        Me.Controls.Add(Me.TXT_Property1Value1)
        Me.Controls.Add(Me.LBL_Property1Value1)
        Me.Controls.Add(Me.LBL_Property1)
        Me.Controls.Add(Me.PNL_Property1)
        Me.Controls.Add(Me.BTN_Calculate)
        Me.Controls.Add(Me.CM_ToolStrip)
        Me.Controls.Add(Me.CM_MenuStrip)
        Me.Controls.Add(Me.LBL_DemoInfo)
        Me.Controls.Add(Me.LBL_PropertySourceName)
        Me.Controls.Add(Me.LBL_PropertySource)
        Me.Controls.Add(Me.GRD_Output)
        Me.Controls.Add(Me.TAB_InputMode)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.CM_MenuStrip
        Me.Name = "StmCalcMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RENVEVIA SteamCalc"
        Me.TAB_InputMode.ResumeLayout(False)
        CType(Me.GRD_Output, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CM_ToolStrip.ResumeLayout(False)
        Me.CM_ToolStrip.PerformLayout()
        Me.CM_MenuStrip.ResumeLayout(False)
        Me.CM_MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TAB_InputMode As System.Windows.Forms.TabControl
    Friend WithEvents TAB_InputMode_Page0 As System.Windows.Forms.TabPage
    Friend WithEvents TAB_InputMode_Page1 As System.Windows.Forms.TabPage
    Friend WithEvents TAB_InputMode_Page2 As System.Windows.Forms.TabPage
    Friend WithEvents GRD_Output As System.Windows.Forms.DataGridView
    Friend WithEvents LBL_PropertySource As System.Windows.Forms.Label
    Friend WithEvents LBL_PropertySourceName As System.Windows.Forms.Label
    Friend WithEvents LBL_DemoInfo As System.Windows.Forms.Label
    Friend WithEvents CM_ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CM_MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents CM_MenuStrip_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_New As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_SaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_SaveOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_SaveOutputAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_ExportOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_ClearAllFields As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_OutputControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_UnitPrefs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_SelectDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_ASME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_NBS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_CreateGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_PrintContent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_Calculator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_ContentsAndIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_TechSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_HomePage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_LatestRelease As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_Separator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_MenuStrip_AboutApp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_ToolStrip_Open As System.Windows.Forms.ToolStripButton
    Friend WithEvents CM_ToolStrip_Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents CM_ToolStrip_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents CM_ToolStrip_Separator0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_ToolStrip_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_ToolStrip_Cut As System.Windows.Forms.ToolStripButton
    Friend WithEvents CM_ToolStrip_Copy As System.Windows.Forms.ToolStripButton
    Friend WithEvents CM_ToolStrip_Paste As System.Windows.Forms.ToolStripButton
    Friend WithEvents CM_ToolStrip_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_ToolStrip_OutputControl As System.Windows.Forms.ToolStripButton
    Friend WithEvents CM_ToolStrip_UnitPrefs As System.Windows.Forms.ToolStripButton
    Friend WithEvents CM_ToolStrip_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CM_ToolStrip_CreateGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents CM_MenuStrip_RecentFile1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_RecentFile2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_RecentFile3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_RecentFile4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CM_MenuStrip_RecentFileSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BTN_Calculate As System.Windows.Forms.Button
    Friend WithEvents LBL_Property1 As System.Windows.Forms.Label
    Friend WithEvents LBL_Property2 As System.Windows.Forms.Label
    Friend WithEvents LBL_Property2Value1 As System.Windows.Forms.Label
    Friend WithEvents LBL_Property1Value1 As System.Windows.Forms.Label
    Friend WithEvents TXT_Property1Value1 As System.Windows.Forms.TextBox
    Friend WithEvents TXT_Property2Value1 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Property2Value2 As System.Windows.Forms.Label
    Friend WithEvents TXT_Property1Value2 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Property1Value2 As System.Windows.Forms.Label
    Friend WithEvents TXT_Property2Value2 As System.Windows.Forms.TextBox
    Friend WithEvents CMB_Property1 As CodeBase.RENVEVIAComboBox
    Friend WithEvents CMB_Property2 As CodeBase.RENVEVIAComboBox
    Friend WithEvents LBL_Property1Inc As System.Windows.Forms.Label
    Friend WithEvents LBL_Property2Inc As System.Windows.Forms.Label
    Friend WithEvents TXT_Property1Inc As System.Windows.Forms.TextBox
    Friend WithEvents TXT_Property2Inc As System.Windows.Forms.TextBox
    Friend WithEvents CM_MenuStrip_HowToOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PNL_Property1 As RENVEVIAPanel
    Friend WithEvents PNL_Property2 As RENVEVIAPanel
    Friend WithEvents CM_MenuStrip_Separator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CMB_Property1Units As CodeBase.RENVEVIAComboBox
    Friend WithEvents CMB_Property2Units As CodeBase.RENVEVIAComboBox
    Friend WithEvents LBL_Property1Sat As System.Windows.Forms.Label
    Friend WithEvents LBL_Property2Sat As System.Windows.Forms.Label
    Friend WithEvents BTN_Graph As System.Windows.Forms.Button

End Class
