' Design checks that each take one circuit, one manifold or a whole document, compare it with a
' limit, and return a DesignErrorCollection holding zero or more warnings or errors, each built
' with the rule itself as its first argument. Limits come from the floorplan's default radiant
' panel, from the RadiantProvider or RadiantCalculations on LoopCADAddOnBase, or from a
' ManifoldTypeCollection given to the manifold rules' constructors. The flow, room and water
' temperature rules return an empty collection when the document's DrawingOnly setting is on.
Imports Belderio.Radiant.GenericMaterials.Radiant.Components
Imports Belderio.Radiant
Imports Belderio.Units
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.LoopCAD.DesignValidation.DesignErrors

Namespace DesignValidation.DesignRules

    Partial Public Class MaxCircuitLengthRule

        ''' <summary>
        ''' The limit depends on the tube. If the circuit uses the default panel's tube type, the
        ''' panel's CircuitWarningLimit applies. Otherwise the provider gives the maximum
        ''' recommended length for the panel structure, tube type and project category. The
        ''' comparison is strict, so a circuit exactly at the limit passes.
        ''' </summary>
        Public Overridable Function Validate(circuit As Circuit, category As ProjectCategoryEnum) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            Dim maxPanelLength As Measure(Of UnitLength)

            If circuit.TubeTypeID = circuit.Floorplan.DefaultRadiantPanel.TubeTypeID Then

                maxPanelLength = circuit.Floorplan.DefaultRadiantPanel.CircuitWarningLimit

            Else

                ' The tube type is looked up by the circuit's own ID, so the provider's
                ' recommendation matches the tubing actually used rather than the panel default.
                Dim tubetype = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)

                maxPanelLength = LoopCADAddOnBase.RadiantProvider.MaxRecommendedCircuitLength(circuit.Floorplan.DefaultRadiantPanel.PanelStructure, tubetype, category).MaxLength

            End If


            '' Max Circuit Length Rule

            If circuit.Length > maxPanelLength Then

                Dim designError As New MaxCircuitLengthWarning(Me, circuit, maxPanelLength)
                errors.Add(designError)

            End If

            Return errors

        End Function

    End Class


    ''' <summary>
    ''' Manifolds with an empty TypeID, or a TypeID not in the collection, get no error. For
    ''' example, MaxLoops 8 with 9 circuits reports an error, while 8 circuits passes.
    ''' </summary>
    Public Class MaxManifoldCircuitsRule

        ''' <summary>
        ''' Holds the collection passed to the constructor. Validate looks up the manifold's type in
        ''' it by TypeID.
        ''' </summary>
        Protected m_types As ManifoldTypeCollection


        Sub New(manifoldTypes As ManifoldTypeCollection)
            m_types = manifoldTypes
        End Sub


        Public Overridable Function Validate(manifold As Manifold) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            '' Max circuits rule
            If manifold.ManifoldSettings.TypeID <> String.Empty AndAlso m_types.Contains(manifold.ManifoldSettings.TypeID) Then

                Dim manifoldType As ManifoldType = m_types(manifold.ManifoldSettings.TypeID)
                If manifoldType.MaxLoops < manifold.NumberOfCircuits Then

                    Dim error_max_circuits As New MaxManifoldCircuitsError(Me, manifold, manifoldType.MaxLoops)
                    errors.Add(error_max_circuits)

                End If

            End If

            Return errors

        End Function

    End Class


    Public Class MaxManifoldFlowRule

        Protected m_types As ManifoldTypeCollection


        Sub New(manifoldTypes As ManifoldTypeCollection)
            m_types = manifoldTypes
        End Sub


        Public Overridable Function Validate(manifold As Manifold) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            ' The check is skipped in drawing-only mode, where no flow data is expected.
            If manifold.Document.DesignSettings.DrawingOnly Then Return errors

            '' Max flow per manifold
            If manifold.ManifoldSettings.TypeID <> String.Empty AndAlso m_types.Contains(manifold.ManifoldSettings.TypeID) Then

                Dim manifold_Type As ManifoldType = m_types(manifold.ManifoldSettings.TypeID)
                If Not IsNothing(manifold.FlowRate) Then
                    ' Flow is only checked when the circuit count is within MaxLoops. A manifold
                    ' over its loop limit therefore gets no flow error here, and
                    ' MaxManifoldCircuitsRule reports it instead.
                    If manifold.NumberOfCircuits <= manifold_Type.MaxLoops Then

                        If manifold_Type.MaxFlowrate < manifold.FlowRate Then

                            Dim error_max_flow As New MaxManifoldFlowError(Me, manifold, manifold_Type.MaxFlowrate)
                            errors.Add(error_max_flow)

                        End If
                    End If
                End If
            End If

            Return errors

        End Function

    End Class


    Partial Public Class UncontrollableRoomsRule

        ''' <summary>
        ''' The rooms come from RadiantCalculations, not from the document argument. The document
        ''' only supplies the DrawingOnly and cooling flags. One warning is added per room returned,
        ''' and cooling issues are collected only when cooling is enabled.
        ''' </summary>
        Public Overridable Function Validate(document As CADDocument) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            '' Uncontrollable rooms
            If Not document.DesignSettings.DrawingOnly Then

                Dim rooms = LoopCADAddOnBase.RadiantCalculations.FindControlIssues

                For Each room In rooms

                    Dim uncontrollableRoomError As New UncontrollableRoomWarning(Me, room)
                    errors.Add(uncontrollableRoomError)

                Next


                If document.RadiantDesignDefaults.IsCoolingEnabled Then

                    Dim roomsCooling = LoopCADAddOnBase.RadiantCalculations.FindControlIssues_Cooling

                    For Each room In roomsCooling

                        Dim uncontrollableRoomError As New UncontrollableRoomCoolingWarning(Me, room)
                        errors.Add(uncontrollableRoomError)

                    Next

                End If

            End If

            Return errors

        End Function

    End Class


    Public NotInheritable Class HighWaterTempRule


        ''' <summary>
        ''' Only primary heating areas whose panel attachment method is in the provider's list are
        ''' checked. The 180°F hard limit is tested first. Otherwise the soft limit is the
        ''' attachment method's MaxWaterTemperature plus 0.5°F: with a 120°F maximum, a supply of
        ''' 120.4°F passes and 120.6°F is flagged.
        ''' </summary>
        Public Function Validate(circuit As Circuit) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            If circuit.Document.DesignSettings.DrawingOnly OrElse circuit.Heating_SupplyTemperature Is Nothing Then Return errors

            For Each tr In circuit.TubingAreas

                If tr.IsPrimaryHeatingArea Then

                    If LoopCADAddOnBase.RadiantProvider.AttachmentMethods.Contains(tr.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod) Then

                        '' Absolute limit watertemp
                        If circuit.Heating_SupplyTemperature > 180 * Units.UnitTemperature.Fahernheit Then

                            Dim error_watertemp As New HardLimitWaterTempError(Me, circuit, tr.RadiantArea)
                            errors.Add(error_watertemp)
                            ' Leaving the loop means a circuit reports at most one water
                            ' temperature error. A hard-limit breach never also produces a
                            ' soft-limit error.
                            Exit For

                        End If


                        Dim attachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(tr.RadiantArea.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)

                        If circuit.Heating_SupplyTemperature > attachmentMethod.MaxWaterTemperature + 0.5 * Units.UnitTemperatureDiff.Fahernheit Then

                            Dim error_watertemp As New SoftLimitWaterTempError(Me, circuit, tr.RadiantArea)
                            errors.Add(error_watertemp)

                            Exit For

                        End If

                    End If

                End If

            Next

            Return errors

        End Function


    End Class

End Namespace
