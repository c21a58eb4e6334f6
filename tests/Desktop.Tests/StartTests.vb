''' <summary>
''' The program's own start, as a user runs it: the licence check finds no licence, says so, and
''' the program ends when the message is answered, without opening the main window.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartRefusesWithoutLicenceAndEnds()
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StmCalc.exe")
        Dim answered As Boolean = False
        Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            Dim deadline As Date = Now.AddSeconds(60)
            Do Until program.WaitForExit(500) OrElse Now > deadline
                ' The refusal is this program's shown message window, titled with the program's name alone.
                Dim search As Process = Process.Start(New ProcessStartInfo("xdotool", "search --pid " & program.Id & " --onlyvisible --name ^" & RENVEVIAAppName & "$") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim window As String = search.StandardOutput.ReadLine()
                search.WaitForExit()
                If window IsNot Nothing Then
                    answered = True
                    Process.Start("xdotool", "windowfocus --sync " & window & " key Return").WaitForExit()
                End If
            Loop
            If Not program.HasExited Then program.Kill()
            Assert.True(answered, "no licence message was shown")
            Assert.True(program.HasExited AndAlso program.ExitCode = 0, "the program did not end after the refusal")
        End Using
    End Sub

End Class
