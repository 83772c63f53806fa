' Computes the performance of a radiant panel circuit for cooling, heating or both, from the
' values held by a RadiantPanelCalculatorInputView. CalculateResults first fills per-circuit
' cooling and heating parameter objects. It then runs the validation methods for the selected
' calculation mode. If every check passes, it solves one side from the user's flow or ΔT and
' passes the resulting flow to the other side. The result object carries either the solved
' parameters, with Nothing for any side not calculated, or the validation messages.
Imports Belderio.Radiant
Imports Belderio.Units

Namespace Dialogs.RadiantPanelCalculator

    Public Class RadiantPanelCalculator

#Region "Fields"

#End Region

#Region "Methods"

        ''' <summary>
        ''' Returns results built from both parameter sets, or results holding only error text. It
        ''' returns Nothing when the calculation mode matches none of the three handled cases.
        ''' </summary>
        Public Function CalculateResults(inputs As RadiantPanelCalculatorInputView) As RadiantPanelCalculatorResults

            Dim results As RadiantPanelCalculatorResults = Nothing
            Dim paramsCooling As New PanelCoolingModelParams
            Dim paramsHeating As New PanelHeatingModelParams
            ' Used here only to derive the cooling KH coefficient; the heating calculator instead
            ' receives the panel structure, tube, spacing and covering directly.
            Dim calculationsIso As New ISO11855.ISO11855PanelCalculations

            If inputs.IncludeCooling AndAlso inputs.IsSelectedPanelCooling Then
                ' Parameters are per circuit, so the total area is split evenly; for example 40 m²
                ' over 4 circuits gives 10 m² per circuit.
                paramsCooling.Area = inputs.Area / inputs.NumberCircuits
                ' Percent is turned into a fraction, so 10 becomes 0.1.
                paramsCooling.Backloss_Fraction = inputs.CoolingBackLossPercent / 100
                paramsCooling.Fluid = Fluid.Water
                paramsCooling.Tin = inputs.CoolingSupplyTemp
                paramsCooling.Troom = inputs.CoolingRoomTemp
                paramsCooling.KH = calculationsIso.FloorCalculations.KH_Cooling(inputs.SelectedPanelStructure, inputs.SelectedTubeType, inputs.Spacing, inputs.CoveringRV.Rv)
            End If

            If inputs.IncludeHeating Then
                paramsHeating.Area = inputs.Area / inputs.NumberCircuits
                paramsHeating.Backloss_Fraction = inputs.HeatingBackLossPercent / 100
                paramsHeating.Fluid = Fluid.Water
                paramsHeating.Tin = inputs.HeatingSupplyTemp
                paramsHeating.Troom = inputs.HeatingRoomTemp
                paramsHeating.TubeType = inputs.SelectedTubeType
                paramsHeating.Spacing = inputs.Spacing
                paramsHeating.CoveringRV = inputs.CoveringRV.Rv
                paramsHeating.PanelStructure = inputs.SelectedPanelStructure
            End If

            ' check inputs based on calculation mode
            Dim localInputMsgCooling As String = String.Empty
            Dim localInputMsgHeating As String = String.Empty
            ' Validation runs before any solving. Each validator returns an empty string when its
            ' side is not included, so the ΔT modes can call both unconditionally.
            Select Case inputs.SelectedCalculationMode

                Case RadiantPanelCalculationMode.SpecifyFlow
                    If inputs.IncludeCooling Then localInputMsgCooling = CoolingInputValidation(inputs)
                    If inputs.IncludeHeating Then localInputMsgHeating = HeatingInputValidation(inputs) Else

                Case RadiantPanelCalculationMode.SpecifyCoolingDeltaT
                    localInputMsgCooling = CoolingInputValidation(inputs)
                    localInputMsgHeating = HeatingInputValidation(inputs)

                Case RadiantPanelCalculationMode.SpecifyHeatingDeltaT
                    localInputMsgCooling = CoolingInputValidation(inputs)
                    localInputMsgHeating = HeatingInputValidation(inputs)

            End Select

            ' perform calculation if input validation is successful else return results with input error messages
            If String.IsNullOrEmpty(localInputMsgCooling) And String.IsNullOrEmpty(localInputMsgHeating) Then

                ' calculate based on calculation mode
                Select Case inputs.SelectedCalculationMode

                    ' In this mode the same user-entered flow per circuit drives both sides
                    ' independently.
                    Case RadiantPanelCalculationMode.SpecifyFlow

                        If inputs.IncludeCooling AndAlso inputs.IsSelectedPanelCooling Then
                            paramsCooling.Flow = inputs.CircuitFlow
                            PanelCoolingCalculator.SolveTout_Q(paramsCooling)
                            ' Cooling water warms as it passes through the panel, so ΔT is outlet
                            ' minus supply; for example supply 16 and outlet 19 gives 3.
                            paramsCooling.DeltaT = paramsCooling.Tout - inputs.CoolingSupplyTemp
                        Else
                            ' A Nothing side tells the results object that this side was not
                            ' calculated.
                            paramsCooling = Nothing
                        End If

                        If inputs.IncludeHeating Then
                            paramsHeating.Flow = inputs.CircuitFlow
                            PanelHeatingCalculator.SolveTout_Q(paramsHeating)
                            ' Heating water cools as it passes through the panel, so ΔT is supply
                            ' minus outlet; for example supply 45 and outlet 35 gives 10.
                            paramsHeating.DeltaT = inputs.HeatingSupplyTemp - paramsHeating.Tout
                        Else
                            paramsHeating = Nothing
                        End If

                        results = New RadiantPanelCalculatorResults(paramsCooling, paramsHeating, inputs)

                    ' Cooling is solved first for the flow that yields the requested ΔT, and
                    ' heating then reuses that flow.
                    Case RadiantPanelCalculationMode.SpecifyCoolingDeltaT

                        If inputs.IncludeCooling AndAlso inputs.IsSelectedPanelCooling Then
                            ' For example, a supply of 16 and a ΔT of 3 fixes the outlet at 19
                            ' before the flow is solved.
                            paramsCooling.Tout = paramsCooling.Tin + inputs.CoolingDeltaT
                            paramsCooling.DeltaT = inputs.CoolingDeltaT
                            PanelCoolingCalculator.SolveFlow_Tout(paramsCooling)
                        Else
                            paramsCooling = Nothing
                        End If

                        ' Heating depends on the cooling flow, so it is skipped whenever cooling
                        ' produced no result.
                        If inputs.IncludeHeating AndAlso paramsCooling IsNot Nothing Then
                            paramsHeating.Flow = paramsCooling.Flow
                            PanelHeatingCalculator.SolveTout_Q(paramsHeating)
                            paramsHeating.DeltaT = inputs.HeatingSupplyTemp - paramsHeating.Tout
                        Else
                            paramsHeating = Nothing
                        End If

                        results = New RadiantPanelCalculatorResults(paramsCooling, paramsHeating, inputs)

                    ' Heating is solved first from the requested ΔT, for example supply 45 minus
                    ' 10 gives an outlet of 35. Cooling then runs at the flow this yields.
                    Case RadiantPanelCalculationMode.SpecifyHeatingDeltaT
                        paramsHeating.Tout = paramsHeating.Tin - inputs.HeatingDeltaT
                        paramsHeating.DeltaT = inputs.HeatingDeltaT
                        PanelHeatingCalculator.SolveFlow_Tout(paramsHeating)

                        If inputs.IncludeCooling AndAlso inputs.IsSelectedPanelCooling Then
                            paramsCooling.Flow = paramsHeating.Flow
                            PanelCoolingCalculator.SolveTout_Q(paramsCooling)
                            paramsCooling.DeltaT = paramsCooling.Tout - inputs.CoolingSupplyTemp
                        Else
                            paramsCooling = Nothing
                        End If

                        results = New RadiantPanelCalculatorResults(paramsCooling, paramsHeating, inputs)

                End Select

            Else

                ' Carries only the two message strings, so the caller can show them in place of
                ' results.
                results = New RadiantPanelCalculatorResults(localInputMsgCooling, localInputMsgHeating)

            End If

            Return results

        End Function

        ''' <summary>
        ''' Builds a list of problems with the cooling inputs. Each problem starts with a line break
        ''' and a bullet, and an empty string means the inputs passed. Nothing is checked unless
        ''' cooling is both included and selected for the panel.
        ''' </summary>
        Public Function CoolingInputValidation(inputs As RadiantPanelCalculatorInputView) As String

            Dim inputsMsg As String = String.Empty
            Dim msgHeader As String = "•"

            If inputs.IncludeCooling AndAlso inputs.IsSelectedPanelCooling Then

                ' selected calculation mode validation

                If inputs.SelectedCalculationMode = RadiantPanelCalculationMode.SpecifyCoolingDeltaT Then

                    ' The requested ΔT must stay below the room-to-supply gap: with room 25 and
                    ' supply 16 the gap is 9, so a ΔT of 3 passes while 9 is rejected.
                    If inputs.CoolingRoomTemp - inputs.CoolingSupplyTemp <= inputs.CoolingDeltaT Then
                        inputsMsg &= vbCrLf & msgHeader & "The cooling ΔT is too high.  The ΔT must be less than the difference between the cooling room temperature and the cooling supply temperature."
                    End If


                Else

                    ' In the other modes only the sign of the gap matters, so the supply must be
                    ' colder than the room.
                    If inputs.CoolingRoomTemp <= inputs.CoolingSupplyTemp Then
                        inputsMsg &= vbCrLf & msgHeader & "The cooling supply temperature must be less than the cooling room temperature."
                    End If

                End If

                ' Panel Structure validation. Panel must be added to the database (add-in provides this list).
                If Not CType(Belderio.CAD.Application.App.AW.MainAddOn, LoopCADAddOnBase).CanPanelBeUsedForRadiantCooling(inputs.SelectedPanelStructure) Then
                    ' Added when the main add-on reports that the selected panel structure cannot
                    ' be used for radiant cooling.
                    inputsMsg &= vbCrLf & msgHeader & String.Format("{0} is not compatible with cooling calculations.", inputs.SelectedPanelStructure.Name)

                End If

                ' Tubing size validation. Valid range 8mm to 30mm

                Dim tubeMinimumLimitedSize As Measure(Of UnitLength) = 0.008 * UnitLength.Meters
                Dim tubeMaximumLimitedSize As Measure(Of UnitLength) = 0.03 * UnitLength.Meters
                Dim tubeMinSizeText As String = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(tubeMinimumLimitedSize)
                Dim tubeMaxSizeText As String = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(tubeMaximumLimitedSize)
                ' The tube outer diameter must lie from 0.008 m to 0.03 m inclusive; a 16 mm tube
                ' passes.
                If inputs.SelectedTubeType.SizeOD < tubeMinimumLimitedSize Or inputs.SelectedTubeType.SizeOD > tubeMaximumLimitedSize Then
                    inputsMsg &= vbCrLf & msgHeader & "Tube size is outside the limit of the cooling calculations. Tube size must be between " & tubeMinSizeText & " and " & tubeMaxSizeText
                End If

                ' Covering R value validation

                Dim minimumLimitedCoveringR As Measure(Of UnitRValue) = 0.008 * UnitRValue.RSI
                Dim maximumLimitedCoveringR As Measure(Of UnitRValue) = 0.03 * UnitRValue.RSI
                Dim minCoveringRText As String = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplateAllowZero.ValueUnitsText(minimumLimitedCoveringR)
                Dim maxCoveringRText As String = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplateAllowZero.ValueUnitsText(maximumLimitedCoveringR)
                ' The limit applies to the total resistance above the tubes, which is the panel's
                ' own layers plus the covering. For example 0.05 + 0.12 = 0.17 RSI exceeds 0.15
                ' and is rejected.
                If inputs.SelectedPanelStructure.RvAboveTubingLayer + inputs.CoveringRV.Rv > 0.15 * UnitRValue.RSI Then
                    inputsMsg &= vbCrLf & msgHeader & "Decrease the covering R value to comply to the ISO11855 recommendations. Covering must be between " & minCoveringRText & " and " & maxCoveringRText
                End If

                Dim tube = inputs.SelectedTubeType
                ' The depth is measured from the tube centre, so half the outer diameter is taken
                ' off. For example, a 30 mm depth and a 16 mm tube leave 22 mm of material above
                ' the tube.
                Dim d As Measure(Of UnitLength) = inputs.SelectedPanelStructure.TubingLayer.TubeDepth - tube.SizeOD / 2  'assume circle for calculation of conduction area.
                Dim R As Double = d.ConvertTo(UnitLength.Meters) / inputs.SelectedPanelStructure.TubingLayer.Material.Conductivity.ConvertTo(UnitThermalConductivity.k_SI)

                ' Tube depth validation, length is 1cm
                If d < 0.01 * UnitLength.Meters Then
                    ' Depths under 10 mm are rejected here, and the resistance check below is
                    ' skipped for them.
                    inputsMsg &= vbCrLf & msgHeader & "The tube depth is too shallow for the selected spacing. Correct this by increasing the depth of the tubing."
                Else
                    R = d.ConvertTo(UnitLength.Meters) / inputs.SelectedPanelStructure.TubingLayer.Material.Conductivity.ConvertTo(UnitThermalConductivity.k_SI)
                    ' R is the conduction resistance of the material above the tube in m²K/W. For
                    ' example, 0.022 m at a conductivity of 1.2 gives about 0.018, which lies
                    ' inside the accepted 0.01 to 0.0792.
                    If R < 0.01 OrElse R > 0.0792 Then
                        inputsMsg &= vbCrLf & msgHeader & "The tube depth is too shallow for the conductivity of the selected panel structure."
                    End If
                End If

                Dim minimumLimitedTubeSpacing As Measure(Of UnitLength) = 0.008 * UnitLength.Meters
                Dim maximumLimitedTubeSpacing As Measure(Of UnitLength) = 0.03 * UnitLength.Meters
                Dim minSpacingText As String = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(minimumLimitedTubeSpacing)
                Dim maxSpacingText As String = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(maximumLimitedTubeSpacing)

                ' Only the lower bound of 0.01 m is tested here; the two formatted texts are used
                ' only inside the message.
                If inputs.Spacing < 0.01 * UnitLength.Meters Then
                    inputsMsg &= vbCrLf & msgHeader & "Tube spacing is below the limits of the cooling calculations. Spacing must be between " & minSpacingText & " and " & maxSpacingText
                End If

            End If

            ' Callers treat an empty result as a pass, so a message is returned only when at least
            ' one check failed.
            Return Trim(inputsMsg)

        End Function

        ''' <summary>
        ''' Applies the same temperature rules as the cooling check with the signs reversed. Nothing
        ''' is checked unless heating is included.
        ''' </summary>
        Public Function HeatingInputValidation(inputs As RadiantPanelCalculatorInputView) As String

            Dim inputsMsg As String = String.Empty
            Dim msgHeader As String = "•"

            If inputs.IncludeHeating Then
                If inputs.SelectedCalculationMode = RadiantPanelCalculationMode.SpecifyHeatingDeltaT Then
                    ' With supply 45 and room 21 the gap is 24, so a ΔT of 10 passes and any ΔT of
                    ' 24 or more is rejected.
                    If inputs.HeatingSupplyTemp - inputs.HeatingRoomTemp <= inputs.HeatingDeltaT Then
                        inputsMsg &= vbCrLf & msgHeader & "The calculated heating ΔT is too high.  The ΔT must be less than the difference between the heating supply temperature and the heating room temperature."
                    End If
                Else
                    ' In the other modes the supply only has to be warmer than the room.
                    If inputs.HeatingSupplyTemp <= inputs.HeatingRoomTemp Then
                        inputsMsg &= vbCrLf & msgHeader & "The heating supply temperature must be greater than the heating room temperature."
                    End If
                End If
            End If

            Return Trim(inputsMsg)

        End Function

#End Region

    End Class

End Namespace
