Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.Issue38b.Issue38bTests

Namespace Issue46a

    ''' <summary>Saving a project with air grills, through the program's start.</summary>
    <Collection("Workspace")>
    Public Class Issue46aTests

        ''' <summary>
        ''' Supply and return grills placed in Duct Design (each labelled with a table) are saved
        ''' and opened again with their labels' tables.
        ''' </summary>
        <Fact>
        Public Sub A_project_with_supply_and_return_grills_saves_and_opens_with_them()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim ductStep = form.Views.OfType(Of DuctStep)().First()
                    Assert.True(form.ShowView(ductStep))
                    Place(ductStep, New AirGrillEditor(New SupplyAirGrill), 100, 60)
                    Place(ductStep, New AirGrillEditor(New ReturnAirGrill), 300, 60)
                    Dim file = Path.Combine(Path.GetTempPath(), "Grills " & Guid.NewGuid.ToString("N") & ".htg")
                    doc.Save(file)
                    Dim opened = CADDocument.Open(file)
                    Dim supply = Assert.Single(opened.CurrentFloorplan.Entities.OfType(Of SupplyAirGrill)())
                    Assert.Single(opened.CurrentFloorplan.Entities.OfType(Of ReturnAirGrill)())
                    Assert.Equal(supply.Name, supply.Label.Table.Cell(0, 0).Text)
                    Assert.Equal(2, supply.Label.Table.RowCount)
                End Sub)
        End Sub

    End Class

End Namespace
