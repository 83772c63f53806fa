Imports Belderio.CAD.Document
Imports Belderio.HeatLoss

''' <summary>
''' Makes the doors of a wall fit for one heat loss method, converting those that are not.
''' </summary>
Public Interface DoorValidatorAndConverter
    ''' <summary>Checks every door of wall and converts each one the method can't use.</summary>
    Sub ValidateAndConvertAllDoorsInWall(wall As DrawingEntities.Wall, hasCooling As Boolean)
End Interface

''' <summary>
''' The CSA F280 rules for doors: when the project has cooling, a door construction taken from the
''' ASHRAE library (whose cooling data CSA does not use) becomes a CSA door with the same name and
''' R value. A door that follows the default door is left following it.
''' </summary>
Public Class CsaDoorValidatorAndConverterImp
    Implements DoorValidatorAndConverter

    ''' <summary>Gives each door of wall a construction CSA can use.</summary>
    Public Sub ValidateAndConvertAllDoorsInWall(wall As DrawingEntities.Wall, hasCooling As Boolean) Implements DoorValidatorAndConverter.ValidateAndConvertAllDoorsInWall
        If Not hasCooling Then Return
        For Each door As DrawingEntities.Door In wall.Doors
            Dim construction = door.Construction
            Dim converted = AsCsaDoor(construction)
            If converted IsNot construction Then door.Construction = converted
        Next
    End Sub

    ''' <summary>
    ''' construction itself unless it comes from the ASHRAE library; then a copy with the CSA
    ''' source.
    ''' </summary>
    Friend Shared Function AsCsaDoor(construction As BuildingConstruction) As BuildingConstruction
        If construction Is Nothing OrElse construction.Source Is Nothing OrElse Not construction.Source.Contains("ASHRAE") Then Return construction
        Dim door As BuildingConstruction = construction.Clone
        door.Source = CSA2012.CSA2012Data.Source
        Return door
    End Function
End Class
