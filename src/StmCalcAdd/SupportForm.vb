''' <summary>Technical Support: the distributor's lines from support.fil, read-only.</summary>
Friend Class SupportForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TXT_Support As New TextBox
    Friend WithEvents BTN_OK As New Button

    ''' <summary>
    ''' The button layout is fixed in pixels. BTN_OK is both AcceptButton and CancelButton, so Enter
    ''' and Esc both close the dialog with DialogResult.OK.
    ''' </summary>
    Friend Sub New()
        SetDialogStyle(Me)
        ClientSize = New Size(380, 190)
        TXT_Support.Multiline = True
        TXT_Support.ReadOnly = True
        TXT_Support.SetBounds(12, 12, 356, 130)
        BTN_OK.SetBounds(293, 155, 75, 23)
        BTN_OK.Text = "OK"
        BTN_OK.DialogResult = DialogResult.OK
        AcceptButton = BTN_OK
        CancelButton = BTN_OK
        Controls.AddRange(New Control() {TXT_Support, BTN_OK})
    End Sub

    ''' <summary>
    ''' The title and text are filled at Load, each time the form is shown. SetFonts runs after the
    ''' constructor has added every control.
    ''' </summary>
    Private Sub SupportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        Text = RENVEVIAAppName & " Technical Support"
        TXT_Support.Text = Get_DistributorText()
    End Sub

End Class
