Friend Class StartForm

    Private Sub StartForm_Load(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Copyright As String = "", LicenseInfo As String
        Dim Temp As String

        SetFonts(Me)

        RunStartupRoutines()
        HelpFilePath = BuildFilePath("StmCalc.chm", 1, 0)

        LoadingForm = New CancelForm
        ' The loading message is shown only in non-demo builds and is closed after the protection
        ' check under the same test.
        If DemoType = DemoTypes.demo_NotDemo Then LoadingForm.ShowStartupMessage(True)

        ProtectionMode = protectmodeEnum.protectmodeNoProtection

        If ProtectionMode = protectmodeEnum.protectmodeNoProtection Then
            CheckAppProtection(0, Copyright, True, True)
        End If

        If DemoType = DemoTypes.demo_NotDemo Then LoadingForm.Close()

        System.Windows.Forms.Cursor.Current = Cursors.Default

        'Set labels with version and date information.
        LBL_Release.Text = _
            "Release " & AppVersion(3) & "." & AppVersion(4) & "." & _
            AppVersion.Substring(5) & " " & VersionDate

        ' Demo builds overwrite the release line just built, so no version number appears.
        If DemoType > DemoTypes.demo_NotDemo Then
            LBL_Release.Text = "Demo Version"
        End If


        LicenseInfo = _
            GetUserInfoFromLicense(1, False) _
            & vbCrLf & _
            GetUserInfoFromLicense(2, False) & _
            vbCrLf & _
            GetUserInfoFromLicense(3, False)

        LBL_License.Text = LicenseInfo

        LBL_Copyright.Text = GetCopyrightInfo(True)
        LBL_Copyright.Text = LBL_Copyright.Text & vbCrLf & _
            "See Help/About for additional details."

        ' Making the picture box their parent places these labels over the splash image.
        LBL_Release.Parent = PIC_SplashScreen
        LBL_License.Parent = PIC_SplashScreen
        LBL_Copyright.Parent = PIC_SplashScreen

        PIC_SplashScreen.Image = My.Resources.SteamCalcSplash

        ' The form is shown and repainted explicitly because Load runs before it would otherwise
        ' appear, so the splash is visible while the main form is built.
        Me.Show()
        Me.Refresh()
        Me.BringToFront()

        MainForm = New StmCalcMain

        If EXE_Mode Then Delay(5)

        MainForm.Show()

        ' This puts the splash back above the main form that was just shown.
        Me.BringToFront()

        Me.Refresh()

        System.Windows.Forms.Cursor.Current = Cursors.Default

        If DemoType > DemoTypes.demo_NotDemo Then
            'Display message about demos:
            Me.Hide()
            Beep()
            Temp = "This demo version of " & RENVEVIAAppName & " has the following limitation:"

            Temp = Temp & vbCrLf & vbCrLf & "A random multiplier is applied " & _
                "to each output value before it is displayed. Graphs can be made of the " & _
                "data, however, they are designed to show the features of the graphing " & _
                "and not actual values."

            MsgBox(Temp, MsgBoxStyle.Information, RENVEVIAAppName)
        End If

        Me.Close()

    End Sub
End Class
