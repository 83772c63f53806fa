' Builds the label text shown on rooms, circuits, manifolds and snow melt areas.
' SetEntityLabelText lets the base entity view run first, then picks the text by entity type. For
' rooms and circuits, the document's label detail setting chooses between name only, custom, and a
' fuller standard label. Design figures such as loads, flow, ΔT and temperatures are added only
' when the document is not drawing-only. Values are formatted through the add-on's unit templates
' and RoomPropertyView. GetRoomHeatLossText supplies the room text when the add-on reports
' IsManualJ.
Imports System
Imports System.Text
Imports Microsoft.VisualBasic.ControlChars
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.Units
Imports Belderio.LoopCAD.PropertyViews
Imports Belderio.HeatLoss

Public Class HeatCADEntityView
    Inherits EntityViewBase

    ''' <summary>
    ''' Adds nothing of its own; rendering is left entirely to the base view.
    ''' </summary>
    Public Overrides Sub AfterRenderEntity(entity As CADEntity, renderList As EntityList2D, context As EntityRenderingContext)
        MyBase.AfterRenderEntity(entity, renderList, context)
    End Sub

    Public Overrides Sub SetEntityLabelText(entity As CADEntity, context As EntityRenderingContext)
        MyBase.SetEntityLabelText(entity, context)

        ' Entities without a label object are left untouched, even after the base class has run.
        If entity.Label Is Nothing Then
            Exit Sub
        End If

        If TypeOf entity Is Room Then
            Dim room = CType(entity, Room)
            Dim strLabel = String.Empty
            ' Room labels follow their own document's label detail, as do the other entity
            ' types.
            Select Case room.Document.RadiantDesignDefaults.LabelSettings.LabelDetail
                Case LabelDetail.Standard
                    strLabel = room.Name
                    ' Drawing-only documents show just the room name. Otherwise heated or cooled
                    ' rooms get load lines, and the rest get "Not Heated".
                    If ((Not room.Document.DesignSettings.DrawingOnly)) Then
                        If room.IsHeated Or room.IsCooled Then
                            Dim rm = New RoomPropertyView(room)
                            ' When IsManualJ is set, all load and temperature lines come from
                            ' GetRoomHeatLossText instead of the lines below.
                            If LoopCADAddOnBase.Instance.IsManualJ Then
                                strLabel = strLabel & CrLf & GetRoomHeatLossText(room)
                            Else
                                If room.IsHeated Then
                                    strLabel = strLabel & CrLf & "Heating: " & rm.HeatLoss & " " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText()
                                End If

                                If room.IsCooled Then
                                    strLabel = strLabel & CrLf & "Cooling: " & rm.CoolingLoad & " " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText()
                                End If

                                ' Floor surface temperature is added only for radiant rooms.
                                ' Supplemental heat is shown per unit of interior area and only
                                ' above 1 Btu/h. For example, 500 Btu/h over 250 ft² gives 2 Btu/h
                                ' per ft², formatted by the template.
                                If room.HeatingType.ID = HeatingType.Radiant.ID Then
                                    strLabel = strLabel & CrLf & "Floor: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(room.FloorRadiantPanel.Heating_RequiredSurfaceTemp)
                                    If room.SupplementalHeat > 1.0 * UnitPower.Btu_per_Hour Then
                                        strLabel = strLabel & CrLf & "Supplemental: " & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(room.SupplementalHeat / room.InteriorArea)
                                    End If
                                End If
                            End If
                        Else
                            strLabel = strLabel & CrLf & "Not Heated"
                        End If
                    End If

                Case LabelDetail.Name
                    strLabel = room.Name

                ' With Custom detail, rooms get an empty label, since strLabel stays String.Empty.
                Case LabelDetail.Custom

            End Select

            room.Label.Text = strLabel

        ElseIf TypeOf entity Is Circuit Then
            Dim circuit = CType(entity, Circuit)
            Dim sb = New StringBuilder
            Dim strSpacing = String.Empty
            ' Name and Custom detail both set the text and return early. Any other detail falls
            ' through to the label built below.
            Select Case circuit.Document.RadiantDesignDefaults.LabelSettings.LabelDetail
                Case LabelDetail.Name
                    strSpacing = circuit.FullNumber
                    circuit.Label.Text = strSpacing
                    Exit Sub

                Case LabelDetail.Custom
                    If circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel = String.Empty Then
                        ' An empty custom template is replaced with a default in the document's
                        ' own settings, so the change persists beyond this label.
                        circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel = "Loop [NAME], [LENGTH]" & CrLf & "[TOTALLOAD], [VELOCITY], [SPACINGRANGE]"
                    End If
                    If circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel <> String.Empty Then
                        CustomCircuitLabel.SetupLabel(circuit, circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel)
                        Exit Sub
                    End If
            End Select

            If circuit.DisplayDesignSpacing1 IsNot Nothing And circuit.ShowSpacing Then
                strSpacing = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.DisplayDesignSpacing1)
                ' A second spacing is shown only when it exists and differs from the first. The
                ' two values are joined with a slash, such as 6/9, followed by one unit symbol.
                If circuit.DisplayDesignSpacing2 IsNot Nothing AndAlso circuit.DisplayDesignSpacing2 <> circuit.DisplayDesignSpacing1 Then
                    strSpacing = strSpacing & "/" & LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.DisplayDesignSpacing2)
                End If
                strSpacing = strSpacing & " " & LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
            End If

            ' The name line appears only for manifold-connected circuits; unconnected circuits
            ' start with their length.
            If circuit.IsManifoldConnected Then
                sb.AppendLine(circuit.Name)
            End If
            If strSpacing <> String.Empty Then
                sb.AppendLine(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length) & " @ " & strSpacing)
            Else
                sb.AppendLine(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length))
            End If

            ' Flow and ΔT lines need a document that is not drawing-only and a manifold
            ' connection. While the radiant design is invalid, they show "?" instead of values.
            If ((Not circuit.Document.DesignSettings.DrawingOnly)) Then
                If circuit.IsManifoldConnected Then
                    If circuit.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                        sb.AppendLine("Flow: " & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(circuit.FlowRate))
                        sb.AppendLine("ΔT: " & CircuitRow.CircuitDeltaTTextWithUnits(circuit))
                    Else
                        sb.AppendLine("Flow: ?")
                        sb.Append("ΔT: ?")
                    End If
                End If
            End If
            circuit.Label.Text = sb.ToString
            ' Only the standard circuit path reaches here; the Name and Custom paths return before
            ' Label.Table is touched.
            circuit.Label.Table = Nothing

        ElseIf TypeOf entity Is Manifold Then
            Dim manifold = CType(entity, Manifold)
            If ((Not manifold.Document.DesignSettings.DrawingOnly)) Then
                If manifold.Heating_SupplyTemperature IsNot Nothing Then
                    ' The supply temperature is appended in parentheses only when it is below 300
                    ' °F and the radiant design is valid. In every other case the label is the
                    ' manifold name alone.
                    If manifold.Heating_SupplyTemperature < 300.0 * UnitTemperature.Fahernheit And manifold.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                        manifold.Label.Text = manifold.Name & Crlf & "(" & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(manifold.Heating_SupplyTemperature) & ")"
                    Else
                        manifold.Label.Text = manifold.Name
                    End If
                Else
                    manifold.Label.Text = manifold.Name
                End If
            Else
                manifold.Label.Text = manifold.Name
            End If

        ElseIf TypeOf entity Is SnowMeltArea Then
            Dim snowmelt = CType(entity, SnowMeltArea)
            Dim strLabel = snowmelt.Name
            If ((Not snowmelt.Document.DesignSettings.DrawingOnly)) Then
                If ((Not snowmelt.Document.DesignSettings.DrawingOnly)) Then
                    strLabel = strLabel & CrLf & "Load:" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(snowmelt.UnitLoad)
                    ' Output is shown only when it falls short of 99% of the load. With a load of
                    ' 100, an output of 98 is shown and 99.5 is not.
                    If snowmelt.RadiantPanel.TubingAreas.Heating_UnitOutput < snowmelt.UnitLoad * 0.99 Then
                        strLabel = strLabel & CrLf & "Output:" & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(snowmelt.RadiantPanel.TubingAreas.Heating_UnitOutput)
                    End If
                End If
            End If
            snowmelt.Label.Text = strLabel
        End If
    End Sub

    ''' <summary>
    ''' Builds one line per fact with AppendLine, so the returned text ends with a line break.
    ''' </summary>
    Private Function GetRoomHeatLossText(room As Room) As String
        Dim sb = New StringBuilder
        Dim real_room = New RoomPropertyView(room)

        If room.IsHeated Then
            sb.AppendLine("Heat: " & real_room.HeatLoss & " " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText())
        Else
            ' Unheated rooms show their room temperature only when they have cold partition walls.
            If room.ColdPartitionWalls.Count > 0 Then
                sb.AppendLine("Not Heated: " & real_room.RoomTemp & App.AW.MeasureDisplayTemplates.TemperatureTemplate.UnitsText())
            Else
                sb.AppendLine("Not Heated")
            End If
        End If
        If room.IsCooled Then
            sb.AppendLine("Cool: " & real_room.CoolingLoad & " " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText())
        Else
            ' Lines for uncooled rooms appear only when the document includes cooling loads. The
            ' cooling design temperature is shown only when the room has hot partition walls.
            If room.Document.DesignSettings.IncludeCoolingLoad Then
                If room.HotPartitionWalls.Count > 0 Then
                    sb.AppendLine("Not Cooled: " & room.CoolingDesignTemperature.ToString(App.AW.MeasureDisplayTemplates.TemperatureTemplate))
                Else
                    sb.AppendLine("Not Cooled")
                End If
            End If
        End If
        If room.HeatingType.ID = HeatingType.Radiant.ID Then
            ' Radiant rooms whose required surface temperature is not set get no floor temperature
            ' line.
            If room.FloorRadiantPanel.Heating_RequiredSurfaceTemp IsNot Nothing Then
                sb.AppendLine("Floor Temp: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(room.FloorRadiantPanel.Heating_RequiredSurfaceTemp))
            End If
        End If

        Return sb.ToString
    End Function
End Class
