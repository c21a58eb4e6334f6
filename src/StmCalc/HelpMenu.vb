''' <summary>The desktop's Calculator and Help menu: the calculator, the help file and the product's web pages.</summary>
Friend Module HelpMenu

    Friend Sub OpenCalculator()

        Dim programs() As String
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            programs = New String() {"calc.exe"}
        Else
            programs = New String() {"gnome-calculator", "xcalc", "galculator"}
        End If

        ' Each is tried in turn; one that is not installed throws, and the next is tried.
        For Each program As String In programs
            Try
                Process.Start(New ProcessStartInfo(program) With {.UseShellExecute = False})
                Return
            Catch ex As Exception
            End Try
        Next

        MsgBox("Could not start a calculator program.", MsgBoxStyle.Exclamation, RENVEVIAAppName)

    End Sub

    Friend Sub GetHelp(ByVal owner As Control, ByVal topic As String)

        ' The file's existence is checked first, so a missing help file gives a message.
        If Not FileExists(HelpFilePath) Then
            ShowHelpFileMissing("StmCalc.chm")
            Return
        End If

        ' Without a topic the help file opens at its contents.
        Help.ShowHelp(owner, HelpFilePath, topic)

    End Sub

    Friend Sub ShowHomePage()
        OpenWebPage(HomePageAddress)
    End Sub

    Friend Sub ShowLatestRelease()
        OpenWebPage(LatestReleaseAddress)
    End Sub

    ' The page opens in the user's web browser through the shell.
    Private Sub OpenWebPage(ByVal address As String)
        Try
            Process.Start(New ProcessStartInfo(address) With {.UseShellExecute = True})
        Catch ex As Exception
            MsgBox("Could not open " & address & " in a web browser.", MsgBoxStyle.Exclamation, RENVEVIAAppName)
        End Try
    End Sub

End Module
