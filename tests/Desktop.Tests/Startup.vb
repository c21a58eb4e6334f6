''' <summary>
''' Runs the start-up routines StartForm runs, minus the licence check, then opens the main
''' window as StartForm does: tests begin behind the licence.
''' </summary>
Friend Module Startup
    Friend Function OpenMainWindow() As StmCalcMain
        RunStartupRoutines()
        HelpFilePath = BuildFilePath("StmCalc.chm", 1, 0)
        MainForm = New StmCalcMain
        MainForm.Show()
        Return MainForm
    End Function

    ''' <summary>A single-point calculation at pressure p and temperature t, as the user asks for it.</summary>
    Friend Sub Calculate(ByVal p As String, ByVal t As String)
        MainForm.TXT_Property1Value1.Text = p
        MainForm.TXT_Property2Value1.Text = t
        MainForm.BTN_Calculate.PerformClick()
    End Sub
End Module
