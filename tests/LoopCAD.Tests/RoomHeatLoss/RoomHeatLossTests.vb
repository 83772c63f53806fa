Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD

Namespace RoomHeatLoss

    <Collection("Workspace")>
    Public Class RoomHeatLossTests

        ''' <summary>
        ''' In a new project's floor plan step draws the helper's 240 x 120 in room and, with the
        ''' palette's Draw Room again, a 120 x 120 in room beside it sharing its right edge; then runs
        ''' check on the project and the step.
        ''' </summary>
        Private Shared Sub WithTwoDrawnRooms(check As Action(Of CADDocument, FloorplanStep))
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Using host As New Form
                        Assert.True(form.NewDocument())
                        Dim floorplanStep = DrawRoomInFloorplanStep(form, host)
                        host.Controls.OfType(Of Control)().Single().Controls.OfType(Of Button)().Single(Function(b) b.Text = "Draw Room").PerformClick()
                        Dim input As IViewInputHandler = floorplanStep.CADTool.InputHandler
                        For Each corner In {New PointF(240, 0), New PointF(360, 0), New PointF(360, 120), New PointF(240, 120), New PointF(240, 0)}
                            input.MouseDown(MouseButtons.Left, 0, 0, corner.X, corner.Y)
                        Next
                        Assert.Equal(2, aw.CurrentDocument.CurrentFloorplan.Rooms.Count)
                        check(aw.CurrentDocument, floorplanStep)
                        aw.CloseDocument()
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' Two drawn rooms sharing an edge get their walls: six exterior ones and the shared one
        ''' interior; under each method a room's wall loss is U x A x dT of its exterior walls.
        ''' </summary>
        <Fact>
        Public Sub Drawn_rooms_get_exterior_and_interior_walls_whose_loss_is_U_A_dT()
            WithTwoDrawnRooms(
                Sub(doc, floorplanStep)
                    Dim floorplan = doc.CurrentFloorplan
                    Dim walls = floorplan.Walls
                    Assert.Equal(7, walls.Count)
                    Assert.Equal(6, walls.Where(Function(w) w.IsExposed).Count())
                    Dim interior = walls.Single(Function(w) Not w.IsExposed)
                    Assert.NotSame(interior.LeftRoom, interior.RightRoom)
                    Dim big = floorplan.Rooms.OrderBy(Function(r) r.Area.RawValue).Last()
                    Assert.Equal(4, big.Walls.Count)
                    For Each method In {Belderio.HeatLoss.ManualJ.ManualJ.MethodID, ASHRAEHeatloss.MethodID, CSA2012Heatloss.MethodID}
                        doc.DesignSettings.HeatlossMethodID = method
                        Dim hlm = LoopCADAddOnBase.SafeGetHeatlossMethod(method)
                        hlm.ResetConstructionDefaults(doc)
                        hlm.CalculateHeatloss(doc)
                        Dim u = 1 / doc.ConstructionDefaults.Wall.Rv.ConvertTo(UnitRValue.R)
                        Dim dT = big.HeatingDesignTemperature.ConvertTo(UnitTemperature.Fahernheit) - doc.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp.ConvertTo(UnitTemperature.Fahernheit)
                        Dim area = big.ExteriorWalls.Sum(Function(w) w.NetArea.ConvertTo(UnitArea.Feet2))
                        Assert.Equal(u * area * dT, big.AboveGradeWallLoss.ConvertTo(UnitPower.Btu_per_Hour), 0)
                    Next
                End Sub)
        End Sub

        ' The larger of the two rooms (the helper's, 240 x 120 in) after a calculation by the method.
        Private Shared Function CalculatedBigRoom(doc As CADDocument, method As String) As Room
            doc.DesignSettings.HeatlossMethodID = method
            LoopCADAddOnBase.SafeGetHeatlossMethod(method).CalculateHeatloss(doc)
            Return doc.CurrentFloorplan.Rooms.OrderBy(Function(r) r.Area.RawValue).Last()
        End Function

        ' Indoor less outdoor design temperature of the room, in °F.
        Private Shared Function DeltaT(doc As CADDocument, room As Room) As Double
            Return room.HeatingDesignTemperature.ConvertTo(UnitTemperature.Fahernheit) - doc.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp.ConvertTo(UnitTemperature.Fahernheit)
        End Function

        ''' <summary>
        ''' A window and a door in a drawn room's exterior wall count in its window and door loss
        ''' (U x A x dT each) and leave the wall's net area.
        ''' </summary>
        <Fact>
        Public Sub Windows_and_doors_of_a_drawn_room_count_in_its_loss()
            WithTwoDrawnRooms(
                Sub(doc, floorplanStep)
                    Dim big = CalculatedBigRoom(doc, Belderio.HeatLoss.ManualJ.ManualJ.MethodID)
                    Dim wall = big.ExteriorWalls.First()
                    doc.CurrentFloorplan.Entities.Add(New Window(wall, 36 * UnitLength.Inches, 48 * UnitLength.Inches))
                    doc.CurrentFloorplan.Entities.Add(New Door(wall, 36 * UnitLength.Inches, 80 * UnitLength.Inches))
                    big = CalculatedBigRoom(doc, Belderio.HeatLoss.ManualJ.ManualJ.MethodID)
                    Dim dT = DeltaT(doc, big)
                    Assert.Equal(12.0 / doc.ConstructionDefaults.Window.Rv.ConvertTo(UnitRValue.R) * dT, big.WindowLoss.ConvertTo(UnitPower.Btu_per_Hour), 0)
                    Assert.Equal(20.0 / doc.ConstructionDefaults.Door.Rv.ConvertTo(UnitRValue.R) * dT, big.DoorLoss.ConvertTo(UnitPower.Btu_per_Hour), 0)
                    Assert.Equal((400.0 - 32.0) / doc.ConstructionDefaults.Wall.Rv.ConvertTo(UnitRValue.R) * dT, big.AboveGradeWallLoss.ConvertTo(UnitPower.Btu_per_Hour), 0)
                End Sub)
        End Sub

        ''' <summary>The floor plan draws each room's label as the step writes it: its name and its loads.</summary>
        <Fact>
        Public Sub The_plan_draws_the_room_labels_with_their_loads()
            WithTwoDrawnRooms(
                Sub(doc, floorplanStep)
                    Dim big = CalculatedBigRoom(doc, Belderio.HeatLoss.ManualJ.ManualJ.MethodID)
                    floorplanStep.RefreshView()
                    Dim list As New Belderio.CAD.Rendering.EntityList2D
                    big.DoRender2D(list)
                    Dim text = list.OfType(Of Belderio.CAD.Rendering.Entities2D.CADText)().Single().Text
                    Assert.Equal(big.Label.Text, text)
                    Assert.StartsWith(big.Name & vbNewLine, text)
                    Assert.Contains(LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(big.HeatLoss), text)
                End Sub)
        End Sub

        ''' <summary>
        ''' Additional Loss under Manual J is counted once: the room's loss grows by it, Building
        ''' Data shows it as the room's additional loss and the MJ8 reports as its Other load.
        ''' </summary>
        <Fact>
        Public Sub Additional_loss_is_counted_once_under_Manual_J()
            WithTwoDrawnRooms(
                Sub(doc, floorplanStep)
                    Dim method = Belderio.HeatLoss.ManualJ.ManualJ.MethodID
                    Dim before = CalculatedBigRoom(doc, method).HeatLoss.ConvertTo(UnitPower.Btu_per_Hour)
                    Dim big = CalculatedBigRoom(doc, method)
                    big.AdditionalLoss = 500 * UnitPower.Btu_per_Hour
                    big = CalculatedBigRoom(doc, method)
                    Assert.Equal(before + 500, big.HeatLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
                    Assert.Equal(500, big.GetHeatlossSummary().AdditionalLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
                    Assert.Equal(500, big.JZoneLoad.Winter.Other_Sensible.ConvertTo(UnitPower.Btu_per_Hour), 3)
                End Sub)
        End Sub

        ''' <summary>The ASHRAE method's construction defaults load from the program's data file.</summary>
        <Fact>
        Public Sub The_ASHRAE_construction_defaults_load()
            Dim doc As New CADDocument
            LoopCADAddOnBase.SafeGetHeatlossMethod(ASHRAEHeatloss.MethodID).ResetConstructionDefaults(doc)
            Assert.Equal(0.081, 1 / doc.ConstructionDefaults.Wall.Rv.ConvertTo(UnitRValue.R), 6)
            Assert.Equal(Belderio.HeatLoss.StructureConstructionTypes.Roof, doc.ConstructionDefaults.Roof.StructureType)
        End Sub

        ''' <summary>
        ''' The User Entered method stays the project's through its settings step and gives each
        ''' drawn room the project's unit load times its area.
        ''' </summary>
        <Fact>
        Public Sub The_user_entered_method_gives_each_room_the_unit_load()
            WithTwoDrawnRooms(
                Sub(doc, floorplanStep)
                    Dim form = DirectCast(ApplicationWorkspaceClass.Instance().MainForm, Desktop)
                    doc.DesignSettings.HeatlossMethodID = ManualHeatlossMethod.MethodID
                    doc.DesignSettings.UnitLoadAboveGrade = 25 * UnitPowerFlux.Btu_per_Hour_per_ft2
                    Assert.True(form.ShowView(form.Views.OfType(Of SettingsStep)().Single()))
                    Assert.True(form.ShowView(floorplanStep))
                    Assert.Equal(ManualHeatlossMethod.MethodID, doc.DesignSettings.HeatlossMethodID)
                    CalculatedBigRoom(doc, ManualHeatlossMethod.MethodID)
                    Assert.True(doc.DesignSettings.IsManualHeatloss)
                    For Each room In doc.CurrentFloorplan.Rooms
                        Assert.Equal(25 * room.InteriorArea.ConvertTo(UnitArea.Feet2), room.HeatLoss.ConvertTo(UnitPower.Btu_per_Hour), 3)
                    Next
                End Sub)
        End Sub

        ''' <summary>
        ''' A new Manual J project has the current climate data (nothing to convert); one holding an
        ''' earlier project's location is converted by the Convert Heat Loss Method dialog to the
        ''' current location of the same city. An ASHRAE project's present location is not offered
        ''' for conversion.
        ''' </summary>
        <Fact>
        Public Sub The_converter_brings_old_Manual_J_climate_data_to_the_current()
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    Dim doc = aw.CurrentDocument
                    Assert.Equal(Belderio.HeatLoss.ManualJ.ManualJ.MethodID, doc.DesignSettings.HeatlossMethodID)
                    Assert.False(ConvertHeatLossMethod.ConverterAvailable(doc))
                    Dim old = Belderio.HeatLoss.ManualJ.ClimateData2014.Locations()("MJ14-MN-MINNEAPOLIS").Clone()
                    old.Source = ConvertHeatLossMethod.ManualJ_LC2014Source
                    doc.DesignSettings.DesignLocation = old
                    Assert.True(ConvertHeatLossMethod.ConverterAvailable(doc))
                    Using dialog As New ConvertHeatLossMethodDialog
                        Assert.Equal(DialogResult.OK, dialog.ShowDialog(doc))
                    End Using
                    Assert.Equal(Belderio.HeatLoss.ManualJ.ClimateData2014.Source, doc.DesignSettings.DesignLocation.Source)
                    Assert.Equal("MJ14-MN-MINNEAPOLIS", doc.DesignSettings.DesignLocation.ID)
                    Assert.False(ConvertHeatLossMethod.ConverterAvailable(doc))

                    ' An ASHRAE project gets the present ASHRAE locations: nothing to convert, the command is not offered.
                    doc.DesignSettings.HeatlossMethodID = ASHRAEHeatloss.MethodID
                    LoopCADAddOnBase.SafeGetHeatlossMethod(doc).ValidateSettings(doc)
                    Assert.Equal(Belderio.HeatLoss.ASHRAE.ClimateData.CurrentSource, doc.DesignSettings.DesignLocation.Source)
                    Assert.False(New ConvertHeatLossMethodCommand().CanExecute())
                    aw.CloseDocument()
                End Sub)
        End Sub

        ' A construction picker that gives the construction set, as the user's pick in the selection dialog.
        Friend Class PickedConstruction
            Inherits Belderio.Heatloss.UI.HeatlossConstructionSelectionControls
            Public Property Pick As Belderio.HeatLoss.BuildingConstruction
            Public Overrides Function ShowSelectionDialog(owner As IWin32Window, current As Belderio.HeatLoss.BuildingConstruction, structureType As Belderio.HeatLoss.StructureConstructionTypes, settingsPath As String) As Belderio.HeatLoss.BuildingConstruction
                Return Pick
            End Function
        End Class

        ''' <summary>
        ''' An ASHRAE project's settings step shows one Construction tab, the method's own; an attic
        ''' of R-49 picked on it is the project's once the step is left.
        ''' </summary>
        <Fact>
        Public Sub One_construction_tab_per_method_keeps_its_edit()
            WithStartedProgram(Of LoopCADDesktop)(
                Sub(form, addOn)
                    Dim aw = ApplicationWorkspaceClass.Instance()
                    Assert.True(form.NewDocument())
                    Dim doc = aw.CurrentDocument
                    Dim settings = form.Views.OfType(Of SettingsStep)().Single()
                    Dim floorplanStep = form.Views.OfType(Of FloorplanStep)().Single()
                    Assert.True(form.ShowView(floorplanStep))
                    Dim method = LoopCADAddOnBase.SafeGetHeatlossMethod(ASHRAEHeatloss.MethodID)
                    doc.DesignSettings.HeatlossMethodID = method.ID
                    method.ResetConstructionDefaults(doc)
                    Assert.True(form.ShowView(settings))
                    Dim tab = Assert.Single(settings.Tabs.Where(Function(t) t.TabEnabled AndAlso t.TabName.StartsWith("Construction")))
                    Dim ashrae = DirectCast(tab, Control).Controls.OfType(Of ConstructionSettingsASHRAE)().Single()
                    Dim attic As New Belderio.HeatLoss.BuildingConstruction("Attic, R-49", 49 * UnitRValue.R)
                    Assert.True(ashrae.RoofConstructionInput.SelectConstruction(Nothing, aw.MeasureDisplayTemplates, New PickedConstruction With {.Pick = attic}, ""))
                    Assert.True(form.ShowView(floorplanStep))
                    Assert.Equal(49, doc.ConstructionDefaults.Roof.Rv.ConvertTo(UnitRValue.R), 6)
                    aw.CloseDocument()
                End Sub)
        End Sub

        ''' <summary>
        ''' Under CSA F280-12 a drawn radiant room on a slab-on-grade plan has its slab at the floor's
        ''' surface temperature plus the rise through the layers above the tubing, and its panel loses
        ''' the slab's back loss at that temperature.
        ''' </summary>
        <Fact>
        Public Sub A_CSA_radiant_slab_is_the_surface_temperature_plus_the_rise_above_the_tubing()
            WithTwoDrawnRooms(
                Sub(doc, floorplanStep)
                    doc.CurrentFloorplan.StructureType = Belderio.HeatLoss.FloorplanStructureType.SlabOnGrade
                    doc.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID
                    LoopCADAddOnBase.SafeGetHeatlossMethod(CSA2012Heatloss.MethodID).ResetConstructionDefaults(doc)
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim big = doc.CurrentFloorplan.Rooms.OrderBy(Function(r) r.Area.RawValue).Last()
                    Dim panel = big.FloorRadiantPanel
                    ' The rise is R × output, e.g. R 0.15 × 15.8 Btu/h·ft² = 2.4 °F.
                    Dim rise = (big.FloorCovering.Rv + panel.RadiantPanel.PanelStructure.RvAboveTubingLayer).ConvertTo(UnitRValue.R) * panel.Heating_RequiredUnitPanelOutput.ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2)
                    Dim slab = big.Cached_CSARoom.SlabFloor
                    Assert.Equal(panel.Heating_RequiredSurfaceTemp.ConvertTo(UnitTemperature.Fahernheit) + rise, slab.SlabTemperature.ConvertTo(UnitTemperature.Fahernheit), 6)
                    Assert.Equal(slab.HeatedPanelBackLoss.ConvertTo(UnitPower.Btu_per_Hour), panel.Heating_BacklossExterior.ConvertTo(UnitPower.Btu_per_Hour), 6)
                End Sub)
        End Sub

    End Class

End Namespace
