''' <summary>
''' The licence checks both parts run, the licence details they show and the ends of the licence
''' sessions. The services asked are those Control.renvevia's ProtectionType names: the licence
''' file (default), the USB key or eLicense.
''' </summary>
Friend Module LicenseMod

    Private Const NO_LICENSE_TEXT As String = "No license found"

    ''' <summary>
    ''' Asks the licence service for the product (a logfileTypeEnum value; 0 = this program).
    ''' Refused: tells the user when showMessage, and at start-up ends the program.
    ''' </summary>
    Friend Function CheckAppProtection(ByVal product As Integer, ByRef copyright As String, _
                                       ByVal atStartup As Boolean, ByVal showMessage As Boolean) As Boolean
        copyright = GetCopyrightInfo(atStartup)

        If LicenseGranted(product) Then Return True

        If showMessage Then
            Dim msg As String = GetUserInfoFromLicense(0, False)
            If atStartup Then msg = msg & vbCrLf & vbCrLf & RENVEVIAAppName & " will now close."
            MsgBox(msg, MsgBoxStyle.Critical, RENVEVIAAppName)
        End If

        If atStartup Then
            Quit(True)
            ' Closes the open windows, then ends the process at once (End is not allowed in the
            ' add-in's library), so StartForm_Load goes no further and the main window is never built.
            System.Windows.Forms.Application.Exit()
            Environment.Exit(0)
        End If

        Return False
    End Function

    ''' <summary>The add-in's licence check; no message of its own.</summary>
    Friend Function CheckProtection() As Boolean
        Return LicenseGranted(logfileTypeEnum.logfileApp)
    End Function

    ''' <summary>Asks the service ProtectionCheckType names; a grant puts that mode in force.</summary>
    Private Function LicenseGranted(ByVal product As Integer) As Boolean
        Dim granted As Boolean
        Select Case ProtectionCheckType
            Case protectmodeEnum.protectmodeUSBKey
                granted = USBKeyMod.LogInToUSBKey(product)
            Case protectmodeEnum.protectmodeELicense
                granted = ELicense.CheckLicense(product)
            Case Else
                GetUserInfoFromLicense(0, False)
                granted = FoundLicFile AndAlso CrypKey.CheckLicense(product)
        End Select
        If granted Then ProtectionMode = CType(ProtectionCheckType, protectmodeEnum)
        Return granted
    End Function

    ''' <summary>
    ''' Reads the licence file: index 0 gives its status, 1..3 the holder lines (empty without a
    ''' licence). Sets FoundLicFile.
    ''' </summary>
    Friend Function GetUserInfoFromLicense(ByVal index As Integer, ByVal showMessage As Boolean) As String
        FoundLicFile = CrypKey.OpenLicenseFile(PathObj(CRYPKEY_PATH).FileNameAndPath)
        If Not FoundLicFile Then
            If index <> 0 Then Return ""
            If showMessage Then MsgBox(NO_LICENSE_TEXT & ".", MsgBoxStyle.Critical, RENVEVIAAppName)
            Return NO_LICENSE_TEXT & " for " & RENVEVIAAppNameVer & "."
        End If
        If index = 0 Then Return "License found."
        Return CrypKey.GetUserInfo(index)
    End Function

    ''' <summary>
    ''' Before each calculation: re-checks the USB key or eLicense when one is in force (the
    ''' licence file was read at start-up). The caller goes on regardless, so a refusal here tells
    ''' the user and ends the program.
    ''' </summary>
    Friend Sub CalculateOutput_CheckLicense()
        Dim granted As Boolean
        Select Case ProtectionMode
            Case protectmodeEnum.protectmodeUSBKey
                granted = USBKeyMod.LogInToUSBKey(logfileTypeEnum.logfileApp)
            Case protectmodeEnum.protectmodeELicense
                granted = ELicense.CheckLicense(logfileTypeEnum.logfileApp)
            Case Else
                Exit Sub
        End Select
        If granted Then Exit Sub

        MsgBox("The " & RENVEVIAAppName & " license is no longer available." & vbCrLf & vbCrLf & _
               RENVEVIAAppName & " will now close.", MsgBoxStyle.Critical, RENVEVIAAppName)
        Quit()
        System.Windows.Forms.Application.Exit()
        Environment.Exit(0)
    End Sub

    ''' <summary>The trial demo's check (DemoType 3): is the trial licence still valid?</summary>
    Friend Function CheckDemoOK() As Boolean
        Return CrypKey.TrialIsValid()
    End Function

    ''' <summary>Takes this user's lines out of the product's usage log.</summary>
    Friend Sub RemoveCurrentUser(ByVal logType As logfileTypeEnum)
        Dim LogFile As String = System.IO.Path.Combine(PathObj(LOG_PATH).FullPathString, _
                                                       logType.ToString().Substring(7) & "Users.log")
        If Not FileExists(LogFile) Then Exit Sub
        Dim User As String = Environment.UserName & "@" & Environment.MachineName
        Dim Kept As New List(Of String)
        For Each Line As String In System.IO.File.ReadAllLines(LogFile)
            If Not Line.StartsWith(User) Then Kept.Add(Line)
        Next
        System.IO.File.WriteAllLines(LogFile, Kept.ToArray())
    End Sub

    Friend Sub EndCrypKey()
        CrypKey.EndSession()
    End Sub

    Friend Sub elEnd()
        ELicense.EndSession()
    End Sub

    Friend Sub ShowLicenseManager()

        Dim LManager As New eLManager
        LManager.FormUsage = eLManager.FormUsageEnum.Display
        LManager.ShowDialog()

    End Sub

    ''' <summary>The copyright line; the splash (atStartup) adds the short legal notice.</summary>
    Friend Function GetCopyrightInfo(ByVal atStartup As Boolean) As String
        Dim text As String = "Copyright " & ChrW(169) & " " & Right(VersionDate, 4) & " RENVEVIA. All rights reserved."
        If atStartup Then text = text & vbCrLf & "Protected by copyright law and international treaties."
        Return text
    End Function

    Friend Function GetWarningText() As String
        Return "Warning: This computer program is protected by copyright law and international treaties. " & _
            "Unauthorized reproduction or distribution of this program, or any portion of it, may result " & _
            "in severe civil and criminal penalties, and will be prosecuted to the maximum extent possible " & _
            "under the law."
    End Function

End Module
