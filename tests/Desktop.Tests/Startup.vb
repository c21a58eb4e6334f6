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
End Module
