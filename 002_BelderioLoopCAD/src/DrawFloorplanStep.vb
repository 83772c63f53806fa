' Sets up the floorplan drawing step and how its content is drawn. On entry it fixes the
' floorplan's layer states, and it adds a merge-rooms entry to the popup menu when merging is
' possible. Before each entity is drawn, it rebuilds room label text from the label detail setting
' and the document's design settings. It also chooses the render views to offer and decides
' whether the step is shown. Every part reads the current document through App.AW, and both
' ShowStep and LeaveStep do their own work before calling the base class.
Imports Belderio.Radiant.CAD.Views
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss

''' <summary>
''' Draw floorplan mode
''' </summary>
Public Class DrawFloorplanStep
    Inherits FloorplanStep

    ''' <summary>
    ''' The help path is the application's root help topic plus a fixed relative page; ShowStep
    ''' passes the same string to SetHelpTopic.
    ''' </summary>
    Public Overrides ReadOnly Property HelpTopicID As String
        Get
            Return App.AW.RootHelpTopic & "/Floorplans/Drawing_a_Floorplan.htm"
        End Get
    End Property

    ''' <summary>
    ''' The base layer state is applied first and the render order is reset, so the enabling and
    ''' disabling below always override both.
    ''' </summary>
    Protected Overrides Sub SetLayerState()
        MyBase.SetLayerState()

        With App.AW.CurrentDocument.CurrentFloorplan
            .Layers.SetDefaultRenderOrder()

            .Layers.EnableLayerGroup(LayerIDs.BUILDING)
            .Layers.EnableLayerGroup(LayerIDs.GENERAL)
            ' Layers matched by the "RADIANT" filter are left visible but disabled, so radiant
            ' content still appears while the building and general groups stay enabled.
            Dim RadGroup = .Layers.Filter("RADIANT")
            RadGroup.SetEnabled(False)
            RadGroup.SetVisible(True)
            RadGroup = Nothing

            'hide joist layers
            .Layers.SafeGetLayer(LayerIDs.BUILDING_JOISTS).Enabled = False
        End With
    End Sub

    ''' <summary>
    ''' The base popup list is kept, and a merge command is appended only when a fresh
    ''' MergeRoomsCommand reports CanExecute as true.
    ''' </summary>
    Public Overrides Function CustomPopupCommands(ByVal selectedEntities As Belderio.CAD.Document.EntityCollection) As Belderio.CAD.Application.MenuItemCollection
        Dim m As MenuItemCollection = MyBase.CustomPopupCommands(selectedEntities)

        Dim mr As New MergeRoomsCommand
        If mr.CanExecute Then
            m.Add(mr)
        End If

        Return m
    End Function

    ''' <summary>
    ''' Only entities that already carry a label are touched. For a room, the label text is rebuilt
    ''' from scratch on every call, and the label of any other entity type is left as it was.
    ''' </summary>
    Public Overrides Sub PreRenderEntity(ByVal entity As Belderio.CAD.Document.DrawingEntities.CADEntity)
        Dim leaderMtext As String = String.Empty
        Dim objRoom As Room

        If entity.Label IsNot Nothing Then
            'replace the leader mtext when tags are turned on to include drawing only options etc

            If TypeOf entity Is Room Then
                'show tags based on room detail
                objRoom = CType(entity, Room)
                ' If LabelDetail matches none of the three cases, leaderMtext stays empty and the
                ' room label is blanked at the assignment below.
                Select Case entity.Document.RadiantDesignDefaults.LabelSettings.LabelDetail
                    Case CAD.Document.LabelDetail.Verbose
                        ' " (+)" after the name marks a room that has additional heat loss wall
                        ' surfaces; for example, a room "Den" with one such wall gets "Den (+)".
                        If objRoom.AdditionalHeatlossSurfaces.Walls.Count > 0 Then
                            leaderMtext = entity.Name & " (+)" & vbNewLine
                        Else
                            leaderMtext = entity.Name & vbNewLine
                        End If
                        If entity.Document.DesignSettings.DrawingOnly = False Then
                            ' The load text follows a fixed order of checks: Manual J or the
                            ' document's cooling load comes first, then radiant-conditioned rooms
                            ' when radiant cooling is enabled, then heated rooms, and otherwise
                            ' the not-heated text.
                            If LoopCADAddOnBase.Instance.IsManualJ Or entity.Document.DesignSettings.IncludeCoolingLoad Then
                                leaderMtext = leaderMtext & ManualCoolingLoadText(objRoom)
                            ElseIf objRoom.IsRadiantConditioned And entity.Document.RadiantDesignDefaults.IsCoolingEnabled Then
                                If objRoom.IsRadiantHeating Then
                                    ' The H and C lines depend separately on radiant heating and
                                    ' radiant cooling, so a room doing only one of them shows a
                                    ' single load line.
                                    leaderMtext = leaderMtext & vbNewLine & "H:" & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(objRoom.Heatloss)
                                End If
                                If objRoom.IsRadiantCooling Then
                                    leaderMtext = leaderMtext & vbNewLine & "C:" & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(objRoom.ManualCoolingLossTotal)
                                End If

                                'show supplemental loads
                                If objRoom.SupplementalHeat > 1.0 * Units.UnitPower.Btu_per_Hour Then
                                    ' Supplemental loads are listed only above 1 Btu/h, so zero or
                                    ' near-zero values add no line.
                                    leaderMtext = leaderMtext & vbNewLine & "Supp (H): " & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(objRoom.SupplementalHeat)
                                End If

                                If objRoom.Cooling_Supplemental > 1.0 * Units.UnitPower.Btu_per_Hour Then
                                    leaderMtext = leaderMtext & vbNewLine & "Supp (C): " & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(objRoom.Cooling_Supplemental)
                                End If
                            ElseIf objRoom.IsHeated Then
                                ' The unit heat load line comes before the total; when Heatloss is
                                ' Nothing, the total is written as "?" rather than left out.
                                leaderMtext = leaderMtext & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(objRoom.HeatingUnitLoad) & vbNewLine

                                If objRoom.Heatloss IsNot Nothing Then
                                    leaderMtext = leaderMtext & "(Heatloss:" & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(objRoom.Heatloss) & ")" & vbNewLine
                                Else
                                    leaderMtext = leaderMtext & "(Heatloss:?)" & vbNewLine
                                End If
                                ' The estimated surface temperature is added only for the radiant
                                ' heating type, and only when the floor panel has a required
                                ' surface temperature.
                                If objRoom.HeatingType.ID = HeatingType.Radiant.ID Then
                                    If objRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp IsNot Nothing Then
                                        leaderMtext = leaderMtext & "Est Surf Temp:" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(objRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp)
                                    End If
                                End If
                            Else
                                'Room is not heated
                                leaderMtext = leaderMtext & "Not Heated (" & LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueUnitsText(objRoom.HeatingDesignTemperature) & ")"
                            End If
                        Else
                            'drawing only mode so don't display heatloss info
                        End If

                    Case CAD.Document.LabelDetail.Normal
                        ' Normal detail gives the name and the "(+)" marker only, with no newline
                        ' and no design values.
                        leaderMtext = entity.Name

                        If objRoom.AdditionalHeatlossSurfaces.Walls.Count > 0 Then
                            leaderMtext = leaderMtext & " (+)"
                        Else
                        End If
                    Case CAD.Document.LabelDetail.Simple
                        ' Simple detail repeats the heated and not-heated text of the Verbose
                        ' branch, but without the cooling, Manual J and supplemental lines.
                        leaderMtext = entity.Name & vbNewLine

                        If entity.Document.DesignSettings.DrawingOnly = False Then
                            If objRoom.IsHeated Then
                                'show unit load
                                leaderMtext = leaderMtext & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(objRoom.HeatingUnitLoad) & vbNewLine

                                If objRoom.Heatloss IsNot Nothing Then
                                    leaderMtext = leaderMtext & "(Heatloss:" & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(objRoom.Heatloss) & ")" & vbNewLine
                                Else
                                    leaderMtext = leaderMtext & "(Heatloss:?)" & vbNewLine
                                End If

                                If objRoom.HeatingType.ID = HeatingType.Radiant.ID Then
                                    If objRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp IsNot Nothing Then
                                        leaderMtext = leaderMtext & "Est Surf Temp:" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(objRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp)
                                    End If
                                End If
                            Else
                                'Room is not heated
                                leaderMtext = leaderMtext & "Not Heated (" & LoopCADAddOnBase.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.ValueUnitsText(objRoom.HeatingDesignTemperature) & ")"
                            End If
                        End If
                End Select

                ' Every room gets this assignment, so in drawing-only mode a Verbose label becomes
                ' just the name line.
                entity.Label.Text = leaderMtext

            ElseIf TypeOf entity Is DimensionEntity Then
                'don't show anything at the moment
            End If
        End If
    End Sub


    ''' <summary>
    ''' A new collection is built on each read and is empty when no document is open. Views are then
    ''' added according to the document's settings: drawing-only mode, radiant cooling, Manual J,
    ''' the heat loss method and prototype mode.
    ''' </summary>
    Public Overrides ReadOnly Property RenderingViews() As Belderio.CAD.Application.RenderViewCollection
        Get
            Dim r As New RenderViewCollection

            If App.AW.CurrentDocument IsNot Nothing Then

                ' Both surface temperature views are left out in drawing-only mode; the cooling
                ' view also needs radiant cooling to be enabled.
                If Not App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
                    r.Add(New RequiredSurfaceTempView)
                    If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                        r.Add(New CoolingSurfaceTemperatureView)
                    End If

                End If

                r.Add(New ZoneView)
                r.Add(New ExposedFloorAreasRenderView)
                r.Add(New ExposedCeilingAreasRenderView)
                r.Add(New OverlappingWallsRenderView)
                r.Add(New DrawingExtentsView)
                r.Add(New BackgroundOnlyView)

                ' The Manual J cooling views need both the add-on's Manual J flag and the
                ' document's cooling load setting.
                If LoopCADAddOnBase.Instance.IsManualJ And App.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad Then
                    r.Add(New Belderio.LoopCAD.ManualJCoolingLoadRenderView)
                    r.Add(New Belderio.LoopCAD.CoolingZoneView)
                End If

                ' The solar gain orientation view is offered only when the document uses the
                ' CSA2012 heat loss method.
                If App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID Then
                    r.Add(New CSAMaxSolarGainBuildingOrientationView)
                End If

                ' These extra views are added only in prototype mode.
                If App.AW.PrototypeMode Then
                    r.Add(New TestExteriorWallRenderView)
                    r.Add(New DWGSnapRenderView)
                    r.Add(New RoomGrossAreaView)
                    r.Add(New WallVectorView)
                    r.Add(New PolygonLabelPointDebugView)
                End If
            End If
            Return r
        End Get
    End Property

    Public Overrides ReadOnly Property IsVisible As Boolean
        Get
            If App.AW.CurrentDocument IsNot Nothing Then
                ' The step is shown only for floorplan documents that are not snow melt projects,
                ' and never when no document is open.
                Return Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject And App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Floorplan
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides Sub ShowStep()

        ' The help topic is set before the base ShowStep runs, and it uses the same path that
        ' HelpTopicID returns.
        MyBase.SetHelpTopic(App.AW.RootHelpTopic & "/Floorplans/Drawing_a_Floorplan.htm")
        MyBase.ShowStep()
    End Sub

    Public Overrides Sub LeaveStep()
        ' The toolbar item keyed "RENDEROPTIONS" is removed and disposed before the base class
        ' runs its own leave logic.
        App.AW.MainForm.MenuSites.ToolBar.RemoveItemAndDispose("RENDEROPTIONS")

        MyBase.LeaveStep()
    End Sub

    ''' <summary>
    ''' Builds the cooling block of the Verbose label. Each AppendLine ends its entry with a
    ''' newline. The heat and cooling figures come from a RoomPropertyView of the room, and the unit
    ''' text comes from the application's display templates.
    ''' </summary>
    Private Function ManualCoolingLoadText(room As Room) As String
        Dim sB As New System.Text.StringBuilder
        Dim roomProps As New PropertyViews.RoomPropertyView(room)

        If room.IsHeated Then
            sB.AppendLine("Heat: " & roomProps.HeatLoss & " " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText())
        Else
            ' An unheated room shows its temperature only when it has cold partition walls;
            ' otherwise the line is just "Not Heated".
            If room.ColdPartitionWalls.Count > 0 Then
                sB.AppendLine("Not Heated: " & roomProps.RoomTemp & App.AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText())
            Else
                sB.AppendLine("Not Heated")
            End If
        End If

        If room.IsCooled Then
            sB.AppendLine("Cool: " & roomProps.CoolingLoad & " " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText())
        Else
            'check to see if we have to inform the user that this room is not loading due to warm surrounds
            If room.Document.DesignSettings.IncludeCoolingLoad Then
                If room.HotPartitionWalls.Count > 0 Then
                    ' The design temperature is formatted by passing the display template to
                    ' ToString, so its text, unlike the other lines, does not come from a
                    ' RoomPropertyView value.
                    sB.AppendLine("Not Cooled: " & room.CoolingDesignTemperature.ToString(App.AW.MeasureDisplayTemplates.TemperatureTemplate))
                Else
                    sB.AppendLine("Not Cooled")
                End If
            End If
        End If

        ' The floor temperature line follows the same rule as the other label modes: radiant
        ' heating type with a required surface temperature present.
        If room.HeatingType.ID = HeatingType.Radiant.ID Then
            If room.FloorRadiantPanel.Heating_RequiredSurfaceTemp IsNot Nothing Then
                sB.AppendLine("Floor Temp: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(room.FloorRadiantPanel.Heating_RequiredSurfaceTemp))
            End If
        End If

        If room.HeatingType.ID = HeatingType.ForcedAir.id Or room.IsCooled Then
        Else

        End If

        ' The returned text keeps the trailing newline from its last AppendLine.
        Return sB.ToString
    End Function

End Class
