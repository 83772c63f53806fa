Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD.PropertyControls
Imports Belderio.Radiant
Imports Belderio.Units

''' <summary>
'''  Global interface used to calculate design values to be used as default when drawing snowmelt panels. 
'''  Provides the user interface to set design settings.
''' </summary>
Public Interface ISnowMeltMethod

    ReadOnly Property ID As String
    ReadOnly Property Name As String
    ReadOnly Property Disclaimer As String


    ReadOnly Property DesignSettingsUI As IProjectPropertyUserControl

    ''' <summary>
    ''' All Load overloads return a Measure(Of UnitPowerFlux): one from the radiant design
    ''' defaults, and one each for SnowMeltArea and QuickSnowMeltArea.
    ''' </summary>
    Function Load(radiantDefaults As RadiantDesignDefaults) As Measure(Of UnitPowerFlux)

    Function Load(snowmeltArea As SnowMeltArea) As Measure(Of UnitPowerFlux)
    Function Load(snowmeltArea As QuickSnowMeltArea) As Measure(Of UnitPowerFlux)

    ''' <summary>
    ''' Set Project defaults when global settings have changed
    ''' </summary>
    Sub ValidateSettings(project As CADDocument)

    ''' <summary>
    ''' The summaries match the Load sources: project defaults, each area type, and the
    ''' project-wide settings.
    ''' </summary>
    Function ReportSummaryDefaults(project As CADDocument) As ReportItemCollection
    Function ReportSummary(snowmeltArea As SnowMeltArea) As ReportItemCollection
    Function ReportSummary(snowmeltArea As QuickSnowMeltArea) As ReportItemCollection
    Function ReportSummaryProjectWideSettings(project As CADDocument) As ReportItemCollection

    ''' <summary>
    ''' Only QuickSnowMeltArea has a panel-properties method in this contract.
    ''' </summary>
    Sub ShowPanelProperties(snowmelt As QuickSnowMeltArea)

    ''' <summary>
    ''' UI Used when drawing a snowmelt panel. (Not a settings screen)
    ''' </summary>
    ''' <returns></returns>
    Function GetUnitLoadPropertyEditor() As SnowMeltMethod.ISnowMeltUnitLoadProperties

    ''' <summary>
    ''' Read-only, so each implementation supplies its own water temperature calculation.
    ''' </summary>
    ReadOnly Property SnowMeltCalcs As SnowMeltWaterTempCalc

End Interface
