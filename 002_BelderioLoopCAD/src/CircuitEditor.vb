' Provides the drawing editor for a circuit entity: it draws the circuit, supplies its status-bar
' and tooltip text, deletes it, and builds its right-click menu. Rendering draws the same path
' twice, first with a wide white pen and then with the circuit's own colour at a narrower width,
' so a white rim stays visible around the tubing. The status-bar and tooltip text come from two
' shared functions that format length, tube type, flow, head loss, temperatures and load through
' the add-on's unit templates. The popup menu is taken from a CircuitVectorEditor built over the
' circuit's first straight segment and the radiant area under the last mouse-down point. The grip,
' drag, snap, move, rotate and translate members return Nothing or do nothing.
Imports System.Drawing.Color
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Public Class CircuitEditor : Inherits EntityEditor

    Private _circuit As Circuit

    Sub New(circuit As Circuit)
        _circuit = circuit
    End Sub

    Public Overrides Sub Apply()
    End Sub

    Public Overrides Sub Delete()
        ' The heating system's circuit segments are invalidated before the circuit itself is
        ' deleted, so cached segment data is not left referring to a circuit that is gone.
        App.AW.CurrentDocument.RadiantHeatingSystem.InvalidateCircuitSegments()
        _circuit.Delete()
    End Sub

    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Return Nothing
    End Function

    Public Overrides Function GetGripPointSnap(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG) As SnapResult
        Return Nothing
    End Function

    Public Overrides Function GetTranslateSnap(deltaX As Double, deltaY As Double, deltaZ As Double, dragPoint As PointG) As SnapResult
        Return Nothing
    End Function

    Public Overrides Sub Render(renderer As ViewRenderer)

        'Render a thin white outline around the circuit
        'For better visibility against the backdrop

        renderer.SetPen(Color.White, 6)

        ' With filleting on, each corner is drawn as an arc from FilletArcs and the straight runs
        ' between corners come from FilletVectors; with it off, the polyline is drawn as plain
        ' consecutive straight segments.
        If _circuit.Document.RenderingSettings.FilletCircuits Then
            For Each arc As Geometry.Arc In _circuit.Polyline.FilletArcs
                ' The arc's start point is found on its circle as center plus radius times the
                ' cosine and sine of the start angle. For example, center (10, 5), radius 2 and
                ' start angle 0 give (12, 5).
                Dim x As Double = arc.Center.X + Math.Cos(arc.startangle) * arc.Radius
                Dim y As Double = arc.Center.Y + Math.Sin(arc.startangle) * arc.Radius
                ' The pen is moved to the arc's start point before DrawArc, so the arc is drawn
                ' from that position.
                renderer.MoveTo(New PointF(x, y))
                renderer.DrawArc(arc.Center.ToPointF, arc.Radius, arc.startangle, arc.SweepAngleDegrees)

            Next
            For Each v As Vector In _circuit.Polyline.FilletVectors
                renderer.DrawLine(v.Point1.ToPointF, v.Point2.ToPointF)
            Next
        Else
            For Each v As Vector In _circuit.Polyline.SequentialVectorization
                renderer.DrawLine(v.Point1.ToPointF, v.Point2.ToPointF)
            Next
        End If


        ' The second pass draws exactly the same geometry as the first, but with a narrower pen in
        ' the circuit's colour, so only the outer edge of the white stroke stays visible.
        renderer.SetPen(_circuit.Color, 4)

        If _circuit.Document.RenderingSettings.FilletCircuits Then
            For Each arc As Geometry.Arc In _circuit.Polyline.FilletArcs
                Dim x As Double = arc.Center.X + Math.Cos(arc.startangle) * arc.Radius
                Dim y As Double = arc.Center.Y + Math.Sin(arc.startangle) * arc.Radius
                renderer.MoveTo(New PointF(x, y))
                renderer.DrawArc(arc.Center.ToPointF, arc.Radius, arc.startangle, arc.SweepAngleDegrees)
            Next
            For Each v As Vector In _circuit.Polyline.FilletVectors
                renderer.DrawLine(v.Point1.ToPointF, v.Point2.ToPointF)
            Next
        Else
            For Each v As Vector In _circuit.Polyline.SequentialVectorization
                renderer.DrawLine(v.Point1.ToPointF, v.Point2.ToPointF)
            Next
        End If
    End Sub

    Public Overrides ReadOnly Property StatusBarText As String
        Get
            Return GetStatusBarText(_circuit)
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipData As UI.ToolTipData
        Get
            Dim ttd As New UI.ToolTipData

            ttd = GetToolTipData(_circuit)

            Return ttd
        End Get
    End Property

    ''' <summary>
    ''' A Nothing circuit yields an empty string. A manifold-connected circuit is shown by its name,
    ''' and any other circuit as "Unconnected Tubing". Both forms are followed by the formatted
    ''' length and the tube type text, separated by " - ".
    ''' </summary>
    Friend Shared Function GetStatusBarText(circuit As Document.DrawingEntities.Circuit) As String
        If circuit IsNot Nothing Then
            If circuit.IsManifoldConnected Then
                Return circuit.Name & " - " & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length) & " - " & LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID).Text
            Else
                Return "Unconnected Tubing - " & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length) & " - " & LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID).Text
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Unlike GetStatusBarText, this function dereferences circuit without a check, so it must not
    ''' be passed Nothing. The title depends on whether Manifold is set, while the hydraulic rows
    ''' below depend on IsManifoldConnected.
    ''' </summary>
    Friend Shared Function GetToolTipData(circuit As Document.DrawingEntities.Circuit) As UI.ToolTipData
        Dim ttd As New UI.ToolTipData

        If circuit.Manifold IsNot Nothing Then
            ttd.Title = circuit.Name
        Else
            ttd.Title = "Unconnected Tubing"
        End If

        ttd.PropertyList.Add("Tubing", LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID).Text)
        ttd.PropertyList.Add("Length", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length))

        ' Flow, head loss, temperature and load rows are added only when the radiant design is
        ' valid, the document is not drawing-only and the circuit is manifold connected. In every
        ' other case the same row names are filled with "?".
        If circuit.Document.RadiantHeatingSystem.IsRadiantDesignValid And Not circuit.Document.DesignSettings.DrawingOnly And circuit.IsManifoldConnected Then
            ttd.PropertyList.Add("Flowrate", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(circuit.FlowRate))

            ' Head loss is only listed when it has a value. A circuit whose head loss is Nothing
            ' gets no "Head Loss" row.
            If circuit.Headloss IsNot Nothing Then
                ttd.PropertyList.Add("Head Loss", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueUnitsText(circuit.Headloss))
            End If

            'Has radiant cooling
            If circuit.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then

                If circuit.IsRadiantCooling Then
                    Dim temp As String = String.Empty
                    temp = "Heating: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(circuit.Heating_SupplyTemperature) & " / Cooling: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(circuit.Cooling_SupplyTemperature)
                    ttd.PropertyList.Add("SWT", temp)
                    ttd.PropertyList.Add("ΔT", CircuitRow.CircuitDeltaTTextWithUnits_CombinedHeatingAndCooling(circuit, True))
                    temp = "Heating: " & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(circuit.Heating_TotalActualDesignPower) & " / Cooling: " & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(circuit.Cooling_TotalActualDesignPower)
                    ttd.PropertyList.Add("Load", temp)
                Else

                    Dim temp As String = String.Empty
                    ' A circuit without radiant cooling in a cooling-enabled system still uses the
                    ' combined form for its supply temperature, with "-" in place of a cooling
                    ' value.
                    temp = "Heating: " & LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(circuit.Heating_SupplyTemperature) & " / Cooling: - "
                    ttd.PropertyList.Add("SWT", temp)
                    ttd.PropertyList.Add("ΔT", CircuitRow.CircuitDeltaTTextWithUnits_CombinedHeatingAndCooling(circuit, True))
                    temp = "Heating: " & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(circuit.Heating_TotalActualDesignPower) & " / Cooling: " & LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(circuit.Cooling_TotalActualDesignPower)
                    ttd.PropertyList.Add("Load", temp)
                End If


                'No radiant cooling
            Else
                ttd.PropertyList.Add("SWT", LoopCADAddOnBase.UnitTemplates.TemperatureTemplate.ValueUnitsText(circuit.Heating_SupplyTemperature))
                ttd.PropertyList.Add("ΔT", CircuitRow.CircuitDeltaTTextWithUnits(circuit))
                ttd.PropertyList.Add("Load", LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(circuit.Heating_TotalActualDesignPower))
            End If
        Else
            ttd.PropertyList.Add("Flowrate", "?")
            ttd.PropertyList.Add("Head Loss", "?")
            ttd.PropertyList.Add("SWT", "?")
            ttd.PropertyList.Add("ΔT", "?")
            ttd.PropertyList.Add("Output", "?")
        End If

        Return ttd
    End Function

    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Dim result As New EditorThingCollection
            For Each pt As PointG In _circuit.Polyline.Points
            Next
            Return result
        End Get
    End Property

    Public Overrides Sub MoveGripPoint(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG, snapResult As SnapResult)

    End Sub

    Public Overrides Sub Rotate(basePoint As PointG, angleDegrees As Double)
    End Sub

    Public Overrides Sub Translate(deltaX As Double, deltaY As Double, deltaZ As Double, snapResult As SnapResult)
        'nop
    End Sub

    Protected Overrides Function CreatePropertiesMenuItem() As MenuItemBase
        Return Nothing
    End Function

    Protected Overrides Function CreatePopup() As MenuItemCollection

        ' A first segment only exists when the polyline has at least two points. A single-point or
        ' empty circuit therefore gets an empty menu.
        If _circuit.Polyline.Points.Count > 1 Then

            ' The circuit's first segment stands in for the whole circuit, so the menu offered is
            ' the one a CircuitVectorEditor would show for that segment.
            Dim circuitVector As New Document.CircuitVector(_circuit.Polyline.SequentialVectorization.Item(0), _circuit)
            Dim radiantArea As Document.IRadiantArea
            Dim vectorEditor As CircuitVectorEditor
            Dim result As MenuItemCollection

            ' The radiant area is looked up at the viewport's last mouse-down point, which
            ' normally lies where the popup was requested. Without a current viewport there is no
            ' point to search, so an empty menu is returned.
            If App.AW.CurrentDrawingViewport IsNot Nothing Then
                radiantArea = _circuit.Floorplan.RadiantAreas.FindAreaAtPoint(App.AW.CurrentDrawingViewport.LastMouseDownPoint)
                vectorEditor = New CircuitVectorEditor(circuitVector, radiantArea)
                result = vectorEditor.GetPopUpItems
            Else
                result = New MenuItemCollection
            End If
            Return result
        Else
            Return New MenuItemCollection
        End If

    End Function

End Class
