Friend Class AboutForm
    Private Sub AboutForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        Me.Text = "About " & RENVEVIAAppName
        If EXE_Mode Then
            If Not InitializedAddIn OrElse ProtectionMode <> protectmodeEnum.protectmodeELicense Then
                BTN_eLicense.Visible = False
                BTN_eLicense.Enabled = False
                With BTN_OK
                    .Top = .Top + 13
                End With
                With BTN_SystemInfo
                    .Top = .Top + 13
                End With
            End If
        End If
        PIC_AppIcon.Image = My.Resources.SteamCalcIcon_PNG
        Me.Height = Me.Height - 30
        ' Characters 3 and 4 of AppVersion and everything from index 5 are joined with dots, so
        ' AppVersion must hold at least five characters here.
        LBL_AppTitle.Text = StandaloneName & " " & AppVersion(3) & "." & AppVersion(4) & "." & AppVersion.Substring(5) & " Addin " & VersionDate
        LBL_Copyright.Text = GetCopyrightInfo(False)
        LBL_Warning.Text = GetWarningText()
        LBL_LicenseHeader.Text = "License Information:"
        If AppDir Is Nothing Then
            AppDir = FindAppDir(RENVEVIAAppNameVer)
            If AppDir Is Nothing Then
                LBL_LicenseInfo.Text = "ERROR: Could not find your " & RENVEVIAAppNameVer & " installation."
                LBL_LicenseInfo.Text = LBL_LicenseInfo.Text & " You may need to reinstall " & RENVEVIAAppNameVer & "."
                Exit Sub
            End If
        End If

        ' The call with 0 is made for its effect on FoundLicFile, and its text is shown only if
        ' the license still was not found.
        If Not FoundLicFile Then
            Dim msg As String = GetUserInfoFromLicense(0, False)
            If Not FoundLicFile Then
                LBL_LicenseInfo.Text = msg
                Exit Sub
            End If
        End If

        ' Items 1 to 3 of the license user info fill the label, one per line.
        LBL_LicenseInfo.Text = GetUserInfoFromLicense(1, False)
        LBL_LicenseInfo.Text = LBL_LicenseInfo.Text & vbCrLf & GetUserInfoFromLicense(2, False)
        LBL_LicenseInfo.Text = LBL_LicenseInfo.Text & vbCrLf & GetUserInfoFromLicense(3, False)

    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Close()
    End Sub

    Private Sub BTN_SystemInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SystemInfo.Click
        ShowSystemInfo()
    End Sub

    Private Sub ShowSystemInfo()
        ' Any failure to start MSINFO32 is reported in a message box rather than passed to the
        ' caller.
        Try
            'Normal code:
            System.Diagnostics.Process.Start("MSINFO32.EXE")
        Catch ex As Exception
            Dim msg As String
            msg = "Failed to load system information."
            MsgBox(msg, MsgBoxStyle.Information, RENVEVIAAppName)
        End Try

    End Sub

    Private Sub BTN_eLicense_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_eLicense.Click
        ShowLicenseManager()
    End Sub

End Class
