' Implements the LoopCAD edition of the add-on on top of LoopCADAddOnBase, mostly by returning
' fixed capability flags and plain defaults. Start adds menu commands and settings tabs once the
' base start-up has run. InitProvider creates the radiant calculation engine, the data provider
' and the design validator that the other overrides use later, such as CalculateManifold using
' RadiantCalculations. Project settings checks and OEM conversion both create a
' GenericProjectSettingsValidator and return its error list. The materials calculation holds its
' generator in a field only while it runs and serializes calls with a lock.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Util
Imports Belderio.Library
Imports Belderio.LoopCAD.DesignValidation
Imports Belderio.LoopCAD.Pipes
Imports Belderio.LoopCAD.ProjectTemplates
Imports Belderio.Quotation
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials

Public Class LoopCADAddOn
    Inherits LoopCADAddOnBase


#Region" Overrides"
    ''' <summary>
    ''' The base start-up runs first. When there is no main form, no command or settings tab is
    ''' added. The headloss dialog command appears only in prototype mode. Every edition except
    ''' HeatCAD gets the supply/return settings tab.
    ''' </summary>
    Public Overrides Sub Start()
        MyBase.Start()

        If Not App.AW.MainForm Is Nothing Then
            If App.AW.PrototypeMode Then
                App.AW.MainForm.MenuSites.ToolsMenu.AddCommand(New ShowHeadlossDialogCommand())
            End If

            If Not LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD Then
                'Settings Dialog Additional settingsTab
                Me.m_SettingsStep.AddSettingTab(New SupplyReturnSettingsControl())
            End If

        End If

    End Sub

    ''' <summary>
    ''' The validator does the conversion on the given document; any problems it finds are collected
    ''' in its ErrorsList, which is returned rather than thrown.
    ''' </summary>
    Public Overrides Function ConvertProjectToOEM(document As Belderio.CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection
        Dim oValidator As New GenericProjectSettingsValidator(document)
        oValidator.ConvertProjectToOEM(document)

        Return oValidator.ErrorsList
    End Function
    Public Overrides ReadOnly Property HasComponentDatabase As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Static locals in an instance method belong to that instance, so the lock serializes
    ''' calculations on this add-on. Without it, a second call could replace or clear
    ''' m_MatListGenerator while the first is still generating. The generator always reads the
    ''' application's current document, not a document passed in.
    ''' </summary>
    Protected Overrides Function DoMaterialsListCalculation() As MaterialsCalculationResult
        Static oLockObj As New Object
        SyncLock oLockObj
            Dim result As New MaterialsCalculationResult
            m_MatListGenerator = New MaterialsList
            m_MatListGenerator.GenerateMaterials(result, App.ApplicationWorkspace.CurrentDocument)
            m_MatListGenerator = Nothing
            Return result
        End SyncLock
    End Function
    ''' <summary>
    ''' Set only for the length of one GenerateMaterials call and Nothing otherwise, so its events
    ''' are wired only while a calculation runs.
    ''' </summary>
    Private WithEvents m_MatListGenerator As MaterialsList

    Public Overrides ReadOnly Property ID As String
        Get
            Return "LOOPCAD"
        End Get
    End Property

    ''' <summary>
    ''' m_RadiantProvider is the shared LoopCADData singleton, not a new object, so every add-on
    ''' instance works with the same provider.
    ''' </summary>
    Protected Overrides Sub InitProvider()

        m_RadiantCalculations = New RadiantCalculations
        m_RadiantProvider = Belderio.Radiant.GenericMaterials.LoopCADData.Instance

        m_DesignValidator = New DesignValidation.GenericProjectDesignValidator

    End Sub

    ''' <summary>
    ''' Forwards the provider's status text to the progress delegate with a progress value of 0, so
    ''' only the text changes. Exceptions from the delegate are swallowed so that a failing progress
    ''' display cannot propagate into the code that raised the event.
    ''' </summary>
    Private Sub m_RadiantProvider_ProgressStatusDescriptionChanged(sender As Object, e As Library.ProgressStatusDescriptionChangedEventArgs)
        Try
            If Me.m_ReportProgressDelegate IsNot Nothing Then
                Me.m_ReportProgressDelegate(0, e.StatusDescription)
            End If
        Catch
        End Try
    End Sub

    Public Overrides Function ValidateProjectSettings(document As Belderio.CAD.Document.CADDocument) As Belderio.CAD.Document.DesignValidation.DesignErrorCollection
        Dim oValidator As New GenericProjectSettingsValidator(document)
        oValidator.Validate()

        Return oValidator.ErrorsList
    End Function
    ''' <summary>
    ''' The component count is set to 1 before the body headloss is computed and stored on the
    ''' manifold.
    ''' </summary>
    Public Overrides Sub CalculateManifold(manifold As Belderio.CAD.Document.DrawingEntities.Manifold)

        'Formality. If a ManualManufacturer with ID "None" is selected we calculate an no-existant manifold here
        manifold.NumberOfManifoldComponents = 1
        manifold.BodyHeadloss = Me.RadiantCalculations.CalculateManifoldBodyHeadloss(manifold)
    End Sub

    ''' <summary>
    ''' Always reports Cancel with no selected scheme, matching HasWaterTempControls returning
    ''' False.
    ''' </summary>
    Public Overrides Function SelectWaterTempControlScheme(WTControlSchemSettings As WaterTempControlSchemeSettings, document As Belderio.CAD.Document.CADDocument) As WaterTempControlSelectionDialogResult
        Return New WaterTempControlSelectionDialogResult(Nothing, DialogResult.Cancel)
    End Function
    Public Overrides ReadOnly Property HasWaterTempControls As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property IsManualQuoteModeEnabled As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property IsSupplyReturnEnabled As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The base document's supply/return defaults are replaced with the result of
    ''' GetSupplyReturnDefaults.
    ''' </summary>
    Public Overrides Function CreateDefaultDocument() As Belderio.CAD.Document.CADDocument
        Dim doc = MyBase.CreateDefaultDocument
        'Manual Quotes: Set the Default SupplyReturn Schedule TubeFamilyId to "BPEX" to make sure it is compariable with the pipe-product database
        doc.RadiantDesignDefaults.SupplyReturnDefaults = GetSupplyReturnDefaults()

        Return doc
    End Function

    ''' <summary>
    ''' Returns a new object on each call, so a caller that changes it does not affect other
    ''' documents.
    ''' </summary>
    Public Overrides Function GetSupplyReturnDefaults() As Belderio.CAD.Document.SupplyReturn.SupplyReturnDefaults
        Dim supplyReturnDefaults = New Belderio.CAD.Document.SupplyReturn.SupplyReturnDefaults
        supplyReturnDefaults.SRTubeFamilyID = Materials.Constants.TubeFamilies._BPEX

        Return supplyReturnDefaults
    End Function

    Public Overrides Function GetNewOEMSettings(document As Belderio.CAD.Document.CADDocument) As Belderio.Library.Storage
        Return New Storage
    End Function

    Public Overrides Function GetCurrencyNoteForID(currencyID As String) As String
        Return String.Empty
    End Function

    ''' <summary>
    ''' Overriden by Addons
    ''' </summary>
    ''' <returns></returns>
    Public Overrides ReadOnly Property ProjectTemplateOverrides As ProjectTemplates.ProjectTemplateOverride()
        Get
            Return GenericProjectTemplateSettings.ProjectTemplateOverrides
        End Get
    End Property
    Public Overrides ReadOnly Property IsCommercialModeAvailable As Boolean
        Get

            Return True

        End Get
    End Property
    Public Overrides ReadOnly Property IsRadiantCoolingAvailable As Boolean
        Get
            Return False
        End Get
    End Property
#End Region

End Class
