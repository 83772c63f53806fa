' Defines a pluggable heat-loss calculation method that works on a whole CAD document. It
' calculates losses, checks settings, returns project design errors, and supplies its own settings
' tabs, reports, design locations and branding. Flags tell callers whether the method is manual or
' legacy, and whether it offers cooling.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.Heatloss.UI
Imports Belderio.Units

Public Interface IHeatlossMethod

    Sub CalculateHeatloss(project As CADDocument)
    Sub ValidateSettings(project As CADDocument)
    Function ValidateProject(project As CADDocument) As DesignErrorCollection
    Sub ResetConstructionDefaults(project As CADDocument)

    ReadOnly Property Name As String
    ReadOnly Property ID As String
    ReadOnly Property Description As String

    ReadOnly Property DesignLocations As DesignLocationCollection
    ReadOnly Property IsManual As Boolean
    ReadOnly Property IsLegacy As Boolean
    ReadOnly Property IsCoolingAvailable As Boolean

    ReadOnly Property Logo As Image
    ReadOnly Property Logo_Small As Image
    ReadOnly Property Disclaimer As String

    ''' <summary>
    ''' Works on a single room rather than on the whole document.
    ''' </summary>
    Sub CalculateRoomBackLoss(room As Room)
    ReadOnly Property InfiltrationUI As ISettingsTab
    ReadOnly Property ConstructionUI As ISettingsTab
    ReadOnly Property Reports As ReportCollection

    ReadOnly Property ConstructionSelectionControls As HeatlossConstructionSelectionControls

End Interface
