''' <summary>
''' Enums and globals both parts share. Desktop-only and add-in-only members stand in the
''' Partial Module piece of their own part.
''' </summary>
Partial Friend Module GlobalMod

    ''' <summary>
    ''' The values run from 0 to 25, so each one fits as an index into PropOutputParams(25), which
    ''' has 26 elements.
    ''' </summary>
    Friend Enum propertyEnum
        propertyUndefined = 0
        propertyPressure = 1
        propertyTemperature = 2
        propertyEnthalpy = 3
        propertyDensity = 4
        propertySpecificVolume = 5
        propertyEntropy = 6
        propertyInternalEnergy = 7
        propertyQuality = 8
        propertySaturatedLiquid = 9
        propertySaturatedVapor = 10
        propertyPhase = 11
        propertyThermalConductivity = 12
        propertyViscosity = 13
        propertyCp = 14
        propertyCv = 15
        propertySonicVelocity = 16
        propertyGamma = 17
        propertyPrandtlNumber = 18
        propertyCompressibilityFactor = 19
        propertyKinematicViscosity = 20
        propertyBulkModulus = 21
        propertyTempSat = 22
        propertyVaporPressure = 23
        propertySubcooled = 24
        propertySuperheated = 25
    End Enum

    Friend Enum inputmodeEnum
        inputmodeSingle = 0
        inputmodeTwoPoints = 1
        inputmode2ndRange = 2
    End Enum

    Friend Enum rowcolEnum
        rowcolColData
        rowcolRowData
    End Enum

    ''' <summary>
    ''' With no explicit values these are 0, 1 and 2.
    ''' </summary>
    Friend Enum phaseEnum
        phaseSaturatedLiquid = 0
        phaseSaturatedVapor
        phaseSaturated
    End Enum

    Friend Enum DemoTypes
        demo_NotDemo = 0
        demo_Trial = 3
    End Enum

    Friend Enum protectmodeEnum
        protectmodeNoProtection
        protectmodeUSBKey
        protectmodeELicense
    End Enum

    Friend Enum logfileTypeEnum
        logfileApp
        logfileGSC
        logfileXTS
        logfileAPS
        logfileANS
        logfileSSL
        logfileChempak
    End Enum

    Friend Enum sepTypeEnum
        sepTypeComma
    End Enum

    ''' <summary>Unit family of a temperature difference; it shares the temperature preference.</summary>
    Friend Enum UnitEnumType
        ''' <summary>
        ''' CompData.UnitEnum.unitDiffT takes this same value, 30, which lies inside the 0 to 37
        ''' range of PreferredUnits.
        ''' </summary>
        specialUnit = 30
    End Enum

    ''' <summary>The user's unit preferences, indexed by unit family (see Units).</summary>
    Friend Class CParameterData
        Friend UnitSystem As Integer
        ''' <summary>
        ''' There are 38 entries, indexes 0 to 37. SaveUnitPref writes all 38, and UnitPrefRead
        ''' checks each one against its family.
        ''' </summary>
        Friend PreferredUnits(37) As String
        Friend AtmosphericPressure As Double
        Friend AtmosphericPressureUnits As String
        ''' <summary>
        ''' UnitPrefRead sets this from AtmosphericPressure converted to psia. When the key is
        ''' missing, it uses 14.7 instead.
        ''' </summary>
        Friend PAtmPSIA As Double
    End Class

    ' PathObj slots: the INI file, the licence file's folder, the usage log's folder.
    Friend Const INI_PATH As Integer = 1
    Friend Const CRYPKEY_PATH As Integer = 2
    Friend Const LOG_PATH As Integer = 3

    Friend Const RENVEVIAAppName As String = "SteamCalc"
    Friend Const StandaloneName As String = "SteamCalc"
    Friend Const HomePageAddress As String = "https://www.example.com/"
    Friend Const LatestReleaseAddress As String = "https://www.example.com/latest-release"
    Friend RENVEVIAAppNameVer As String
    Friend StandaloneNameVer As String
    Friend AppName As String
    Friend AppDir As String
    Friend AppVersion As String
    Friend AppVer As String
    Friend VersionDate As String
    ''' <summary>
    ''' This text is written in place of blank units in Property Order output. It is also given as
    ''' the file name of the usage-log path.
    ''' </summary>
    Friend EMPTY_VALUE As String = "None"

    ''' <summary>
    ''' When True, SaveUnitPref, SaveOutputPrefs and Quit ignore errors, and FindAppDir reads the
    ''' registry instead of the base directory.
    ''' </summary>
    Friend EXE_Mode As Boolean
    Friend CalcASME As Boolean = True
    Friend DemoType As DemoTypes = DemoTypes.demo_NotDemo
    Friend InitializedAddIn As Boolean
    Friend ModelSavedFlag As Boolean = True

    Friend INI_FileName As String
    Friend HelpFilePath As String
    Friend ParameterData As New CParameterData
    Friend PropOutputParams(25) As COutputParam
    ''' <summary>
    ''' SetupGlobalPaths fills this and ClearAppObjects releases it. UpdateControlRENVEVIA indexes
    ''' it, so it must run in between.
    ''' </summary>
    Friend PathObj() As CPathObj
    Friend PathObjObject As Object
    Friend LoadingForm As CancelForm

    Friend FoundLicFile As Boolean
    ''' <summary>
    ''' SetupGlobalPaths sets this False after reading Control.renvevia. INIControlsRead may then
    ''' set it again, and Quit checks it.
    ''' </summary>
    Friend LogUsersToFile As Boolean
    Friend ProtectionMode As protectmodeEnum
    Friend ProtectionModeGSC As protectmodeEnum
    Friend ProtectionModeSSL As protectmodeEnum
    Friend ProtectionModeXTS As protectmodeEnum
    Friend ProtectionModeAPS As protectmodeEnum
    Friend ProtectionModeANS As protectmodeEnum
    Friend ChempakProtectionMode As protectmodeEnum
    ''' <summary>
    ''' This is read from the ProtectionType key and defaults to protectmodeNoProtection, which is
    ''' 0.
    ''' </summary>
    Friend ProtectionCheckType As Integer
    Friend DebugTokens As Boolean
    Friend USBNetworkIdleTimeMin As Long

    ''' <summary>Sets the release number "ddMmmpp": AppVersion(3).AppVersion(4).pp.</summary>
    Friend Sub SetVersionInfo()
        ' Indexing a String gives a Char. "0001203" has '1' at index 3 and '2' at index 4, so
        ' AppVer becomes "1.2". SetupGlobalPaths uses AppVer(0) to build "StmCalc1.ini", so this
        ' must run first.
        AppVersion = "0001203"
        VersionDate = "December 2026"
        AppVer = AppVersion(3) & "." & AppVersion(4)
        RENVEVIAAppNameVer = RENVEVIAAppName & " " & AppVer
        StandaloneNameVer = StandaloneName & " " & AppVer
        AppName = RENVEVIAAppName
    End Sub

    ''' <summary>Numbers are read and written with a period, whatever the machine's culture.</summary>
    Friend Sub SetRegionalSettings()
        ' Only the current thread changes. Doubles joined into strings, as in SaveUnitPref and
        ' SaveOutputPrefs, are then written with a period.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
    End Sub

End Module
