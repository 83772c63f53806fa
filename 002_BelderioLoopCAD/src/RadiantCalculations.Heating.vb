' Runs the radiant heating calculation for a CAD document, unless it is a snow melt project or any
' room has back loss. When it proceeds, it builds a materials project and a radiant model from the
' same document and runs the project heating calculation, using the class field m_PanelTemps. It
' then walks each floorplan, pairing CAD entities with their model and materials counterparts by
' reference identity of SourceObject, and returns True on every path.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Radiant
Imports Belderio.Radiant.RadiantModel
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.GenericMaterials.MLFramework

Partial Public Class RadiantCalculations

    ''' <summary>
    ''' Calculates the heat load. Skipped for snow melt projects and when any room has back loss.
    ''' </summary>
    Private Function CalculateHeating(ByVal cadDocument As CADDocument) As Boolean

        ' Check for back loss
        If cadDocument.RadiantDesignDefaults.IsSnowMeltProject Then

        Else
            ' Any one room with a mode other than None, or a nonzero percent, sets this flag; a
            ' room with mode None but 5 percent still counts.
            Dim backLossExists As Boolean = False

            For Each Fl As FloorplanDrawing In cadDocument.Floorplans

                For Each RoomEntity As DrawingEntities.Room In Fl.Rooms

                    If RoomEntity.BacklossMode <> BackLossMode.None OrElse RoomEntity.BacklossPercent <> 0 Then
                        backLossExists = True

                    End If

                Next

            Next

            ' With back loss anywhere, no calculation runs and the function still returns True.
            If backLossExists = True Then ' no back loss allowed.

            Else

                'Setup dependencies
                Dim calctool As New RadiantModelHeatingCalculations(m_PanelTemps)
                Dim coolingCalc As New CoolingCalculations

                ' The materials project and the radiant model come from the same document, so
                ' their SourceObject references point at the same CAD entities, which the matching
                ' loops below rely on.
                Dim materialsProject As MaterialsListProject = Materials.MaterialsProjectCreator.CreateMaterialsProject(cadDocument, LoopCADAddOnBase.RadiantProvider)

                'Create the radiant model
                Dim radModel As RadiantModelHVACSystem = RadiantModelConverter.ConvertToRadiantModel(cadDocument, LoopCADAddOnBase.RadiantProvider)

                'Calculations
                calctool.CalculateProjectHeating(radModel)

                'Run CL
                Dim rfp As Radiant.RadiantModel.RadiantFloorplan = Nothing
                Dim mlfp As Radiant.GenericMaterials.MLFramework.MLFloorPlan = Nothing
                Dim ciruitCount As Integer = 0
                For Each caddocFloorplan As FloorplanDrawing In cadDocument.Floorplans


                    ' This checks the floorplan's own back loss mode, separately from the room
                    ' check above.
                    If caddocFloorplan.BacklossMode <> BackLossMode.None Then Continue For 'Cannot run CLs

                    'get the radiant and materials floorplans
                    rfp = Nothing
                    ' Both are reset so a floorplan without a match does not keep the previous
                    ' floorplan's pairing.
                    mlfp = Nothing

                    For Each f As Radiant.RadiantModel.RadiantFloorplan In radModel.Floorplans

                        ' The loop never exits early, so if two model floorplans shared a source,
                        ' the last one would be kept.
                        If f.SourceObject Is caddocFloorplan Then
                            rfp = f
                        End If
                    Next

                    For Each f As MLFloorPlan In materialsProject.Floorplans

                        ' The materials floorplan is found through the radiant floorplan's source,
                        ' so rfp must have been matched above.
                        If f.SourceObject Is rfp.SourceObject Then
                            mlfp = f
                        End If
                    Next


                    Dim circuitCountAll As Integer = 0
                    For Each rmEntity As DrawingEntities.Room In caddocFloorplan.Rooms

                        Dim radObjectView As QuickDesignRadiantObjectView = New QuickDesignRadiantObjectView(rmEntity)
                        ' Sums quick-design circuits over this floorplan's rooms; rooms with 2 and
                        ' 3 circuits give 5.
                        circuitCountAll = circuitCountAll + radObjectView.NumCircuits
                        Dim radRoom As RadiantRoom

                        For Each r As RadiantRoom In rfp.Rooms

                            If r.SourceObject Is rmEntity Then

                            End If
                        Next

                        Dim radArea As MLRadiantArea
                        For Each r As MLRadiantArea In mlfp.RadiantAreas
                            If r.SourceObject Is rmEntity Then

                            End If
                        Next

                    Next
                    Dim manifold As RadiantModel.RadiantManifold = Nothing

                    For Each manifoldEnt As DrawingEntities.Manifold In caddocFloorplan.Manifolds
                        manifold = Nothing
                        For Each manifold3 As RadiantModel.RadiantManifold In radModel.Manifolds

                            If manifold3.SourceObject Is manifoldEnt Then
                                manifold = manifold3
                            End If
                        Next


                        ' This total is never reset, so it runs across all floorplans; it needs a
                        ' model manifold whose source is this entity.
                        ciruitCount = ciruitCount + manifold.Circuits.Count

                        ' Does material circuits
                        Dim o As MLFramework.MLManifold = materialsProject.ManifoldsAll.Item(manifoldEnt.ID.ToString)
                        ' The materials manifold was taken from the project-wide collection, keyed
                        ' by the entity ID as a string.
                        For Each oCirc As MLFramework.MLCircuit In o.Circuits

                            For Each rCirc As RadiantModel.RadiantCircuit In rfp.Circuits

                                If rCirc.SourceObject Is oCirc.SourceObject Then

                                End If
                            Next
                        Next

                    Next

                    ' These supplies are document-wide, so the same pairing is repeated on every
                    ' floorplan pass.
                    For Each ts As WaterTemperatureSupply In cadDocument.RadiantHeatingSystem.WaterTempSupplies
                        For Each r3 As RadiantModel.RadiantWaterSupply In radModel.WaterSupplyTemperatures

                            If r3.SourceObject Is ts Then

                            End If
                        Next
                    Next

                Next

            End If
        End If
        Return True
    End Function



End Class
