' Renders the quick radiant design view of a floor plan and builds the label text for its rooms,
' circuits, manifolds and snow melt areas. BeforeRenderDrawing gives each uncolored manifold a
' color from a fixed palette, and BeforeRenderEntity reads that QuickDesignColor to tint the
' radiant areas assigned to the manifold. For each manifold, BeforeRenderEntity draws red arcs and
' circuit-count badges toward its areas on the same drawing, and each area assigned to a manifold
' on another drawing draws its own badge. GetFloorPlanRadiantAreas links a manifold to its rooms
' and snow melt areas by reference on QuickDesignManifold, and both the manifold arcs and the
' manifold label's circuit total depend on it. SetEntityLabelText picks its text layout from the
' document's label detail setting.
Imports System.Text
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Library
Imports Belderio.LoopCAD.PropertyViews
Imports Belderio.Units

Public Class QuickRadiantQuoteView
    Inherits EntityViewBase

    ''' <summary>
    ''' Palette of 14 colors that BeforeRenderDrawing hands out in manifold order, wrapping back to
    ''' the first entry after the last.
    ''' </summary>
    Private colors() As Color =
        {
            Color.LightBlue,
            Color.LightGreen,
            Color.OrangeRed,
            Color.Aqua,
            Color.Beige,
            Color.Coral,
            Color.Brown,
            Color.Chocolate,
            Color.GreenYellow,
            Color.SlateBlue,
            Color.Tomato,
            Color.Orange,
            Color.Orchid,
            Color.Thistle
        }

    ''' <summary>
    ''' Adds nothing to the base behavior after an entity is rendered.
    ''' </summary>
    Public Overrides Sub AfterRenderEntity(entity As CADEntity, renderList As EntityList2D, context As EntityRenderingContext)
        MyBase.AfterRenderEntity(entity, renderList, context)
    End Sub

    ''' <summary>
    ''' Adds nothing to the base behavior after the whole drawing is rendered.
    ''' </summary>
    Public Overrides Sub AfterRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D, ByVal context As EntityRenderingContext)
        MyBase.AfterRenderDrawing(drawing, renderlist, context)


    End Sub

    ''' <summary>
    ''' Gives every manifold whose QuickDesignColor is still Color.Empty a palette color, so entity
    ''' rendering has a color to tint with. Colors already set are kept, so a manifold keeps its
    ''' color across redraws.
    ''' </summary>
    Public Overrides Sub BeforeRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D, ByVal context As EntityRenderingContext)

        MyBase.BeforeRenderDrawing(drawing, renderlist, context)
        ' The empty Catch swallows any exception, including an InvalidCastException when the
        ' drawing is not a FloorplanDrawing; the affected manifolds then stay uncolored and
        ' rendering goes on.
        Try
            Dim floorplan = DirectCast(drawing, FloorplanDrawing)
            ' The index counts every manifold, colored or not, so a manifold's slot is its
            ' position in the list. With 15 manifolds, positions 0 to 13 take colors 0 to 13, and
            ' position 14 wraps to LightBlue again.
            Dim i = 0
            For Each mfold In floorplan.Manifolds
                If mfold.QuickDesignColor = Color.Empty Then
                    mfold.QuickDesignColor = colors(i)
                End If
                i += 1
                ' Wraps the index once it passes the last palette entry (index 13), so colors(i)
                ' never goes out of range.
                If i > colors.Length - 1 Then i = 0
            Next
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Draws extra geometry for radiant areas and manifolds before the entity itself is rendered.
    ''' Areas read their manifold's QuickDesignColor, so BeforeRenderDrawing must already have run
    ''' for the colors to be set. Any other entity type gets only the base behavior.
    ''' </summary>
    Public Overrides Sub BeforeRenderEntity(entity As CADEntity, renderList As EntityList2D, context As EntityRenderingContext)

        MyBase.BeforeRenderEntity(entity, renderList, context)

        If TypeOf entity Is IRadiantArea Then
            Dim room = DirectCast(entity, IRadiantArea)
            ' Only radiant-conditioned areas are drawn; the others get nothing extra.
            If room.IsRadiantConditioned Then
                Dim loop1 As GeneralPolygon
                ' RemoveEdgeHoles runs on the result of Clone rather than on LoopArea itself. If
                ' either call throws, the unmodified LoopArea is used.
                Try
                    loop1 = room.LoopArea.Clone
                    'don't treat room as an area, treat it as a room
                    loop1.RemoveEdgeHoles()
                Catch
                    loop1 = room.LoopArea
                End Try

                ' An area with zero circuits draws nothing, not even its tint.
                If room.LayoutSettings.NumCircuits > 0 Then

                    ' Selection mode: when any Manifold is selected and the context is Undefined,
                    ' only areas that belong to a selected manifold are drawn. Areas of unselected
                    ' manifolds are left blank, which highlights the selected manifold's zones.
                    If room.Document.SelectedObjects.ContainsAnySubClassOf(GetType(Manifold)) And context = EntityRenderingContext.Undefined Then
                        If room.Document.SelectedObjects.Contains(room.QuickDesignManifold) Then
                            If context = EntityRenderingContext.Undefined Then

                                ' Fills with the manifold's color and a second argument of 160,
                                ' where the normal view uses 80, so highlighted areas stand out
                                ' more.
                                renderList.Add(New CADBrushStyle(room.QuickDesignManifold.QuickDesignColor, 160))
                            Else
                                renderList.Add(New CADBrushStyle(HLSColor.DesaturateAndLighten(room.QuickDesignManifold.QuickDesignColor, 0.2, 0.5)))
                            End If
                            ' Selection mode fills and outlines the full outer polygon, not the
                            ' inset one, and outlines every hole.
                            renderList.Add(New CADFilledPolygon(loop1.OuterPolygon.Points.ToPointF))
                            renderList.Add(New CADPenStyle(Color.PaleVioletRed, 2))
                            renderList.Add(New CADPolygon(loop1.OuterPolygon.Points.ToPointF))
                            For Each hole In loop1.Holes
                                renderList.Add(New CADPolygon(hole.Points.ToPointF))
                            Next
                        End If
                    Else
                        ' Normal mode draws nothing for areas with no QuickDesignManifold.
                        If Not room.QuickDesignManifold Is Nothing Then
                            Dim p1 = loop1.OuterPolygon
                            ' Insets the outline by 4 and rounds its corners, so areas that share
                            ' walls show a visible gap between tints.
                            p1 = p1.InflatePolygon(-4)
                            p1 = Polygon.RoundedCorners(p1, 6, 30)
                            ' In the Undefined context the fill uses the manifold color with 80.
                            ' Every other context uses a desaturated and lightened version of it.
                            If context = EntityRenderingContext.Undefined Then
                                renderList.Add(New CADBrushStyle(room.QuickDesignManifold.QuickDesignColor, 80))
                            Else
                                renderList.Add(New CADBrushStyle(HLSColor.DesaturateAndLighten(room.QuickDesignManifold.QuickDesignColor, 0.2, 0.5)))
                            End If

                            ' Only the Undefined context gets a solid fill. Other contexts get a
                            ' diagonal hatch in the manifold's color instead, built from one hatch
                            ' line family at 45 with step argument 8 and no dash list.
                            If context = EntityRenderingContext.Undefined Then
                                renderList.Add(New CADFilledPolygon(p1.Points.ToPointF))
                            End If

                            If context <> EntityRenderingContext.Undefined Then
                                renderList.Add(New CADPenStyle(room.QuickDesignManifold.QuickDesignColor, 2))

                                Dim pattern As New CAD.HatchPattern
                                pattern.HatchItems.AddNew(45, 0, 0, 0, 8, {})
                                renderList.AddRange(CAD.Hatch.VectorizeHatch(p1, pattern, 1))
                            End If

                            ' Other contexts outline in black dashed 3-wide lines; the Undefined
                            ' context uses a pale violet-red 2-wide line. The inset outline and
                            ' the original holes are both drawn with this pen.
                            If context <> EntityRenderingContext.Undefined Then
                                renderList.Add(New CADPenStyle(Color.Black, 3, Drawing2D.DashStyle.Dash))
                            Else
                                renderList.Add(New CADPenStyle(Color.PaleVioletRed, 2))
                            End If
                            renderList.Add(New CADPolygon(p1.Points.ToPointF))
                            For Each hole In loop1.Holes
                                renderList.Add(New CADPolygon(hole.Points.ToPointF))
                            Next

                            ' When the manifold sits on a different drawing, no arc can link it to
                            ' this area, because the manifold branch below draws arcs only to
                            ' areas on its own drawing. The area therefore draws its own red badge
                            ' with the circuit count and the manifold's full name.
                            If room.QuickDesignManifold.FloorPlan IsNot room.ParentDrawing Then
                                Dim m As Manifold = room.QuickDesignManifold
                                Dim loop2 As GeneralPolygon
                                Try
                                    loop2 = room.LoopArea.Clone
                                    'don't treat room as an area, treat it as a room
                                    loop2.RemoveEdgeHoles()
                                Catch
                                    loop2 = room.LoopArea
                                End Try

                                Dim roomc = loop2.OuterPolygon.LabelPoint
                                Dim arrowarc As New Arc
                                ' The badge position is computed the same way as in the manifold
                                ' branch. If the vector from the manifold to the area's label
                                ' point is longer than 12, its end moves by (-8, 6). For example,
                                ' manifold (0,0) and label point (100,50) give a length of about
                                ' 111.8, so the badge lands at (92,56).
                                Dim arrowentry As New Vector(m.Point, roomc.Clone)
                                If arrowentry.Length > 12 Then
                                    arrowentry.Point2 = arrowentry.Point2.OffsetPoint(-8, 6)
                                End If

                                Dim heavhardpoint = arrowentry.GetMidPoint.OffsetPolar(12, arrowentry.AngleRadians + (Math.PI / 2))

                                'handle arcs somewhere else
                                renderList.Add(New CADBrushStyle(Color.Red))

                                renderList.Add(New CADPenStyle(Color.Red, 4))

                                ' RoundedBox here has a second argument of 12, against 10 on the
                                ' manifold side. That fits the extra manifold-name line drawn 4.6
                                ' below the center in size 2 text. The box is moved 1.5 down to
                                ' balance the two lines.
                                Dim l = Polygon.RoundedBox(42, 12, 4, 30)
                                l.Translate(arrowentry.Point2.X, arrowentry.Point2.Y - 1.5)
                                renderList.Add(New CADFilledPolygon(l.Points.ToPointF))

                                renderList.Add(New CADBrushStyle(Color.White))
                                ' Chooses singular "Circuit" for exactly one circuit and plural
                                ' otherwise. White text is drawn on the red box.
                                If room.LayoutSettings.NumCircuits > 1 Then
                                    renderList.Add(New CADText(arrowentry.Point2.OffsetPoint(-0.1, -0.1).ToPointF, room.LayoutSettings.NumCircuits & " Circuits", 6, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Bold))
                                Else
                                    renderList.Add(New CADText(arrowentry.Point2.OffsetPoint(-0.1, -0.1).ToPointF, room.LayoutSettings.NumCircuits & " Circuit", 6, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Bold))

                                End If
                                renderList.Add(New CADText(arrowentry.Point2.OffsetPoint(-0.1, -4.6).ToPointF, "(" & room.QuickDesignManifold.FullName & ")", 2, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Bold))
                            End If

                        End If
                    End If

                End If

            End If

        ElseIf TypeOf entity Is Manifold Then
            ' Draws one red dashed arc from the manifold to each of its areas on the same drawing,
            ' ending in a badge with that area's circuit count.
            Dim mfold = DirectCast(entity, Manifold)
            ' Gathers the manifold's areas from the whole document, so areas on other floor plans
            ' are filtered out below.
            Dim radiantareas = GetFloorPlanRadiantAreas(mfold)

            renderList.Add(New CADPenStyle(Color.Red, 4))
            For Each area In radiantareas
                If area.LayoutSettings.NumCircuits > 0 Then
                    ' Areas on other drawings are skipped here; they draw their own badge in the
                    ' radiant-area branch above.
                    If area.ParentDrawing Is entity.ParentDrawing Then
                        Dim loop1 As GeneralPolygon
                        Try
                            loop1 = area.LoopArea.Clone
                            'don't treat room as an area, treat it as a room
                            loop1.RemoveEdgeHoles()
                        Catch
                            loop1 = area.LoopArea
                        End Try

                        Dim roomc = loop1.OuterPolygon.LabelPoint
                        Dim arrowarc As New Arc
                        Dim arrowentry As New Vector(mfold.Point, roomc.Clone)
                        ' Shortens the target by (-8, 6) only when the arrow is longer than 12,
                        ' matching the badge position used in the room branch.
                        If arrowentry.Length > 12 Then
                            arrowentry.Point2 = arrowentry.Point2.OffsetPoint(-8, 6)
                        End If

                        ' Third point for the arc: 12 units from the arrow's midpoint at 90
                        ' degrees to its direction. A manifold at (0,0) aiming at (92,56) has
                        ' midpoint (46,28), and the arc passes 12 units to one side of it, so it
                        ' bows instead of running straight.
                        Dim heavhardpoint = arrowentry.GetMidPoint.OffsetPolar(12, arrowentry.AngleRadians + (Math.PI / 2))

                        ' Fits a circle through the manifold point, the offset point and the badge
                        ' point. Its center, radius and angles feed the CADArc below.
                        arrowarc.Initialize3Points(mfold.Point, heavhardpoint, arrowentry.Point2)

                        ' The dashed arc pen is 3 wide in the Undefined context and 6 wide in
                        ' others. The arc's start and sweep angles are converted from degrees to
                        ' radians, so 90 becomes π/2.
                        If context = EntityRenderingContext.Undefined Then
                            renderList.Add(New CADPenStyle(Color.Red, 3, Drawing2D.DashStyle.Dash))
                        Else
                            renderList.Add(New CADPenStyle(Color.Red, 6, Drawing2D.DashStyle.Dash))
                        End If

                        'render arc in red
                        renderList.Add(New CADArc(arrowarc.Center.ToPointF, arrowarc.Radius, arrowarc.startangle / 180 * Math.PI, arrowarc.SweepAngleDegrees / 180 * Math.PI))


                        renderList.Add(New CADBrushStyle(Color.Red))

                        renderList.Add(New CADPenStyle(Color.Red, 4))

                        ' Badge box drawn in red with the manifold's pen and brush, then white
                        ' text centered just off the badge point.
                        Dim l = Polygon.RoundedBox(42, 10, 4, 30)
                        l.Translate(arrowentry.Point2.X, arrowentry.Point2.Y)
                        renderList.Add(New CADFilledPolygon(l.Points.ToPointF))

                        renderList.Add(New CADBrushStyle(Color.White))
                        If area.LayoutSettings.NumCircuits > 1 Then
                            renderList.Add(New CADText(arrowentry.Point2.OffsetPoint(-0.1, -0.1).ToPointF, area.LayoutSettings.NumCircuits & " Circuits", 6, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Bold))
                        Else
                            renderList.Add(New CADText(arrowentry.Point2.OffsetPoint(-0.1, -0.1).ToPointF, area.LayoutSettings.NumCircuits & " Circuit", 6, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Bold))
                        End If

                    End If
                End If
            Next
        Else
            ' Other entity types get no extra render geometry.
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns every room in the document and every snow melt area on every floor plan whose
    ''' QuickDesignManifold is this exact manifold instance, compared by reference. The result is
    ''' empty when nothing is assigned. Other floor plans are included, so callers filter by drawing
    ''' when they need to.
    ''' </summary>
    Private Function GetFloorPlanRadiantAreas(ByVal manifold As Manifold) As RadiantAreaCollection
        Dim radiantareas As New RadiantAreaCollection
        For Each room In manifold.Document.AllRooms
            If room.QuickDesignManifold Is manifold Then radiantareas.Add(room)
        Next
        For Each floorplan In manifold.Document.Floorplans
            For Each smelt In floorplan.SnowMeltAreas
                If smelt.QuickDesignManifold Is manifold Then radiantareas.Add(smelt)
            Next
        Next
        Return radiantareas
    End Function

    ''' <summary>
    ''' Total circuits across all of the manifold's areas in the document. For example, areas with 3
    ''' and 2 circuits give 5, which the manifold label shows as "(5 Circuits)".
    ''' </summary>
    Private Function GetCircuitCount(ByVal manifold As Manifold) As Integer
        Dim c As Integer
        For Each area In GetFloorPlanRadiantAreas(manifold)
            c += area.LayoutSettings.NumCircuits
        Next
        Return c
    End Function


    ''' <summary>
    ''' Builds label text after the base has set up the label. Entities without a label are left
    ''' alone. Each branch writes Label.Text directly, except the custom circuit label, which
    ''' SetupLabel handles.
    ''' </summary>
    Public Overrides Sub SetEntityLabelText(entity As CADEntity, context As EntityRenderingContext)
        MyBase.SetEntityLabelText(entity, context)
        If entity.Label Is Nothing Then Exit Sub

        If TypeOf entity Is Room Then
            Dim room = DirectCast(entity, Room)
            Dim rpv As New RoomPropertyView(room)
            Dim txt = String.Empty
            'basically at this point we deal with lable text settings.
            Select Case room.Document.RadiantDesignDefaults.LabelSettings.LabelDetail
                Case LabelDetail.FullDetail
                    txt = room.Name
                    ' This branch handles radiant-conditioned rooms when the document has cooling
                    ' enabled. Every other room takes the heat-loss layout in the Else branch.
                    If room.IsRadiantConditioned And room.Document.RadiantDesignDefaults.IsCoolingEnabled Then

                        If room.LayoutSettings.NumCircuits > 0 Then

                            ' Prefers the multi-spacing text when one exists and falls back to the
                            ' single layout spacing. The trailing newline puts circuit length and
                            ' manifold name on the next line.
                            If Not room.QuickDesignMultiSpacing Is Nothing Then
                                txt &= vbNewLine & room.LayoutSettings.NumCircuits & " Circuits @ " & room.QuickDesignMultiSpacing.ToStringWithUnits(MeasureInputTemplates.GenericCircuitSpacingTemplate, False) & vbNewLine
                            Else
                                txt &= vbNewLine & room.LayoutSettings.NumCircuits & " Circuits @ " & room.LayoutSettings.Spacing.ToString(MeasureInputTemplates.GenericCircuitSpacingTemplate) & vbNewLine
                            End If

                            txt &= DirectCast(room, IQuickDrawingDesignPanelInfo).CircuitLength.toStringWithUnits(MeasureInputTemplates.CircuitLengthTemplate) & ", "

                            If Not room.QuickDesignManifold Is Nothing Then
                                txt &= room.QuickDesignManifold.Name
                            Else
                                txt &= "<Unassigned>"
                            End If
                        End If
                        ' DrawingOnly documents show only layout details; heating and cooling
                        ' output, supplemental loads and warnings are hidden.
                        If Not room.Document.DesignSettings.DrawingOnly Then

                            If room.IsRadiantHeating Then txt &= vbNewLine & "H:" & rpv.Heating_ActualOutput
                            If room.IsRadiantCooling Then txt &= vbNewLine & "C:" & rpv.Cooling_ActualOutput


                            ' The 1 Btu/h threshold hides supplemental heat and cooling values
                            ' that are effectively zero.
                            If room.SupplementalHeat > 1 * UnitPower.Btu_per_Hour Then txt &= vbNewLine & "Supp. Heat: " & UnitTemplates.HeatlossTemplate.ValueUnitsText(room.SupplementalHeat)

                            If room.Cooling_Supplemental > 1 * UnitPower.Btu_per_Hour Then txt &= vbNewLine & "Supp. Cooling: " & UnitTemplates.HeatlossTemplate.ValueUnitsText(room.Cooling_Supplemental)

                            ' Warns only when the actual heating surface temperature is more than
                            ' 1 °F above its target.
                            If room.FloorRadiantPanel.Heating_ActualSurfaceTemp > room.FloorRadiantPanel.Heating_TargetSurfaceTemp + 1 * UnitTemperatureDiff.Fahernheit Then
                                txt &= vbNewLine & "Surface Temp Warning:" & MeasureInputTemplates.SurfaceTemperatureTemplate.ValueUnitsText(room.FloorRadiantPanel.Heating_ActualSurfaceTemp)
                            End If
                        End If
                    Else
                        If room.IsHeated Then
                            ' Circuit details are shown only for rooms whose heating type ID
                            ' matches the radiant type.
                            If room.HeatingType.ID = HeatLoss.HeatingType.Radiant.ID Then
                                If room.LayoutSettings.NumCircuits > 0 Then
                                    If Not room.QuickDesignMultiSpacing Is Nothing Then
                                        txt &= vbNewLine & room.LayoutSettings.NumCircuits & " Circuits @ " & room.QuickDesignMultiSpacing.ToStringWithUnits(MeasureInputTemplates.GenericCircuitSpacingTemplate, False) & vbNewLine
                                    Else
                                        txt &= vbNewLine & room.LayoutSettings.NumCircuits & " Circuits @ " & room.LayoutSettings.Spacing.ToString(MeasureInputTemplates.GenericCircuitSpacingTemplate) & vbNewLine
                                    End If

                                    txt &= DirectCast(room, IQuickDrawingDesignPanelInfo).CircuitLength.toStringWithUnits(MeasureInputTemplates.CircuitLengthTemplate) & ", "

                                    If Not room.QuickDesignManifold Is Nothing Then
                                        txt &= room.QuickDesignManifold.Name
                                    Else
                                        txt &= "<Unassigned>"
                                    End If
                                End If
                                If room.SupplementalHeat > 1 * UnitPower.Btu_per_Hour Then
                                    txt &= vbNewLine & "Supplemental: " & rpv.Supplemental
                                End If
                            End If
                            ' Heat loss and cooling loads come from the RoomPropertyView built for
                            ' this room.
                            If Not room.Document.DesignSettings.DrawingOnly Then
                                txt &= vbNewLine & "Heating: " & rpv.HeatLoss
                                If room.IsCooled Then
                                    txt &= vbNewLine & "Cooling: " & rpv.CoolingLoad
                                End If
                                If room.IsRadiantCooling Then txt &= vbNewLine & "Cooling: " & rpv.Cooling_DesignLoad

                                If room.FloorRadiantPanel.Heating_ActualSurfaceTemp > room.FloorRadiantPanel.Heating_TargetSurfaceTemp + 1 * UnitTemperatureDiff.Fahernheit Then
                                    txt &= vbNewLine & "Surface Temp Warning:" & MeasureInputTemplates.SurfaceTemperatureTemplate.ValueUnitsText(room.FloorRadiantPanel.Heating_ActualSurfaceTemp)
                                End If
                            End If
                        Else
                            ' Unheated rooms show their name plus "Not Heated".
                            txt &= vbNewLine & "Not Heated"
                        End If
                    End If

                Case LabelDetail.TextOnly
                    txt = room.Name
                Case LabelDetail.CustomLabel
            End Select
            room.Label.Text = txt
        ElseIf TypeOf entity Is Circuit Then
            Dim circuit = DirectCast(entity, Circuit)
            Dim circt As New StringBuilder
            Dim txt = String.Empty

            Select Case circuit.Document.RadiantDesignDefaults.LabelSettings.LabelDetail
                Case LabelDetail.TextOnly
                    ' TextOnly shows just the circuit's full number.
                    txt = circuit.FullNumber
                    circuit.Label.Text = txt
                Case LabelDetail.CustomLabel
                    'insert custom label here
                    If circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel = String.Empty Then
                        circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel = "Loop [NAME], [LENGTH]" & vbNewLine & "[TOTALLOAD], [VELOCITY], [SPACINGRANGE]"
                    End If
                    If circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel <> String.Empty Then
                        CustomCircuitLabel.SetupLabel(circuit, circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel)

                    End If
                ' Default layout: name (if connected), then length with spacing, then flow and ΔT.
                Case Else

                    ' Spacing text is built only when a first design spacing exists and
                    ' ShowSpacing is set. A second spacing that differs is appended after a slash;
                    ' for 6 and 9 the text is 6/9 followed by the template's unit symbol.
                    If Not circuit.DisplayDesignSpacing1 Is Nothing And circuit.ShowSpacing Then
                        txt = MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.DisplayDesignSpacing1)
                        If Not circuit.DisplayDesignSpacing2 Is Nothing Then
                            If circuit.DisplayDesignSpacing2 <> circuit.DisplayDesignSpacing1 Then
                                txt &= "/" & MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(circuit.DisplayDesignSpacing2)
                            End If
                        End If
                        txt &= " " & MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
                    End If
                    ' Only circuits connected to a manifold show their name line.
                    If circuit.IsManifoldConnected Then
                        circt.AppendLine(circuit.Name)
                    End If
                    If txt <> String.Empty Then
                        circt.AppendLine(MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length) & " @ " & txt)
                    Else
                        circt.AppendLine(MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length))
                    End If


                    ' Flow and ΔT appear only for connected circuits in documents that are not
                    ' DrawingOnly. When the radiant design is invalid they show "?". The final ΔT
                    ' line uses Append, so no trailing newline follows it.
                    If Not circuit.Document.DesignSettings.DrawingOnly AndAlso circuit.IsManifoldConnected Then
                        If circuit.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                            circt.AppendLine("Flow: " & MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(circuit.FlowRate))
                            circt.AppendLine("ΔT: " & CircuitRow.CircuitDeltaTTextWithUnits(circuit))
                        Else
                            circt.AppendLine("Flow: ?")
                            circt.Append("ΔT: ?")
                        End If
                    End If

                    circuit.Label.Text = circt.ToString
                    ' Clears any label table, so only the text built above is shown.
                    circuit.Label.Table = Nothing
            End Select

        ElseIf TypeOf entity Is Manifold Then
            Dim mfold = DirectCast(entity, Manifold)
            ' The circuit total comes from the manifold's assigned areas across the whole
            ' document.
            Dim circtot = GetCircuitCount(mfold)
            Dim txt As String
            ' Supply temperatures appear only outside DrawingOnly mode, when the manifold has at
            ' least one circuit and a heating supply temperature.
            If (mfold.Document.DesignSettings.DrawingOnly = False) And (circtot > 0) Then
                If mfold.Heating_SupplyTemperature IsNot Nothing Then
                    Dim temps = String.Empty
                    ' Heating temperature is listed only when heating is enabled and the value is
                    ' below 300 °F. Cooling is appended after " / " when heating text is present,
                    ' giving for example "(120 °F / 60 °F)".
                    If mfold.WaterTemperatureSupply.IsHeatingEnabled And mfold.Heating_SupplyTemperature < 300 * UnitTemperature.Fahernheit Then
                        temps = UnitTemplates.TemperatureTemplate.ValueUnitsText(mfold.Heating_SupplyTemperature)
                    End If
                    If mfold.WaterTemperatureSupply.IsCoolingEnabled Then
                        If temps.Length > 0 Then temps &= " / "
                        temps &= UnitTemplates.TemperatureTemplate.ValueUnitsText(mfold.Cooling_SupplyTemperature)
                    End If
                    txt = mfold.Name & vbNewLine & "(" & temps & ")"
                Else
                    txt = mfold.Name
                End If
            Else
                txt = mfold.Name
            End If

            ' Zero circuits add no line; one gives "(1 Circuit)"; more give the plural form.
            Select Case circtot

                Case 0
                Case 1
                    txt &= vbNewLine & "(" & circtot.ToString & " Circuit)"
                Case Else
                    txt &= vbNewLine & "(" & circtot.ToString & " Circuits)"
            End Select
            ' Multi-zone manifolds get " (Actuators)" appended to the last line.
            If mfold.IsMultiZone Then
                txt &= " (Actuators)"
            End If
            mfold.Label.Text = txt
        ElseIf TypeOf entity Is SnowMeltArea Then
            Dim smelt = DirectCast(entity, SnowMeltArea)
            Dim txt As String
            ' Unheated snow melt areas show only "Not Heated", without their name.
            If smelt.IsHeated Then
                txt = smelt.Name
                If (smelt.Document.DesignSettings.DrawingOnly = False) AndAlso
                        (smelt.Document.DesignSettings.DrawingOnly = False) Then
                    txt &= vbNewLine & "Design:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(smelt.UnitLoad)
                    ' Backloss and total load are divided by area so they display in the same
                    ' per-area unit as the design load.
                    txt &= vbNewLine & "Backloss:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(smelt.Backloss / smelt.Area)
                    txt &= vbNewLine & "Total:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(smelt.TotalLoad / smelt.Area)
                    ' Output is listed only when the tubing's unit output falls below 99% of the
                    ' design unit load. With a design of 100, the limit is 99, so an output of 98
                    ' is shown and 99.5 is not.
                    If smelt.RadiantPanel.TubingAreas.Heating_UnitOutput < (smelt.UnitLoad * 0.99) Then txt &= vbNewLine & "Output:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(smelt.RadiantPanel.TubingAreas.Heating_UnitOutput)
                    ' Flags backloss that exceeds the snow melt load itself.
                    If smelt.Backloss > smelt.SnowMeltLoad Then txt &= vbNewLine & "High Backloss Warning!"
                End If
                ' Circuit count, spacing, circuit length and manifold name (or "<Unassigned>") are
                ' shown on separate lines.
                If smelt.LayoutSettings.NumCircuits > 0 Then
                    txt &= vbNewLine & smelt.LayoutSettings.NumCircuits & " Circuits @ " & smelt.LayoutSettings.Spacing.ToString(MeasureInputTemplates.GenericCircuitSpacingTemplate) & vbNewLine
                    txt &= (DirectCast(smelt, IQuickDrawingDesignPanelInfo).CircuitLength.toStringWithUnits(MeasureInputTemplates.CircuitLengthTemplate)) & vbNewLine
                    If Not smelt.QuickDesignManifold Is Nothing Then
                        txt &= smelt.QuickDesignManifold.Name
                    Else
                        txt &= "<Unassigned>"
                    End If
                End If

            Else
                txt = "Not Heated"
            End If
            smelt.Label.Text = txt

        End If

    End Sub

End Class
