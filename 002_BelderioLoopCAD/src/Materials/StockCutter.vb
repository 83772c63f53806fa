' Builds and maintains the assignment of heating circuits to tubing stock coils. MapStock runs a
' stock-cutting engine for each tube type marked MapToStock, with coil lengths as stock and
' circuit lengths as parts. It runs once across all circuits or once per floor plan, and
' MapStockForCircuits turns each cut pattern into a StockItem holding PartItems in the shared
' StockMapping. ValidateMappingSolution checks a saved mapping against the current document and
' coil catalog with IsMappingSolutionValid, then either repairs it with CorrectMappingSolution or
' clears it. Parts are matched to circuits by SourceID throughout, and failures surface through
' Err.Raise with fixed codes.
Imports System.Web.Services.Protocols
Imports Belderio.Quotation
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Radiant.GenericMaterials.Radiant
Imports Belderio.Radiant.GenericMaterials.Radiant.Components
Imports Belderio.StockCutting
Imports Belderio.Units

Namespace Materials
    ''' <summary>
    ''' Has only shared members and keeps no state of its own, so every call works on the document,
    ''' mapping and coil collection passed to it.
    ''' </summary>
    Public Class StockCutter

        ''' <summary>
        ''' Returns True only when every stock item still matches a catalog coil by ID, description
        ''' and length, every part points at an existing circuit, and every circuit has a part with
        ''' the same tube type ID, tube type text and length.
        ''' </summary>
        Public Shared Function IsMappingSolutionValid(document As MaterialsListProject, solution As StockMapping, coils As TubingCoilComponentCollection) As Boolean
            ' VB's And evaluates both sides, and a user-edited mapping with overspecified stock is
            ' not rejected here but still goes through the checks below.
            If solution.HasOverspecifiedStock And Not solution.IsUserEdit Then Return False

            ' A mapping with no stock and no unassigned parts is treated as invalid, even when the
            ' document has no circuits.
            If solution.StockItems.Count = 0 And solution.UnassignedParts.Count = 0 Then Return False

            For Each s In solution.StockItems
                ' The Contains check comes first, so the coils(s.StockID) lookups on the next two
                ' lines only run for coils still in the catalog.
                If Not coils.Contains(s.StockID) Then Return False
                If Not s.StockDescription = coils(s.StockID).Description Then Return False
                If s.Length <> coils(s.StockID).Length Then Return False
            Next

            Dim allParts = solution.GetPartsAll()

            For Each p In solution.GetPartsAll()
                If Not document.CircuitsAll.Contains(p.SourceID) Then Return False
            Next

            ' Together with the loop above, this makes parts and circuits correspond both ways by
            ' source ID: an extra part or a missing part both fail.
            For Each c In document.CircuitsAll
                If Not allParts.ContainsSourceID(c.ID) Then Return False
                Dim p = allParts.GetPartWithSourceID(c.ID)
                If Not c.TubeType.ID = p.MaterialID Then Return False
                If Not c.Length = p.Length Then Return False
                If Not c.TubeType.Text = p.MaterialName Then Return False
            Next

            Return True
        End Function

        ''' <summary>
        ''' Repairs the mapping in place rather than rebuilding it, keeping the user's coil
        ''' assignments where they still fit. Surviving parts get fresh circuit details, parts on
        ''' vanished coils or with changed tube types move to UnassignedParts, and parts without
        ''' circuits are dropped. Stock items left empty are removed.
        ''' </summary>
        Public Shared Sub CorrectMappingSolution(document As MaterialsListProject, solution As StockMapping, coils As TubingCoilComponentCollection)
            ' Removals and moves are collected here and applied after the loops, so
            ' solution.StockItems and each s.Parts are not changed while being enumerated.
            Dim remove = New StockItem.StockItemCollection
            Dim reallocate = New PartItem.PartItemCollection

            document.ManifoldsAll()

            Dim allParts = solution.GetPartsAll()

            ' A circuit that already has a part is updated in place and keeps its coil; a new
            ' circuit gets a fresh part queued in reallocate, which ends up in UnassignedParts.
            For Each c In document.CircuitsAll
                Dim p = PartItemFromCircuit(c)
                If allParts.ContainsSourceID(c.ID) Then
                    Dim existing = allParts.GetPartWithSourceID(c.ID)
                    existing.Name = p.Name
                    existing.Description = p.Description
                    existing.Location = p.Location
                    ' Material fields are not copied here; a changed tube type is handled in the
                    ' stock loop below, which moves the part off its coil.
                    existing.Length = p.Length
                Else
                    reallocate.Add(p)
                End If
            Next

            For Each s In solution.StockItems
                Dim rejectedParts = New PartItem.PartItemCollection
                ' The coil is gone from the catalog, so every part leaves it: parts whose circuits
                ' still exist are queued for reallocation, the rest are simply dropped.
                If Not coils.Contains(s.StockID) Then
                    For Each p In s.Parts
                        If Not document.CircuitsAll.Contains(p.SourceID) Then
                            rejectedParts.Add(p)
                        Else
                            reallocate.Add(p)
                            rejectedParts.Add(p)
                        End If
                    Next
                    For Each p In rejectedParts
                        s.Parts.Remove(p)
                    Next
                    If s.Parts.Count = 0 Then remove.Add(s)
                    ' Skips the tube type check below, since this stock item has already lost all
                    ' of its parts.
                    Continue For
                End If

                For Each p In s.Parts
                    If Not document.CircuitsAll.Contains(p.SourceID) Then
                        rejectedParts.Add(p)
                    Else
                        If document.CircuitsAll.Contains(p.SourceID) Then
                            ' A circuit whose tube type changed can no longer sit on this coil, so
                            ' its part is moved to unassigned; a match only refreshes the
                            ' displayed material name.
                            If Not p.MaterialID = document.CircuitsAll(p.SourceID).TubeType.ID Then
                                reallocate.Add(p)
                                rejectedParts.Add(p)
                            Else
                                p.MaterialName = document.CircuitsAll(p.SourceID).TubeType.Text
                            End If
                        End If
                    End If
                Next
                For Each p In rejectedParts
                    s.Parts.Remove(p)
                Next
                If s.Parts.Count = 0 Then remove.Add(s)
            Next

            For Each s In remove
                solution.StockItems.Remove(s)
            Next

            ' Queued parts are appended before the pass below, so that pass also brings their
            ' material fields up to date.
            For Each p In reallocate
                solution.UnassignedParts.Add(p)
            Next

            Dim rejectedParts2 = New PartItem.PartItemCollection
            ' Every unassigned part, old or newly queued, takes its MaterialID and MaterialName
            ' from its circuit's current tube type; parts whose circuit no longer exists are
            ' removed afterwards.
            For Each p In solution.UnassignedParts
                If Not document.CircuitsAll.Contains(p.SourceID) Then
                    rejectedParts2.Add(p)
                Else
                    If document.CircuitsAll.Contains(p.SourceID) Then
                        If Not p.MaterialID = document.CircuitsAll(p.SourceID).TubeType.ID Then
                            p.MaterialID = document.CircuitsAll(p.SourceID).TubeType.ID
                            p.MaterialName = document.CircuitsAll(p.SourceID).TubeType.Text
                        Else
                            p.MaterialName = document.CircuitsAll(p.SourceID).TubeType.Text
                        End If
                    End If
                End If
            Next
            For Each p In rejectedParts2
                solution.UnassignedParts.Remove(p)
            Next

        End Sub

        ''' <summary>
        ''' Refreshes only the Name of parts that already exist, from each circuit's FullNumber.
        ''' Circuits without a part are skipped, and no part is added, moved or removed.
        ''' </summary>
        Public Shared Sub UpdateCircuitNames(document As MaterialsListProject, solution As StockMapping)
            Dim allParts = solution.GetPartsAll()
            For Each c In document.CircuitsAll
                Dim p = PartItemFromCircuit(c)

                If allParts.ContainsSourceID(c.ID) Then
                    Dim existing = allParts.GetPartWithSourceID(c.ID)
                    existing.Name = p.Name
                End If

            Next
        End Sub


        ''' <summary>
        ''' Rebuilds materialsCalcResult.CoilMappingSolution from scratch. Each tube type marked
        ''' MapToStock gets its own cutting project with only that type's coils and circuits. An
        ''' exception at any stage sets hasErrors instead of stopping the caller at once. Coils are
        ''' then numbered, and on any error the whole mapping is cleared and an error is raised.
        ''' </summary>
        Public Shared Sub MapStock(ByVal Document As MaterialsListProject, coilMappingPreferences As CoilMappingSettings, tubeTypes As TubeTypeCollection, coils As TubingCoilComponentCollection, ByVal materialsCalcResult As MaterialsCalculationResult)
            Dim hasErrors As Boolean = False
            ' result is the same object as materialsCalcResult.CoilMappingSolution, so the
            ' numbering loop further down sees every stock item added through result.
            Dim result As StockMapping = materialsCalcResult.CoilMappingSolution
            result.ClearAll()
            Dim x As Integer = 0
            ' Records each tube type ID that had at least one circuit, once each.
            Dim includedTubeTypes As New List(Of String)

            Try
                For Each tubeType As TubeType In tubeTypes
                    If tubeType.MapToStock Then
                        'Initialize cutting engine
                        Dim mapping As New StockCuttingProject
                        ' A new engine per tube type keeps stock lists apart: the document's
                        ' safety factor, no minimum off-cut, grouping factor 2. An optimization
                        ' setting outside the three cases leaves the engine's own default.
                        mapping.Settings.SafetyFactorPercent = Document.Settings.MaterialsSettings.SafetyFactorPercent
                        mapping.Settings.MinOffCutLength = 0
                        mapping.Settings.GroupingFactor = 2
                        Select Case Document.DefaultCoilMappingOptimization
                            Case CoilMappingSettings.OptimizationLevel.Detailed
                                mapping.OptimizationLevel = mapping.OptimizationItems("DETAILED")
                            Case CoilMappingSettings.OptimizationLevel.Quick
                                mapping.OptimizationLevel = mapping.OptimizationItems("QUICK")
                            Case CoilMappingSettings.OptimizationLevel.Fast
                                mapping.OptimizationLevel = mapping.OptimizationItems("FAST")
                        End Select

                        'Add stock items
                        Dim matchingCoils As TubingCoilComponentCollection = coils.QueryByTubeType(tubeType.ID)
                        ' Coils of this tube type are offered as stock in feet, minus those in
                        ' NotAllowedCoilIDs; the last argument flags preferred coils.
                        For Each coil As TubingCoilComponent In matchingCoils
                            If Not coilMappingPreferences.NotAllowedCoilIDs.Contains(coil.ID) Then
                                mapping.Stock.Add(New StockListItem(coil.ID.ToString, coil.Length.ConvertTo(UnitLength.Feet), -1, coilMappingPreferences.PreferedCoilIDs.Contains(coil.ID)))
                            End If
                        Next

                        'If no stock items in the list were any good then use all stock items
                        If mapping.Stock.Count = 0 Then
                            ' If the exclusions removed every coil, all coils of this tube type
                            ' are offered after all, e.g. two coils both marked not allowed still
                            ' both become stock.
                            For Each coil As TubingCoilComponent In matchingCoils
                                mapping.Stock.Add(New StockListItem(coil.ID.ToString, coil.Length.ConvertTo(UnitLength.Feet), -1, coilMappingPreferences.PreferedCoilIDs.Contains(coil.ID)))
                            Next
                        End If

                        ' In combined mode one engine run covers all floor plans with an empty
                        ' group title; otherwise there is one run per floor plan, titled with its
                        ' name.
                        If coilMappingPreferences.MapFloorplansIndividually = False Then
                            mapping.Lengths.Clear()
                            Dim mlc As MLCircuitCollection = Document.CircuitsAll
                            For Each c As MLCircuit In mlc
                                Dim mlCirc As CAD.Document.DrawingEntities.Circuit
                                If c.TubeType.ID = tubeType.ID Then
                                    If includedTubeTypes.Contains(tubeType.ID) = False Then includedTubeTypes.Add(tubeType.ID)
                                    Dim info = c.FloorPlan.ID.ToString & "-" & c.Manifold.ID.ToString
                                    If TypeOf c.SourceObject Is CAD.Document.DrawingEntities.Circuit Then
                                        mlCirc = CType(c.SourceObject, CAD.Document.DrawingEntities.Circuit)
                                        Dim t As CAD.Geometry.PointG = mlCirc.DefaultErrorLocation
                                    End If
                                    ' Each circuit goes in with its ID as part number and quantity
                                    ' 1, in feet; MapStockForCircuits looks circuits up by that
                                    ' part number, so it must stay the circuit ID.
                                    mapping.Lengths.Add(New PartListItem(c.ID, c.Length.ConvertTo(UnitLength.Feet), 1, c.FloorPlan.ID.ToString))
                                End If
                            Next
                            ' A failure for one tube type only sets hasErrors, and the loop goes
                            ' on to the remaining tube types, though the result is cleared at the
                            ' end anyway.
                            Try
                                MapStockForCircuits(mapping, coils, Document, result, String.Empty)
                            Catch
                                hasErrors = True
                            End Try
                        Else '                                                               |
                            '                                                                | IF MAPPING FLOORPLANS INDIVIDUALLY THEN
                            '                                                                V
                            For Each fp As MLFloorPlan In Document.Floorplans
                                ' Lengths are reset for each floor plan so the engine sees only
                                ' that plan's circuits of this tube type, while the coil stock
                                ' list stays the same across plans.
                                mapping.Lengths.Clear()
                                Dim mlc As MLCircuitCollection = Document.GetCircuitsInFloorplan(fp)
                                For Each c As MLCircuit In mlc
                                    Dim mlCirc As CAD.Document.DrawingEntities.Circuit
                                    Dim t As CAD.Geometry.PointG = Nothing
                                    Dim info As String
                                    If c.TubeType.ID = tubeType.ID Then
                                        If includedTubeTypes.Contains(tubeType.ID) = False Then includedTubeTypes.Add(tubeType.ID)
                                        If TypeOf c.SourceObject Is CAD.Document.DrawingEntities.Circuit Then
                                            mlCirc = CType(c.SourceObject, CAD.Document.DrawingEntities.Circuit)
                                            info = c.Manifold.ID.ToString
                                            t = mlCirc.DefaultErrorLocation
                                        Else
                                            info = c.Manifold.ID.ToString
                                        End If
                                        ' Here the fourth argument is the manifold ID rather than
                                        ' the floor plan ID, and t is the circuit's default error
                                        ' location when its source is a CAD circuit, otherwise
                                        ' Nothing.
                                        mapping.Lengths.Add(New PartListItem(c.ID, c.Length.ConvertTo(UnitLength.Feet), 1, info, t))
                                    End If
                                Next
                                Try
                                    MapStockForCircuits(mapping, coils, Document, result, fp.Name)
                                Catch
                                    hasErrors = True
                                End Try
                            Next
                        End If
                    End If
                Next

                ' Preferences are saved with the result only when the tube type loop finishes
                ' without an exception escaping the inner catches.
                result.CoilMappingPreferences = coilMappingPreferences.SaveState
            Catch
                hasErrors = True
            End Try

            Dim mappedTubeTypeDescriptions = ""
            For Each k As String In includedTubeTypes
                mappedTubeTypeDescriptions = mappedTubeTypeDescriptions & k & ", "
            Next

            x = 0
            ' Coils are numbered in the order they were added, across all tube types and floor
            ' plans, e.g. Coil 1, Coil 2, Coil 3; this runs even when errors occurred.
            For Each stockCircuit In materialsCalcResult.CoilMappingSolution.StockItems
                x = x + 1
                stockCircuit.DisplayID = "Coil " & x
            Next

            ' On any error the caller gets no partial mapping: everything is cleared before
            ' Err.Raise throws.
            If hasErrors Then
                Dim errorMsg = "An error occurred during the circuit mapping and coil selection could not be completed.  Please verify your materials list."
                result.ClearAll()
                Err.Raise(-2147220503, "Belderio.LoopCAD.StockCutter", errorMsg)
            End If

        End Sub

        ''' <summary>
        ''' Uses the provider's tube coil catalog. A valid mapping is still passed through
        ''' CorrectMappingSolution to refresh names and locations; an invalid one is repaired if
        ''' user-edited, otherwise cleared.
        ''' </summary>
        Public Shared Sub ValidateMappingSolution(document As MaterialsListProject, mappingSolution As StockMapping)
            If Not IsMappingSolutionValid(document, mappingSolution, LoopCADAddOnBase.RadiantProvider.ComponentsData.TubeCoils) Then
                If mappingSolution.IsUserEdit Then
                    CorrectMappingSolution(document, mappingSolution, LoopCADAddOnBase.RadiantProvider.ComponentsData.TubeCoils)
                Else
                    mappingSolution.ClearAll()
                End If
            Else
                CorrectMappingSolution(document, mappingSolution, LoopCADAddOnBase.RadiantProvider.ComponentsData.TubeCoils)
            End If

        End Sub

        ''' <summary>
        ''' Does nothing when no lengths were added. Otherwise it runs the engine and appends one
        ''' StockItem per cut pattern plus any parts the engine could not place, raising an error if
        ''' the solution is Nothing or a part number matches no circuit.
        ''' </summary>
        Private Shared Sub MapStockForCircuits(
            stockCuttingProject As StockCuttingProject,
            tubingCoilComponentCollection As TubingCoilComponentCollection,
            materialsListProject As MaterialsListProject,
            stockMapping As StockMapping,
            groupTitle As String)
            If stockCuttingProject.Lengths.Count > 0 Then
                stockCuttingProject.Calculate()
                If Not stockCuttingProject.Solution Is Nothing Then
                    For Each cp As CutPattern In stockCuttingProject.Solution.CutPatterns
                        Dim s As New StockItem
                        ' The stock part number is coil.ID.ToString as set in MapStock, so it
                        ' serves as the key into the coil collection.
                        Dim coil As TubingCoilComponent = tubingCoilComponentCollection(cp.Stock.PartNumber)
                        s.StockPartNumber = coil.PartNumber
                        s.StockDescription = coil.Description
                        s.StockID = coil.ID.ToString
                        s.MaterialID = coil.TubeType.ID
                        s.MaterialName = coil.TubeType.Text
                        ' The coil's own length is stored, not the feet value given to the engine.
                        s.Length = coil.Length
                        s.GroupTitle = groupTitle

                        ' The item is added before its parts, so a raise in the parts loop leaves
                        ' it half filled in stockMapping, which MapStock then clears.
                        stockMapping.StockItems.Add(s)

                        For Each pl As PartLength In cp.Parts
                            Dim p As New PartItem
                            If materialsListProject.CircuitsAll.Contains(pl.PartNumber) Then
                                Dim mlcirc As MLCircuit = materialsListProject.CircuitsAll(pl.PartNumber)
                                ' The part is built from the circuit, not from the engine's
                                ' PartLength, so length and material come from the document.
                                s.Parts.Add(PartItemFromCircuit(mlcirc))
                            Else
                                Err.Raise(-2147220502, "Belderio.LoopCAD.StockCutter", "Stock mapping failed.  Solution part not recognized.")
                            End If
                        Next
                    Next
                    ' Circuits the engine could not fit on any coil are kept as unassigned parts
                    ' rather than lost.
                    For Each pl As PartLength In stockCuttingProject.Solution.UnAssignedParts
                        Dim p As New PartItem
                        If materialsListProject.CircuitsAll.Contains(pl.PartNumber) Then
                            Dim mlcirc As MLCircuit = materialsListProject.CircuitsAll(pl.PartNumber)
                            stockMapping.UnassignedParts.Add(PartItemFromCircuit(mlcirc))
                        Else
                            Err.Raise(-2147220502, "Belderio.LoopCAD.StockCutter", "Stock mapping failed.  Solution part not recognized.")
                        End If
                    Next
                Else
                    Err.Raise(-2147220503, "Belderio.LoopCAD.StockCutter", "Stock mapping failed.  Returned solution is nothing.")
                End If
            End If
        End Sub

        ''' <summary>
        ''' Builds a part for a manifold's supply/return tubing from its SRInfo, with location
        ''' "floor plan;manifold" and the manifold ID as SourceID.
        ''' </summary>
        Private Shared Function PartItemFromManifold(mlmanifold As MLManifold) As PartItem
            Dim result = New PartItem
            result.Description = $"Supply/Return - {mlmanifold.Name}"
            result.Location = mlmanifold.FloorPlan.Name & ";" & mlmanifold.Name
            result.SourceID = mlmanifold.ID
            result.Length = mlmanifold.SRInfo.Length
            result.MaterialID = mlmanifold.SRInfo.TubeType.ID
            result.MaterialName = mlmanifold.SRInfo.TubeType.Text
            result.Name = "Supply/Return"
            Return result
        End Function

        ''' <summary>
        ''' SourceID is the circuit ID that every other method matches on. Location joins floor
        ''' plan, manifold and rooms served, e.g. Level 1, M1 and Kitchen give "Level 1;M1;Kitchen".
        ''' </summary>
        Private Shared Function PartItemFromCircuit(mlcircuit As MLCircuit) As PartItem
            Dim result = New PartItem
            result.Description = mlcircuit.Name
            result.Location = mlcircuit.FloorPlan.Name & ";" & mlcircuit.Manifold.Name & ";" & mlcircuit.RoomsServed
            result.SourceID = mlcircuit.ID
            result.Length = mlcircuit.Length
            result.MaterialID = mlcircuit.TubeType.ID
            result.MaterialName = mlcircuit.TubeType.Text
            result.Name = mlcircuit.FullNumber
            Return result
        End Function
    End Class


End Namespace
