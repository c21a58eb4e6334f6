' Runs a property calculation from the main form's inputs and fills SteamMod.ResultsMatrix for the
' output grid. CalculateOutput reads the inputs, applies the demo and license checks, and
' dispatches on the input mode to a single-point, two-point or range routine. Each routine uses
' either the ASME 97 path or SteamMod's CalcSteamProps followed by CalcOutputProps for every
' state, and stops as soon as cancelOp is set. The two-point routine also fills a third set with
' the difference between its points. A test routine sweeps a pressure and temperature grid and
' logs every parameter where the two calculation paths disagree.
Option Strict On
Option Explicit On

Module StmCalcWork

#Region " Set Calculation Properties "

    ''' <summary>
    ''' Converts an input into English units (psia, deg. R, Btu/lbm, lbm/ft3, ft3/lbm, Btu/lbm-R,
    ''' decimal) and returns it instead of storing it. Only the "to" factor is applied because the
    ''' English unit is itself the target. Any other type is returned unchanged.
    ''' </summary>
    Friend Function SetStmCalcGuessProp(ByVal IFlag As Integer, ByVal InValue As Double, _
          ByVal InUnits As String) As Double

        If EXE_Mode Then On Error Resume Next

        '-----------------------------------------------------------

        Select Case IFlag
            Case propertyEnum.propertyPressure  'Pressure
                SetStmCalcGuessProp = ConvertPressure(InValue, InUnits, "psia")

            Case propertyEnum.propertyTemperature  'Temperature
                SetStmCalcGuessProp = ConvertTemperature(InValue, InUnits, "deg. R", False)


            Case propertyEnum.propertyEnthalpy  'Enthalpy
                SetStmCalcGuessProp = InValue * Convert_To_Btu_p_lbm(InUnits)

            Case propertyEnum.propertyDensity
                SetStmCalcGuessProp = InValue * Convert_To_lbm_ft3(InUnits)

            Case propertyEnum.propertySpecificVolume
                SetStmCalcGuessProp = InValue * Convert_To_ft3_lbm(InUnits)

            Case propertyEnum.propertyEntropy
                SetStmCalcGuessProp = InValue * Convert_To_Btu_p_lbm_R(InUnits)

            Case propertyEnum.propertyQuality
                SetStmCalcGuessProp = InValue * Convert_To_Decimal(InUnits)

            Case Else
                SetStmCalcGuessProp = InValue
        End Select

    End Function

    ''' <summary>
    ''' Returns False when the demo check fails or the calculation is cancelled, and True once the
    ''' grid is loaded. cancelOp starts False and is passed ByRef down through the mode routine into
    ''' CalcSteamProps, so a failure at any depth ends up here.
    ''' </summary>
    Friend Function CalculateOutput() As Boolean

        If EXE_Mode Then On Error Resume Next

        '-----------------------------------------------------------

        Dim inputMode As inputmodeEnum
        Dim prop1Type As propertyEnum
        Dim prop2Type As propertyEnum
        Dim prop1Units As String
        Dim prop2Units As String
        Dim prop1Val1, prop1Val2 As Double
        Dim prop2Val1, prop2Val2 As Double

        ' -- Check for valid DEMO mode
        If DemoType = 3 Then
            ' With DemoType 3, CheckDemoOK must pass before anything else runs. The cursor has not
            ' been changed yet, so this early return needs no reset.
            If CBool(Not CheckDemoOK()) Then Return False
        End If

        ' -- Check for valid License
        CalculateOutput_CheckLicense()

        ' Every later exit from this function restores the default cursor.
        Cursor.Current = Cursors.WaitCursor

        ' Get user input
        prop1Type = MainForm.Property1Type
        prop2Type = MainForm.Property2Type
        prop1Units = MainForm.Property1Units
        prop2Units = MainForm.Property2Units
        prop1Val1 = MainForm.Property1Value1
        prop1Val2 = MainForm.Property1Value2
        prop2Val1 = MainForm.Property2Value1
        prop2Val2 = MainForm.Property2Value2
        inputMode = MainForm.InputMode

        SetupGridHeaders(inputMode)

        'Setup random input properties in demo mode
        If DemoType > 0 Then
            MainForm.Loading = True

            ' Only the first value of each property is scaled, by GetRandomMultiplier(0.5, 2.0).
            ' The second values used by two-point mode are left as entered.
            prop1Val1 = prop1Val1 * GetRandomMultiplier(0.5, 2.0)
            prop2Val1 = prop2Val1 * GetRandomMultiplier(0.5, 2.0)

            MainForm.LBL_DemoInfo.Text = "Input values have been changed. Results are based on inputs shown."
            MainForm.LBL_DemoInfo.Visible = True

            MainForm.Loading = False
        End If

        ' Do calculations
        Dim cancelOp As Boolean
        cancelOp = False
        Select Case inputMode
            Case inputmodeEnum.inputmodeSingle
                CalculateOutput_SinglePoint(prop1Type, prop1Val1, prop1Units, _
                            prop2Type, prop2Val1, prop2Units, cancelOp)
            Case inputmodeEnum.inputmodeTwoPoints
                CalculateOutput_TwoPoints(prop1Type, prop1Val1, prop1Val2, _
                            prop1Units, prop2Type, prop2Val1, prop2Val2, prop2Units, cancelOp)
            Case inputmodeEnum.inputmode2ndRange
                CalculateOutput_Range(prop1Type, prop1Val1, prop1Units, _
                            prop2Type, prop2Units, cancelOp)
        End Select

        ' -- Check error condition
        If cancelOp Then
            ' On cancel, ClearOutput runs and the cursor is restored before returning False, so
            ' LoadOutputGrid never runs for a failed calculation.
            ClearOutput()
            Cursor.Current = Cursors.Default
            Return False
        End If

        ' Load & format the output grid
        LoadOutputGrid(inputMode)
        SizeOutputGrid()

        ' Set tool strip state
        Cursor.Current = Cursors.Default
        SetToolsEnabled(True)

        ' Graph tools are enabled only when GetPropertyTypeForRange returns a value of 0 or more.
        If GetPropertyTypeForRange() >= 0 Then
            SetGraphToolsEnabled(True)
        Else
            SetGraphToolsEnabled(False)
        End If

        Return True
    End Function

    ''' <summary>
    ''' In ASME mode, CalcASME97Props receives set number 1 and CalcOutputProps is not called. On
    ''' the other path, CalcSteamProps sets the state, and CalcOutputProps stores it as set 1 only
    ''' if nothing cancelled.
    ''' </summary>
    Private Sub CalculateOutput_SinglePoint(ByVal prop1Type As propertyEnum, ByVal prop1Val As Double, _
                                            ByVal prop1Units As String, ByVal prop2Type As propertyEnum, _
                                            ByVal prop2Val As Double, ByVal prop2Units As String, _
                                            ByRef cancelOp As Boolean)

        If CalcASME Then
            ASMEMod97.CalcASME97Props(1, prop1Type, prop1Val, prop1Units, _
                prop2Type, prop2Val, prop2Units, cancelOp)

            If cancelOp Then Exit Sub

        Else
            'Calculate state properties
            SteamMod.CalcSteamProps(prop1Type, prop1Val, prop1Units, _
                            prop2Type, prop2Val, prop2Units, cancelOp)

            If cancelOp Then Exit Sub

            'Calculate output properites
            SteamMod.CalcOutputProps(1, prop1Type, prop2Type)
        End If
    End Sub

    Private Sub CalculateOutput_TwoPoints(ByVal prop1Type As propertyEnum, ByVal prop1Val1 As Double, _
                                          ByVal prop1Val2 As Double, ByVal prop1Units As String, _
                                          ByVal prop2Type As propertyEnum, ByVal prop2Val1 As Double, _
                                          ByVal prop2val2 As Double, ByVal prop2Units As String, _
                                          ByRef cancelOp As Boolean)

        Dim prop As Integer
        Dim RowIndex As Integer
        Dim msg As String

        'Check legal/illegal property conditions
        If prop1Type = propertyEnum.propertySaturatedLiquid Or prop1Type = propertyEnum.propertySaturatedVapor Then
            ' Both slots are checked because the saturated property may be entered in either one.
            ' After these checks, at most one of the two properties can be saturated.
            If prop2Type <> propertyEnum.propertyPressure AndAlso prop2Type <> propertyEnum.propertyTemperature Then
                msg = "Two point saturation calculations can only be made using Pressure or Temperature."
                MsgBox(msg, MsgBoxStyle.Exclamation, RENVEVIAAppName)
                cancelOp = True
                Exit Sub
            End If
        End If

        If prop2Type = propertyEnum.propertySaturatedLiquid Or prop2Type = propertyEnum.propertySaturatedVapor Then
            If prop1Type <> propertyEnum.propertyPressure AndAlso prop1Type <> propertyEnum.propertyTemperature Then
                msg = "Two point saturation calculations can only be made using Pressure or Temperature."
                MsgBox(msg, MsgBoxStyle.Exclamation, RENVEVIAAppName)
                cancelOp = True
                Exit Sub
            End If
        End If

        ' Calculate first point
        If CalcASME Then
            ' When the saturated property is first, the arguments are swapped so it arrives as the
            ' second property. That is the only position where CalcSteamProps encodes the liquid
            ' or vapor side into Iflag.
            If (prop1Type = propertyEnum.propertySaturatedLiquid OrElse _
                prop1Type = propertyEnum.propertySaturatedVapor) Then
                ASMEMod97.CalcASME97Props(1, prop2Type, prop2Val1, prop2Units, _
                    prop1Type, prop1Val1, prop1Units, cancelOp)
            Else
                ASMEMod97.CalcASME97Props(1, prop1Type, prop1Val1, prop1Units, _
                    prop2Type, prop2Val1, prop2Units, cancelOp)
            End If
            If cancelOp Then Exit Sub

        Else
            'If saturated liquid or vapor then change to pressure or temperature
            If (prop1Type = propertyEnum.propertySaturatedLiquid OrElse _
                prop1Type = propertyEnum.propertySaturatedVapor) Then

                'Calculate state properties
                SteamMod.CalcSteamProps(prop2Type, prop2Val1, prop2Units, _
                            prop1Type, prop1Val1, prop1Units, cancelOp)

            Else
                SteamMod.CalcSteamProps(prop1Type, prop1Val1, prop1Units, _
                            prop2Type, prop2Val1, prop2Units, cancelOp)
            End If

            If cancelOp Then Exit Sub

            'Calculate output properites
            SteamMod.CalcOutputProps(1, prop1Type, prop2Type)
        End If

        ' Calculate second point
        If prop2Type = propertyEnum.propertySaturatedLiquid Then
            ' For the second point the saturated side is flipped, liquid to vapor or vapor to
            ' liquid, so one saturation input yields both sides at the same pressure or
            ' temperature. Point 2 then uses the Val2 inputs and set number 2.
            prop2Type = propertyEnum.propertySaturatedVapor
        ElseIf prop2Type = propertyEnum.propertySaturatedVapor Then
            prop2Type = propertyEnum.propertySaturatedLiquid
        ElseIf prop1Type = propertyEnum.propertySaturatedLiquid Then
            prop1Type = propertyEnum.propertySaturatedVapor
        ElseIf prop1Type = propertyEnum.propertySaturatedVapor Then
            prop1Type = propertyEnum.propertySaturatedLiquid
        End If

        If CalcASME Then
            If (prop1Type = propertyEnum.propertySaturatedLiquid OrElse _
                prop1Type = propertyEnum.propertySaturatedVapor) Then
                ASMEMod97.CalcASME97Props(2, prop2Type, prop2val2, prop2Units, _
                    prop1Type, prop1Val2, prop1Units, cancelOp)
            Else
                ASMEMod97.CalcASME97Props(2, prop1Type, prop1Val2, prop1Units, _
                    prop2Type, prop2val2, prop2Units, cancelOp)
            End If

            If cancelOp Then Exit Sub
        Else
            'If saturated liquid or vapor then change to pressure or temperature
            If (prop1Type = propertyEnum.propertySaturatedLiquid OrElse _
                prop1Type = propertyEnum.propertySaturatedVapor) Then

                'Calculate state properties
                SteamMod.CalcSteamProps(prop2Type, prop2val2, prop2Units, _
                            prop1Type, prop1Val2, prop1Units, cancelOp)

            Else
                'Calculate state properties
                SteamMod.CalcSteamProps(prop1Type, prop1Val2, prop1Units, _
                            prop2Type, prop2val2, prop2Units, cancelOp)
            End If

            If cancelOp Then Exit Sub

            'Calculate output properites
            SteamMod.CalcOutputProps(2, prop1Type, prop2Type)
        End If

        'Calculate difference in columns 
        For RowIndex = 1 To CompData.OutputData.ShownParameters.Length - 1
            ' The third set holds point 2 minus point 1 for each parameter, using the stored
            ' values. Orientation follows RowColOrder(1), the same entry CalcOutputProps uses
            ' outside single-point mode. Text-only parameters, and any pair where either value is
            ' at or below the GetSpecialOutputFlags(0, True) threshold, get the flag from
            ' GetSpecialOutputFlags(3, False) instead. Example: enthalpies 1150 and 1190 give 40.
            prop = CompData.OutputData.ShownParameters(RowIndex).PropertyIndex

            If CompData.OutputData.RowColOrder(1) = rowcolEnum.rowcolColData Then
                If PropOutputParams(prop).TextOnlyOutput Then
                    SteamMod.ResultsMatrix(RowIndex, 3) = GetSpecialOutputFlags(3, False)
                Else
                    If SteamMod.ResultsMatrix(RowIndex, 1) > GetSpecialOutputFlags(0, True) And _
                            SteamMod.ResultsMatrix(RowIndex, 2) > GetSpecialOutputFlags(0, True) Then

                        SteamMod.ResultsMatrix(RowIndex, 3) = _
                                SteamMod.ResultsMatrix(RowIndex, 2) - SteamMod.ResultsMatrix(RowIndex, 1)
                    Else
                        SteamMod.ResultsMatrix(RowIndex, 3) = GetSpecialOutputFlags(3, False)
                    End If
                End If
            Else
                If PropOutputParams(prop).TextOnlyOutput Then
                    SteamMod.ResultsMatrix(3, RowIndex) = GetSpecialOutputFlags(3, False)
                Else
                    If SteamMod.ResultsMatrix(1, RowIndex) > GetSpecialOutputFlags(0, True) And _
                            SteamMod.ResultsMatrix(2, RowIndex) > GetSpecialOutputFlags(0, True) Then

                        SteamMod.ResultsMatrix(3, RowIndex) = _
                                SteamMod.ResultsMatrix(2, RowIndex) - SteamMod.ResultsMatrix(1, RowIndex)
                    Else
                        SteamMod.ResultsMatrix(3, RowIndex) = GetSpecialOutputFlags(3, False)
                    End If
                End If
            End If
        Next RowIndex

    End Sub

    ''' <summary>
    ''' Holds the first property at prop1Val and steps the second one from the range start by
    ''' RangeIncr, for NumRangeCalcs values. Each step records its x value in RangeXValues at a
    ''' 0-based index and stores its results as the 1-based set RangeLoopIndex. Example: start 100,
    ''' increment 50 and three values give x values 100, 150 and 200 in sets 1 to 3.
    ''' </summary>
    Private Sub CalculateOutput_Range(ByVal prop1Type As propertyEnum, ByVal prop1Val As Double, _
                                          ByVal prop1Units As String, ByVal prop2Type As propertyEnum, _
                                          ByVal prop2Units As String, ByRef cancelOp As Boolean)
        Dim RangeNumValues As Integer
        Dim RangeValue1 As Double
        Dim RangeValue2, RangeIncr As Double
        Dim RangeSetting As inputmodeEnum

        ' A failed RangeCheck cancels before anything is sized or calculated.
        If Not RangeCheck() Then cancelOp = True : Exit Sub

        ' GetRangeSettings fills its four arguments ByRef. Of these, only the start value and
        ' increment are used below.
        GetRangeSettings(RangeSetting, RangeValue1, RangeValue2, RangeIncr)
        RangeNumValues = NumRangeCalcs()
        ReDim RangeXValues(RangeNumValues - 1)

        If CalcASME Then
            'Calculate ASME properites for each state
            For RangeLoopIndex As Integer = 1 To RangeNumValues
                RangeXValues(RangeLoopIndex - 1) = RangeValue1
                ASMEMod97.CalcASME97Props(RangeLoopIndex, prop1Type, prop1Val, prop1Units, _
                        prop2Type, RangeValue1, prop2Units, cancelOp)

                ' A cancel stops the sweep at once, and CalculateOutput then calls ClearOutput.
                If cancelOp Then Exit Sub
                RangeValue1 += RangeIncr
            Next RangeLoopIndex

        Else
            'Calculate state & output properties for each state
            For RangeLoopIndex As Integer = 1 To RangeNumValues
                RangeXValues(RangeLoopIndex - 1) = RangeValue1

                'Calculate state properties
                SteamMod.CalcSteamProps(prop1Type, prop1Val, prop1Units, _
                            prop2Type, RangeValue1, prop2Units, cancelOp)

                If cancelOp Then Exit Sub

                'Calculate output properites
                SteamMod.CalcOutputProps(RangeLoopIndex, prop1Type, prop2Type)

                ' Each value is the previous one plus RangeIncr, rather than start plus index
                ' times increment.
                RangeValue1 += RangeIncr
            Next RangeLoopIndex
        End If

    End Sub

    ''' <summary>
    ''' Sweeps pressure from 5 to 100 psia in steps of 5 (20 values) and temperature from 50 to 1450
    ''' deg. F in steps of 50 (29 values), 580 states in all. Each state is calculated as set 1
    ''' through CalcSteamProps and CalcOutputProps and as set 2 through CalcASME97Props. Every shown
    ''' parameter is then compared and each disagreement is written to FuncCheck.txt. A cancel from
    ''' either path ends the sweep immediately.
    ''' </summary>
    Private Sub TestFunctionValues()
        Dim prop1Type As propertyEnum
        Dim prop2Type As propertyEnum
        Dim prop1Units As String
        Dim prop2Units As String
        Dim prop1Val1, prop1Val2, prop1DeltaV As Double
        Dim prop2Val1, prop2Val2, prop2DeltaV As Double
        Dim prop1Val As Double
        Dim prop2Val As Double
        Dim testerror As Boolean

        ' Setup error checking/output
        Dim nDelta As Double
        Dim OutText As String
        Dim NumCalcs, NumErrors As Integer
        Dim ErrOutFile As Integer   ' file number
        Dim ErrOutName As String    ' Full path and filename

        ' Setup calculation properties
        prop1Type = propertyEnum.propertyPressure
        prop1Units = "psia"
        prop1Val1 = 5
        prop1Val2 = 100
        prop1DeltaV = 5
        prop2Type = propertyEnum.propertyTemperature
        prop2Units = "deg. F"
        prop2Val1 = 50
        prop2Val2 = 1450
        prop2DeltaV = 50

        ' Set maximum permissible error
        nDelta = 0.001

        ' Set rowcol order to prop row & state col - easier for diffs
        CompData.OutputData.RowColOrder(0) = rowcolEnum.rowcolRowData

        ' Setup dynamic array: Results is ResultsMatrix, where the DLL (set 1) and ASME (set 2)
        ' calculations below write their rows.
        ReDim SteamMod.ResultsMatrix(2, CompData.OutputData.ShownParameters.Length)
        ' Arrays are reference types, so Results refers to the same array object, and values
        ' stored through SteamMod.ResultsMatrix are read here. The ReDim above gives rows 0 to 2
        ' and columns 0 to ShownParameters.Length. The row-data order set earlier places the set
        ' number in the row, but CalcOutputProps reads RowColOrder(0) only when MainForm.InputMode
        ' is single-point.
        Dim Results(,) As Double = SteamMod.ResultsMatrix

        MainForm.LBL_DemoInfo.Visible = True

        ' Setup error checking/output
        NumCalcs = 0
        NumErrors = 0
        testerror = False
        OutText = ""
        ErrOutFile = 0
        ErrOutName = ""

        ' Set property value
        prop1Val = prop1Val1
        Do While prop1Val <= prop1Val2
            prop2Val = prop2Val1
            Do While prop2Val <= prop2Val2
                OutText = PropOutputParams(prop1Type).OutputCtrlName & "=" & CStr(prop1Val)
                OutText = OutText & ", " & PropOutputParams(prop2Type).OutputCtrlName & "=" & CStr(prop2Val)
                MainForm.LBL_DemoInfo.Text = OutText
                ' DoEvents lets the label repaint and the form respond during the long sweep.
                Application.DoEvents()

                ' Calculate results
                Call SteamMod.CalcSteamProps(prop1Type, prop1Val, prop1Units, _
                            prop2Type, prop2Val, prop2Units, testerror)

                If testerror Then
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                Call SteamMod.CalcOutputProps(1, prop1Type, prop2Type)

                ' Calculate results ASME
                Call ASMEMod97.CalcASME97Props(2, prop1Type, prop1Val, prop1Units, _
                                prop2Type, prop2Val, prop2Units, testerror)
                If testerror Then
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                NumCalcs += 1
                Dim II As Integer
                ' Compare each property
                For II = 1 To CompData.OutputData.ShownParameters.Length - 1
                    Dim Delta As Double
                    Dim PercentDelta As Double
                    Delta = Results(1, II) - Results(2, II)
                    ' The relative error is measured against the DLL value. DLL 1000 and ASME 1002
                    ' give -0.002, whose magnitude exceeds nDelta 0.001 (0.1%), so that parameter
                    ' is logged.
                    PercentDelta = Delta / Results(1, II)
                    If System.Math.Abs(PercentDelta) > nDelta Then
                        NumErrors += 1
                        ' Open output error file on 1st error
                        If NumErrors = 1 Then
                            ' FreeFile supplies an unused file number for the FileOpen, Print and
                            ' FileClose calls.
                            ErrOutFile = FreeFile()
                            ErrOutName = BuildFilePath("FuncCheck.txt", 1, 0)

                            '===Open the ERROR Generation file
                            FileOpen(ErrOutFile, ErrOutName, OpenMode.Output)
                        End If

                        ' Print error to file
                        OutText = PropOutputParams(prop1Type).VRText & "=" & CStr(prop1Val)
                        OutText = OutText & ", " & PropOutputParams(prop2Type).VRText & "=" & CStr(prop2Val)
                        OutText = OutText & ", " & PropOutputParams(CompData.OutputData.ShownParameters(II).PropertyIndex).VRText & _
                                  ": DLL=" & CStr(Results(1, II)) & "  ASME=" & CStr(Results(2, II)) & _
                                  "  Err% =" & CStr(PercentDelta * 100)

                        Print(ErrOutFile, OutText)
                    End If
                Next II
                prop2Val += prop2DeltaV
            Loop
            prop1Val += prop1DeltaV
        Loop

        ' Write out number of errors
        OutText = "There were " & CStr(NumErrors) & " errors"
        OutText = OutText & " in " & CStr(NumCalcs) & " calcs of "
        OutText = OutText & CompData.OutputData.ShownParameters.Length & " parameters."
        MainForm.LBL_DemoInfo.Text = OutText

        ' Close output error file
        If NumErrors > 0 Then FileClose(ErrOutFile)
    End Sub
#End Region

End Module
