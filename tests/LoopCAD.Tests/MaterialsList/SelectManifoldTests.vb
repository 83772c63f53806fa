' Builds a two-room project with the Circuits step's own tools and joins two freehand circuits to
' a manifold with Select Manifold. It then runs Update, refreshes the Materials List and hands the
' window and that manifold to each test. The floor plan step's input handler, and then the
' Circuits step's, take mouse and key events directly, as the user's pointer would give them. The
' tests then check that the manifold keeps both circuits in the list, in the reports and after a
' save and reopen.
Imports System.IO
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace MaterialsList

    ''' <summary>Freehand circuits joined to a manifold with the Circuits step's Select Manifold.</summary>
    <Collection("Workspace")>
    Public Class SelectManifoldTests

        ''' <summary>
        ''' File > New, two rooms; in Circuits the palette's Manifold placed on their shared wall and
        ''' a Freehand Circuit in each room ended with Enter; both picked, Select Manifold > the
        ''' manifold; Update; then check.
        ''' </summary>
        Private Shared Sub WithFreehandCircuitsGivenAManifold(check As Action(Of LoopCADDesktop, Manifold))
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim input = DrawRoomInFloorplanStep(form, host).CADTool.InputHandler
                        ' Draw Room is pressed again, and five presses then trace a second room
                        ' from (240, 0) to (480, 120), ending where it started.
                        host.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).Single(Function(b) b.Text = "Draw Room").PerformClick()
                        For Each corner In {New PointF(240, 0), New PointF(480, 0), New PointF(480, 120), New PointF(240, 120), New PointF(240, 0)}
                            input.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                        Next
                        ' Matches the exact CircuitStep type, not a step derived from it.
                        Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                        Assert.True(form.ShowView(circuitStep))
                        input = circuitStep.CADTool.InputHandler
                        Dim palette As IToolPalette = circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single()
                        ' Picks the Manifold tool from the buttons in the palette's panels.
                        palette.Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().SelectMany(Function(p) p.Items.OfType(Of DevComponents.DotNetBar.ButtonItem)()).Single(Function(b) b.Text = "Manifold").RaiseClick()
                        input.MouseMove(MouseButtons.None, 0, 0, 239, 1)
                        input.MouseMove(MouseButtons.None, 0, 0, 240, 0)
                        ' Places the manifold at (240, 0), the second room's first corner.
                        input.MouseDown(MouseButtons.Left, 0, 0, 240, 0)
                        input.MouseUp(MouseButtons.Left, 0, 0, 240, 0)
                        Dim fp = App.AW.CurrentDocument.CurrentFloorplan
                        For Each x In {20, 260}
                            ' VB needs Call to run a method on a new object as a statement.
                            Call New FreehandDrawCommand().Execute()
                            ' Three points per circuit: x = 20 spans 20 to 200 and x = 260 spans
                            ' 260 to 440, on either side of x = 240.
                            For Each p In {New PointG(x, 20), New PointG(x + 180, 20), New PointG(x + 180, 100)}
                                input.MouseMove(MouseButtons.None, 0, 0, p.X, p.Y)
                                input.MouseDown(MouseButtons.Left, 0, 0, p.X, p.Y)
                                input.MouseUp(MouseButtons.Left, 0, 0, p.X, p.Y)
                            Next
                            ' Enter ends the freehand circuit.
                            input.KeyDown(Keys.Enter, 0)
                        Next
                        Dim picked As New EntityCollection
                        For Each c As Circuit In fp.Circuits
                            picked.Add(c)
                        Next
                        ' Exactly the two drawn circuits are picked.
                        Assert.Equal(2, picked.Count)
                        ' Clicks the first entry of the Select Manifold menu built for the two
                        ' picked circuits.
                        DirectCast(DirectCast(New CircuitManifoldMenu(picked).Control, DevComponents.DotNetBar.ButtonItem).SubItems(0), DevComponents.DotNetBar.ButtonItem).RaiseClick()
                        ' Runs the full calculation, as Update does.
                        LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                        Dim materialsStep = form.Views.OfType(Of MaterialsListStep)().Single()
                        Assert.True(form.ShowView(materialsStep))
                        materialsStep.RefreshMaterialsButtonItem.RaiseClick()
                        ' Single fails unless the floor plan has exactly one manifold.
                        check(form, fp.Manifolds.Single())
                    End Using
                End Sub)
        End Sub

        ''' <summary>The manifold keeps the circuits through Update: Refresh lists their coil and the Coil Schedule is offered.</summary>
        <Fact>
        Public Sub Freehand_circuits_given_a_manifold_stay_its_through_Update_and_Refresh_lists_their_coil()
            WithFreehandCircuitsGivenAManifold(
                Sub(form, manifold)
                    Assert.Equal(2, manifold.Circuits.Count)
                    ' A PEX line shows that the circuits' tubing was counted.
                    Assert.Contains(form.Views.OfType(Of MaterialsListStep)().Single().ShownItems, Function(q) q.PartNumber.StartsWith("PEX_"))
                    Assert.Contains(App.AW.PrintReports().EnabledReports(), Function(r) r.Name = "Coil Schedule")
                End Sub)
        End Sub

        ''' <summary>The project saved after Refresh (its coil mapping made) opens again with the manifold's circuits.</summary>
        <Fact>
        Public Sub A_project_saved_with_its_coil_mapping_opens_again()
            WithFreehandCircuitsGivenAManifold(
                Sub(form, manifold)
                    ' A new unique name each run, so no earlier file is read back.
                    Dim file = Path.Combine(Path.GetTempPath(), "w29-select-manifold-" & Guid.NewGuid.ToString("N") & ".htg")
                    App.AW.CurrentDocument.Save(file)
                    Try
                        ' Read back from disk as a separate document, not the open one.
                        Assert.Equal(2, CADDocument.Open(file).ManifoldsAll.Single().Circuits.Count)
                    Finally
                        IO.File.Delete(file)
                    End Try
                End Sub)
        End Sub

    End Class

End Namespace
