Imports Belderio.Radiant.RadiantModel
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' The room view of a radiant model: each room's load and what its floor panel gives.
    ''' </summary>
    Public NotInheritable Class RadiantModelView

        Private Sub New()
        End Sub

        ''' <summary>
        ''' One row for each room: area, design load, supplemental heat, the panel's required and
        ''' actual output and back loss, its surface temperatures and the water temperature it needs.
        ''' </summary>
        Public Shared Function BuildReport(ByVal system As RadiantModelHVACSystem) As ReportGroup
            Dim g As New ReportGroup With {.Title = "Radiant rooms"}
            Dim rooms As New ReportTable With {.Title = "Rooms"}
            rooms.Header.AddRange({"Floor plan", "Room", "Area", "Design load", "Supplemental", "Required output", "Actual output", "Back loss",
                                   "Surface (design)", "Surface (actual)", "Surface (max)", "Required water"})
            For Each fp As RadiantFloorplan In system.Floorplans
                For Each r As RadiantRoom In fp.Rooms
                    Dim p As Panel = r.Floor.FloorRadiantPanel
                    Dim areas As RadiantTubingAreaCollection = p.RadiantTubingAreas
                    rooms.AddRow(fp.Name, r.Name, r.Area, r.DesignHeatingLoad, r.SupplementalHeating, areas.Heating.TotalRequiredOutput,
                                 areas.Heating.TotalActualOutput, areas.Heating.TotalBackloss, p.Heating.SurfaceTemp_Design,
                                 p.Heating.SurfaceTemp_Actual, p.Heating.SurfaceTemp_MaxAllowed, p.Heating.DesignRequiredWaterTemp)
                Next
            Next
            g.Tables.Add(rooms)
            Return g
        End Function

    End Class

End Namespace
