Imports System.Globalization
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports LoopCAD.Tests.LoopCAD
Imports LoopCAD.Tests.NewProjectWizard

Namespace BasementLoss

    ''' <summary>Basement rooms' losses under ASHRAE, CSA F280-12 and Manual J, and an ASHRAE room's Properties dialog.</summary>
    <Collection("Workspace")>
    Public Class BasementLossTests

        ''' <summary>
        ''' File > New with the method chosen on its Heating &amp; Cooling page, the floor plan made a
        ''' basement, the helper's room drawn in it and the design brought up to date; then check
        ''' runs on the project and the room.
        ''' </summary>
        Private Shared Sub WithBasementRoom(methodID As String, check As Action(Of CADDocument, Room))
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    form.Show()
                    Assert.True(NewProjectWizardTests.FileNew(form, Sub(w) NewProjectWizardTests.WalkToFinish(w, NewProjectWizardTests.ChooseMethod(methodID))))
                    Dim doc = App.AW.CurrentDocument
                    doc.CurrentFloorplan.StructureType = Belderio.HeatLoss.FloorplanStructureType.Basement
                    Using host As New Form
                        DrawRoomInFloorplanStep(form, host)
                    End Using
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    check(doc, doc.CurrentFloorplan.Rooms.Cast(Of Room)().Single())
                End Sub)
        End Sub

        ' Btu/h of a loss.
        Private Shared Function Btuh(m As Measure(Of UnitPower)) As Double
            Return m.ConvertTo(UnitPower.Btu_per_Hour)
        End Function

        ''' <summary>
        ''' A new ASHRAE project takes the residential foundation model, which the method works out
        ''' by CSA F280-12: the basement room's below-grade walls lose heat, shared out over its
        ''' walls, and Building Data's wall column holds them.
        ''' </summary>
        <Fact>
        Public Sub An_ASHRAE_basement_room_loses_heat_through_its_below_grade_walls()
            WithBasementRoom(ASHRAEHeatloss.MethodID,
                Sub(doc, room)
                    Assert.Equal(FoundationLossModel.CSA, doc.DesignSettings.FoundationLossModel)
                    Assert.True(Btuh(room.BelowGradeWallLoss) > 100)
                    Assert.Equal(Btuh(room.BelowGradeWallLoss), room.ExteriorWalls.Sum(Function(w) Btuh(w.BelowGradeHeatloss)), 3)
                    Assert.Equal(Btuh(room.AboveGradeWallLoss) + Btuh(room.BelowGradeWallLoss), Btuh(room.GetHeatlossSummary().WallLoss), 3)
                End Sub)
        End Sub

        ''' <summary>
        ''' Under CSA F280-12 and Manual J a basement room's Building Data columns add up to its heat
        ''' loss, the below-grade walls in the wall column; the CSA Load Summary's lines add up to
        ''' its Total Sensible (the basement walls under Foundation).
        ''' </summary>
        <Theory>
        <InlineData("CSA")>
        <InlineData("MJ")>
        Public Sub Basement_columns_and_the_CSA_load_summary_add_up(method As String)
            WithBasementRoom(If(method = "CSA", CSA2012Heatloss.MethodID, Belderio.HeatLoss.ManualJ.ManualJHeatloss.MethodID),
                Sub(doc, room)
                    Dim s = room.GetHeatlossSummary()
                    Assert.True(Btuh(room.BelowGradeWallLoss) > 100)
                    Assert.Equal(Btuh(room.AboveGradeWallLoss) + Btuh(room.BelowGradeWallLoss), Btuh(s.WallLoss), 3)
                    Dim columns = {s.AdditionalLoss, s.InfiltrationLoss, s.FloorLoss, s.CeilingLoss, s.WallLoss, s.WindowLoss, s.DoorLoss, s.SkylightLoss}.Sum(Function(m) Btuh(m))
                    Assert.Equal(Btuh(s.TotalHeatloss), columns, 3)
                    If method <> "CSA" Then Return
                    Dim rows = CSAReportsData.GetCSALoadSummaryList(doc.Cached_CSABuilding).ToList()
                    Dim total = rows.FindIndex(Function(r) r.Name = "Total Sensible")
                    Dim lines = rows.Take(total).Sum(Function(r) Double.Parse(r.HeatLoss, NumberStyles.Number, CultureInfo.CurrentCulture))
                    Assert.InRange(lines - Double.Parse(rows(total).HeatLoss, NumberStyles.Number, CultureInfo.CurrentCulture), -total, total)
                End Sub)
        End Sub

        ''' <summary>
        ''' In an ASHRAE project a room's Edit &gt; Properties... opened and cancelled leaves the
        ''' project's location, basement temperature and the room's loss as they were.
        ''' </summary>
        <Fact>
        Public Sub A_cancelled_room_Properties_dialog_leaves_an_ASHRAE_project_as_it_was()
            WithBasementRoom(ASHRAEHeatloss.MethodID,
                Sub(doc, room)
                    Dim location = doc.DesignSettings.DesignLocation.ID
                    Dim basement = doc.DesignSettings.RoomTempBasement.ConvertTo(UnitTemperature.Fahernheit)
                    Dim belowGrade = Btuh(room.BelowGradeWallLoss)
                    WhenShown(Of EntityPropertiesDialog)(Sub() Call New ShowEntityPropertiesCommand(room).Execute(), Sub(d) d.CancelButton.PerformClick())
                    Assert.Equal(location, doc.DesignSettings.DesignLocation.ID)
                    Assert.Equal(basement, doc.DesignSettings.RoomTempBasement.ConvertTo(UnitTemperature.Fahernheit), 6)
                    Assert.Equal(belowGrade, Btuh(room.BelowGradeWallLoss), 6)
                End Sub)
        End Sub

    End Class

End Namespace
