''' <summary>The licence stays in force: every check refuses, quietly (showMessage False).</summary>
Public Class LicenseTests

    Public Sub New()
        SetVersionInfo()
        SetupGlobalPaths()
    End Sub

    <Fact>
    Public Sub LicenseFileCheckRefuses()
        Assert.False(CheckProtection())
        Assert.StartsWith("No license found", GetUserInfoFromLicense(0, False))
        Assert.False(FoundLicFile)
        Assert.Equal("", GetUserInfoFromLicense(1, False))
    End Sub

    <Theory>
    <InlineData(protectmodeEnum.protectmodeNoProtection)>
    <InlineData(protectmodeEnum.protectmodeUSBKey)>
    <InlineData(protectmodeEnum.protectmodeELicense)>
    Public Sub EveryLicenseServiceRefuses(ByVal service As Integer)
        Dim saved As Integer = ProtectionCheckType
        Dim copyright As String = ""
        Try
            ProtectionCheckType = service
            Assert.False(CheckAppProtection(0, copyright, False, False))
            Assert.Equal(protectmodeEnum.protectmodeNoProtection, ProtectionMode)
        Finally
            ProtectionCheckType = saved
        End Try
    End Sub

    <Fact>
    Public Sub TrialDemoRefused()
        Dim saved As DemoTypes = DemoType
        Try
            DemoType = DemoTypes.demo_Trial
            Assert.False(CheckDemoOK())
        Finally
            DemoType = saved
        End Try
    End Sub

End Class
