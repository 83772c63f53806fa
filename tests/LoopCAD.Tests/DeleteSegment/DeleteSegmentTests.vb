Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests

Namespace DeleteSegment

    ''' <summary>Deleting a clicked circuit segment in the Circuits step.</summary>
    <Collection("Workspace")>
    Public Class DeleteSegmentTests

        ''' <summary>
        ''' A clicked segment of a laid out circuit: the Delete key takes it off the plan as one undo
        ''' step, Edit > Undo brings it back, and the popup's Delete Segment takes it off again.
        ''' </summary>
        <Fact>
        Public Sub A_clicked_segment_is_deleted_by_the_Delete_key_and_by_Delete_Segment()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Dim circuitStep = ClickGeneratedCircuit(form, doc)
                    Dim segment = CType(App.AW.SelectedEntities(0), CircuitVector).Vector.Clone()
                    Dim onPlan = Function() doc.CurrentFloorplan.Circuits.Cast(Of Circuit)().Any(Function(c) c.Polyline.SequentialVectorization.Cast(Of Vector)().Any(Function(v) v.Point1.IsEqualTo(segment.Point1) AndAlso v.Point2.IsEqualTo(segment.Point2)))
                    circuitStep.CADTool.InputHandler.KeyDown(Keys.Delete, 0)
                    Assert.False(onPlan())
                    Assert.True(form.Undo())
                    Assert.True(onPlan())
                    Click(circuitStep, segment.GetMidPoint().X, segment.GetMidPoint().Y)
                    circuitStep.CurrentEditor.PopupItems().OfType(Of CommandMenuItem)().Single(Function(i) i.Command.Text = "Delete Segment").Command.Execute()
                    Assert.False(onPlan())
                End Sub)
        End Sub

    End Class

End Namespace
