''' <summary>The eLicense manager: shows the state of this program's eLicense.</summary>
Friend Class eLManager
    Inherits System.Windows.Forms.Form

    Friend Enum FormUsageEnum
        Display
    End Enum

    Friend FormUsage As FormUsageEnum

    Friend WithEvents LBL_Status As New Label
    Friend WithEvents BTN_OK As New Button

    ''' <summary>
    ''' Only AcceptButton is set, so Enter closes the form but Esc does not. ShowInTaskbar lets the
    ''' window appear in the taskbar.
    ''' </summary>
    Friend Sub New()
        SetDialogStyle(Me)
        ShowInTaskbar = True
        ClientSize = New Size(340, 110)
        LBL_Status.SetBounds(12, 12, 316, 50)
        BTN_OK.SetBounds(253, 75, 75, 23)
        BTN_OK.Text = "OK"
        BTN_OK.DialogResult = DialogResult.OK
        AcceptButton = BTN_OK
        Controls.AddRange(New Control() {LBL_Status, BTN_OK})
    End Sub

    ''' <summary>
    ''' The eLicense is checked on every Load against the application log file. The label reports
    ''' either an active licence or none found, naming RENVEVIAAppNameVer.
    ''' </summary>
    Private Sub eLManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        Text = RENVEVIAAppName & " License Manager"
        If ELicense.CheckLicense(logfileTypeEnum.logfileApp) Then
            LBL_Status.Text = "The eLicense for " & RENVEVIAAppNameVer & " is active."
        Else
            LBL_Status.Text = "No eLicense found for " & RENVEVIAAppNameVer & "."
        End If
    End Sub

End Class
