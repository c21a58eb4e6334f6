''' <summary>How to Order: whom to contact for a licence (the distributor's lines from support.fil).</summary>
Friend Class OrderForm
    Inherits SupportForm

    Private Sub OrderForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "How to Order " & RENVEVIAAppName
        TXT_Support.Text = "To order " & RENVEVIAAppNameVer & " or more licenses, contact your distributor:" & _
            vbCrLf & vbCrLf & Get_DistributorText()
    End Sub

End Class
