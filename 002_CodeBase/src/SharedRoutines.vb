''' <summary>
''' Start-up routines both parts run: the INI file, the output properties and the INI control
''' defaults.
''' </summary>
Friend Module SharedRoutines

    Friend Sub SetInitialFileNames()

        If EXE_Mode Then
            ' In EXE_Mode file errors here are ignored, so a failed create leaves no INI file.
            On Error Resume Next
        End If



        ' be sure files initialize
        INI_FileName = PathObj(1).FileNameAndPath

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
            param.AppDefault = If(i = 0 Or i = propertyEnum.propertySaturatedLiquid Or i = propertyEnum.propertySaturatedVapor, 0, 1)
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

End Module
