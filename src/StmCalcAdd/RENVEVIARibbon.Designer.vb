Partial Class RENVEVIARibbon
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (Not container Is Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (Not components Is Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(RENVEVIARibbon))
        Me.TAB_Main = Me.Factory.CreateRibbonTab
        Me.GRP_Settings = Me.Factory.CreateRibbonGroup
        Me.BTN_Initialize = Me.Factory.CreateRibbonButton
        Me.MNU_Database = Me.Factory.CreateRibbonMenu
        Me.CHK_ASME = Me.Factory.CreateRibbonCheckBox
        Me.CHK_NBS = Me.Factory.CreateRibbonCheckBox
        Me.BTN_SelectFluids = Me.Factory.CreateRibbonButton
        Me.BTN_UnitPrefs = Me.Factory.CreateRibbonButton
        Me.GRP_Info = Me.Factory.CreateRibbonGroup
        Me.BTN_Help = Me.Factory.CreateRibbonButton
        Me.BTN_TechSupport = Me.Factory.CreateRibbonButton
        Me.BTN_About = Me.Factory.CreateRibbonButton
        Me.TabFormulas = Me.Factory.CreateRibbonTab
        Me.GRP_RENVEVIA = Me.Factory.CreateRibbonGroup
        Me.MNU_SteamCalc = Me.Factory.CreateRibbonMenu
        Me.BTN_SCBulkModulus = Me.Factory.CreateRibbonButton
        Me.BTN_SCCompressibilityFactor = Me.Factory.CreateRibbonButton
        Me.BTN_SCConductivity = Me.Factory.CreateRibbonButton
        Me.BTN_SCDensity = Me.Factory.CreateRibbonButton
        Me.BTN_SCEnthalpy = Me.Factory.CreateRibbonButton
        Me.BTN_SCEntropy = Me.Factory.CreateRibbonButton
        Me.BTN_SCGamma = Me.Factory.CreateRibbonButton
        Me.BTN_SCInternalEnergy = Me.Factory.CreateRibbonButton
        Me.BTN_SCKinematicViscosity = Me.Factory.CreateRibbonButton
        Me.BTN_SCParameterDescription = Me.Factory.CreateRibbonButton
        Me.BTN_SCParameterUnits = Me.Factory.CreateRibbonButton
        Me.BTN_SCPhase = Me.Factory.CreateRibbonButton
        Me.BTN_SCPrandtlNumber = Me.Factory.CreateRibbonButton
        Me.BTN_SCPressure = Me.Factory.CreateRibbonButton
        Me.BTN_SCProp = Me.Factory.CreateRibbonButton
        Me.BTN_SCQuality = Me.Factory.CreateRibbonButton
        Me.BTN_SCSatPressure = Me.Factory.CreateRibbonButton
        Me.BTN_SCSatTemperature = Me.Factory.CreateRibbonButton
        Me.BTN_SCSonicVelocity = Me.Factory.CreateRibbonButton
        Me.BTN_SCSpecificHeatP = Me.Factory.CreateRibbonButton
        Me.BTN_SCSpecificHeatV = Me.Factory.CreateRibbonButton
        Me.BTN_SCSpecificVolume = Me.Factory.CreateRibbonButton
        Me.BTN_SCTemperature = Me.Factory.CreateRibbonButton
        Me.BTN_SCTSubcool = Me.Factory.CreateRibbonButton
        Me.BTN_SCTSuperheat = Me.Factory.CreateRibbonButton
        Me.BTN_SCVersion = Me.Factory.CreateRibbonButton
        Me.BTN_SCViscosity = Me.Factory.CreateRibbonButton
        Me.MNU_Chempak = Me.Factory.CreateRibbonMenu
        Me.BTN_CPBeta = Me.Factory.CreateRibbonButton
        Me.BTN_CPBulkModulus = Me.Factory.CreateRibbonButton
        Me.BTN_CPCompressibility = Me.Factory.CreateRibbonButton
        Me.BTN_CPConductivity = Me.Factory.CreateRibbonButton
        Me.BTN_CPDensity = Me.Factory.CreateRibbonButton
        Me.BTN_CPEnthalpy = Me.Factory.CreateRibbonButton
        Me.BTN_CPEntropy = Me.Factory.CreateRibbonButton
        Me.BTN_CPFluidAlias = Me.Factory.CreateRibbonButton
        Me.BTN_CPGamma = Me.Factory.CreateRibbonButton
        Me.BTN_CPInternalEnergy = Me.Factory.CreateRibbonButton
        Me.BTN_CPKinematicViscosity = Me.Factory.CreateRibbonButton
        Me.BTN_CPMixtureBasis = Me.Factory.CreateRibbonButton
        Me.BTN_CPMixtureComponent = Me.Factory.CreateRibbonButton
        Me.BTN_CPMixtureComponentAlias = Me.Factory.CreateRibbonButton
        Me.BTN_CPMixtureComponentFraction = Me.Factory.CreateRibbonButton
        Me.BTN_CPMolWeight = Me.Factory.CreateRibbonButton
        Me.BTN_CPParameterDescription = Me.Factory.CreateRibbonButton
        Me.BTN_CPParameterUnits = Me.Factory.CreateRibbonButton
        Me.BTN_CPPCritical = Me.Factory.CreateRibbonButton
        Me.BTN_CPPhase = Me.Factory.CreateRibbonButton
        Me.BTN_CPPrandtl = Me.Factory.CreateRibbonButton
        Me.BTN_CPPressure = Me.Factory.CreateRibbonButton
        Me.BTN_CPProp = Me.Factory.CreateRibbonButton
        Me.BTN_CPQuality = Me.Factory.CreateRibbonButton
        Me.BTN_CPSatPressure = Me.Factory.CreateRibbonButton
        Me.BTN_CPSatTemperature = Me.Factory.CreateRibbonButton
        Me.BTN_CPSonicVelocity = Me.Factory.CreateRibbonButton
        Me.BTN_CPSpecHeatP = Me.Factory.CreateRibbonButton
        Me.BTN_CPSpecHeatV = Me.Factory.CreateRibbonButton
        Me.BTN_CPSpecificVolume = Me.Factory.CreateRibbonButton
        Me.BTN_CPSurfaceTension = Me.Factory.CreateRibbonButton
        Me.BTN_CPTCritical = Me.Factory.CreateRibbonButton
        Me.BTN_CPTemperature = Me.Factory.CreateRibbonButton
        Me.BTN_CPTSuperheat = Me.Factory.CreateRibbonButton
        Me.BTN_CPVersion = Me.Factory.CreateRibbonButton
        Me.BTN_CPViscosity = Me.Factory.CreateRibbonButton
        Me.BTN_CPFluid = Me.Factory.CreateRibbonButton
        Me.TAB_Main.SuspendLayout()
        Me.GRP_Settings.SuspendLayout()
        Me.GRP_Info.SuspendLayout()
        Me.TabFormulas.SuspendLayout()
        Me.GRP_RENVEVIA.SuspendLayout()
        '
        'TAB_Main
        '
        Me.TAB_Main.Groups.Add(Me.GRP_Settings)
        Me.TAB_Main.Groups.Add(Me.GRP_Info)
        Me.TAB_Main.Label = "TAB_Main"
        Me.TAB_Main.Name = "TAB_Main"
        '
        'GRP_Settings
        '
        Me.GRP_Settings.Items.Add(Me.BTN_Initialize)
        Me.GRP_Settings.Items.Add(Me.MNU_Database)
        Me.GRP_Settings.Items.Add(Me.BTN_SelectFluids)
        Me.GRP_Settings.Items.Add(Me.BTN_UnitPrefs)
        Me.GRP_Settings.Label = "Settings"
        Me.GRP_Settings.Name = "GRP_Settings"
        '
        'BTN_Initialize
        '
        Me.BTN_Initialize.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BTN_Initialize.Image = Global.CodeBase.My.Resources.Resources.Initialize
        Me.BTN_Initialize.Label = "Initialize"
        Me.BTN_Initialize.Name = "BTN_Initialize"
        Me.BTN_Initialize.ShowImage = True
        '
        'MNU_Database
        '
        Me.MNU_Database.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.MNU_Database.Image = Global.CodeBase.My.Resources.Resources.Database
        Me.MNU_Database.Items.Add(Me.CHK_ASME)
        Me.MNU_Database.Items.Add(Me.CHK_NBS)
        Me.MNU_Database.Label = "Property Database"
        Me.MNU_Database.Name = "MNU_Database"
        Me.MNU_Database.ShowImage = True
        '
        'CHK_ASME
        '
        Me.CHK_ASME.Label = "ASME Steam Tables (IAPWS-IF97)"
        Me.CHK_ASME.Name = "CHK_ASME"
        '
        'CHK_NBS
        '
        Me.CHK_NBS.Label = "NBS Steam Tables (1984)"
        Me.CHK_NBS.Name = "CHK_NBS"
        '
        'BTN_SelectFluids
        '
        Me.BTN_SelectFluids.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BTN_SelectFluids.Image = Global.CodeBase.My.Resources.Resources.RENVEVIA
        Me.BTN_SelectFluids.Label = "Select Fluids"
        Me.BTN_SelectFluids.Name = "BTN_SelectFluids"
        Me.BTN_SelectFluids.ShowImage = True
        '
        'BTN_UnitPrefs
        '
        Me.BTN_UnitPrefs.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BTN_UnitPrefs.Image = Global.CodeBase.My.Resources.Resources.UnitPrefs
        Me.BTN_UnitPrefs.Label = "Unit Preferences"
        Me.BTN_UnitPrefs.Name = "BTN_UnitPrefs"
        Me.BTN_UnitPrefs.ShowImage = True
        '
        'GRP_Info
        '
        Me.GRP_Info.Items.Add(Me.BTN_Help)
        Me.GRP_Info.Items.Add(Me.BTN_TechSupport)
        Me.GRP_Info.Items.Add(Me.BTN_About)
        Me.GRP_Info.Label = "Information"
        Me.GRP_Info.Name = "GRP_Info"
        '
        'BTN_Help
        '
        Me.BTN_Help.Image = CType(resources.GetObject("BTN_Help.Image"), System.Drawing.Image)
        Me.BTN_Help.Label = "Help"
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.ShowImage = True
        '
        'BTN_TechSupport
        '
        Me.BTN_TechSupport.Image = Global.CodeBase.My.Resources.Resources.Support
        Me.BTN_TechSupport.Label = "Support"
        Me.BTN_TechSupport.Name = "BTN_TechSupport"
        Me.BTN_TechSupport.ShowImage = True
        '
        'BTN_About
        '
        Me.BTN_About.Image = Global.CodeBase.My.Resources.Resources.About
        Me.BTN_About.Label = "About"
        Me.BTN_About.Name = "BTN_About"
        Me.BTN_About.ShowImage = True
        '
        'TabFormulas
        '
        Me.TabFormulas.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.TabFormulas.ControlId.OfficeId = "TabFormulas"
        Me.TabFormulas.Groups.Add(Me.GRP_RENVEVIA)
        Me.TabFormulas.Label = "TabFormulas"
        Me.TabFormulas.Name = "TabFormulas"
        '
        'GRP_RENVEVIA
        '
        Me.GRP_RENVEVIA.Items.Add(Me.MNU_SteamCalc)
        Me.GRP_RENVEVIA.Items.Add(Me.MNU_Chempak)
        Me.GRP_RENVEVIA.Label = "RENVEVIA"
        Me.GRP_RENVEVIA.Name = "GRP_RENVEVIA"
        '
        'MNU_SteamCalc
        '
        Me.MNU_SteamCalc.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.MNU_SteamCalc.Image = Global.CodeBase.My.Resources.Resources.SteamCalcIcon_PNG
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCBulkModulus)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCCompressibilityFactor)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCConductivity)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCDensity)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCEnthalpy)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCEntropy)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCGamma)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCInternalEnergy)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCKinematicViscosity)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCParameterDescription)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCParameterUnits)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCPhase)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCPrandtlNumber)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCPressure)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCProp)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCQuality)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCSatPressure)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCSatTemperature)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCSonicVelocity)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCSpecificHeatP)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCSpecificHeatV)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCSpecificVolume)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCTemperature)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCTSubcool)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCTSuperheat)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCVersion)
        Me.MNU_SteamCalc.Items.Add(Me.BTN_SCViscosity)
        Me.MNU_SteamCalc.Label = "SteamCalc"
        Me.MNU_SteamCalc.Name = "MNU_SteamCalc"
        Me.MNU_SteamCalc.ShowImage = True
        '
        'BTN_SCBulkModulus
        '
        Me.BTN_SCBulkModulus.Label = "SCBulkModulus"
        Me.BTN_SCBulkModulus.Name = "BTN_SCBulkModulus"
        Me.BTN_SCBulkModulus.ShowImage = True
        '
        'BTN_SCCompressibilityFactor
        '
        Me.BTN_SCCompressibilityFactor.Label = "SCCompressibilityFactor"
        Me.BTN_SCCompressibilityFactor.Name = "BTN_SCCompressibilityFactor"
        Me.BTN_SCCompressibilityFactor.ShowImage = True
        '
        'BTN_SCConductivity
        '
        Me.BTN_SCConductivity.Label = "SCConductivity"
        Me.BTN_SCConductivity.Name = "BTN_SCConductivity"
        Me.BTN_SCConductivity.ShowImage = True
        '
        'BTN_SCDensity
        '
        Me.BTN_SCDensity.Label = "SCDensity"
        Me.BTN_SCDensity.Name = "BTN_SCDensity"
        Me.BTN_SCDensity.ShowImage = True
        '
        'BTN_SCEnthalpy
        '
        Me.BTN_SCEnthalpy.Label = "SCEnthalpy"
        Me.BTN_SCEnthalpy.Name = "BTN_SCEnthalpy"
        Me.BTN_SCEnthalpy.ShowImage = True
        '
        'BTN_SCEntropy
        '
        Me.BTN_SCEntropy.Label = "SCEntropy"
        Me.BTN_SCEntropy.Name = "BTN_SCEntropy"
        Me.BTN_SCEntropy.ShowImage = True
        '
        'BTN_SCGamma
        '
        Me.BTN_SCGamma.Label = "SCGamma"
        Me.BTN_SCGamma.Name = "BTN_SCGamma"
        Me.BTN_SCGamma.ShowImage = True
        '
        'BTN_SCInternalEnergy
        '
        Me.BTN_SCInternalEnergy.Label = "SCInternalEnergy"
        Me.BTN_SCInternalEnergy.Name = "BTN_SCInternalEnergy"
        Me.BTN_SCInternalEnergy.ShowImage = True
        '
        'BTN_SCKinematicViscosity
        '
        Me.BTN_SCKinematicViscosity.Label = "SCKinematicViscosity"
        Me.BTN_SCKinematicViscosity.Name = "BTN_SCKinematicViscosity"
        Me.BTN_SCKinematicViscosity.ShowImage = True
        '
        'BTN_SCParameterDescription
        '
        Me.BTN_SCParameterDescription.Label = "SCParameterDescription"
        Me.BTN_SCParameterDescription.Name = "BTN_SCParameterDescription"
        Me.BTN_SCParameterDescription.ShowImage = True
        '
        'BTN_SCParameterUnits
        '
        Me.BTN_SCParameterUnits.Label = "SCParameterUnits"
        Me.BTN_SCParameterUnits.Name = "BTN_SCParameterUnits"
        Me.BTN_SCParameterUnits.ShowImage = True
        '
        'BTN_SCPhase
        '
        Me.BTN_SCPhase.Label = "SCPhase"
        Me.BTN_SCPhase.Name = "BTN_SCPhase"
        Me.BTN_SCPhase.ShowImage = True
        '
        'BTN_SCPrandtlNumber
        '
        Me.BTN_SCPrandtlNumber.Label = "SCPrandtlNumber"
        Me.BTN_SCPrandtlNumber.Name = "BTN_SCPrandtlNumber"
        Me.BTN_SCPrandtlNumber.ShowImage = True
        '
        'BTN_SCPressure
        '
        Me.BTN_SCPressure.Label = "SCPressure"
        Me.BTN_SCPressure.Name = "BTN_SCPressure"
        Me.BTN_SCPressure.ShowImage = True
        '
        'BTN_SCProp
        '
        Me.BTN_SCProp.Label = "SCProp"
        Me.BTN_SCProp.Name = "BTN_SCProp"
        Me.BTN_SCProp.ShowImage = True
        '
        'BTN_SCQuality
        '
        Me.BTN_SCQuality.Label = "SCQuality"
        Me.BTN_SCQuality.Name = "BTN_SCQuality"
        Me.BTN_SCQuality.ShowImage = True
        '
        'BTN_SCSatPressure
        '
        Me.BTN_SCSatPressure.Label = "SCSatPressure"
        Me.BTN_SCSatPressure.Name = "BTN_SCSatPressure"
        Me.BTN_SCSatPressure.ShowImage = True
        '
        'BTN_SCSatTemperature
        '
        Me.BTN_SCSatTemperature.Label = "SCSatTemperature"
        Me.BTN_SCSatTemperature.Name = "BTN_SCSatTemperature"
        Me.BTN_SCSatTemperature.ShowImage = True
        '
        'BTN_SCSonicVelocity
        '
        Me.BTN_SCSonicVelocity.Label = "SCSonicVelocity"
        Me.BTN_SCSonicVelocity.Name = "BTN_SCSonicVelocity"
        Me.BTN_SCSonicVelocity.ShowImage = True
        '
        'BTN_SCSpecificHeatP
        '
        Me.BTN_SCSpecificHeatP.Label = "SCSpecificHeatP"
        Me.BTN_SCSpecificHeatP.Name = "BTN_SCSpecificHeatP"
        Me.BTN_SCSpecificHeatP.ShowImage = True
        '
        'BTN_SCSpecificHeatV
        '
        Me.BTN_SCSpecificHeatV.Label = "SCSpecificHeatV"
        Me.BTN_SCSpecificHeatV.Name = "BTN_SCSpecificHeatV"
        Me.BTN_SCSpecificHeatV.ShowImage = True
        '
        'BTN_SCSpecificVolume
        '
        Me.BTN_SCSpecificVolume.Label = "SCSpecificVolume"
        Me.BTN_SCSpecificVolume.Name = "BTN_SCSpecificVolume"
        Me.BTN_SCSpecificVolume.ShowImage = True
        '
        'BTN_SCTemperature
        '
        Me.BTN_SCTemperature.Label = "SCTemperature"
        Me.BTN_SCTemperature.Name = "BTN_SCTemperature"
        Me.BTN_SCTemperature.ShowImage = True
        '
        'BTN_SCTSubcool
        '
        Me.BTN_SCTSubcool.Label = "SCTSubcool"
        Me.BTN_SCTSubcool.Name = "BTN_SCTSubcool"
        Me.BTN_SCTSubcool.ShowImage = True
        '
        'BTN_SCTSuperheat
        '
        Me.BTN_SCTSuperheat.Label = "SCTSuperheat"
        Me.BTN_SCTSuperheat.Name = "BTN_SCTSuperheat"
        Me.BTN_SCTSuperheat.ShowImage = True
        '
        'BTN_SCVersion
        '
        Me.BTN_SCVersion.Label = "SCVersion"
        Me.BTN_SCVersion.Name = "BTN_SCVersion"
        Me.BTN_SCVersion.ShowImage = True
        '
        'BTN_SCViscosity
        '
        Me.BTN_SCViscosity.Label = "SCViscosity"
        Me.BTN_SCViscosity.Name = "BTN_SCViscosity"
        Me.BTN_SCViscosity.ShowImage = True
        '
        'MNU_Chempak
        '
        Me.MNU_Chempak.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.MNU_Chempak.Image = Global.CodeBase.My.Resources.Resources.ChempakIcon_PNG
        Me.MNU_Chempak.Items.Add(Me.BTN_CPBeta)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPBulkModulus)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPCompressibility)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPConductivity)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPDensity)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPEnthalpy)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPEntropy)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPFluid)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPFluidAlias)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPGamma)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPInternalEnergy)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPKinematicViscosity)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPMixtureBasis)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPMixtureComponent)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPMixtureComponentAlias)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPMixtureComponentFraction)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPMolWeight)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPParameterDescription)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPParameterUnits)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPPCritical)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPPhase)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPPrandtl)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPPressure)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPProp)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPQuality)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPSatPressure)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPSatTemperature)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPSonicVelocity)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPSpecHeatP)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPSpecHeatV)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPSpecificVolume)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPSurfaceTension)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPTCritical)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPTemperature)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPTSuperheat)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPVersion)
        Me.MNU_Chempak.Items.Add(Me.BTN_CPViscosity)
        Me.MNU_Chempak.Label = "Chempak"
        Me.MNU_Chempak.Name = "MNU_Chempak"
        Me.MNU_Chempak.ShowImage = True
        '
        'BTN_CPBeta
        '
        Me.BTN_CPBeta.Label = "CPBeta"
        Me.BTN_CPBeta.Name = "BTN_CPBeta"
        Me.BTN_CPBeta.ShowImage = True
        '
        'BTN_CPBulkModulus
        '
        Me.BTN_CPBulkModulus.Label = "CPBulkModulus"
        Me.BTN_CPBulkModulus.Name = "BTN_CPBulkModulus"
        Me.BTN_CPBulkModulus.ShowImage = True
        '
        'BTN_CPCompressibility
        '
        Me.BTN_CPCompressibility.Label = "CPCompressibility"
        Me.BTN_CPCompressibility.Name = "BTN_CPCompressibility"
        Me.BTN_CPCompressibility.ShowImage = True
        '
        'BTN_CPConductivity
        '
        Me.BTN_CPConductivity.Label = "CPConductivity"
        Me.BTN_CPConductivity.Name = "BTN_CPConductivity"
        Me.BTN_CPConductivity.ShowImage = True
        '
        'BTN_CPDensity
        '
        Me.BTN_CPDensity.Label = "CPDensity"
        Me.BTN_CPDensity.Name = "BTN_CPDensity"
        Me.BTN_CPDensity.ShowImage = True
        '
        'BTN_CPEnthalpy
        '
        Me.BTN_CPEnthalpy.Label = "CPEnthalpy"
        Me.BTN_CPEnthalpy.Name = "BTN_CPEnthalpy"
        Me.BTN_CPEnthalpy.ShowImage = True
        '
        'BTN_CPEntropy
        '
        Me.BTN_CPEntropy.Label = "CPEntropy"
        Me.BTN_CPEntropy.Name = "BTN_CPEntropy"
        Me.BTN_CPEntropy.ShowImage = True
        '
        'BTN_CPFluidAlias
        '
        Me.BTN_CPFluidAlias.Label = "CPFluidAlias"
        Me.BTN_CPFluidAlias.Name = "BTN_CPFluidAlias"
        Me.BTN_CPFluidAlias.ShowImage = True
        '
        'BTN_CPGamma
        '
        Me.BTN_CPGamma.Label = "CPGamma"
        Me.BTN_CPGamma.Name = "BTN_CPGamma"
        Me.BTN_CPGamma.ShowImage = True
        '
        'BTN_CPInternalEnergy
        '
        Me.BTN_CPInternalEnergy.Label = "CPInternalEnergy"
        Me.BTN_CPInternalEnergy.Name = "BTN_CPInternalEnergy"
        Me.BTN_CPInternalEnergy.ShowImage = True
        '
        'BTN_CPKinematicViscosity
        '
        Me.BTN_CPKinematicViscosity.Label = "CPKinematicViscosity"
        Me.BTN_CPKinematicViscosity.Name = "BTN_CPKinematicViscosity"
        Me.BTN_CPKinematicViscosity.ShowImage = True
        '
        'BTN_CPMixtureBasis
        '
        Me.BTN_CPMixtureBasis.Label = "CPMixtureBasis"
        Me.BTN_CPMixtureBasis.Name = "BTN_CPMixtureBasis"
        Me.BTN_CPMixtureBasis.ShowImage = True
        '
        'BTN_CPMixtureComponent
        '
        Me.BTN_CPMixtureComponent.Label = "CPMixtureComponent"
        Me.BTN_CPMixtureComponent.Name = "BTN_CPMixtureComponent"
        Me.BTN_CPMixtureComponent.ShowImage = True
        '
        'BTN_CPMixtureComponentAlias
        '
        Me.BTN_CPMixtureComponentAlias.Label = "CPMixtureComponentAlias"
        Me.BTN_CPMixtureComponentAlias.Name = "BTN_CPMixtureComponentAlias"
        Me.BTN_CPMixtureComponentAlias.ShowImage = True
        '
        'BTN_CPMixtureComponentFraction
        '
        Me.BTN_CPMixtureComponentFraction.Label = "CPMixtureComponentFraction"
        Me.BTN_CPMixtureComponentFraction.Name = "BTN_CPMixtureComponentFraction"
        Me.BTN_CPMixtureComponentFraction.ShowImage = True
        '
        'BTN_CPMolWeight
        '
        Me.BTN_CPMolWeight.Label = "CPMolWeight"
        Me.BTN_CPMolWeight.Name = "BTN_CPMolWeight"
        Me.BTN_CPMolWeight.ShowImage = True
        '
        'BTN_CPParameterDescription
        '
        Me.BTN_CPParameterDescription.Label = "CPParameterDescription"
        Me.BTN_CPParameterDescription.Name = "BTN_CPParameterDescription"
        Me.BTN_CPParameterDescription.ShowImage = True
        '
        'BTN_CPParameterUnits
        '
        Me.BTN_CPParameterUnits.Label = "CPParameterUnits"
        Me.BTN_CPParameterUnits.Name = "BTN_CPParameterUnits"
        Me.BTN_CPParameterUnits.ShowImage = True
        '
        'BTN_CPPCritical
        '
        Me.BTN_CPPCritical.Label = "CPPCritical"
        Me.BTN_CPPCritical.Name = "BTN_CPPCritical"
        Me.BTN_CPPCritical.ShowImage = True
        '
        'BTN_CPPhase
        '
        Me.BTN_CPPhase.Label = "CPPhase"
        Me.BTN_CPPhase.Name = "BTN_CPPhase"
        Me.BTN_CPPhase.ShowImage = True
        '
        'BTN_CPPrandtl
        '
        Me.BTN_CPPrandtl.Label = "CPPrandtl"
        Me.BTN_CPPrandtl.Name = "BTN_CPPrandtl"
        Me.BTN_CPPrandtl.ShowImage = True
        '
        'BTN_CPPressure
        '
        Me.BTN_CPPressure.Label = "CPPressure"
        Me.BTN_CPPressure.Name = "BTN_CPPressure"
        Me.BTN_CPPressure.ShowImage = True
        '
        'BTN_CPProp
        '
        Me.BTN_CPProp.Label = "CPProp"
        Me.BTN_CPProp.Name = "BTN_CPProp"
        Me.BTN_CPProp.ShowImage = True
        '
        'BTN_CPQuality
        '
        Me.BTN_CPQuality.Label = "CPQuality"
        Me.BTN_CPQuality.Name = "BTN_CPQuality"
        Me.BTN_CPQuality.ShowImage = True
        '
        'BTN_CPSatPressure
        '
        Me.BTN_CPSatPressure.Label = "CPSatPressure"
        Me.BTN_CPSatPressure.Name = "BTN_CPSatPressure"
        Me.BTN_CPSatPressure.ShowImage = True
        '
        'BTN_CPSatTemperature
        '
        Me.BTN_CPSatTemperature.Label = "CPSatTemperature"
        Me.BTN_CPSatTemperature.Name = "BTN_CPSatTemperature"
        Me.BTN_CPSatTemperature.ShowImage = True
        '
        'BTN_CPSonicVelocity
        '
        Me.BTN_CPSonicVelocity.Label = "CPSonicVelocity"
        Me.BTN_CPSonicVelocity.Name = "BTN_CPSonicVelocity"
        Me.BTN_CPSonicVelocity.ShowImage = True
        '
        'BTN_CPSpecHeatP
        '
        Me.BTN_CPSpecHeatP.Label = "CPSpecHeatP"
        Me.BTN_CPSpecHeatP.Name = "BTN_CPSpecHeatP"
        Me.BTN_CPSpecHeatP.ShowImage = True
        '
        'BTN_CPSpecHeatV
        '
        Me.BTN_CPSpecHeatV.Label = "CPSpecHeatV"
        Me.BTN_CPSpecHeatV.Name = "BTN_CPSpecHeatV"
        Me.BTN_CPSpecHeatV.ShowImage = True
        '
        'BTN_CPSpecificVolume
        '
        Me.BTN_CPSpecificVolume.Label = "CPSpecificVolume"
        Me.BTN_CPSpecificVolume.Name = "BTN_CPSpecificVolume"
        Me.BTN_CPSpecificVolume.ShowImage = True
        '
        'BTN_CPSurfaceTension
        '
        Me.BTN_CPSurfaceTension.Label = "CPSurfaceTension"
        Me.BTN_CPSurfaceTension.Name = "BTN_CPSurfaceTension"
        Me.BTN_CPSurfaceTension.ShowImage = True
        '
        'BTN_CPTCritical
        '
        Me.BTN_CPTCritical.Label = "CPTCritical"
        Me.BTN_CPTCritical.Name = "BTN_CPTCritical"
        Me.BTN_CPTCritical.ShowImage = True
        '
        'BTN_CPTemperature
        '
        Me.BTN_CPTemperature.Label = "CPTemperature"
        Me.BTN_CPTemperature.Name = "BTN_CPTemperature"
        Me.BTN_CPTemperature.ShowImage = True
        '
        'BTN_CPTSuperheat
        '
        Me.BTN_CPTSuperheat.Label = "CPTSuperheat"
        Me.BTN_CPTSuperheat.Name = "BTN_CPTSuperheat"
        Me.BTN_CPTSuperheat.ShowImage = True
        '
        'BTN_CPVersion
        '
        Me.BTN_CPVersion.Label = "CPVersion"
        Me.BTN_CPVersion.Name = "BTN_CPVersion"
        Me.BTN_CPVersion.ShowImage = True
        '
        'BTN_CPViscosity
        '
        Me.BTN_CPViscosity.Label = "CPViscosity"
        Me.BTN_CPViscosity.Name = "BTN_CPViscosity"
        Me.BTN_CPViscosity.ShowImage = True
        '
        'BTN_CPFluid
        '
        Me.BTN_CPFluid.Label = "CPFluid"
        Me.BTN_CPFluid.Name = "BTN_CPFluid"
        Me.BTN_CPFluid.ShowImage = True
        '
        'RENVEVIARibbon
        '
        Me.Name = "RENVEVIARibbon"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.TAB_Main)
        Me.Tabs.Add(Me.TabFormulas)
        Me.TAB_Main.ResumeLayout(False)
        Me.TAB_Main.PerformLayout()
        Me.GRP_Settings.ResumeLayout(False)
        Me.GRP_Settings.PerformLayout()
        Me.GRP_Info.ResumeLayout(False)
        Me.GRP_Info.PerformLayout()
        Me.TabFormulas.ResumeLayout(False)
        Me.TabFormulas.PerformLayout()
        Me.GRP_RENVEVIA.ResumeLayout(False)
        Me.GRP_RENVEVIA.PerformLayout()

    End Sub

    Friend WithEvents TAB_Main As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents GRP_Settings As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents BTN_Initialize As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents GRP_Info As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents BTN_UnitPrefs As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_Help As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_TechSupport As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_About As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SelectFluids As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents TabFormulas As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents GRP_RENVEVIA As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents MNU_SteamCalc As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents BTN_SCDensity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCPressure As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCTemperature As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCSpecificVolume As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCEnthalpy As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCInternalEnergy As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCEntropy As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCQuality As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCSatPressure As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCSpecificHeatP As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCSpecificHeatV As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCViscosity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCConductivity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCGamma As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCSatTemperature As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCPhase As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCSonicVelocity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCTSuperheat As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCTSubcool As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCBulkModulus As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCCompressibilityFactor As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCKinematicViscosity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCPrandtlNumber As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCParameterUnits As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCParameterDescription As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCProp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_SCVersion As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents MNU_Chempak As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents BTN_CPBeta As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPBulkModulus As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPCompressibility As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPConductivity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPDensity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPEnthalpy As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPEntropy As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPFluidAlias As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPGamma As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPInternalEnergy As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPKinematicViscosity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPMixtureBasis As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPMixtureComponent As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPMixtureComponentAlias As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPMixtureComponentFraction As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPMolWeight As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPParameterDescription As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPParameterUnits As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPPCritical As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPPhase As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPPrandtl As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPPressure As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPProp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPQuality As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPSatPressure As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPSatTemperature As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPSonicVelocity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPSpecHeatP As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPSpecHeatV As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPSpecificVolume As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPSurfaceTension As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPTCritical As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPTemperature As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPTSuperheat As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPVersion As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BTN_CPViscosity As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents MNU_Database As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents CHK_ASME As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents CHK_NBS As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents BTN_CPFluid As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class

Partial Class ThisRibbonCollection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property RENVEVIARibbon1() As RENVEVIARibbon
        Get
            Return Me.GetRibbon(Of RENVEVIARibbon)()
        End Get
    End Property
End Class
