' Builds the floorplan-levels section of a Manual J report from a CAD document and a building,
' both given to the constructor and kept for later use. When the detail band formats, one table
' gets a row per floorplan with its heat-loss summary area, a second gets the building's total
' heated and cooled areas, and each table is rendered into its own subreport.
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.CAD.Document
Imports Belderio.Units
Imports Belderio.Reports

Public Class MJFloorplanLevelsReport

    Dim project As CADDocument
    Dim building As JBuilding

    Sub New(project As CADDocument, building As JBuilding)

        ' This call is required by the Windows Forms Designer.
        InitializeComponent()
        Me.project = project
        Me.building = building
    End Sub


    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        Try
            Dim Floorplan1Table As New ItemTableReport(2.5, 1.3, 0.2)
            Dim Floorplan2Table As New ItemTableReport(1.1, 1, 0.2)

            With Floorplan1Table
                ' A null document leaves the floorplan table with no rows, while the totals table
                ' is still filled from the building.
                If project IsNot Nothing Then
                    For Each f As FloorplanDrawing In project.Floorplans
                        .ReportItems.AddNew(f.Name, f.GetHeatlossSummary.Area, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
                    Next
                End If
            End With

            With Floorplan2Table
                .ReportItems.AddNew("Total Heated Area:", building.AllRooms.HeatedRooms.TotalArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
                .ReportItems.AddNew("Total Cooled Area:", building.AllRooms.CooledRooms.TotalArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            End With

            ' Fonts are assigned before either table is generated, so the generated reports use
            ' them.
            Floorplan1Table.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)
            Floorplan2Table.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)

            Floorplan1SubReport.Report = Floorplan1Table.GenerateReport
            Floorplan2SubReport.Report = Floorplan2Table.GenerateReport

        Catch
        End Try
    End Sub
End Class
