<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultipleSolutionResultsForm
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
        Me.LBL_Instructions1 = New System.Windows.Forms.Label()
        Me.LBL_Instructions2 = New System.Windows.Forms.Label()
        Me.GBX_Solution1 = New System.Windows.Forms.GroupBox()
        Me.LBL_PSat1 = New System.Windows.Forms.Label()
        Me.LBL_TSat1 = New System.Windows.Forms.Label()
        Me.GBX_Solution2 = New System.Windows.Forms.GroupBox()
        Me.LBL_PSat2 = New System.Windows.Forms.Label()
        Me.LBL_TSat2 = New System.Windows.Forms.Label()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.OPT_Solution0 = New System.Windows.Forms.RadioButton()
        Me.OPT_Solution1 = New System.Windows.Forms.RadioButton()
        Me.GBX_Solution1.SuspendLayout()
        Me.GBX_Solution2.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL_Instructions1
        '
        Me.LBL_Instructions1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LBL_Instructions1.Location = New System.Drawing.Point(87, 18)
        Me.LBL_Instructions1.Name = "LBL_Instructions1"
        Me.LBL_Instructions1.Size = New System.Drawing.Size(202, 32)
        Me.LBL_Instructions1.TabIndex = 0
        Me.LBL_Instructions1.Text = "Multple solutions exist for the specified saturated vapor Enthalpy."
        Me.LBL_Instructions1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LBL_Instructions2
        '
        Me.LBL_Instructions2.AutoSize = True
        Me.LBL_Instructions2.Location = New System.Drawing.Point(12, 62)
        Me.LBL_Instructions2.Name = "LBL_Instructions2"
        Me.LBL_Instructions2.Size = New System.Drawing.Size(134, 13)
        Me.LBL_Instructions2.TabIndex = 1
        Me.LBL_Instructions2.Text = "Select the desired solution:"
        '
        'GBX_Solution1
        '
        Me.GBX_Solution1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBX_Solution1.Controls.Add(Me.LBL_PSat1)
        Me.GBX_Solution1.Controls.Add(Me.LBL_TSat1)
        Me.GBX_Solution1.Location = New System.Drawing.Point(15, 89)
        Me.GBX_Solution1.Name = "GBX_Solution1"
        Me.GBX_Solution1.Size = New System.Drawing.Size(245, 78)
        Me.GBX_Solution1.TabIndex = 2
        Me.GBX_Solution1.TabStop = False
        Me.GBX_Solution1.Text = "Solution 1"
        '
        'LBL_PSat1
        '
        Me.LBL_PSat1.AutoSize = True
        Me.LBL_PSat1.Location = New System.Drawing.Point(7, 46)
        Me.LBL_PSat1.Name = "LBL_PSat1"
        Me.LBL_PSat1.Size = New System.Drawing.Size(42, 13)
        Me.LBL_PSat1.TabIndex = 1
        Me.LBL_PSat1.Text = "PSat = "
        '
        'LBL_TSat1
        '
        Me.LBL_TSat1.AutoSize = True
        Me.LBL_TSat1.Location = New System.Drawing.Point(7, 20)
        Me.LBL_TSat1.Name = "LBL_TSat1"
        Me.LBL_TSat1.Size = New System.Drawing.Size(42, 13)
        Me.LBL_TSat1.TabIndex = 0
        Me.LBL_TSat1.Text = "TSat = "
        '
        'GBX_Solution2
        '
        Me.GBX_Solution2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBX_Solution2.Controls.Add(Me.LBL_PSat2)
        Me.GBX_Solution2.Controls.Add(Me.LBL_TSat2)
        Me.GBX_Solution2.Location = New System.Drawing.Point(15, 173)
        Me.GBX_Solution2.Name = "GBX_Solution2"
        Me.GBX_Solution2.Size = New System.Drawing.Size(245, 78)
        Me.GBX_Solution2.TabIndex = 3
        Me.GBX_Solution2.TabStop = False
        Me.GBX_Solution2.Text = "Solution 2"
        '
        'LBL_PSat2
        '
        Me.LBL_PSat2.AutoSize = True
        Me.LBL_PSat2.Location = New System.Drawing.Point(7, 51)
        Me.LBL_PSat2.Name = "LBL_PSat2"
        Me.LBL_PSat2.Size = New System.Drawing.Size(42, 13)
        Me.LBL_PSat2.TabIndex = 1
        Me.LBL_PSat2.Text = "PSat = "
        '
        'LBL_TSat2
        '
        Me.LBL_TSat2.AutoSize = True
        Me.LBL_TSat2.Location = New System.Drawing.Point(6, 25)
        Me.LBL_TSat2.Name = "LBL_TSat2"
        Me.LBL_TSat2.Size = New System.Drawing.Size(42, 13)
        Me.LBL_TSat2.TabIndex = 0
        Me.LBL_TSat2.Text = "TSat = "
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BTN_OK.Location = New System.Drawing.Point(151, 270)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(75, 23)
        Me.BTN_OK.TabIndex = 4
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = True
        '
        'OPT_Solution0
        '
        Me.OPT_Solution0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OPT_Solution0.AutoSize = True
        Me.OPT_Solution0.Location = New System.Drawing.Point(280, 119)
        Me.OPT_Solution0.Name = "OPT_Solution0"
        Me.OPT_Solution0.Size = New System.Drawing.Size(72, 17)
        Me.OPT_Solution0.TabIndex = 5
        Me.OPT_Solution0.TabStop = True
        Me.OPT_Solution0.Text = "Solution 1"
        Me.OPT_Solution0.UseVisualStyleBackColor = True
        '
        'OPT_Solution1
        '
        Me.OPT_Solution1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OPT_Solution1.AutoSize = True
        Me.OPT_Solution1.Location = New System.Drawing.Point(280, 206)
        Me.OPT_Solution1.Name = "OPT_Solution1"
        Me.OPT_Solution1.Size = New System.Drawing.Size(72, 17)
        Me.OPT_Solution1.TabIndex = 6
        Me.OPT_Solution1.TabStop = True
        Me.OPT_Solution1.Text = "Solution 2"
        Me.OPT_Solution1.UseVisualStyleBackColor = True
        '
        'MultipleSolutionResultsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(368, 305)
        Me.Controls.Add(Me.OPT_Solution1)
        Me.Controls.Add(Me.OPT_Solution0)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.GBX_Solution2)
        Me.Controls.Add(Me.GBX_Solution1)
        Me.Controls.Add(Me.LBL_Instructions2)
        Me.Controls.Add(Me.LBL_Instructions1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "MultipleSolutionResultsForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Multiple Solution Results"
        Me.GBX_Solution1.ResumeLayout(False)
        Me.GBX_Solution1.PerformLayout()
        Me.GBX_Solution2.ResumeLayout(False)
        Me.GBX_Solution2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_Instructions1 As System.Windows.Forms.Label
    Friend WithEvents LBL_Instructions2 As System.Windows.Forms.Label
    Friend WithEvents GBX_Solution1 As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_PSat1 As System.Windows.Forms.Label
    Friend WithEvents LBL_TSat1 As System.Windows.Forms.Label
    Friend WithEvents GBX_Solution2 As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_PSat2 As System.Windows.Forms.Label
    Friend WithEvents LBL_TSat2 As System.Windows.Forms.Label
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents OPT_Solution0 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Solution1 As System.Windows.Forms.RadioButton
End Class
