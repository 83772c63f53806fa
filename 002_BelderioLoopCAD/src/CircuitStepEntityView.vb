' Builds the label text for rooms, circuits, manifolds, snow-melt areas and hydronic sources by
' overriding the SetEntityLabelText hook of EntityViewBase. After the base call, the entity's type
' selects one branch. Each branch reads the document's label detail level, its DrawingOnly flag
' and the radiant design state to decide how much load, flow and temperature data to add after the
' name. Values are formatted through the shared UnitTemplates and MeasureInputTemplates, so labels
' follow the document's unit settings. In Custom mode, circuit labels are handed to
' CustomCircuitLabel, and a default template may be written into the document's label settings.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.Units

''' <summary>
''' Derives from EntityViewBase and customises only label text; drawing of the entities is left to
''' the base class.
''' </summary>
Public Class CircuitStepEntityView
    Inherits EntityViewBase

    ''' <summary>
    ''' Defers entirely to the base implementation, so this view adds no render items of its own for
    ''' any entity.
    ''' </summary>
    Public Overrides Sub AfterRenderEntity(ByVal entity As CADEntity, ByVal renderList As EntityList2D, context As EntityRenderingContext)
        MyBase.AfterRenderEntity(entity, renderList, context)

    End Sub

    ''' <summary>
    ''' The base call runs first.
    ''' </summary>
    Public Overrides Sub SetEntityLabelText(ByVal entity As CADEntity, ByVal context As EntityRenderingContext)

        MyBase.SetEntityLabelText(entity, context)
        ' Entities without a label are left alone, which keeps the label writes below from running
        ' on Nothing.
        If entity.Label Is Nothing Then Exit Sub

        ' returnToCaller stays True, so the ElseIf below that compares it with TypeOf entity Is
        ' Circuit is taken exactly when the entity is a Circuit.
        Dim returnToCaller As Boolean = True

        If (TypeOf entity Is Room) Then

            Dim currentroom As Room = CType(entity, Room)

            Dim txt As String = String.Empty

            ' Custom has no body, and a detail level matching no case adds nothing, so in those
            ' cases txt stays empty and the room label is set to an empty string.
            Select Case currentroom.Document.RadiantDesignDefaults.LabelSettings.LabelDetail
                Case LabelDetail.Custom


                Case LabelDetail.All
                    txt = currentroom.Name
                    ' In DrawingOnly documents the label stops at the room name, because the load
                    ' lines rely on calculated results.
                    If Not currentroom.Document.DesignSettings.DrawingOnly Then
                        ' Radiant-conditioned rooms in a cooling-enabled design get separate H:
                        ' and C: floor-panel outputs. All other rooms take the heating-only branch
                        ' below.
                        If currentroom.IsRadiantConditioned And currentroom.Document.RadiantDesignDefaults.IsCoolingEnabled Then
                            If currentroom.IsRadiantHeating Then txt = txt & vbCrLf &
                                "H:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(currentroom.FloorRadiantPanel.Heating_ActualUnitOutputHeatedArea)
                            If currentroom.IsRadiantCooling Then txt = txt & vbCrLf &
                                "C:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(currentroom.FloorRadiantPanel.Cooling_ActualUnitOutput)
                            ' Supplemental lines appear only above 1 Btu/h, so zero or negligible
                            ' values are not printed.
                            If currentroom.SupplementalHeat > 1 * UnitPower.Btu_per_Hour Then
                                txt = txt & vbCrLf & "Supp. Heat: " & UnitTemplates.HeatlossTemplate.ValueUnitsText(currentroom.SupplementalHeat)
                            End If
                            If currentroom.Cooling_Supplemental > 1 * UnitPower.Btu_per_Hour Then
                                txt = txt & vbCrLf & "Supp. Cooling: " & UnitTemplates.HeatlossTemplate.ValueUnitsText(currentroom.Cooling_Supplemental)
                            End If
                        Else
                            ' Heated rooms show their unit heating load, and radiant rooms also
                            ' show the required floor surface temperature. Unheated rooms get "Not
                            ' Heated" under the name.
                            If currentroom.IsHeated Then
                                txt = txt & vbCrLf & "Heating: " & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(currentroom.HeatingUnitLoad)
                                If currentroom.HeatingType.ID = HeatingType.Radiant.ID Then
                                    txt = txt & vbCrLf & "Floor: " & UnitTemplates.TemperatureTemplate.ValueUnitsText(currentroom.FloorRadiantPanel.Heating_RequiredSurfaceTemp)
                                    If currentroom.SupplementalHeat > 1 * UnitPower.Btu_per_Hour Then
                                        ' Supplemental heat is spread over the interior area so it
                                        ' prints as a per-area flux, like the heating line. For
                                        ' example, 600 Btu/h over 200 ft² gives 3 Btu/h·ft².
                                        Dim supphtg As Measure(Of UnitPowerFlux) = currentroom.SupplementalHeat / currentroom.InteriorArea
                                        txt = txt & vbCrLf & "Supplemental: " & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(supphtg)
                                    End If
                                End If
                            Else
                                txt = txt & vbCrLf & "Not Heated"
                            End If

                        End If
                    End If
                Case LabelDetail.Basic
                    txt = currentroom.Name
            End Select
            ' Assigned after every case, so an earlier label is always replaced, even by an empty
            ' string.
            currentroom.Label.Text = txt
        ElseIf returnToCaller = (TypeOf entity Is Circuit) Then
            Dim circuit As Circuit = CType(entity, Circuit)
            Dim sb As New System.Text.StringBuilder
            Dim SpacingString As String = String.Empty
            Select Case circuit.Document.RadiantDesignDefaults.LabelSettings.LabelDetail
                ' Basic shows the full circuit number for manifold-connected circuits and only the
                ' length for loose ones. It then returns before the detailed text below is built.
                Case LabelDetail.Basic
                    If circuit.IsManifoldConnected Then
                        SpacingString = circuit.FullNumber
                    Else
                        SpacingString = MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length)
                    End If
                    circuit.Label.Text = SpacingString

                    Exit Sub

                Case LabelDetail.Custom
                    'Add custom label setting to drawing settings, unless one is stored.
                    If circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel = String.Empty Then
                        circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel = "Loop [NAME], [LENGTH]" & vbCrLf & "[TOTALLOAD], [VELOCITY], [SPACINGRANGE]"
                    End If

                    ' With a non-empty template, the label is built entirely by
                    ' CustomCircuitLabel.SetupLabel, and the generic lines below are skipped.
                    If circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel <> String.Empty Then
                        CustomCircuitLabel.SetupLabel(circuit, circuit.Document.RadiantDesignDefaults.LabelSettings.CustomCircuitLabel)
                        Exit Sub
                    End If

            End Select


            ' Spacing text is built only when a first design spacing exists and ShowSpacing is
            ' set. A second spacing is added only if it differs from the first: 12 and 9 give
            ' "12/9" plus the unit symbol, while 12 and 12 give just "12".
            If circuit.DisplayDesignSpacing1 IsNot Nothing And circuit.ShowSpacing Then
                SpacingString = UnitTemplates.ShortLengthTemplate.ValueText(circuit.DisplayDesignSpacing1)
                If circuit.DisplayDesignSpacing2 IsNot Nothing AndAlso circuit.DisplayDesignSpacing2 <> circuit.DisplayDesignSpacing1 Then
                    SpacingString = SpacingString & "/" & UnitTemplates.ShortLengthTemplate.ValueText(circuit.DisplayDesignSpacing2)
                End If
                SpacingString = SpacingString & " " & UnitTemplates.ShortLengthTemplate.Unit.Symbol
            End If
            ' Only circuits attached to a manifold get a name line. Loose circuits start with
            ' their length.
            If circuit.IsManifoldConnected Then
                sb.AppendLine(circuit.Name)
            End If
            ' The length line carries "@ spacing" only when the spacing text above was filled in.
            If SpacingString <> String.Empty Then
                sb.AppendLine(MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length) & " @ " & SpacingString)
            Else
                sb.AppendLine(MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(circuit.Length))
            End If
            ' Flow and ΔT lines need calculated data, so they are added only outside DrawingOnly
            ' mode and only for manifold-connected circuits.
            If circuit.Document.DesignSettings.DrawingOnly = False Then
                If circuit.IsManifoldConnected Then
                    If circuit.Document.RadiantHeatingSystem.IsRadiantDesignValid Then

                        sb.AppendLine($"Flow: {MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(circuit.FlowRate)}")
                        ' When any water-temperature supply has cooling enabled, the ΔT text
                        ' combines heating and cooling values.
                        If circuit.Document.RadiantHeatingSystem.WaterTempSupplies.HasAnyCoolingEnabled Then
                            sb.AppendLine($"ΔT: {CircuitRow.CircuitDeltaTText_CombinedHeatingAndCooling(circuit)}")
                        Else
                            sb.AppendLine($"ΔT: {CircuitRow.CircuitDeltaTTextWithUnits(circuit)}")
                        End If

                    Else
                        ' An invalid radiant design shows "?" placeholders instead of stale
                        ' numbers. The last line uses Append, so no trailing line break follows
                        ' it.
                        sb.AppendLine("Flow: ?")
                        sb.Append("ΔT: ?")
                    End If
                End If
            End If
            circuit.Label.Text = sb.ToString
            ' Clears any table on the label, so the circuit label carries only the text built
            ' here.
            circuit.Label.Table = Nothing
        ElseIf TypeOf entity Is Manifold Then
            Dim manifold As Manifold = CType(entity, Manifold)
            ' The name alone is shown in DrawingOnly mode, when no heating supply temperature is
            ' set, or when the radiant design is invalid.
            If Not manifold.Document.DesignSettings.DrawingOnly Then
                If manifold.Heating_SupplyTemperature IsNot Nothing Then
                    If manifold.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                        Dim supplytmps As String = String.Empty
                        ' The heating temperature is shown only when heating is enabled on the
                        ' manifold's supply and the value is below 300 °F.
                        If manifold.WaterTemperatureSupply.IsHeatingEnabled And (manifold.Heating_SupplyTemperature < 300 * UnitTemperature.Fahernheit) Then
                            supplytmps = UnitTemplates.TemperatureTemplate.ValueUnitsText(manifold.Heating_SupplyTemperature)
                        End If

                        If manifold.WaterTemperatureSupply.IsCoolingEnabled Then
                            ' The " / " separator is added only if a heating temperature is
                            ' already present, giving "<heating> / <cooling>" or just the cooling
                            ' value.
                            If supplytmps.Length > 0 Then supplytmps = supplytmps & " / "
                            supplytmps = supplytmps & UnitTemplates.TemperatureTemplate.ValueUnitsText(manifold.Cooling_SupplyTemperature)
                        End If

                        ' Manifold flow is added inside the parentheses only when a flow rate
                        ' exists.
                        If manifold.FlowRate IsNot Nothing Then
                            manifold.Label.Text = manifold.Name & vbCrLf &
                                     "(" & supplytmps & ", " & MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(manifold.FlowRate) & ")"
                        Else
                            manifold.Label.Text = manifold.Name & vbCrLf &
                                     "(" & supplytmps & ")"
                        End If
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
            Dim currentroom As SnowMeltArea = CType(entity, SnowMeltArea)
            Dim txt As String
            ' Unheated snow-melt areas show only "Not Heated", without their name.
            If currentroom.IsHeated Then
                txt = currentroom.Name
                If currentroom.Document.DesignSettings.DrawingOnly = False Then
                    If currentroom.Document.DesignSettings.DrawingOnly = False Then
                        txt = txt & vbCrLf & "Design:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(currentroom.UnitLoad)
                        ' Backloss and total load are divided by the heated area to match the
                        ' per-area design line. The area check keeps the division off zero area.
                        If currentroom.Backloss IsNot Nothing And currentroom.HeatedArea > UnitArea.Zero Then
                            txt = txt & vbCrLf & "Backloss:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(currentroom.Backloss / currentroom.HeatedArea)
                            txt = txt & vbCrLf & "Total:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(currentroom.TotalLoad / currentroom.HeatedArea)
                        End If
                        ' Output is printed only when it falls below 99% of the design unit load.
                        ' With a load of 100 per area, 98 is shown and 99.5 is not.
                        If currentroom.RadiantPanel.TubingAreas.Heating_UnitOutput < currentroom.UnitLoad * 0.99 Then
                            txt = txt & vbCrLf & "Output:" & UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(currentroom.RadiantPanel.TubingAreas.Heating_UnitOutput)
                        End If
                        ' Warns when backloss exceeds the snow-melt load itself.
                        If currentroom.Backloss > currentroom.SnowMeltLoad Then
                            txt = txt & vbCrLf & "High Backloss Warning!"
                        End If
                    End If
                End If
            Else
                txt = "Not Heated"
            End If

            currentroom.Label.Text = txt
        ElseIf TypeOf entity Is HydronicSource Then
            Dim src As HydronicSource = CType(entity, HydronicSource)
            ' Sources show their name, plus total flow on a second line unless the document is
            ' DrawingOnly.
            Dim txt As String = src.Name
            If src.Document.DesignSettings.DrawingOnly = False Then
                txt = txt & vbCrLf
                txt = txt & "Flow: " & MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(src.TotalFlow)
            End If
            src.Label.Text = txt
        End If
    End Sub



End Class
