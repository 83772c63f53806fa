Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.LoopCAD

Namespace SavedGrillsAndStepBars

    ''' <summary>Saving a project with air grills, and each step's Properties bar showing only what is selected, through the program's start.</summary>
    <Collection("Workspace")>
    Public Class SavedGrillsAndStepBarsTests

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

        ''' <summary>
        ''' A circuit renumbered in the Circuits step and then unselected shows in no other step's
        ''' Properties bar; after File > New no step shows the old project's grill.
        ''' </summary>
        <Fact>
        Public Sub Each_steps_properties_bar_shows_only_what_is_selected_also_after_File_New()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ClickGeneratedCircuit(form, doc)
                    RenumberSelectedCircuit(form, 15)
                    System.Windows.Forms.Application.DoEvents()
                    Click(circuitStep, 600, 600)
                    Dim ductStep = form.Views.OfType(Of DuctStep)().First()
                    Assert.True(form.ShowView(ductStep))
                    System.Windows.Forms.Application.DoEvents()
                    Assert.Empty(ductStep.PropertiesDockContainer.Controls)
                    Place(ductStep, New AirGrillEditor(New SupplyAirGrill), 100, 60)
                    Click(ductStep, 600, 600)
                    Click(ductStep, 100, 60)
                    BarControl(Of SupplyAirGrillPropertiesControl)(ductStep)
                    Assert.True(form.NewDocument())
                    For Each view In {CType(circuitStep, DrawingViewBase), ductStep}
                        Assert.True(form.ShowView(view))
                        System.Windows.Forms.Application.DoEvents()
                        Assert.Empty(view.PropertiesDockContainer.Controls)
                    Next
                End Sub)
        End Sub

    End Class

End Namespace
