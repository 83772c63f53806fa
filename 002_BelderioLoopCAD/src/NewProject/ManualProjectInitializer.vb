Imports Belderio.CAD.Document

Namespace NewProject

    ''' <summary>
    ''' Readies a project made with the new-project wizard: a project that is not snow melt gets a
    ''' first floor plan when it has none, and that floor plan is made current.
    ''' </summary>
    Public Class ManualProjectInitializer

        ''' <summary>Gives project a current floor plan ("Floor 1" when it had none).</summary>
        Public Sub InitializeProject(ByVal project As CADDocument)
            If project.RadiantDesignDefaults.IsSnowMeltProject Then Return
            If project.Floorplans.Count = 0 Then project.Floorplans.CreateFloorplan("Floor 1")
            If project.CurrentFloorplan Is Nothing Then project.CurrentFloorplan = project.Floorplans(0)
        End Sub

    End Class

End Namespace
