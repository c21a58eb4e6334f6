' Provides the add-in's start-up, help, settings and worksheet-storage routines, all working
' through shared state such as AppDir, CalcASME and ParameterData. InitializeAddIn must run first:
' it locates the install folder, registers the XLL, checks the licence and protection, and only
' then enables the ribbon. Unit preferences and the property database choice are stored as custom
' properties on each worksheet, so they can be reloaded per sheet and followed by a full
' recalculation. Older workbooks keep their settings in cells of a data sheet; these are imported
' once and then copied into the other sheets' custom properties.
Imports System.Text
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Excel
Imports System.Windows.Forms

Module AddInRoutines

    Friend Const AddInHelpFile = "StmCalcAdd.chm"

#Region "Initialization Methods"

    ''' <summary>
    ''' Runs the start-up steps in order and returns False at the first one that fails, after
    ''' showing a message. Because EnableMenuItems(True) is only reached at the end, a failed start
    ''' leaves the ribbon commands disabled.
    ''' </summary>
    Friend Function InitializeAddIn() As Boolean


        ' AppDir is shared module state, so a folder found by an earlier call is reused rather
        ' than searched for again.
        If AppDir Is Nothing Then
            AppDir = FindAppDir(RENVEVIAAppNameVer)
            If AppDir Is Nothing Then
                Beep()
                Dim Msg As String
                Msg = "Could not find your " & RENVEVIAAppNameVer & " installation."
                Msg &= " You may need to reinstall " & RENVEVIAAppNameVer & "."
                MsgBox(Msg, MsgBoxStyle.Critical, RENVEVIAAppName)
                Return False
            End If
        End If
        ' The DLL search folder is set before the XLL is registered, which lets the XLL load
        ' native libraries that sit beside it in AppDir.
        SetDLLDirectory(AppDir)

        Dim xllName As String
        ' The XLL must match the bitness of the Excel process. A 64-bit process gets the assembly
        ' name with "64.xll" appended, and a 32-bit one gets ".xll".
        If Environment.Is64BitProcess Then
            xllName = My.Application.Info.AssemblyName & "64.xll"
        Else
            xllName = My.Application.Info.AssemblyName & ".xll"
        End If

        Dim XllFound As Boolean = False
        ' An XLL that Excel already lists is only switched to installed, so it is not added twice.
        For Each xll As Excel.AddIn In ExcelApp.AddIns
            If xll.Name = xllName Then
                XllFound = True
                xll.Installed = True
                Exit For
            End If
        Next

        If Not XllFound Then
            Dim xll As Excel.AddIn
            Try
                ' Any failure here, such as a missing file, is shown in full and stops
                ' initialization.
                xll = ExcelApp.AddIns.Add(AppDir & "\" & xllName, True)
                xll.Installed = True
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical, RENVEVIAAppName)
                Return False
            End Try
        End If

        ' The licence is read only when none was found and DemoType is 0. FoundLicFile is checked
        ' again after the call, which lets that call set it. When it is still False, the text the
        ' call returned becomes the error message.
        If Not FoundLicFile And DemoType = 0 Then
            Dim Msg As String = GetUserInfoFromLicense(0, False)
            If Not FoundLicFile Then
                MsgBox(Msg, MsgBoxStyle.Critical, RENVEVIAAppName)
                Return False
            End If
        End If

        If Not CheckProtection() Then
            Return False
        End If


        HelpFilePath = BuildFilePath("StmCalc.chm", 1, 0)

        ' The property database is settled before the menus are enabled, so the ribbon shows a
        ' database choice as soon as it becomes usable.
        SetPropertyDatabase()
        ExcelRibbon.EnableMenuItems(True)

        Return True

    End Function


    ''' <summary>
    ''' Picks the ribbon's database selection and saves it to the INI file. When neither checkbox is
    ''' ticked, it falls back to ASME. Otherwise the ribbon follows the current CalcASME flag.
    ''' </summary>
    Private Sub SetPropertyDatabase()

        If Not ExcelRibbon.CHK_ASME.Checked AndAlso Not ExcelRibbon.CHK_NBS.Checked Then
            ExcelRibbon.SetASMESelected()
        Else
            If GlobalMod.CalcASME Then
                ExcelRibbon.SetASMESelected()
            Else
                ExcelRibbon.SetNBSSelected()
            End If
        End If
        Write_INI_PropertyDatabase()

    End Sub

    ''' <summary>
    ''' Builds the demo notice from several sentences and separates its paragraphs with two line
    ''' breaks each, then shows it as an information box.
    ''' </summary>
    Private Sub ShowDemoMessage()

        Dim Msg As String = ""
        Msg = "This is a demo of the SteamCalc AddIn for Excel from Northwind Thermal Software."
        Msg &= " The SteamCalc AddIn allows access to the ASME and NBS steam table properties for water and steam."
        Msg &= vbCrLf
        Msg &= vbCrLf
        Msg &= "This demo calculates the physical properties and then multiples the results by a random number."
        Msg &= " Therefore no quantitative properties can be obtained from this demo."
        Msg &= vbCrLf
        Msg &= vbCrLf
        Msg &= "Accessing the SteamCalc AddIn functions is very straightforward."
        Msg &= " Consult the help system for more information."
        MsgBox(Msg, MsgBoxStyle.Information, RENVEVIAAppName)

    End Sub

#End Region

#Region "Show Method"

    ''' <summary>
    ''' Opens the add-in's help file from AppDir, at a topic when ContextID is 0 or more. The
    ''' default of -1 opens the file at its start page. A missing folder or file gets a message and
    ''' no help call.
    ''' </summary>
    Friend Sub ShowHelp(Optional ByVal ContextID As Integer = -1)

        If AppDir Is Nothing Then
            AppDir = FindAppDir(RENVEVIAAppNameVer)
            If AppDir Is Nothing Then
                Beep()
                Dim Msg As String
                Msg = "Could not find the " & RENVEVIAAppNameVer & " installation directory."
                Msg &= " You may need to reinstall " & RENVEVIAAppNameVer & "."
                MsgBox(Msg, MsgBoxStyle.Exclamation, RENVEVIAAppName)
                Return
            End If
        End If

        If Not FileExists(AppDir & "\" & AddInHelpFile) Then
            ShowHelpFileMissing(AddInHelpFile)
            Return
        End If

        If ContextID >= 0 Then
            ExcelApp.Help(AppDir & "\" & AddInHelpFile, ContextID)
        Else
            ExcelApp.Help(AppDir & "\" & AddInHelpFile)
        End If

    End Sub

    ''' <summary>
    ''' Applies preferences only when the dialog returns OK. The active sheet may be Nothing or a
    ''' chart, and SetCustomProperty ignores non-worksheets. The full recalculation then refreshes
    ''' existing formulas so they reflect the new units.
    ''' </summary>
    Friend Sub ShowUnitPrefs()

        Dim UnitPreferenceForm As New UnitPreferenceForm
        If UnitPreferenceForm.ShowDialog = DialogResult.OK Then
            If Not ExcelApp.ActiveWorkbook Is Nothing AndAlso Not ExcelApp.ActiveWorkbook.ActiveSheet Is Nothing Then
                SaveUnitPrefsToWorksheet(ExcelApp.ActiveWorkbook.ActiveSheet)
            End If
            RecalculateAll()
        End If

    End Sub

#End Region

#Region "Prefs Routiness"

    ''' <summary>
    ''' Checks whether two input properties can define a state. When CalcASME is False, every pair
    ''' is accepted. Otherwise, undefined or identical inputs are rejected. The pair is put in enum
    ''' order so that each combination is looked up under a single outer Case, whichever argument
    ''' came first.
    ''' </summary>
    Friend Function ValidPropertyCombo(ByVal Property1Type As GlobalMod.propertyEnum, ByVal Property2Type As GlobalMod.propertyEnum) As Boolean

        If Not CalcASME Then
            Return True
        End If

        If Property1Type = GlobalMod.propertyEnum.propertyUndefined OrElse Property2Type = GlobalMod.propertyEnum.propertyUndefined Then
            Return False
        ElseIf Property1Type = Property2Type Then
            Return False
        Else
            ' For example, ValidPropertyCombo(Temperature, Quality) and
            ' ValidPropertyCombo(Quality, Temperature) both reach the same branch once the smaller
            ' enum value is in Property1Type.
            If Property1Type > Property2Type Then
                Swap(Property1Type, Property2Type)
            End If

            Select Case Property1Type
                Case GlobalMod.propertyEnum.propertyQuality
                    Select Case Property2Type
                        Case GlobalMod.propertyEnum.propertyPressure, GlobalMod.propertyEnum.propertyTemperature
                            Return True
                        Case Else
                            Return False
                    End Select
                Case GlobalMod.propertyEnum.propertyEnthalpy
                    Select Case Property2Type
                        Case GlobalMod.propertyEnum.propertyPressure, GlobalMod.propertyEnum.propertyTemperature, GlobalMod.propertyEnum.propertyEntropy, GlobalMod.propertyEnum.propertySaturatedLiquid, GlobalMod.propertyEnum.propertySaturatedVapor
                            Return True
                        Case Else
                            Return False
                    End Select
                Case GlobalMod.propertyEnum.propertyEntropy
                    Select Case Property2Type
                        Case GlobalMod.propertyEnum.propertyPressure, GlobalMod.propertyEnum.propertyTemperature, GlobalMod.propertyEnum.propertyEnthalpy, GlobalMod.propertyEnum.propertySaturatedLiquid, GlobalMod.propertyEnum.propertySaturatedVapor
                            Return True
                        Case Else
                            Return False
                    End Select
                Case GlobalMod.propertyEnum.propertyDensity, GlobalMod.propertyEnum.propertySpecificVolume
                    Select Case Property2Type
                        Case GlobalMod.propertyEnum.propertyPressure, GlobalMod.propertyEnum.propertyTemperature, GlobalMod.propertyEnum.propertySaturatedLiquid, GlobalMod.propertyEnum.propertySaturatedVapor
                            Return True
                        Case Else
                            Return False
                    End Select
                ' Any property not handled above pairs with anything except internal energy.
                Case Else
                    Select Case Property2Type
                        Case GlobalMod.propertyEnum.propertyInternalEnergy
                            Return False
                    End Select
                    Return True
            End Select
        End If

    End Function

    ''' <summary>
    ''' Maps a text code to a property enum, with upper and lower case treated alike, so "psat" and
    ''' "PSAT" give the same result. An unknown code gives propertyUndefined, which
    ''' ValidPropertyCombo rejects. A Nothing argument throws at ToUpper.
    ''' </summary>
    Friend Function ConvertStringToProperty(ByVal PropertyType As String) As GlobalMod.propertyEnum

        Dim PropertyValue As GlobalMod.propertyEnum

        Select Case PropertyType.ToUpper
            Case "P" : PropertyValue = GlobalMod.propertyEnum.propertyPressure
            Case "T" : PropertyValue = GlobalMod.propertyEnum.propertyTemperature
            Case "D" : PropertyValue = GlobalMod.propertyEnum.propertyDensity
            Case "V" : PropertyValue = GlobalMod.propertyEnum.propertySpecificVolume
            Case "H" : PropertyValue = GlobalMod.propertyEnum.propertyEnthalpy
            Case "U" : PropertyValue = GlobalMod.propertyEnum.propertyInternalEnergy
            Case "S" : PropertyValue = GlobalMod.propertyEnum.propertyEntropy
            Case "X" : PropertyValue = GlobalMod.propertyEnum.propertyQuality

            Case "PH" : PropertyValue = GlobalMod.propertyEnum.propertyPhase
            Case "PSAT" : PropertyValue = GlobalMod.propertyEnum.propertyVaporPressure
            Case "Z" : PropertyValue = GlobalMod.propertyEnum.propertyCompressibilityFactor
            Case "CP" : PropertyValue = GlobalMod.propertyEnum.propertyCp
            Case "CV" : PropertyValue = GlobalMod.propertyEnum.propertyCv
            Case "MU" : PropertyValue = GlobalMod.propertyEnum.propertyViscosity
            Case "K" : PropertyValue = GlobalMod.propertyEnum.propertyThermalConductivity
            Case "A" : PropertyValue = GlobalMod.propertyEnum.propertySonicVelocity
            Case "GA" : PropertyValue = GlobalMod.propertyEnum.propertyGamma
            Case "PR" : PropertyValue = GlobalMod.propertyEnum.propertyPrandtlNumber
            Case "KB" : PropertyValue = GlobalMod.propertyEnum.propertyBulkModulus
            Case "NU" : PropertyValue = GlobalMod.propertyEnum.propertyKinematicViscosity
            Case "TSAT" : PropertyValue = GlobalMod.propertyEnum.propertyTempSat
            Case "TSUB" : PropertyValue = GlobalMod.propertyEnum.propertySubcooled
            Case "TSUP" : PropertyValue = GlobalMod.propertyEnum.propertySuperheated
            Case "SATL" : PropertyValue = GlobalMod.propertyEnum.propertySaturatedLiquid
            Case "SATV" : PropertyValue = GlobalMod.propertyEnum.propertySaturatedVapor
            Case Else : PropertyValue = GlobalMod.propertyEnum.propertyUndefined
        End Select

        Return PropertyValue

    End Function

#End Region

#Region "Recalculate Routines"

    ''' <summary>
    ''' Recalculates every formula in the open workbooks, so the add-in's cell functions pick up
    ''' changed units or database settings. Errors are reported rather than passed to the caller.
    ''' </summary>
    Friend Sub RecalculateAll()

        Try
            ExcelApp.CalculateFull()
        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "RecalculateAll")
        End Try

    End Sub

#End Region

#Region "Utility Methods"

    ''' <summary>
    ''' Returns whether an install folder is known. An AppDir already set by another lookup is kept
    ''' and not replaced by the standalone search.
    ''' </summary>
    Friend Function FindStandaloneDir() As Boolean

        If AppDir Is Nothing Then
            AppDir = FindAppDir(StandaloneNameVer)
        End If
        FindStandaloneDir = Not (AppDir Is Nothing)

    End Function

    ''' <summary>
    ''' Stores the current unit preferences as the text custom property "Unit Preferences", in the
    ''' format produced by ConvertUnitPrefsToString.
    ''' </summary>
    Friend Sub SaveUnitPrefsToWorksheet(ByVal sheet As Object)

        Try
            SetCustomProperty(sheet, "Unit Preferences", ConvertUnitPrefsToString())
        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "SaveUnitPrefsToWorksheet")

        End Try

    End Sub

    ''' <summary>
    ''' Restores the sheet's unit preferences. Defaults are loaded when the property is absent or
    ''' reading it fails, so ParameterData always ends up holding some set of preferences.
    ''' </summary>
    Friend Sub LoadUnitPrefsFromWorksheet(ByVal sheet As Object)

        Dim value As String
        Dim Exists As Boolean

        Try
            value = ""
            Exists = GetCustomProperty(sheet, "Unit Preferences", value)
            If Exists Then
                ReadUnitPrefsFromString(value)
            Else
                LoadUnitPrefDefaults()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "LoadUnitPrefsFromWorksheet")
            LoadUnitPrefDefaults()

        End Try

    End Sub

    ''' <summary>
    ''' Serialises the preferences as "system;unit,unit,...;pressure,units,psia". For example,
    ''' UnitSystem 2, PreferredUnits {"psia", Nothing, "F"} and 14.7 psia give
    ''' "2;psia,,F;14.7,psia,14.7". The empty slot keeps each unit at its array position.
    ''' </summary>
    Friend Function ConvertUnitPrefsToString() As String

        Dim str As New StringBuilder
        Dim i As Integer
        Dim val As String

        Try
            'Unit System
            str.Append(ParameterData.UnitSystem.ToString())
            str.Append(";")

            'PreferredUnits
            For i = 0 To ParameterData.PreferredUnits.Length - 1
                val = ParameterData.PreferredUnits(i)
                ' Nothing is written as an empty entry, so a missing unit comes back as "" when
                ' the text is read.
                If val Is Nothing Then val = ""
                str.Append(val & ",")
            Next
            ' The trailing comma from the loop becomes the section separator, turning "2;psia,,F,"
            ' into "2;psia,,F;".
            str(str.Length - 1) = ";"c   'replace last comma with semicolon

            'Atmospheric pressure
            str.Append(ParameterData.AtmosphericPressure.ToString())
            str.Append("," & ParameterData.AtmosphericPressureUnits)
            str.Append("," & ParameterData.PAtmPSIA.ToString())

        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "ConvertUnitPrefsToString")

        End Try

        Return str.ToString()

    End Function

    ''' <summary>
    ''' Reverses ConvertUnitPrefsToString by splitting first on ";" and then on ",". Any parse
    ''' failure, missing section or extra unit entries beyond the PreferredUnits array raises an
    ''' exception, which shows an error and loads the defaults.
    ''' </summary>
    Friend Sub ReadUnitPrefsFromString(ByVal input As String)

        Dim UnitPrefStrArr() As String
        Dim PreferredUnitsArr() As String
        Dim AtmosUnitPrefStrArr() As String
        Dim j As Integer

        Try
            'Unit System
            UnitPrefStrArr = input.Split(";"c)
            ParameterData.UnitSystem = Integer.Parse(UnitPrefStrArr(0))

            'PreferredUnits
            PreferredUnitsArr = UnitPrefStrArr(1).Split(","c)
            ' Entries are written into the existing PreferredUnits array by position, so the array
            ' keeps its length.
            For j = 0 To PreferredUnitsArr.Length - 1
                ParameterData.PreferredUnits(j) = PreferredUnitsArr(j)
            Next

            'Atmospheric pressure
            AtmosUnitPrefStrArr = UnitPrefStrArr(2).Split(","c)
            ParameterData.AtmosphericPressure = Double.Parse(AtmosUnitPrefStrArr(0))
            ParameterData.AtmosphericPressureUnits = AtmosUnitPrefStrArr(1)
            ParameterData.PAtmPSIA = Double.Parse(AtmosUnitPrefStrArr(2))

        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "ReadUnitPrefsFromString")
            LoadUnitPrefDefaults()

        End Try

    End Sub

    ''' <summary>
    ''' Looks for a worksheet custom property by exact name. Only worksheets are searched, and any
    ''' other sheet type returns False. The value is returned through the ByRef argument, which is
    ''' left unchanged when the property is not found.
    ''' </summary>
    Friend Function GetCustomProperty(ByVal sheet As Object, ByVal name As String, ByRef value As Object) As Boolean

        If sheet.Type <> Excel.XlSheetType.xlWorksheet Then
            Return False
        End If

        For Each prop As Excel.CustomProperty In sheet.CustomProperties
            If prop.Name = name Then
                value = prop.Value
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Updates the first custom property with this name in place, or adds a new one, so saving
    ''' twice never creates duplicates. Non-worksheets are ignored.
    ''' </summary>
    Friend Sub SetCustomProperty(ByVal sheet As Object, ByVal name As String, ByVal value As Object)

        Dim prop As Excel.CustomProperty

        If sheet.Type <> Excel.XlSheetType.xlWorksheet Then
            Return
        End If

        For Each prop In sheet.CustomProperties
            If prop.Name = name Then
                prop.Value = value
                Return
            End If
        Next

        sheet.CustomProperties.Add(name, value)

    End Sub
    ''' <summary>
    ''' Gives the sheet a local name for each property code, such as P or TSAT, whose value is that
    ''' property's enum number. Formulas can then use the name in place of the number. The loop
    ''' tests every integer from 1 to 25, and any integer that matches no enum case leaves refName
    ''' empty and is skipped.
    ''' </summary>
    Friend Sub AddNamesToWorksheet(ByVal sheet As Object)

        If sheet.Type <> Excel.XlSheetType.xlWorksheet Then
            Return
        End If

        For i As Integer = 1 To 25
            Dim refName As String = ""
            Dim refComment As String = ""
            Select Case i
                Case GlobalMod.propertyEnum.propertyPressure
                    refName = "P"
                    refComment = "Pressure"
                Case GlobalMod.propertyEnum.propertyTemperature
                    refName = "T"
                    refComment = "Temperature"
                Case GlobalMod.propertyEnum.propertyDensity
                    refName = "D"
                    refComment = "Density"
                Case GlobalMod.propertyEnum.propertySpecificVolume
                    refName = "V"
                    refComment = "Specific Volume"
                Case GlobalMod.propertyEnum.propertyEnthalpy
                    refName = "H"
                    refComment = "Enthalpy"
                Case GlobalMod.propertyEnum.propertyInternalEnergy
                    refName = "U"
                    refComment = "Internal Energy"
                Case GlobalMod.propertyEnum.propertyEntropy
                    refName = "S"
                    refComment = "Entropy"
                Case GlobalMod.propertyEnum.propertyQuality
                    refName = "X"
                    refComment = "Quality"
                Case GlobalMod.propertyEnum.propertyPhase
                    refName = "PH"
                    refComment = "Phase"
                Case GlobalMod.propertyEnum.propertyVaporPressure
                    refName = "PSAT"
                    refComment = "Saturation Pressure"
                Case GlobalMod.propertyEnum.propertyCompressibilityFactor
                    refName = "Z"
                    refComment = "Compressibility Factor"
                Case GlobalMod.propertyEnum.propertyCp
                    refName = "CP"
                    refComment = "Specific Heat, cp"
                Case GlobalMod.propertyEnum.propertyCv
                    refName = "CV"
                    refComment = "Specific Heat, cv"
                Case GlobalMod.propertyEnum.propertyViscosity
                    refName = "MU"
                    refComment = "Viscosity"
                Case GlobalMod.propertyEnum.propertyThermalConductivity
                    refName = "K"
                    refComment = "Thermal Conductivity"
                Case GlobalMod.propertyEnum.propertySonicVelocity
                    refName = "A"
                    refComment = "Sonic Velocity"
                Case GlobalMod.propertyEnum.propertyGamma
                    refName = "GA"
                    refComment = "Gamma"
                Case GlobalMod.propertyEnum.propertyPrandtlNumber
                    refName = "PR"
                    refComment = "Prandtl Number"
                Case GlobalMod.propertyEnum.propertyBulkModulus
                    refName = "KB"
                    refComment = "Bulk Modulus of Elasticity"
                Case GlobalMod.propertyEnum.propertyKinematicViscosity
                    refName = "NU"
                    refComment = "Kinematic Viscosity"
                Case GlobalMod.propertyEnum.propertyTempSat
                    refName = "TSAT"
                    refComment = "Saturation Temperature"
                Case GlobalMod.propertyEnum.propertySubcooled
                    refName = "TSUB"
                    refComment = "Temperature Subcool"
                Case GlobalMod.propertyEnum.propertySuperheated
                    refName = "TSUP"
                    refComment = "Temperature Superheat"
                Case GlobalMod.propertyEnum.propertySaturatedLiquid
                    refName = "SATL"
                    refComment = "Saturated Liquid"
                Case GlobalMod.propertyEnum.propertySaturatedVapor
                    refName = "SATV"
                    refComment = "Saturated Vapor"
            End Select

            If Not String.IsNullOrWhiteSpace(refName) Then
                AddNameToWorksheet(sheet, refName, refComment, i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds the name only if the sheet does not already have it, so repeated calls leave existing
    ''' names untouched. Errors are reported and not rethrown.
    ''' </summary>
    Friend Sub AddNameToWorksheet(ByVal sheet As Object, ByVal name As String, ByVal comment As String, ByVal value As Integer)

        Try

            If sheet.Type <> Excel.XlSheetType.xlWorksheet Then
                Return
            End If

            If Not NameIsInWorksheet(sheet, name) Then
                ' Adding the name through the worksheet's own Names collection makes it local to
                ' that sheet, which is why NameIsInWorksheet looks for the sheet-prefixed form.
                sheet.Names.Add(name, value, 3)
            End If


        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "AddNameToWorksheet")
        End Try

    End Sub

    ''' <summary>
    ''' Sheet-level names are listed with the sheet prefix, so name "P" on sheet "Data" is matched
    ''' as "Data!P". Any error is reported and treated as not found.
    ''' </summary>
    Friend Function NameIsInWorksheet(ByVal sheet As Object, ByVal name As String) As Boolean

        Try
            If sheet.Type <> Excel.XlSheetType.xlWorksheet Then
                Return False
            End If
            For Each n In sheet.Names
                If n.Name = sheet.name & "!" & name Then Return True
            Next

            Return False

        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "NameIsInWorksheet")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads the database flag stored on the sheet. CalcASME is passed ByRef, so an existing stored
    ''' value is converted back into it. A missing property or an error sets CalcASME to True. The
    ''' Finally block always syncs the ribbon with the resulting flag.
    ''' </summary>
    Friend Sub LoadPropertyDatabaseFromWorksheet(ByVal sheet As Object)

        Try

            Dim Exists As Boolean = GetCustomProperty(sheet, "Property Database", CalcASME)
            If Not Exists Then
                CalcASME = True
            End If

        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "LoadPropertyDatabaseFromWorksheet")

            CalcASME = True

        Finally
            If CalcASME Then
                ExcelRibbon.SetASMESelected()
            Else
                ExcelRibbon.SetNBSSelected()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Stores the current CalcASME flag on the sheet under "Property Database", which
    ''' LoadPropertyDatabaseFromWorksheet reads back.
    ''' </summary>
    Friend Sub SavePropertyDatabaseToWorksheet(ByVal sheet As Object)

        Try
            SetCustomProperty(sheet, "Property Database", CalcASME)
        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "SavePropertyDatabaseToWorksheet")

        End Try

    End Sub

    ''' <summary>
    ''' Imports settings from cells G2, G3 and G4 of the data sheet, dropping a fixed-length prefix
    ''' from each cell before parsing. A blank cell ends the import quietly, and values already set
    ''' stay in place. After all three cells are read, the settings are copied to every other
    ''' worksheet. PAtmPSIA is not set from these cells.
    ''' </summary>
    Friend Sub LoadUnitPrefsFromOldVersion(ByVal Wb As Excel.Workbook, ByVal dataSheet As Object)

        Try

            Dim unitsReference As Excel.Range = dataSheet.Range("G2")
            If String.IsNullOrWhiteSpace(unitsReference.Value) Then Return

            Dim unitsString As String = String.Copy(unitsReference.Value)
            unitsString = unitsString.Substring(13)
            ParameterData.UnitSystem = Integer.Parse(unitsString)

            Dim preferredUnitsReference As Excel.Range = dataSheet.Range("G3")
            If String.IsNullOrWhiteSpace(preferredUnitsReference.Value) Then Return

            Dim preferredUnitsString As String = String.Copy(preferredUnitsReference.Value)
            preferredUnitsString = preferredUnitsString.Substring(17)
            Dim splitPreferredUnitsString As String() = preferredUnitsString.Split(","c)
            ' The split array replaces PreferredUnits outright, so its length becomes the number
            ' of comma-separated entries in the cell.
            ParameterData.PreferredUnits = splitPreferredUnitsString

            Dim atmosphericPressureReference As Excel.Range = dataSheet.Range("G4")
            If String.IsNullOrWhiteSpace(atmosphericPressureReference.Value) Then Return
            Dim atmosphericPressureString As String = String.Copy(atmosphericPressureReference.Value)
            atmosphericPressureString = atmosphericPressureString.Substring(22)
            Dim splitAtmosphericPressureString As String() = atmosphericPressureString.Split(","c)
            ParameterData.AtmosphericPressure = Double.Parse(splitAtmosphericPressureString(0))
            ParameterData.AtmosphericPressureUnits = splitAtmosphericPressureString(1)

            For Each ws In Wb.Worksheets
                If ws.Name <> dataSheet.Name Then
                    SaveUnitPrefsToWorksheet(ws)
                End If
            Next
        Catch ex As Exception
            ShowErrorMessage(ex, "AddInRoutines", "LoadUnitPrefsFromOldVersion")
        End Try

    End Sub

    ''' <summary>
    ''' Finds the data sheet by its exact name and imports its settings only when the "Imported"
    ''' marker is absent. The marker is set whether or not the import succeeded, so a workbook is
    ''' imported at most once.
    ''' </summary>
    Friend Sub LoadDataFromOldVersion(ByVal Wb As Excel.Workbook)

        Dim dataSheetName As String = "SteamCalc Data"
        Dim dataSheet As Object = Nothing

        For Each ws In Wb.Worksheets
            If ws.Name = dataSheetName Then
                dataSheet = ws
                Exit For
            End If
        Next
        If dataSheet Is Nothing Then Return

        ' Passing Nothing only tests whether the property exists, since the returned value is not
        ' needed.
        If Not GetCustomProperty(dataSheet, "Imported", Nothing) Then
            LoadUnitPrefsFromOldVersion(Wb, dataSheet)
        End If
        SetCustomProperty(dataSheet, "Imported", True)
    End Sub

    ''' <summary>
    ''' Writes all 21 fields in a fixed order, separated by semicolons. ParseCOutputParamString
    ''' reads the fields back by position, so the two methods must keep the same order. A text field
    ''' that contains ";" would shift every later field.
    ''' </summary>
    Friend Function GenerateCOutputParamString(ByVal param As COutputParam) As String

        Dim str As New System.Text.StringBuilder
        Dim delim As String = ";"

        str.Append(param.ID) : str.Append(delim)
        str.Append(param.ObjType) : str.Append(delim)
        str.Append(param.AppDefault) : str.Append(delim)
        str.Append(param.CanBeSorted) : str.Append(delim)
        str.Append(param.InputType) : str.Append(delim)
        str.Append(param.TextOnlyOutput) : str.Append(delim)
        str.Append(param.OutputGroup) : str.Append(delim)
        str.Append(param.OutputCtrlName) : str.Append(delim)
        str.Append(param.VRText) : str.Append(delim)
        str.Append(param.Description) : str.Append(delim)
        str.Append(param.OutputCtrlNameENGLISH) : str.Append(delim)
        str.Append(param.HeaderTextENGLISH) : str.Append(delim)
        str.Append(param.VRTextENGLISH) : str.Append(delim)
        str.Append(param.UsesUnits) : str.Append(delim)
        str.Append(param.Units) : str.Append(delim)
        str.Append(param.UnitType) : str.Append(delim)
        str.Append(param.TempUnits) : str.Append(delim)
        str.Append(param.GridColumn) : str.Append(delim)
        str.Append(param.DisplayOrder) : str.Append(delim)
        str.Append(param.TempDisplayOrder) : str.Append(delim)
        str.Append(param.HeaderText)

        Return str.ToString()

    End Function

    ''' <summary>
    ''' Rebuilds a parameter from the positional fields written by GenerateCOutputParamString.
    ''' Booleans are parsed from the "True" or "False" text that Append writes. Fields 13, 15 and 17
    ''' may be empty and then default to False or 0. A missing field or bad number throws to the
    ''' caller.
    ''' </summary>
    Friend Function ParseCOutputParamString(ByVal str As String) As COutputParam

        Dim array() As String
        Dim param As New COutputParam

        array = str.Split(";"c)
        param.ID = Integer.Parse(array(0))
        param.ObjType = Integer.Parse(array(1))
        param.AppDefault = Integer.Parse(array(2))
        param.CanBeSorted = Boolean.Parse(array(3))
        param.InputType = Boolean.Parse(array(4))
        param.TextOnlyOutput = Boolean.Parse(array(5))
        param.OutputGroup = Long.Parse(array(6))
        param.OutputCtrlName = array(7)
        param.VRText = array(8)
        param.Description = array(9)
        param.OutputCtrlNameENGLISH = array(10)
        param.HeaderTextENGLISH = array(11)
        param.VRTextENGLISH = array(12)
        param.UsesUnits = If(String.IsNullOrEmpty(array(13)), False, Boolean.Parse(array(13)))
        param.Units = array(14)
        param.UnitType = If(String.IsNullOrEmpty(array(15)), 0, Integer.Parse(array(15)))
        param.TempUnits = array(16)
        param.GridColumn = If(String.IsNullOrEmpty(array(17)), 0, Integer.Parse(array(17)))
        param.DisplayOrder = Integer.Parse(array(18))
        param.TempDisplayOrder = Integer.Parse(array(19))
        param.HeaderText = array(20)

        Return param

    End Function

#End Region

End Module
