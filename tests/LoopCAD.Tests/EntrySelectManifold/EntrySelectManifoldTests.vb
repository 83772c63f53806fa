Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace EntrySelectManifold

    ''' <summary>An entry's circuits given a manifold with its popup's Select Manifold.</summary>
    <Collection("Workspace")>
    Public Class EntrySelectManifoldTests

        ''' <summary>
        ''' Two rooms, a manifold and an entry in each, none connected: each entry's popup, Select
        ''' Manifold > Manifold 1. The circuits are numbered after the manifold's highest (1, then 2)
        ''' and Update keeps them on it with their loads, also after the first room's are laid out again,
        ''' with their leaders.
        ''' </summary>
        <Fact>
        Public Sub Select_Manifold_from_an_entry_numbers_its_circuits_and_Update_keeps_them()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim manifold = doc.CurrentFloorplan.Manifolds.Single()
                    For Each entry In doc.CurrentFloorplan.Entities.OfType(Of CircuitEntry)().OrderBy(Function(e) e.Vector.X1).ToList()
                        Dim menu = New RoomEntryEditor(entry).PopupMenuItems().OfType(Of CircuitManifoldMenu)().Single()
                        DirectCast(menu.Control, DevComponents.DotNetBar.ButtonItem).SubItems(0).RaiseClick()
                    Next
                    Assert.Equal({"Manifold 1-1", "Manifold 1-2"}, manifold.Circuits.Select(Function(c) c.FullNumber))
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Assert.Equal(2, manifold.Circuits.Count)
                    Assert.All(manifold.Circuits, Sub(c) Assert.True(c.FlowRate.RawValue > 0 AndAlso c.Heating_TotalRequiredPower.RawValue > 0, "a circuit without its flow or load"))
                    ' Refresh Auto Circuits lays the first room's circuits out again: they stay on the manifold.
                    Dim first = doc.CurrentFloorplan.Entities.OfType(Of CircuitEntry)().OrderBy(Function(e) e.Vector.X1).First()
                    Dim leader = first.GetAttachedCircuits().Single().LeaderLength
                    App.AW.BeginTransaction("Refresh Circuits")
                    CircuitLayoutFunctions.GenerateCircuits(first.DisconnectLeaders(), first)
                    App.AW.CommitTransaction()
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Assert.Equal(2, manifold.Circuits.Count)
                    ' ... with their leaders.
                    Assert.Equal({leader}, first.GetAttachedCircuits().Select(Function(c) c.LeaderLength))
                End Sub, connect:=False)
        End Sub

    End Class

End Namespace
