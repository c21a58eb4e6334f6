' Exposes steam-property worksheet functions to Excel through Excel-DNA, and every public function
' reaches one shared setup path, either directly or through SCProp. CopyGlobals finds the
' companion COM add-in and copies its settings, unit preferences and output-parameter table into
' module-level globals that the calculation code reads. The single-property functions only fix the
' target property and forward to SCProp. SCProp normalizes the property types, checks that the
' pair is valid, looks up the input units, runs one of two calculation engines chosen by CalcASME,
' and turns errors and flagged results into text. Validation and calculation failures in SCProp
' come back to the cell as strings beginning "*** Error" rather than as exceptions.
Imports ExcelDna.Integration
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel

Public Module SCExcelFunctions

    ''' <summary>
    ''' Cached object exposed by the companion COM add-in. Once it is set, CopyGlobals skips the
    ''' add-in search, and nothing in this module clears it again. While it is Nothing, every call
    ''' repeats the search.
    ''' </summary>
    Private utils As ISharedObject
    ''' <summary>
    ''' Shared metadata for the Excel-DNA attributes below. The category groups every function under
    ''' one heading in Excel's function wizard, and the name and description pairs label the
    ''' repeated arguments.
    ''' </summary>
    Private Const SCCategory As String = "SteamCalc"
    Private Const SCProperty1ValueName As String = "Property 1 Value"
    Private Const SCProperty1ValueDesc As String = "The value of the first known property"
    Private Const SCProperty1TypeName As String = "Property 1 Type"
    Private Const SCProperty1TypeDesc As String = "The type of the first known property"
    Private Const SCProperty2ValueName As String = "Property 2 Value"
    Private Const SCProperty2ValueDesc As String = "The value of the second known property"
    Private Const SCProperty2TypeName As String = "Property 2 Type"
    Private Const SCProperty2TypeDesc As String = "The type of the second known property"
    Private Const SCTargetPropertyName As String = "Target Property Value"
    Private Const SCTargetPropertyDesc As String = "The type of the property being calculated"

    Public xlModifiedGlobals As Boolean = True

    ''' <summary>
    ''' Must run before any calculation, because the globals it fills (ParameterData,
    ''' PropOutputParams, AppDir and the rest) are what SCProp and the unit lookups read. Most
    ''' values are fetched only while they are still Nothing or False. ParameterData, PathObjObject
    ''' and DemoType are refreshed on every call, so changes made in the add-in reach later
    ''' recalculations.
    ''' </summary>
    Private Sub CopyGlobals()
        Try
            'if the shared library is not there, do this stuff
            If utils Is Nothing Then
                ' ExcelDnaUtil.Application gives the running Excel instance, whose COMAddIns
                ' collection is searched for the companion add-in.
                Dim app As Microsoft.Office.Interop.Excel.Application = ExcelDnaUtil.Application
                Dim myAddin As COMAddIn = Nothing
                For Each addin As COMAddIn In app.COMAddIns
                    ' The description match is case-insensitive because it is upper-cased before
                    ' the test. The first add-in whose description contains the text wins, and the
                    ' loop stops there.
                    If addin.Description.ToUpper.Contains("STEAMCALC") Then
                        myAddin = addin
                        Exit For
                    End If
                Next
                ' With no matching add-in, the cell functions see InitializedAddIn as False and
                ' return their "not initialized" text. Because utils stays Nothing, the next call
                ' searches again.
                If myAddin Is Nothing Then
                    app.StatusBar = "SteamCalc not initialized"
                    InitializedAddIn = False
                    Exit Sub
                End If
                app.StatusBar = "Ready"
                ' The add-in's Object is cast to ISharedObject here. All later values are read
                ' through this interface.
                utils = myAddin.Object
                ' This path only reports on the status bar and leaves InitializedAddIn as it was.
                ' utils stays Nothing, so the lookup is retried on the next call.
                If utils Is Nothing Then
                    app.StatusBar = "SteamCalc not initialized"
                    Exit Sub
                End If
                app.StatusBar = "Ready"
            End If

            If AppName Is Nothing Then
                AppName = utils.GetAppName
            End If
            ' EXE_Mode is fetched only while it is False, so once it has become True it is not
            ' asked for again.
            If EXE_Mode = False Then EXE_Mode = utils.GetEXEMode
            ' Leaves before AppDir, AppVersion and the parameter tables are copied, so none of
            ' them is set until the add-in reports itself initialized. The next call will ask
            ' again.
            If InitializedAddIn = False Then
                InitializedAddIn = utils.GetInitializationState
                If InitializedAddIn = False Then Exit Sub
            End If
            If AppDir Is Nothing Then
                ' Runs once, because AppDir is then non-Nothing. SetDllDirectory adds this folder
                ' to the DLL search path before any calculation runs, so native libraries kept
                ' there can be found.
                AppDir = utils.GetAppDir
                SetDllDirectory(AppDir)
            End If
            If AppVersion Is Nothing Then
                AppVersion = utils.GetAppVersion
            End If
            ' Like EXE_Mode, CalcASME is only looked up while False. Once set to True it stays
            ' True for the life of this module's globals, and it chooses the engine used in
            ' SCProp.
            If CalcASME = False Then CalcASME = utils.GetCalcASME
            ParameterData = utils.GetParameterData
            PathObjObject = utils.GetPathObjObject
            ' The output-parameter table is filled only while its first slot is empty. The shared
            ' string holds one entry per property, separated by "|", and entry n becomes
            ' PropOutputParams(n). For example, "a|b|c" fills slots 0, 1 and 2 through
            ' ParseCOutputParamString.
            If PropOutputParams(0) Is Nothing Then
                Dim tmpParamStrArray As String() = utils.GetPropOutputParamsStr.Split(New [Char]() {"|"c})
                For ctr = 0 To tmpParamStrArray.Length - 1
                    PropOutputParams(ctr) = ParseCOutputParamString(tmpParamStrArray(ctr))
                Next
            End If
            DemoType = utils.GetDemoType
        Catch ex As Exception
            ShowErrorMessage(ex, "SCExcelFunctions", "CopyGlobals")
        End Try
    End Sub
    ''' <summary>
    ''' Takes the argument ByRef so the caller's variable is replaced by a propertyEnum value. That
    ''' value is later used as an index into PropOutputParams. Excel-DNA passes numeric cell values
    ''' as Double and text as String, and internal callers pass the enum directly, which is why
    ''' these three types are accepted. Any other type, such as a boolean or an empty cell, returns
    ''' False.
    ''' </summary>
    Private Function ParsePropertyType(ByRef PropertyType As Object) As Boolean

        If TypeOf PropertyType Is String Then
            ' A text name such as a property name typed in the cell is mapped by
            ' ConvertStringToProperty. An unknown name yields propertyUndefined and is rejected.
            PropertyType = ConvertStringToProperty(PropertyType)
            If PropertyType = propertyEnum.propertyUndefined Then Return False
            Return True
        End If
        If TypeOf PropertyType Is GlobalMod.propertyEnum Then
            ' An enum value greater than propertySuperheated is remapped to propertyUndefined but
            ' still returns True. Callers therefore accept it, and later lookups decide what
            ' happens.
            If PropertyType > propertyEnum.propertySuperheated Then
                PropertyType = propertyEnum.propertyUndefined
            End If
            Return True
        End If
        If TypeOf PropertyType Is Double Then
            ' A cell number is converted to the enum, so 3.0 becomes the enum member with value 3.
            ' Only values above propertySuperheated are remapped afterwards.
            PropertyType = CType(PropertyType, GlobalMod.propertyEnum)
            If PropertyType > propertyEnum.propertySuperheated Then
                PropertyType = propertyEnum.propertyUndefined
            End If
            Return True
        End If
        Return False
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCBulkModulus", Description:="Calculate the bulk modulus of elasticity using two known properties", HelpTopic:="StmCalcAdd.chm!8")> _
    Public Function SCBulkModulus(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        ' Fixes the target to bulk modulus and forwards the two values and two types in SCProp's
        ' order. All validation, unit lookup and error text come from SCProp.
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyBulkModulus)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCCompressibilityFactor", Description:="Calculate the compressibility factor using two known properties", HelpTopic:="StmCalcAdd.chm!9")> _
    Public Function SCCompressibilityFactor(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        ' Same forwarding pattern as SCBulkModulus, with the compressibility factor as the fixed
        ' target.
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyCompressibilityFactor)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCConductivity", Description:="Calculate the thermal conductivity using two known properties", HelpTopic:="StmCalcAdd.chm!10")> _
    Public Function SCConductivity(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyThermalConductivity)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCDensity", Description:="Calculate the density using two known properties", HelpTopic:="StmCalcAdd.chm!7")> _
    Public Function SCDensity(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyDensity)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCEnthalpy", Description:="Calculate the enthalpy using two known properties", HelpTopic:="StmCalcAdd.chm!11")> _
    Public Function SCEnthalpy(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyEnthalpy)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCEntropy", Description:="Calculate the entropy using two known properties", HelpTopic:="StmCalcAdd.chm!12")> _
    Public Function SCEntropy(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyEntropy)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCGamma", Description:="Calculate the gamma using two known properties", HelpTopic:="StmCalcAdd.chm!13")> _
    Public Function SCGamma(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        ' Gamma forwards like the other single-property functions. Whether the result is a number
        ' or text is decided by the TextOnlyOutput flag for this target inside SCProp.
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyGamma)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCInternalEnergy", Description:="Calculate the internal energy using two known properties", HelpTopic:="StmCalcAdd.chm!14")> _
    Public Function SCInternalEnergy(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyInternalEnergy)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCKinematicViscosity", Description:="Calculate the kinematic viscosity using two known properties", HelpTopic:="StmCalcAdd.chm!15")> _
    Public Function SCKinematicViscosity(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyKinematicViscosity)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCParameterDescription", Description:="Display a description of the given property", HelpTopic:="StmCalcAdd.chm!40")> _
    Public Function SCParameterDescription(<ExcelArgument(Name:="Property Type", Description:="The type of the given property")> ByVal PropertyType As Object) As String
        CopyGlobals()
        ' When AppName is still Nothing, the concatenation yields only the fixed "*** Error - "
        ' and " not initialized" text.
        If InitializedAddIn = False Then Return "*** Error - " & AppName & " not initialized"
        If ParsePropertyType(PropertyType) = False Then
            Return "*** Error - Invalid Input Property Type"
        End If
        Dim tmpDesc As String
        Try
            ' PropertyType now holds the enum and is used as the array index. An index past the
            ' array or an entry that was never filled throws, and the exception is turned into the
            ' error text below.
            tmpDesc = PropOutputParams(PropertyType).OutputCtrlName
        Catch ex As Exception
            ShowErrorMessage(ex, "SCExcelFunctions", "SCParameterDescription")
            tmpDesc = "*** Error obtaining parameter name"
        End Try
        Return tmpDesc
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCParameterUnits", Description:="Display the units used by the given property", HelpTopic:="StmCalcAdd.chm!37")> _
    Public Function SCParameterUnits(<ExcelArgument(Name:="Property Type", Description:="The type of the given property")> ByVal PropertyType As Object) As String
        CopyGlobals()
        If InitializedAddIn = False Then Return "*** Error - " & AppName & " not initialized"
        If ParsePropertyType(PropertyType) = False Then Return "*** Error - Invalid Input Property Type"
        Dim tmpUnits As String
        Try
            ' Properties flagged as unitless return the fixed text "No Units" instead of a
            ' PreferredUnits entry.
            If PropOutputParams(PropertyType).UsesUnits Then
                ' The specialUnit type does not index PreferredUnits by its own value. It always
                ' reads slot 7. Every other UnitType value is used directly as the index.
                If PropOutputParams(PropertyType).UnitType = UnitEnumType.specialUnit Then
                    tmpUnits = ParameterData.PreferredUnits(7)
                Else
                    tmpUnits = ParameterData.PreferredUnits(PropOutputParams(PropertyType).UnitType)
                End If
            Else
                tmpUnits = "No Units"
            End If
        Catch ex As Exception
            ShowErrorMessage(ex, "SCExcelFunctions", "SCParameterUnits")
            tmpUnits = "*** Error obtaining units"
        End Try
        Return tmpUnits
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCPhase", Description:="Calculate the phase using two known properties", HelpTopic:="StmCalcAdd.chm!17")> _
    Public Function SCPhase(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As String
        ' The phase target is handled in SCProp like any other. Its TextOnlyOutput entry decides
        ' whether GetTextOnlyOutput formats it.
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyPhase)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCPrandtlNumber", Description:="Calculate the prandtl number using two known properties", HelpTopic:="StmCalcAdd.chm!19")> _
    Public Function SCPrandtlNumber(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyPrandtlNumber)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCPressure", Description:="Calculate the pressure using two known properties", HelpTopic:="StmCalcAdd.chm!22")> _
    Public Function SCPressure(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyPressure)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCProp", Description:="Calculate a given property using two known properties", HelpTopic:="StmCalcAdd.chm!35")> _
    Public Function SCProp(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object, _
                                <ExcelArgument(Name:=SCTargetPropertyName, Description:=SCTargetPropertyDesc)> ByVal TargetPropertyType As Object) As Object

        ' Runs before any check so that InitializedAddIn, CalcASME and the parameter tables are
        ' current for this call.
        CopyGlobals()
        If InitializedAddIn = False Then Return "*** Error - " & AppName & " not initialized"
        ' All three type arguments are normalized in place, in order. Any one failing gives the
        ' same message, and later type arguments are not parsed.
        If ParsePropertyType(Property1Type) Then
            If ParsePropertyType(Property2Type) Then
                If Not ParsePropertyType(TargetPropertyType) Then
                    Return "*** Error - Invalid Input Property Type"
                End If
            Else
                Return "*** Error - Invalid Input Property Type"
            End If
        Else
            Return "*** Error - Invalid Input Property Type"
        End If

        ' PropertyValue is Object because it can end up holding either a number from the engines
        ' or the text substituted further down.
        Dim PropertyValue As Object = 0.0, SpecialFlagsValue As Double = 0, ErrorFlag As Boolean = False
        Dim ErrorMesg As String = ""
        ' ErrorNumber and ASMEMod97.ErrorFlag are shared state that persists between cell
        ' calculations. Resetting them here keeps an error from an earlier cell from being
        ' reported for this one.
        ErrorNumber = 0
        ASMEMod97.ErrorFlag = False
        ' Rejects pairs of known properties that cannot fix a state, before any units are looked
        ' up. In ASME mode the message comes from ErrorMessage() after ErrorNumber is set to 9300.
        ' Otherwise the local text is used.
        If ValidPropertyCombo(Property1Type, Property2Type) = False Then
            ErrorNumber = 9300
            ASMEMod97.ErrorFlag = True
            ErrorMesg = "Invalid Input Property Type"
            If CalcASME Then Return "*** Error - " & ErrorMessage()
            Return "*** Error - " & ErrorMesg
        End If
        ' Each unit string is looked up for the already-normalized type. An error from
        ' SCParameterUnits is returned as is, so the cell shows why the units could not be found.
        Dim Property1Units As String = SCParameterUnits(Property1Type)
        If Property1Units.StartsWith("*** Error") Then Return Property1Units
        Dim Property2Units As String = SCParameterUnits(Property2Type)
        If Property2Units.StartsWith("*** Error") Then Return Property2Units
        ' The two engines report errors differently. The ASME path returns the value and signals
        ' problems through ASMEMod97.ErrorFlag. The other path fills ErrorFlag and ErrorMesg, and
        ' only then reads the target through CalcOutputProps.
        If CalcASME Then
            Dim GetException As Boolean = False
            PropertyValue = CalcASME97Props(Property1Type, Property1Value, Property1Units, _
                                      Property2Type, Property2Value, Property2Units, TargetPropertyType, GetException)
        Else
            CalcSteamProps(Property1Type, Property1Value, Property1Units, Property2Type, Property2Value, Property2Units, ErrorFlag, ErrorMesg)
            ' CalcOutputProps is skipped after a failure, so PropertyValue keeps 0.0 until the
            ' error is returned below.
            If ErrorFlag = False Then PropertyValue = CalcOutputProps(Property1Type, Property2Type, TargetPropertyType)
        End If

        If CalcASME Then
            ' Engine errors are checked before any formatting, so a failed ASME calculation never
            ' reaches the TextOnlyOutput lookup or the threshold test.
            If ASMEMod97.ErrorFlag Then Return "*** Error - " & ErrorMessage()
            ' Targets marked TextOnlyOutput have their result converted to a string by
            ' GetTextOnlyOutput, using the target enum.
            If PropOutputParams(TargetPropertyType).TextOnlyOutput Then
                PropertyValue = GetTextOnlyOutput(PropertyValue, CType(TargetPropertyType, propertyEnum))
            Else
                ' GetSpecialOutputFlags(0, True) supplies the threshold. Because the test uses <=,
                ' a result equal to the threshold is also replaced by GetSpecialOutputText(3)
                ' instead of being shown as a number.
                SpecialFlagsValue = GetSpecialOutputFlags(0, True)
                'property value smaller means errors - stop summary.
                If PropertyValue <= SpecialFlagsValue Then PropertyValue = GetSpecialOutputText(3)
            End If
        Else
            ' This branch repeats the ASME post-processing for the other engine, but reads the
            ' error from the ErrorFlag and ErrorMesg locals filled by CalcSteamProps.
            If ErrorFlag Then Return "*** Error - " & ErrorMesg
            If PropOutputParams(TargetPropertyType).TextOnlyOutput Then
                PropertyValue = GetTextOnlyOutput(PropertyValue, CType(TargetPropertyType, propertyEnum))
            Else
                SpecialFlagsValue = GetSpecialOutputFlags(0, True)
                'property value smaller means errors - stop summary.
                If PropertyValue <= SpecialFlagsValue Then PropertyValue = GetSpecialOutputText(3)
            End If
        End If

        ' Returns a Double for numeric results and a String for text-only or flagged results.
        ' Excel-DNA passes either one to the cell.
        Return PropertyValue
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCQuality", Description:="Calculate the quality using two known properties", HelpTopic:="StmCalcAdd.chm!23")> _
    Public Function SCQuality(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        ' Quality forwards like the other single-property functions, with propertyQuality as the
        ' target.
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyQuality)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCSatPressure", Description:="Calculate the saturation pressure with a temperature", HelpTopic:="StmCalcAdd.chm!24")> _
    Public Function SCSatPressure(<ExcelArgument(Name:="Temperature", Description:="Temperature")> ByVal Temperature As Double) As Object
        ' Uses saturated liquid as the second known property, with a dummy value of 0.0, so the
        ' pair describes the saturation line at the given temperature. The enum arguments pass
        ' through ParsePropertyType's enum branch unchanged.
        Return SCProp(Temperature, 0.0, propertyEnum.propertyTemperature, propertyEnum.propertySaturatedLiquid, propertyEnum.propertyPressure)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCSatTemperature", Description:="Calculate the saturation temperature with a pressure", HelpTopic:="StmCalcAdd.chm!25")> _
    Public Function SCSatTemperature(<ExcelArgument(Name:="Pressure", Description:="Pressure")> ByVal Pressure As Double) As Object
        ' The mirror of SCSatPressure: pressure plus the saturated-liquid marker, with the
        ' temperature as the target.
        Return SCProp(Pressure, 0.0, propertyEnum.propertyPressure, propertyEnum.propertySaturatedLiquid, propertyEnum.propertyTemperature)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCSonicVelocity", Description:="Calculate the sonic velocity using two known properties", HelpTopic:="StmCalcAdd.chm!26")> _
    Public Function SCSonicVelocity(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertySonicVelocity)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCSpecificHeatP", Description:="Calculate the specific heat (constant pressure) using two known properties", HelpTopic:="StmCalcAdd.chm!29")> _
    Public Function SCSpecificHeatP(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        ' The target is propertyCp, the constant-pressure specific heat enum member.
        ' SCSpecificHeatV below uses propertyCv.
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyCp)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCSpecificHeatV", Description:="Calculate the specific heat (constant volume) using two known properties", HelpTopic:="StmCalcAdd.chm!30")> _
    Public Function SCSpecificHeatV(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyCv)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCSpecificVolume", Description:="Calculate the specific volume using two known properties", HelpTopic:="StmCalcAdd.chm!31")> _
    Public Function SCSpecificVolume(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertySpecificVolume)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCTemperature", Description:="Calculate the temperature using two known properties", HelpTopic:="StmCalcAdd.chm!32")> _
    Public Function SCTemperature(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyTemperature)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCTSubcool", Description:="Calculate the subcool temperature using two known properties", HelpTopic:="StmCalcAdd.chm!43")> _
    Public Function SCTSubcool(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        ' The target is the subcooled enum member. Its output follows the same threshold and text
        ' rules in SCProp as the numeric properties.
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertySubcooled)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCTSuperheat", Description:="Calculate the superheat temperature using two known properties", HelpTopic:="StmCalcAdd.chm!33")> _
    Public Function SCTSuperheat(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        ' propertySuperheated is the highest value ParsePropertyType accepts before remapping to
        ' undefined, so it is also the last valid target.
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertySuperheated)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCVersion", Description:="Display the version of Contoso SteamCalc AddIn being used", HelpTopic:="StmCalcAdd.chm!41")> _
    Public Function SCVersion() As String
        ' Takes the characters at indices 3 and 4 and everything from index 5 onward. For example,
        ' "XYZ4102" gives "4.1.02". AppVersion must hold at least 5 characters; CopyGlobals fills
        ' it once the add-in is initialized.
        CopyGlobals()
        ' CopyGlobals copies AppVersion only after the add-in reports itself initialized, so this
        ' check runs before the version string is indexed.
        If InitializedAddIn = False Then Return "*** Error - " & AppName & " not initialized"
        Return AppVersion(3) & "." & AppVersion(4) & "." & AppVersion.Substring(5)
    End Function

    <ExcelFunction(Category:=SCCategory, Name:="SCViscosity", Description:="Calculate the viscosity using two known properties", HelpTopic:="StmCalcAdd.chm!34")> _
    Public Function SCViscosity(<ExcelArgument(Name:=SCProperty1ValueName, Description:=SCProperty1ValueDesc)> ByVal Property1Value As Double, _
                                <ExcelArgument(Name:=SCProperty2ValueName, Description:=SCProperty2ValueDesc)> ByVal Property2Value As Double, _
                                <ExcelArgument(Name:=SCProperty1TypeName, Description:=SCProperty1TypeDesc)> ByVal Property1Type As Object, _
                                <ExcelArgument(Name:=SCProperty2TypeName, Description:=SCProperty2TypeDesc)> ByVal Property2Type As Object) As Object
        ' Viscosity forwards like the other single-property functions, with propertyViscosity as
        ' the target.
        Return SCProp(Property1Value, Property2Value, Property1Type, Property2Type, propertyEnum.propertyViscosity)
    End Function

End Module
