''' <summary>How to Order: whom to contact for a licence (the distributor's lines from support.fil).</summary>
Friend Class OrderForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LBL_Order As New Label
    Friend WithEvents BTN_OK As New Button

    Friend Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(380, 190)
        LBL_Order.SetBounds(12, 12, 356, 130)
        BTN_OK.SetBounds(293, 155, 75, 23)
        BTN_OK.Text = "OK"
        BTN_OK.DialogResult = DialogResult.OK
        AcceptButton = BTN_OK
        CancelButton = BTN_OK
        Controls.AddRange(New Control() {LBL_Order, BTN_OK})
    End Sub

    Private Sub OrderForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        Text = "How to Order " & RENVEVIAAppName
        LBL_Order.Text = "To order " & RENVEVIAAppNameVer & " or more licenses, contact your distributor:" & _
            vbCrLf & vbCrLf & Get_DistributorText()
    End Sub

End Class
