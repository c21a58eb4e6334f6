Public Class HelpTests

    <Fact>
    Public Sub AboutShowsReleaseAndLicenceStatus()
        Dim main As StmCalcMain = Startup.OpenMainWindow()
        ' The installation folder the installer records in the registry (FindAppDir); none here.
        AppDir = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
        Dim about As New AboutForm
        about.Show()
        Assert.Contains(AppVersion(3) & "." & AppVersion(4) & "." & AppVersion.Substring(5), about.LBL_AppTitle.Text)
        Assert.Equal("License Information:", about.LBL_LicenseHeader.Text)
        Assert.Equal("No license found for " & RENVEVIAAppNameVer & ".", about.LBL_LicenseInfo.Text)
        about.Close()
        main.Close()
        AppDir = Nothing
    End Sub

    <Fact>
    Public Sub SupportWindowShowsSupportFileLines()
        Dim lines() As String = IO.File.ReadAllLines(BuildFilePath("support.fil", 1, 0))
        Assert.NotEmpty(lines)
        Assert.Equal(String.Join(vbNewLine, lines.Take(9)) & vbNewLine, Get_DistributorText())
        Dim support As New SupportForm
        support.Show()
        Assert.StartsWith(lines(0), support.TXT_Support.Text)
        support.Close()
    End Sub

    <Fact>
    Public Sub HelpWithoutHelpFileShowsMessage()
        Dim main As StmCalcMain = Startup.OpenMainWindow()
        Assert.False(FileExists(HelpFilePath))
        Using boxes As New MessageBoxes
            GetHelp(main, Nothing)
            Assert.Contains("Could not find a StmCalc.chm file", boxes.AllText)
        End Using
        main.Close()
    End Sub

End Class
