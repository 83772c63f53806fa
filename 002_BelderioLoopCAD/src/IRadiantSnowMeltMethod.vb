Imports Belderio.CAD.Document
Imports Belderio.Radiant

''' <summary>
''' What the radiant calculations need of a snow melt load method: bring the project's snow melt
''' settings in line with it, and its water temperature calculation. Every ISnowMeltMethod is one.
''' </summary>
Public Interface IRadiantSnowMeltMethod

    ''' <summary>Sets the project's snow melt defaults the method keeps when the settings changed.</summary>
    Sub ValidateSettings(project As CADDocument)

    ''' <summary>The method's water temperature calculation.</summary>
    ReadOnly Property SnowMeltCalcs As SnowMeltWaterTempCalc

End Interface

''' <summary>
''' What the snow melt spreadsheet needs of a snow melt load method: the editor of an area's
''' panel properties. Every ISnowMeltMethod is one.
''' </summary>
Public Interface ISnowMeltMethodController

    ''' <summary>Lets the user edit the panel properties of a quick snow melt area.</summary>
    Sub ShowPanelProperties(snowmelt As QuickSnowMeltArea)

End Interface
