Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.LoopCAD

Namespace CircuitSettingsUnits

    ''' <summary>Circuit Settings and a snow melt area's Circuit Settings tab in the program's units.</summary>
    <Collection("Workspace")>
    Public Class CircuitSettingsUnitsTests

        ''' <summary>
        ''' Room 2 clicked in Circuits and the palette's Circuit Settings: the dialog shows the
        ''' spacing in inches and no ID or Document; "9" typed and OK lays the room's circuit out at
        ''' 9 in. A snow melt area's Circuit Settings tab shows its back loss in Btu/h, not the panel's caches.
        ''' </summary>
        <Fact>
        Public Sub Circuit_settings_show_and_take_lengths_in_the_programs_units()
            RadiantRun.RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim circuitStep = form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep))
                    Dim room = doc.CurrentFloorplan.Rooms.Cast(Of Room)().Single(Function(r) r.Polygon.IsPointInside(New Belderio.CAD.Geometry.PointG(400, 60)))
                    Click(circuitStep, 400, 60)
                    Dim length = room.CircuitEntry.GeneratedCircuits.TotalLength
                    WhenShown(Of CircuitLayoutSettingsDialog)(
                        Sub() circuitStep.ToolPalettes.OfType(Of CircuitDrawingTools)().Single().LayoutSettingsButton.RaiseClick(),
                        Sub(dialog)
                            Dim settings = AllControls(dialog).OfType(Of PropertyGrid)().Single().SelectedObject
                            Dim shown = TypeDescriptor.GetProperties(settings, {BrowsableAttribute.Yes})
                            Assert.Equal("12 in", shown("Spacing").GetValue(settings))
                            Assert.Null(shown("ID"))
                            Assert.Null(shown("Document"))
                            shown("Spacing").SetValue(settings, "9")
                            dialog.DialogResult = DialogResult.OK
                        End Sub)
                    Assert.Equal(9.0, room.CircuitEntry.LayoutSettings.Spacing.ConvertTo(UnitLength.Inches), 6)
                    Assert.True(room.CircuitEntry.GeneratedCircuits.TotalLength > length)
                    Using control As New SnowMeltPropertyControl
                        control.Initialize(New SnowMeltArea)
                        Dim panel = DirectCast(control.CircuitSettingsTabPage.Controls(0), PropertyGrid).SelectedObject
                        Dim listed = TypeDescriptor.GetProperties(panel, {BrowsableAttribute.Yes})
                        Assert.Equal("0 Btu/h", listed("BackLoss").GetValue(panel))
                        Assert.Null(listed("CachedHeatedGridPoints"))
                    End Using
                End Sub, connect:=False)
        End Sub

    End Class

End Namespace
