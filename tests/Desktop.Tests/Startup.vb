''' <summary>
''' Runs the start-up routines StartForm runs, minus the licence check, then opens the main
''' window as StartForm does: tests begin behind the licence.
''' </summary>
Friend Module Startup
    Friend Function OpenMainWindow() As StmCalcMain
        EXE_Mode = True
        EMPTY_VALUE = "None"
        SetVersionInfo()
        SetRegionalSettings()
        SetupGlobalPaths()
        SetInitialFileNames()
        HelpFilePath = BuildFilePath("StmCalc.chm", 1, 0)
        SetUpUnitArray()
        SetUpOutputParamObjects()
        Read_INI_INIControls()
        MainForm = New StmCalcMain
        MainForm.Show()
        Return MainForm
    End Function
End Module
