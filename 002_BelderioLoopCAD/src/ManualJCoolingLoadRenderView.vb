' Builds the cooling-load view of a drawing. It rewrites entity label text and tints cooled rooms
' by their sensible load per unit floor area. All work happens in BeforeRenderEntity, and the
' other interface members do nothing. Labels are set only on entities that already have a label:
' rooms get a multi-line cooling summary, connected circuits get their name, and manifolds and
' snow-melt areas get their name. The tint is added separately and only when the add-on runs in
' Manual J mode.
Imports Belderio.CAD
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ

Public Class ManualJCoolingLoadRenderView
    Implements IRenderView

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
    End Sub


    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub


    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
    End Sub

    Public Function IsEntityVisible(entity As CADEntity) Implements IRenderView.IsEntityVisible
        Return True
    End Function


    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
        ' Label text is replaced on every render, so any text set elsewhere is overwritten while
        ' this view is active.
        If entity.Label IsNot Nothing Then

            If TypeOf entity Is Room Then
                Dim currentRoom As Room = entity
                Dim zoneLoad As JZoneLoad = currentRoom.JZoneLoad

                Dim sb As New Text.StringBuilder
                ' The property view formats the room's cooling figures that are shown in the
                ' label.
                Dim propertyView As New PropertyViews.RoomPropertyView(currentRoom)

                sb.AppendLine(currentRoom.Name)

                If currentRoom.IsCooled Then
                    If zoneLoad IsNot Nothing Then
                        ' The TotalPercent method shows the plain cooling load. Any other method
                        ' shows the peak load marked " - Peak". Both forms append the zone's
                        ' estimated cooling CFM.
                        If zoneLoad.LoadMethod = JLoadMethod.TotalPercent Then

                            sb.AppendLine("Cooling: " & propertyView.CoolingLoad & " " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText & "(" & zoneLoad.Rooms.EstimatedCoolingCFM.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate) & ")")
                        Else
                            sb.AppendLine("Cooling: " & propertyView.CoolingLoadPeak & " " & App.AW.MeasureDisplayTemplates.HeatlossTemplate.UnitsText & " - Peak (" & zoneLoad.Rooms.EstimatedCoolingCFM.toStringWithUnits(LoopCADAddOnBase.MeasureInputTemplates.VentilationTemplate) & ")")


                        End If
                    End If

                    If zoneLoad IsNot Nothing Then
                        If zoneLoad.PeakCoolingSeason = Heatloss.ManualJ.Fenestration.CoolingSeason.Fall Then
                            sb.AppendLine("Fall Peak")
                        End If

                        ' The AED excursion line appears only under TotalPercent, and only when
                        ' the peak season's load is not already AED.
                        If zoneLoad.PeakCoolingSeasonLoad.IsAED = False And zoneLoad.LoadMethod = JLoadMethod.TotalPercent Then
                            sb.AppendLine("AED:" & zoneLoad.PeakCoolingSeasonLoad.AED.ExcursionAdjustmentLoad.ToString(App.AW.MeasureDisplayTemplates.HeatlossTemplate))
                        End If

                    End If
                Else
                    ' Uncooled rooms get a line only when the design includes cooling load. The
                    ' design temperature is shown only if the room has hot partition walls.
                    If currentRoom.Document.DesignSettings.IncludeCoolingLoad Then
                        If currentRoom.HotPartitionWalls.Count > 0 Then
                            sb.AppendLine("Not Cooled: " & currentRoom.CoolingDesignTemperature.ToString(App.AW.MeasureDisplayTemplates.TemperatureTemplate))
                        Else
                            sb.AppendLine("Not Cooled")

                        End If
                    End If
                End If



                currentRoom.Label.Text = sb.ToString
            ElseIf TypeOf entity Is Circuit Then
                Dim currentCircuit As Circuit = entity
                Dim sb As New Text.StringBuilder

                ' A circuit not connected to a manifold ends up with an empty label.
                If currentCircuit.IsManifoldConnected Then
                    sb.AppendLine(currentCircuit.Name)
                End If

                currentCircuit.Label.Text = sb.ToString
            ElseIf TypeOf entity Is Manifold Then
                Dim currentManifold As Manifold = entity
                currentManifold.Label.Text = currentManifold.Name
            ElseIf TypeOf entity Is SnowMeltArea Then
                Dim area As SnowMeltArea = entity
                area.Label.Text = area.Name
            End If
        End If

        If TypeOf (entity) Is Room Then
            Dim currentRoom As Room = entity

            ' Shading needs Manual J mode, a zone load and a cooled room. All three conditions are
            ' checked before the zone load is read.
            If LoopCADAddOnBase.Instance.IsManualJ AndAlso (currentRoom.JZoneLoad IsNot Nothing And currentRoom.IsCooled) Then

                Dim load = currentRoom.JZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad
                ' Dividing by the interior area turns the total sensible load into a load per unit
                ' floor area.
                Dim load_flux As Units.Measure(Of Units.UnitPowerFlux) = load / currentRoom.InteriorArea

                ' The flux is scaled against 30 Btu/h·ft², and any value above that is capped at
                ' 1.
                Dim temp As Double = (load_flux / (30 * Units.UnitPowerFlux.Btu_per_Hour_per_ft2)).DimensionlessValue
                temp = Math.Min(1, temp)
                ' Inverting the scale means higher loads give lower red and green values, so the
                ' tint moves from white toward pure blue. For example, 15 Btu/h·ft² gives 0.5 and
                ' then 127.5, which converts to 128 for Color.FromArgb.
                temp = 255 - (temp * 255)

                Dim cl = Color.FromArgb(255, temp, temp, 255)

                renderlist.Add(New CADBrushStyle(cl))
                ' The tint fills the room boundary polygon rather than the room's own polygon.
                Dim poly = New CADFilledPolygon(currentRoom.RoomBoundary.Polygon.Points.ToPointF)
                renderlist.Add(poly)
            End If
        End If
    End Sub

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Cooling"
        End Get
    End Property

End Class
