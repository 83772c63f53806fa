' Builds the label text shown on drawing entities in this design view. Only SetEntityLabelText
' adds behaviour: after the base class sets a label, it replaces it for air grills, air handlers,
' rooms, circuits, manifolds and snow-melt areas. The content depends on the document's
' label-detail setting and its drawing-only flag. Other entity types keep whatever the base class
' produced. The render hooks only pass through to the base class.
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.Units
Imports System.Text

Public Class DuctDesignView
    Inherits EntityViewBase


    Dim colors() As Color = {Color.LightBlue, Color.LightGreen, Color.OrangeRed,
        Color.Aqua, Color.Beige, Color.Coral, Color.Brown, Color.Chocolate, Color.GreenYellow, Color.SlateBlue,
        Color.Tomato, Color.Orange, Color.Orchid, Color.Thistle}

    Public Sub New()

    End Sub

    Public Overrides Sub AfterRenderEntity(entity As CADEntity, renderList As EntityList2D, context As EntityRenderingContext)
        MyBase.AfterRenderEntity(entity, renderList, context)
    End Sub

    Public Overrides Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D, context As EntityRenderingContext)
        MyBase.AfterRenderDrawing(drawing, renderlist, context)
    End Sub

    Public Overrides Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D, context As EntityRenderingContext)
        MyBase.BeforeRenderDrawing(drawing, renderlist, context)
    End Sub

    Public Overrides Sub BeforeRenderEntity(entity As CADEntity, renderList As EntityList2D, context As EntityRenderingContext)
        MyBase.BeforeRenderEntity(entity, renderList, context)
    End Sub

    Public Overrides Sub SetEntityLabelText(entity As CADEntity, context As EntityRenderingContext)
        MyBase.SetEntityLabelText(entity, context)
        ' Entities without a Label are left alone; every replacement below writes into an existing
        ' Label.
        If Not entity.Label Is Nothing Then
            Dim def As Boolean = True
            If TypeOf entity Is AirGrill Then
                Dim grill As AirGrill = entity
                ' A new two-row, one-column table replaces the grill's label table on each call:
                ' the grill name sits over its heating CFM in the ventilation template's units.
                grill.Label.Table = New Table
                With grill.Label.Table
                    .SetTableSize(2, 1)
                    .Cell(0, 0).Text = grill.Name
                    .Cell(1, 0).Text = App.AW.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(grill.HeatingCFM)
                End With
            ElseIf TypeOf entity Is AirHandler Then
                Dim uh As AirHandler = entity
                ' Two lines: the handler name, then its blower capacity formatted with the
                ' ventilation template.
                Dim t As String = uh.Name & vbCrLf
                t += App.AW.MeasureInputTemplates.VentilationTemplate.ValueUnitsText(uh.BlowerCapacity)
                uh.Label.Text = t
            ElseIf TypeOf entity Is Room Then
                Dim room As Room = entity
                ' The property view supplies the formatted supplemental, heating and cooling
                ' strings used below.
                Dim rp As New PropertyViews.RoomPropertyView(room)
                Dim t As String = String.Empty
                ' Full builds the multi-line summary and Name shows only the name. Custom falls
                ' through with t still empty, so the room label is set to an empty string.
                Select Case room.Document.RadiantDesignDefaults.LabelSettings.LabelDetail
                    Case LabelDetail.Full
                        t = room.Name
                        If room.IsHeated Then
                            ' Circuit details appear only for radiant-heated rooms that have at
                            ' least one circuit.
                            If room.HeatingType.ID = HeatLoss.HeatingType.Radiant.ID Then
                                If room.LayoutSettings.NumCircuits > 0 Then
                                    ' A quick-design multi-spacing takes precedence over the
                                    ' layout spacing. For example, 3 circuits give a line starting
                                    ' "3 Circuits @ " followed by that spacing with units.
                                    If room.QuickDesignMultiSpacing IsNot Nothing Then
                                        t += vbCrLf & room.LayoutSettings.NumCircuits & " Circuits @ " + room.QuickDesignMultiSpacing.ToStringWithUnits(MeasureInputTemplates.GenericCircuitSpacingTemplate) & vbCrLf
                                    Else
                                        t += vbCrLf & room.LayoutSettings.NumCircuits & " Circuits @ " + room.LayoutSettings.Spacing.ToString(MeasureInputTemplates.GenericCircuitSpacingTemplate) & vbCrLf
                                    End If

                                    ' Length and manifold share one line; a room with no
                                    ' quick-design manifold shows "<Unassigned>".
                                    t += room.CircuitLength.toStringWithUnits(MeasureInputTemplates.CircuitLengthTemplate) & ", "


                                    If room.QuickDesignManifold IsNot Nothing Then
                                        t += room.QuickDesignManifold.Name
                                    Else
                                        t += "<Unassigned>"
                                    End If
                                End If
                                ' The 1 Btu/h threshold hides negligible supplemental heat.
                                If room.SupplementalHeat > 1 * UnitPower.Btu_per_Hour Then
                                    t += vbCrLf & "Supplemental: " & rp.Supplemental
                                End If
                            End If
                            ' Drawing-only documents show no load figures, and the cooling line is
                            ' added only for cooled rooms.
                            If Not room.Document.DesignSettings.DrawingOnly Then
                                t += vbCrLf & "Heating: " & rp.HeatLoss
                                If room.IsCooled Then t += vbCrLf & "Cooling: " & rp.CoolingLoad
                            End If
                        Else
                            ' In Full mode an unheated room shows its name followed by "Not
                            ' Heated".
                            t += vbCrLf & "Not Heated"
                        End If
                    Case LabelDetail.Name
                        t = room.Name
                    Case LabelDetail.Custom
                End Select
                room.Label.Text = t
            ElseIf TypeOf entity Is Circuit Then
                Dim c As Circuit = entity
                Dim sb As New StringBuilder
                Dim t As String = String.Empty
                Select Case c.Document.RadiantDesignDefaults.LabelSettings.LabelDetail
                    Case LabelDetail.Name
                        ' Name mode labels the circuit with FullNumber and returns before the
                        ' default text is built.
                        t = c.FullNumber
                        c.Label.Text = t

                        Return
                    Case LabelDetail.Custom
                        ' An empty template gets the standard custom template; a stored one is kept.
                        If c.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel = String.Empty Then
                            c.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel = "Loop [NAME], [LENGTH]" & vbCrLf & "[TOTALLOAD], [VELOCITY], [SPACINGRANGE]"
                        End If
                        ' Custom mode hands formatting to CustomCircuitLabel with the stored
                        ' template and returns.
                        CustomCircuitLabel.SetupLabel(c, c.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel)
                        Return
                    Case Else
                        ' Spacing text is built only when a first spacing exists and ShowSpacing
                        ' is on. Spacings 12 and 9 give "12/9" plus the unit symbol, while equal
                        ' spacings give just "12" plus the symbol.
                        If c.DisplayDesignSpacing1 IsNot Nothing And c.ShowSpacing Then
                            t += MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(c.DisplayDesignSpacing1)
                            If c.DisplayDesignSpacing2 IsNot Nothing Then
                                If c.DisplayDesignSpacing2 <> c.DisplayDesignSpacing1 Then
                                    t += "/" & MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(c.DisplayDesignSpacing2)
                                End If
                            End If
                            t = t & " " & (MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol)
                        End If
                        ' Circuits not connected to a manifold get no name line, so their label
                        ' starts with the length.
                        If c.IsManifoldConnected Then sb.AppendLine(c.Name)
                        If t <> String.Empty Then
                            sb.AppendLine(MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(c.Length) & " @ " & t)
                        Else
                            sb.AppendLine(MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(c.Length))
                        End If
                        ' Flow and ΔT appear only for manifold-connected circuits in documents
                        ' that are not drawing-only. When the radiant design is invalid, "?"
                        ' placeholders replace the numbers.
                        If Not c.Document.DesignSettings.DrawingOnly Then
                            If c.IsManifoldConnected Then
                                If c.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                                    sb.AppendLine("Flow: " & MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(c.FlowRate))
                                    sb.AppendLine("ΔT: " & CircuitRow.CircuitDeltaTTextWithUnits(c))
                                Else
                                    sb.AppendLine("Flow: ?")
                                    sb.Append("ΔT: ?")
                                End If
                            End If
                        End If
                        c.Label.Text = sb.ToString
                        ' Clears any table left on the label, leaving only the text.
                        c.Label.Table = Nothing
                        Return
                End Select
            ElseIf TypeOf entity Is Manifold Then
                Dim fp As Manifold = entity
                Dim t As String
                ' The supply temperature is appended only when loads are shown, a temperature
                ' exists, it is below 300 °F and the radiant design is valid; otherwise the label
                ' is just the name.
                If Not fp.Document.DesignSettings.DrawingOnly Then
                    If fp.Heating_SupplyTemperature IsNot Nothing Then
                        If fp.Heating_SupplyTemperature < 300 * UnitTemperature.Fahernheit And fp.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                            t = fp.Name & vbCrLf & "(" & UnitTemplates.TemperatureTemplate.ValueUnitsText(fp.Heating_SupplyTemperature) & ")"
                        Else
                            t = fp.Name
                        End If
                    Else
                        t = fp.Name
                    End If
                Else
                    t = fp.Name
                End If


                fp.Label.Text = t
            ElseIf TypeOf entity Is SnowMeltArea Then
                Dim s As SnowMeltArea = entity
                Dim t As String
                ' An unheated area shows only "Not Heated", without its name.
                If s.IsHeated Then
                    t = s.Name
                    If Not s.Document.DesignSettings.DrawingOnly Then
                        If Not s.Document.DesignSettings.DrawingOnly Then
                            ' Backloss and total load are divided by area, so all three lines are
                            ' per-area values in the unit heat-loss template.
                            t &= vbCrLf & "Design:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(s.UnitLoad)
                            t &= vbCrLf & "Backloss:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(s.Backloss / s.Area)
                            t &= vbCrLf & "Total:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(s.TotalLoad / s.Area)
                            ' Output is listed only when it falls short of the design load by more
                            ' than 1%. With a unit load of 100, it appears for any output below
                            ' 99.
                            If s.RadiantPanel.TubingAreas.Heating_UnitOutput < s.UnitLoad * 0.99 Then
                                t &= vbCrLf & "Output:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(s.RadiantPanel.TubingAreas.Heating_UnitOutput)
                            End If
                            ' Warns when the backloss exceeds the snow-melt load itself.
                            If s.Backloss > s.SnowMeltLoad Then
                                t &= vbCrLf & "High Backloss Warning!"
                            End If
                        End If
                    End If

                    ' Circuit lines are added whenever circuits exist, even in drawing-only
                    ' documents.
                    If s.LayoutSettings.NumCircuits > 0 Then
                        t += vbCrLf & s.LayoutSettings.NumCircuits & " Circuits @ " + s.LayoutSettings.Spacing.ToString(MeasureInputTemplates.GenericCircuitSpacingTemplate) & vbCrLf
                        t += s.CircuitLength.toStringWithUnits(MeasureInputTemplates.CircuitLengthTemplate) & vbCrLf
                        If s.QuickDesignManifold IsNot Nothing Then
                            t += s.QuickDesignManifold.Name
                        Else
                            t += "<Unassigned>"
                        End If
                    End If
                Else
                    t = "Not Heated"
                End If

                s.Label.Text = t
            End If
        End If
    End Sub
End Class
