''' <summary>
''' What the COM add-in hands the worksheet functions (SCExcelFunctions.CopyGlobals): the add-in's
''' state, read through COMAddIn.Object.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)> _
Public Interface ISharedObject
    ''' <summary>
    ''' The dual interface lays these members out in declaration order, so reordering or inserting
    ''' one moves the slots that early-bound COM callers use; late-bound callers find them by name
    ''' instead.
    ''' </summary>
    Function GetAppName() As String
    Function GetEXEMode() As Boolean
    Function GetInitializationState() As Boolean
    Function GetAppDir() As String
    Function GetAppVersion() As String
    Function GetCalcASME() As Boolean
    Function GetParameterData() As Object
    Function GetPathObjObject() As Object
    Function GetPropOutputParamsStr() As String
    Function GetDemoType() As Integer
End Interface

''' <summary>ThisAddIn's automation object (RequestComAddInAutomationService).</summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class AddInUtilities
    Implements ISharedObject

    ''' <summary>
    ''' Each getter reads the shared module-level value at the moment of the call, so callers see
    ''' its current value rather than a copy taken when the object was handed out.
    ''' </summary>
    Public Function GetAppName() As String Implements ISharedObject.GetAppName
        Return AppName
    End Function

    Public Function GetEXEMode() As Boolean Implements ISharedObject.GetEXEMode
        Return EXE_Mode
    End Function

    Public Function GetInitializationState() As Boolean Implements ISharedObject.GetInitializationState
        Return InitializedAddIn
    End Function

    Public Function GetAppDir() As String Implements ISharedObject.GetAppDir
        Return AppDir
    End Function

    Public Function GetAppVersion() As String Implements ISharedObject.GetAppVersion
        Return AppVersion
    End Function

    Public Function GetCalcASME() As Boolean Implements ISharedObject.GetCalcASME
        Return CalcASME
    End Function

    Public Function GetParameterData() As Object Implements ISharedObject.GetParameterData
        Return ParameterData
    End Function

    Public Function GetPathObjObject() As Object Implements ISharedObject.GetPathObjObject
        Return PathObjObject
    End Function

    ''' <summary>One GenerateCOutputParamString entry per propertyEnum value, joined by "|".</summary>
    Public Function GetPropOutputParamsStr() As String Implements ISharedObject.GetPropOutputParamsStr
        ' The array takes its size from PropOutputParams, which SetUpOutputParamObjects fills with
        ' 26 entries, so that must run before this call. With an empty array the size is -1, which
        ' gives no elements and an empty string.
        Dim Params(PropOutputParams.Length - 1) As String
        For i As Integer = 0 To Params.Length - 1
            Params(i) = GenerateCOutputParamString(PropOutputParams(i))
        Next
        ' With 26 entries the result has 26 segments and 25 separators. Splitting on "|" gives
        ' back one entry per propertyEnum index, but only while no generated entry itself contains
        ' "|".
        Return String.Join("|", Params)
    End Function

    Public Function GetDemoType() As Integer Implements ISharedObject.GetDemoType
        Return DemoType
    End Function

End Class
