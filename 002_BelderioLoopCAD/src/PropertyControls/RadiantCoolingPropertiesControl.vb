Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration
Imports Belderio.Units

Namespace PropertyControls
Public Class RadiantCoolingPropertiesControl
    Implements ISettingsPropertyPage

    Private projectDocument As CADDocument
    Private appConfiguration As ApplicationConfiguration

    Private currentSettings As DesignDefaults
    Private newSettings As DesignDefaults

    Private currentRadiantCoolingSettings As RadiantDesignDefaults
    Private newRadiantCoolingSettings As RadiantDesignDefaults

    Private temperatureTemplate As MeasureInputTemplate(Of UnitTemperature)
    Private waterTemperatureTemplate As MeasureInputTemplate(Of UnitTemperature)
    Private supplyTemperatureTemplate As MeasureInputTemplate(Of UnitTemperature)
    Private surfaceTemperature As MeasureInputTemplate(Of UnitTemperature)
    Private deltaTTemplate As MeasureInputTemplate(Of UnitTemperatureDiff)
    Private deltaTTemplateSmall As MeasureTemplate(Of UnitTemperatureDiff)

    Private DefaultRoomTemperature As String
    Private IndoorHumidity As String
    Private DewPoint As String

    Private MinimumSupplyWaterTemperature As String
    Private MinimumSurfaceTemperature As String
    Private DesignDeltaT As String

    ''' <summary>
    ''' WithEvents moves the handler to each new view and drops it from the replaced one.
    ''' </summary>
    Private WithEvents _propertiesView As RadiantCoolingPropertiesView


    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    'Begin ISettingsPropertyPage Interface
    Public Sub Initialize(ByVal project As Belderio.CAD.Document.CADDocument, ByVal config As Belderio.LoopCAD.Configuration.ApplicationConfiguration)
        projectDocument = project
        appConfiguration = config

        ' Both the baseline and the working copy are cloned, so edits never touch the document's
        ' objects until ApplyProperties.
        currentSettings = project.DesignSettings.Clone
        newSettings = project.DesignSettings.Clone

        currentRadiantCoolingSettings = project.RadiantDesignDefaults.Clone
        newRadiantCoolingSettings = project.RadiantDesignDefaults.Clone

        temperatureTemplate = LoopCADAddOnBase.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate
        waterTemperatureTemplate = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplateSmall
        surfaceTemperature = LoopCADAddOnBase.MeasureInputTemplates.RadiantCoolingFloorTemperatureTemplate
        deltaTTemplate = LoopCADAddOnBase.MeasureInputTemplates.CoolingDesignDeltaTUnitTemplate
        ' Min is changed on this template later in this class, so it is taken through Clone rather
        ' than used directly like the others.
        supplyTemperatureTemplate = LoopCADAddOnBase.MeasureInputTemplates.RadiantCoolingSupplyTemperatureTemplate.Clone
        deltaTTemplateSmall = LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate

        BindDesignSettingsToUI()
    End Sub

    Public Sub BindDesignSettingsToUI()

        _propertiesView = New RadiantCoolingPropertiesView(newSettings, newRadiantCoolingSettings)
        ' NameOf keeps these binding names checked against the view's properties.
        DefaultRoomTemperature = NameOf(_propertiesView.DefaultRoomTemperature)
        IndoorHumidity = NameOf(_propertiesView.IndoorHumidity)
        DewPoint = NameOf(_propertiesView.DewPoint)

        MinimumSupplyWaterTemperature = NameOf(_propertiesView.MinimumSupplyWaterTemperature)
        MinimumSurfaceTemperature = NameOf(_propertiesView.MinimumSurfaceTemperature)
        DesignDeltaT = NameOf(_propertiesView.DesignDeltaT)

        MeasureInputTextBoxDefaultRoomTemperature.BindValue(_propertiesView, DefaultRoomTemperature, temperatureTemplate)

        ' This sub runs again through ReadProperties, and Windows Forms rejects a second binding
        ' to the same property, so the old one is cleared first.
        TextBoxIndoorHumidity.DataBindings.Clear()
        TextBoxIndoorHumidity.DataBindings.Add("Text", _propertiesView, IndoorHumidity, False, DataSourceUpdateMode.OnPropertyChanged)

        MeasureLabelDewPoint.BindValue(_propertiesView, DewPoint, waterTemperatureTemplate)

        ' The limit is set before binding so the box applies it from the start.
        supplyTemperatureTemplate.Min = _propertiesView.MinimumSupplyWaterTemperatureMinimumValue
        MeasureInputTextBoxMinimumSupplyTemperature.BindValue(_propertiesView, MinimumSupplyWaterTemperature, supplyTemperatureTemplate)

        LabelSupplyTemperatureMessage.Text = _propertiesView.GetMinimumSupplyWaterTemperatureMessage(deltaTTemplateSmall)

        MeasureInputTextBoxMinimumSurfaceTemperature.BindValue(_propertiesView, MinimumSurfaceTemperature, surfaceTemperature)

        MeasureInputTextBoxDesignDeltaT.BindValue(_propertiesView, DesignDeltaT, deltaTTemplate)

    End Sub

    Public Sub ApplyProperties() Implements ISettingsPropertyPage.ApplyProperties

        ' The transaction runs only if either settings object differs from its baseline, so an
        ' unchanged page adds no empty undo step.
        If Not currentSettings.SaveState.IsEqualTo(newSettings.SaveState) Or Not currentRadiantCoolingSettings.Save.IsEqualTo(newRadiantCoolingSettings.Save) Then
            ' The page's values go onto copies read afresh, so what other tabs wrote since it read
            ' the document (a duct system, the calculations switched off) stays.
            Dim edited = _propertiesView
            ReadProperties()
            _propertiesView.DefaultRoomTemperature = edited.DefaultRoomTemperature
            _propertiesView.IndoorHumidity = edited.IndoorHumidity
            _propertiesView.MinimumSupplyWaterTemperature = edited.MinimumSupplyWaterTemperature
            _propertiesView.MinimumSurfaceTemperature = edited.MinimumSurfaceTemperature
            _propertiesView.DesignDeltaT = edited.DesignDeltaT

            ' Both assignments sit between Begin and Commit, so they undo together as one step.
            App.AW.BeginTransaction("Update Radiant Cooling Settings")
            App.AW.CurrentDocument.DesignSettings.OpenForWrite()
            App.AW.CurrentDocument.DesignSettings = newSettings
            App.AW.CurrentDocument.RadiantDesignDefaults = newRadiantCoolingSettings
            App.AW.CommitTransaction()

        End If

    End Sub

    Public Sub ReadProperties() Implements ISettingsPropertyPage.ReadProperties
        ' This re-clones from the current document, dropping any edits that were not applied.
        Initialize(App.AW.CurrentDocument, LoopCADAddOnBase.Instance.ApplicationConfiguration)
    End Sub
    'End ISettingsPropertyPage Interface


    Private Sub _propertiesView_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles _propertiesView.PropertyChanged

        ' The box takes its limit through BindValue, so after Min changes the binding is cleared
        ' and rebuilt.
        If e.PropertyName = NameOf(_propertiesView.MinimumSupplyWaterTemperatureMinimumValue) Then

            supplyTemperatureTemplate.Min = _propertiesView.MinimumSupplyWaterTemperatureMinimumValue 'Minimum limit change to above the dewpoint
            MeasureInputTextBoxMinimumSupplyTemperature.DataBindings.Clear()
            MeasureInputTextBoxMinimumSupplyTemperature.BindValue(_propertiesView, MinimumSupplyWaterTemperature, supplyTemperatureTemplate)

        End If

    End Sub


End Class
End Namespace
