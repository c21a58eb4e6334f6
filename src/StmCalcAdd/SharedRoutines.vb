''' <summary>
''' Start-up routines both parts run: the INI file, the output properties and the INI control
''' defaults.
''' </summary>
Friend Module SharedRoutines

    ''' <summary>
    ''' The start-up both parts run before the licence is checked: version, regional settings,
    ''' paths, the INI file, the unit table, the output properties and the INI controls.
    ''' </summary>
    Friend Sub RunStartupRoutines()
        EXE_Mode = True
        EMPTY_VALUE = "None"
        SetVersionInfo()
        SetRegionalSettings()
        SetupGlobalPaths()
        SetInitialFileNames()
        SetUpUnitArray()
        SetUpOutputParamObjects()
        Read_INI_INIControls()
    End Sub

    ''' <summary>Tells the user that a help file is not in the installation directory.</summary>
    Friend Sub ShowHelpFileMissing(ByVal HelpFileName As String)
        Beep()
        Dim Msg As String
        Msg = "Could not find a " & HelpFileName & " file in the "
        Msg = Msg & RENVEVIAAppNameVer
        Msg = Msg & " installation directory."
        Msg = Msg & " You may need to reinstall "
        Msg = Msg & RENVEVIAAppNameVer
        Msg = Msg & "."
        MsgBox(Msg, MsgBoxStyle.Exclamation, RENVEVIAAppName)
    End Sub

    Friend Sub SetInitialFileNames()

        If EXE_Mode Then
            ' In EXE_Mode file errors here are ignored, so a failed create leaves no INI file.
            On Error Resume Next
        End If



        ' be sure files initialize
        INI_FileName = PathObj(INI_PATH).FileNameAndPath

        ' see if ini file exists, if not create
        If Not FileExists(INI_FileName) Then
            Dim intFileHandle As Integer = FreeFile()
            FileOpen(intFileHandle, INI_FileName, OpenMode.Output)
            PrintLine(intFileHandle, RENVEVIAAppNameVer.ToUpper & " INI FILE")
            PrintLine(intFileHandle)
            FileClose(intFileHandle)
        End If

    End Sub

    ''' <summary>
    ''' One COutputParam per propertyEnum value: name, short name, description, whether it can be
    ''' an input, whether it has units and its unit family (an index of Units' family table).
    ''' Saturated liquid and vapour are input choices only; phase is shown as text.
    ''' </summary>
    Friend Sub SetUpOutputParamObjects()
        Dim table(,) As Object = {
            {"Undefined", "", "Undefined", False, False, -1},
            {"Pressure", "P", "Pressure", True, True, 0},
            {"Temperature", "T", "Temperature", True, True, 7},
            {"Enthalpy", "H", "Enthalpy", True, True, 1},
            {"Density", "D", "Density", True, True, 2},
            {"Specific Volume", "V", "Specific Volume", True, True, 3},
            {"Entropy", "S", "Entropy", True, True, 4},
            {"Internal Energy", "U", "Internal Energy", True, True, 1},
            {"Quality", "X", "Quality", True, True, 9},
            {"Saturated Liquid", "SATL", "Saturated Liquid", True, False, -1},
            {"Saturated Vapor", "SATV", "Saturated Vapor", True, False, -1},
            {"Phase", "PH", "Phase", False, False, -1},
            {"Thermal Conductivity", "K", "Thermal Conductivity", False, True, 6},
            {"Viscosity", "MU", "Viscosity", False, True, 5},
            {"Specific Heat, cp", "CP", "Specific Heat at Constant Pressure", False, True, 4},
            {"Specific Heat, cv", "CV", "Specific Heat at Constant Volume", False, True, 4},
            {"Sonic Velocity", "A", "Sonic Velocity", False, True, 8},
            {"Gamma", "GA", "Ratio of Specific Heats, cp/cv", False, False, -1},
            {"Prandtl Number", "PR", "Prandtl Number", False, False, -1},
            {"Compressibility Factor", "Z", "Compressibility Factor", False, False, -1},
            {"Kinematic Viscosity", "NU", "Kinematic Viscosity", False, True, 10},
            {"Bulk Modulus", "KB", "Bulk Modulus of Elasticity", False, True, 11},
            {"Saturation Temperature", "TSAT", "Saturation Temperature", False, True, 7},
            {"Saturation Pressure", "PSAT", "Saturation Pressure", False, True, 0},
            {"Temperature Subcool", "TSUB", "Degrees of Subcooling", False, True, 30},
            {"Temperature Superheat", "TSUP", "Degrees of Superheat", False, True, 30}}
        ReDim PropOutputParams(25)
        For i As Integer = 0 To 25
            Dim param As New COutputParam
            param.ID = i
            param.OutputCtrlName = CStr(table(i, 0))
            param.OutputCtrlNameENGLISH = param.OutputCtrlName
            param.HeaderText = param.OutputCtrlName
            param.HeaderTextENGLISH = param.OutputCtrlName
            param.VRText = CStr(table(i, 1))
            param.VRTextENGLISH = param.VRText
            param.Description = CStr(table(i, 2))
            param.InputType = CBool(table(i, 3))
            param.UsesUnits = CBool(table(i, 4))
            param.UnitType = CInt(table(i, 5))
            param.TextOnlyOutput = (i = propertyEnum.propertyPhase)
            param.AppDefault = If(i = propertyEnum.propertyUndefined Or i = propertyEnum.propertySaturatedLiquid Or i = propertyEnum.propertySaturatedVapor, 0, 1)
            param.CanBeSorted = True
            param.Units = ""
            param.TempUnits = ""
            param.DisplayOrder = -1
            param.TempDisplayOrder = -1
            PropOutputParams(i) = param
        Next
    End Sub

    ''' <summary>The [INI Controls] defaults: EXE_Mode stays as the program set it.</summary>
    Friend Sub LoadINIControlDefaults()
        LogUsersToFile = False
    End Sub

    Friend Sub ShowAboutForm()

        Dim AboutForm As New AboutForm
        AboutForm.ShowDialog()

    End Sub

    Friend Sub ShowOrderForm()

        Dim orderForm As New OrderForm
        orderForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Maps a phase code to text. Values at or below the flag from GetSpecialOutputFlags(0, True),
    ''' non-phase properties and unmatched codes all give "N/A".
    ''' </summary>
    Friend Function GetTextOnlyOutput(ByVal PropertyValue As Double, ByVal PropertyType As GlobalMod.propertyEnum) As String
        
        If PropertyValue > GetSpecialOutputFlags(0, True) Then
            If PropertyType = GlobalMod.propertyEnum.propertyPhase Then

                ' Determine which phase applies and return the appropriate text
                If PropertyValue > 0.000001 And PropertyValue < 0.99999 Then
                    Return "Saturated"
                Else
                    ' Adding 0.1 before CInt rounds values that sit slightly off a whole code to
                    ' that code. For example 0.99999 becomes 1.09999, which is 1 (Saturated
                    ' Vapor), and -3.0 becomes -2.9, which is -3.
                    Select Case CInt(PropertyValue + 0.1)
                        Case 3
                            Return "Liquid"
                        Case 4
                            Return "Gas"
                        Case -3
                            Return "Super Critical"
                        Case 5
                            Return "Super Critical Liquid"
                        Case 6
                            Return "Super Critical Vapor"
                        Case -2
                            Return "Gas"
                        Case -1
                            Return "Liquid"
                        Case 2
                            Return "Saturated"
                        Case 0
                            Return "Saturated Liquid"
                        Case 1
                            Return "Saturated Vapor"
                    End Select
                End If
            End If
        End If

        Return "N/A"
        
    End Function

    Friend Function GetSpecialOutputText(ByVal OutputValue As Double) As String
        ' In EXE_Mode errors are suppressed. Values above the empty flag show "N/A", and
        ' everything else shows an empty string.
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim EmptyValue As Double = GetSpecialOutputFlags(3, True)
        If OutputValue > EmptyValue Then
            Return "N/A"
        Else
            Return ""
        End If
        
    End Function

End Module
