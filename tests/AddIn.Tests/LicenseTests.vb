''' <summary>The licence stays in force: every check refuses (quietly with showMessage False), whatever the INI file says.</summary>
<Collection("ParameterData")>
Public Class LicenseTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so version info and global paths are set before
    ''' each one, without an Excel host.
    ''' </summary>
    Public Sub New()
        SetVersionInfo()
        SetupGlobalPaths()
    End Sub

    <Fact>
    Public Sub LicenseFileCheckRefuses()
        Assert.False(CheckProtection())
        ' Entry 0 is the refusal text; entry 1 is empty.
        Assert.StartsWith("No license found", GetUserInfoFromLicense(0, False))
        Assert.False(FoundLicFile)
        Assert.Equal("", GetUserInfoFromLicense(1, False))
    End Sub

    <Theory>
    <InlineData(protectmodeEnum.protectmodeNoProtection)>
    <InlineData(protectmodeEnum.protectmodeUSBKey)>
    <InlineData(protectmodeEnum.protectmodeELicense)>
    Public Sub EveryLicenseServiceRefuses(ByVal service As Integer)
        ' ProtectionCheckType is global, so it is saved here and restored in Finally for later
        ' tests.
        Dim saved As Integer = ProtectionCheckType
        Dim copyright As String = ""
        Try
            ProtectionCheckType = service
            Assert.False(CheckAppProtection(0, copyright, False, False))
            ' After a refusal, every service leaves the mode at no protection.
            Assert.Equal(protectmodeEnum.protectmodeNoProtection, ProtectionMode)
        Finally
            ProtectionCheckType = saved
        End Try
    End Sub

    <Fact>
    Public Sub EXEModeOffInTheINIFileStillRefusesInitialize()
        ' Written before the host is built, so start-up reads EXE_Mode from this file.
        IO.File.WriteAllText(PathObj(INI_PATH).FileNameAndPath, "[INI Controls]" & vbCrLf & "EXE_Mode= 0" & vbCrLf)
        Try
            Dim host As New ExcelHost
            Assert.False(EXE_Mode)
            Assert.Equal({"No license found for " & RENVEVIAAppNameVer & "."}, host.Run(Sub() host.Ribbon.BTN_Initialize.PerformClick()))
            Assert.False(host.Ribbon.MNU_SteamCalc.Enabled Or host.Ribbon.MNU_Database.Enabled Or host.Ribbon.BTN_UnitPrefs.Enabled)
            Assert.Equal("*** Error - SteamCalc not initialized", SCExcelFunctions.SCDensity(100, 500, "P", "T"))
        Finally
            ' The INI file is removed and EXE_Mode set True again for later tests.
            IO.File.Delete(PathObj(INI_PATH).FileNameAndPath)
            EXE_Mode = True
        End Try
    End Sub

End Class
