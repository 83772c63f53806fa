Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.LoopCAD
Imports Belderio.Radiant
Imports DevComponents.DotNetBar
Imports LoopCAD.Tests.LoopCAD

Namespace SRTools

    <Collection("Workspace")>
    Public Class SRToolsTests

        ' Moves the pointer to the point of the step's drawing and presses the left button there.
        Private Shared Sub PressAt(view As DrawingViewBase, x As Single, y As Single)
            view.CADTool.InputHandler.MouseMove(MouseButtons.None, 0, 0, x, y)
            view.CADTool.InputHandler.MouseDown(MouseButtons.Left, 0, 0, x, y)
        End Sub

        ''' <summary>
        ''' The S/R tools on a drawn PEX pipe: Add Valve puts a valve where the pipe is clicked and the
        ''' pipe draws it there (a bow tie across it); the Reset Sizing items, made with the palette
        ''' before any project was open, run on the project: Auto Size of the other family sizes the
        ''' pipe from that family.
        ''' </summary>
        <Fact>
        Public Sub A_drawn_pipe_shows_its_valve_and_Reset_Sizing_sets_its_tube_family()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Using host As New Form
                        DrawRoomInFloorplanStep(form, host)
                        Dim circuitStep = form.Views.OfType(Of CircuitStep)().First(Function(v) v.GetType() Is GetType(CircuitStep))
                        Assert.True(form.ShowView(circuitStep))
                        Dim palette = circuitStep.ToolPalettes.OfType(Of SupplyReturnToolsPalette)().Single()
                        palette.PipeToolContainer.SubItems(0).RaiseClick()
                        For Each x In {100.0F, 300.0F, 300.0F}
                            PressAt(circuitStep, x, 300)
                        Next
                        Dim pipe = App.AW.CurrentDocument.CurrentFloorplan.Entities.OfType(Of Pipe)().Single()
                        palette.PipeToolContainer.SubItems.Cast(Of BaseItem)().Single(Function(i) i.Text = "Add Valve").RaiseClick()
                        PressAt(circuitStep, 200, 300)
                        Assert.Equal("Add Valve", App.AW.CurrentDocument.UndoManager.UndoName)
                        Dim drawn As New EntityList2D
                        pipe.DoRender2D(drawn)
                        Dim valve = drawn.OfType(Of CADPolygon)().Single()
                        Assert.Equal(200.0, valve.Points.Average(Function(p) p.X), 3)
                        Assert.Equal(300.0, valve.Points.Average(Function(p) p.Y), 3)

                        Dim other = LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies().Cast(Of TubeFamily)().First(Function(f) f.ID <> pipe.TubeFamilyID)
                        Dim item = palette.ResetSizingButton.SubItems.Cast(Of BaseItem)().Single(Function(i) i.Text = "Auto Size - " & other.Name)
                        Assert.True(item.Enabled)
                        item.RaiseClick()
                        Assert.Equal(other.ID, pipe.TubeFamilyID)
                        Assert.True(pipe.AutoSize)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
