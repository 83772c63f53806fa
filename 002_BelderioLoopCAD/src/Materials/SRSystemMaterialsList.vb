' Builds the supply/return piping part of a materials list. CalcMaterials fills the Products and
' MaterialsListErrors collections of a MaterialsCalculationResult in a fixed order: tubing coils
' per tube type summary, splice couplers for pipes longer than the coil length, fittings at each
' pipe node, then in-line valves on each pipe. When a product cannot be selected, a severe
' MaterialsError is recorded and a placeholder QuoteItem is added, so the list still shows the
' missing item. Selection runs through overridable members whose base versions here either add
' components directly or do nothing, so subclasses can add extra parts. Each stage reports its
' start through the IProgressStatusProvider description event.
Imports Belderio.Library
Imports Belderio.Quotation
Imports Belderio.Radiant
Imports Belderio.Radiant.Fittings
Imports Belderio.Radiant.GenericMaterials.Radiant
Imports Belderio.Radiant.GenericMaterials.Radiant.Components
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units


Namespace Materials
    ''' <summary>
    ''' The fixed GUID attribute gives this class a constant type GUID for COM interop instead of
    ''' one generated by the runtime.
    ''' </summary>
    <System.Runtime.InteropServices.Guid("289FC1A3-AF2E-4F80-8523-6B89A1FE3362")>
    Public Class SRSystemMaterialsList
        Implements IProgressStatusProvider

#Region "Events"
        ''' <summary>
        ''' The interface events are declared Private, so listeners reach them only through
        ''' IProgressStatusProvider. The Raise methods below fire them.
        ''' </summary>
        Private Event ProgressStatusChanged As EventHandler(Of ProgressStatusChangedEventArgs) Implements Library.IProgressStatusProvider.ProgressStatusChanged
        Private Event ProgressPercentChanged As EventHandler(Of ProgressPercentChangedEventArgs) Implements Library.IProgressStatusProvider.ProgressPercentChanged
        Private Event ProgressStatusDescriptionChanged As EventHandler(Of ProgressStatusDescriptionChangedEventArgs) Implements Library.IProgressStatusProvider.ProgressStatusDescriptionChanged

        ''' <summary>
        ''' Every Raise method passes Nothing as the sender, so a handler cannot use the sender to
        ''' tell which provider fired.
        ''' </summary>
        Sub RaiseProgressStatusChangedEvent(ByVal percentChanged As Integer, ByVal statusDescription As String)
            RaiseEvent ProgressStatusChanged(Nothing, New ProgressStatusChangedEventArgs(percentChanged, statusDescription))
        End Sub

        Sub RaiseProgressPercentChangedEvent(ByVal percentChanged As Integer)
            RaiseEvent ProgressPercentChanged(Nothing, New ProgressPercentChangedEventArgs(percentChanged))
        End Sub

        ''' <summary>
        ''' Within this class only the description event is raised; the percent and combined events
        ''' are fired only by outside callers of these methods.
        ''' </summary>
        Sub RaiseProgressStatusDescriptionChangedEvent(ByVal statusDescription As String)
            RaiseEvent ProgressStatusDescriptionChanged(Nothing, New ProgressStatusDescriptionChangedEventArgs(statusDescription))
        End Sub
#End Region

#Region "Public Functions"

        ''' <summary>
        ''' Appends to the result's existing Products and MaterialsListErrors and never clears them,
        ''' so calling it again on the same result adds the items a second time. Coil tubing and
        ''' splices are handled by the private helpers before the fitting loops run here.
        ''' </summary>
        Public Sub CalcMaterials(ByVal materialsCalcResult As MaterialsCalculationResult, _
                                ByVal document As MaterialsListProject)

            Dim products As QuoteItemCollection = materialsCalcResult.Products
            Dim materialsListErrors As MaterialsErrorCollection = materialsCalcResult.MaterialsListErrors

            Dim pipeFittingProducts As New QuoteItemCollection
            ' Location and reason strings are reused across stages. Node fittings use the floor
            ' plan name and "Pipe Fitting". In-line valves overwrite them with "floorplan/pipe"
            ' and the tube type's ShortText.
            Dim pipeFittingLocation As String = String.Empty
            Dim pipeFittingReason As String = String.Empty

            ' Add SR Piping Materials
            AddSRPipingMaterials(materialsCalcResult, document)

            ' Add Couplers
            AddPipeSpliceMaterials(materialsCalcResult, document)

            ' Add Elbows/Tees
            Try

                ' One Try wraps every floor plan. An exception at any node or pipe stops node and
                ' pipe processing for all remaining floor plans and adds a single generic Elbows &
                ' Tees placeholder. Items added before the failure stay in products.
                RaiseProgressStatusDescriptionChangedEvent("Calculating Tees and Elbows...")

                For Each floorplan As MLFloorPlan In document.Floorplans

                    pipeFittingLocation = floorplan.Name
                    pipeFittingReason = "Pipe Fitting"

                    For Each pNode As MLPipeNode In floorplan.PipeNetworkNodes

                        ' A fitting is passed with fittingQuantity 2, multiplier 1 and isDual
                        ' False. The base SelectPipeFitting therefore adds 2 of the component,
                        ' requests sleeves for 2 and adds 2 of each fitting accessory.
                        ' GetReasonQuantityAppendText(1) appends nothing to the reason. Nodes
                        ' without a Fitting skip this but still go through the accessory loop and
                        ' PostProcessNodeSelection.
                        If pNode.Fitting IsNot Nothing Then
                            If pNode.Fitting.Component IsNot Nothing Then
                                SelectPipeFitting(pNode.Fitting, 2, 1, False, 1, products, materialsCalcResult.MaterialsListErrors, pipeFittingLocation, pipeFittingReason & GetReasonQuantityAppendText(1))
                            Else
                                ' A fitting whose Component is Nothing cannot be priced. A severe
                                ' error and a one-unit Supplied By Others placeholder take its
                                ' place. Unlike the selected fittings, this item carries no
                                ' location or reason text.
                                Dim errorText As String = "An expected fitting component was not found and was not added along with any required sub-components. Please review the materials selection."
                                materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))
                                Dim quoteitem As New QuoteItem("Expected Fitting")
                                quoteitem.Description = "Expected Fitting"
                                quoteitem.ProductGroupID = "ID_SuppliedByOthers"
                                quoteitem.ProductGroupName = "Supplied By Others"
                                quoteitem.RequiredIndividualQuantity = 1
                                quoteitem.BasePrice = -999
                                quoteitem.PartNumber = "Fitting"
                                products.Add(quoteitem)
                            End If
                        End If

                        ' Node-level accessories are added once per node, independent of the
                        ' fitting's quantity of 2, and without reason or location.
                        For Each accessory As Component In pNode.AdditionalComponents
                            products.Add(accessory, 1, False)
                        Next

                        ' Runs for every node, fitted or not, so an override can flag or add parts
                        ' for bare nodes too.
                        PostProcessNodeSelection(pNode, products, pipeFittingLocation, pipeFittingReason, materialsListErrors)

                    Next

                    ' After all nodes of a floor plan, each of its pipes goes to the
                    ' PostProcessPipeSelection hook with reason "Pipe Bends". The base hook adds
                    ' nothing.
                    pipeFittingReason = "Pipe Bends"
                    For Each pipe As MLPipe In floorplan.PipeNetwork
                        PostProcessPipeSelection(pipe, products, pipeFittingLocation, pipeFittingReason, materialsListErrors)
                    Next

                Next
            Catch
                ' Placeholder used when the node stage throws. Its quantity is 1 no matter how
                ' many fittings were lost.
                Dim errorText As String = "An error occurred adding pipe elbows/tees.  Please review the materials selection."
                materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))
                Dim quoteitem As New QuoteItem
                quoteitem.Description = "Pipe Elbows & Tees"
                quoteitem.ProductGroupID = "ID_SuppliedByOthers"
                quoteitem.ProductGroupName = "Supplied By Others"
                quoteitem.RequiredIndividualQuantity = 1
                quoteitem.BasePrice = -999
                quoteitem.PartNumber = "Elbows & Tees"
                products.Add(quoteitem)

            End Try

            ' Add Inline Fittings
            RaiseProgressStatusDescriptionChangedEvent("Calculating In-line Fittings...")
            ' The in-line valve catalog is fetched once and then filtered per pipe by connection
            ' compatibility.
            Dim allInlineValves As Fitting.FittingCollection = LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.InlineValves
            Dim addedInlineValve As TubeType = Nothing

            For Each floorplan As MLFloorPlan In document.Floorplans
                For Each pipe As MLPipe In floorplan.PipeNetwork
                    ' This Try is per pipe. A failure on one pipe adds a two-unit In-line Fitting
                    ' placeholder naming that pipe, and the loop continues with the next pipe.
                    ' Pipes whose TubeType is Nothing are skipped without any error or
                    ' placeholder.
                    Try
                        If pipe.TubeType IsNot Nothing Then
                            addedInlineValve = pipe.TubeType
                            For Each inlineFitting As MLInlineFitting In pipe.InlineFittings
                                ' Only the fitting type text "BALLVAVLE", matched exactly as
                                ' written here, takes the valve selection path. Every other type
                                ' yields a severe error and a two-unit placeholder naming the
                                ' pipe.
                                Select Case inlineFitting.FittingType
                                    Case "BALLVAVLE"
                                        If addedInlineValve IsNot Nothing Then

                                            pipeFittingLocation = floorplan.Name & "/" & pipe.Name
                                            pipeFittingReason = addedInlineValve.ShortText
                                            Dim foundInlineValves As New Fitting.FittingCollection
                                            ' Each connection of the tube type is queried with
                                            ' itself on both sides. Every query result is added to
                                            ' foundInlineValves, and the count of that collection
                                            ' decides the outcome below.
                                            For Each connection As Radiant.SupplyReturn.FittingConnection In addedInlineValve.Connections
                                                foundInlineValves.Add(allInlineValves.QueryByConnectionCompatability(connection, connection))
                                            Next
                                            ' With exactly one match, it is selected with
                                            ' fittingQuantity 2, so each BALLVAVLE entry on a pipe
                                            ' yields two valves plus sleeves and accessories for
                                            ' two. With several matches, the first is still
                                            ' selected and a severe warning is added. With none, a
                                            ' placeholder of quantity 2 is added whose selection
                                            ' info names the pipe and tube type.
                                            If foundInlineValves.Count = 1 Then
                                                SelectPipeFitting(foundInlineValves(0), 2, 1, False, 1, products, materialsCalcResult.MaterialsListErrors, pipeFittingLocation, pipeFittingReason & GetReasonQuantityAppendText(1))
                                            ElseIf foundInlineValves.Count > 1 Then
                                                SelectPipeFitting(foundInlineValves(0), 2, 1, False, 1, products, materialsCalcResult.MaterialsListErrors, pipeFittingLocation, pipeFittingReason & GetReasonQuantityAppendText(1))
                                                Dim errorText As String = "Multiple in-line valves found for " & addedInlineValve.ShortText & ".  The first one was selected.  Please review the materials selection."
                                                materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))

                                            Else
                                                Dim errorText As String = "No in-line valve found for " & addedInlineValve.ShortText & ".  Please review the materials selection."
                                                materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))

                                                Dim quoteitem As New QuoteItem
                                                quoteitem.Description = addedInlineValve.NominalSize.Text & "In-line Valve"
                                                quoteitem.ProductGroupID = "ID_SuppliedByOthers"
                                                quoteitem.ProductGroupName = "Supplied By Others"
                                                quoteitem.RequiredIndividualQuantity = 2
                                                quoteitem.BasePrice = -999
                                                quoteitem.PartNumber = "In-line Valve"
                                                quoteitem.SelectionInfos.Add(pipe.Name, addedInlineValve.ShortText, 2)
                                                products.Add(quoteitem)
                                            End If
                                        Else
                                            Dim errorText As String = "The in-line valve selection could not be performed.  No in-line valves were added.  Please review the materials selection."
                                            materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))

                                            Dim quoteitem As New QuoteItem
                                            quoteitem.Description = "In-line Valve"
                                            quoteitem.ProductGroupID = "ID_SuppliedByOthers"
                                            quoteitem.ProductGroupName = "Supplied By Others"
                                            quoteitem.RequiredIndividualQuantity = 2
                                            quoteitem.BasePrice = -999
                                            quoteitem.PartNumber = "In-line Valve"
                                            quoteitem.SelectionInfos.Add(pipe.Name, "Pipe In-line Valve", 2)
                                            products.Add(quoteitem)
                                        End If

                                    Case Else
                                        Dim errorText As String = "The fitting type: " & inlineFitting.FittingType & " was not recognized.  No in-line fittings of this type were added.  Please review the materials selection."
                                        materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))
                                        Dim quoteitem As New QuoteItem
                                        quoteitem.Description = "In-line Fitting:" & inlineFitting.FittingType
                                        quoteitem.ProductGroupID = "ID_SuppliedByOthers"
                                        quoteitem.ProductGroupName = "Supplied By Others"
                                        quoteitem.RequiredIndividualQuantity = 2
                                        quoteitem.BasePrice = -999
                                        quoteitem.PartNumber = "In-line Fitting"
                                        quoteitem.SelectionInfos.Add(pipe.Name, "Pipe In-line Fitting", 2)
                                        products.Add(quoteitem)


                                End Select


                            Next

                        End If
                    Catch
                        Dim errorText As String = "An error occurred adding the in-line fittings for pipe: " & pipe.Name & ".  Please review the materials selection."
                        materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))
                        Dim quoteitem As New QuoteItem
                        quoteitem.Description = "In-line Fitting"
                        quoteitem.ProductGroupID = "ID_SuppliedByOthers"
                        quoteitem.ProductGroupName = "Supplied By Others"
                        quoteitem.RequiredIndividualQuantity = 2
                        quoteitem.BasePrice = -999
                        quoteitem.PartNumber = "In-line Fitting"
                        quoteitem.SelectionInfos.Add(pipe.Name, "Pipe In-line Fitting", 2)
                        products.Add(quoteitem)
                    End Try
                Next
            Next

            Return
        End Sub

        ''' <summary>
        ''' Builds the " (xN)" suffix for reason text. The parameter is a String compared with 1, so
        ''' the value is converted to a number for the test. For example, 3 or "3" gives " (x3)",
        ''' while 1, 0 or negative values give an empty string. Every call in this class passes 1.
        ''' </summary>
        Protected Function GetReasonQuantityAppendText(ByVal quantityMultiplier As String) As String
            If quantityMultiplier > 1 Then
                Return " (x" & quantityMultiplier.ToString & ")"
            Else
                Return String.Empty
            End If
        End Function

        ''' <summary>
        ''' Adds the component and its accessories like SelectPipeFitting does, but never calls the
        ''' sleeve hook. Each quantity is fittingQuantity times quantityMultipier, e.g. 2 × 3 adds 6
        ''' of the component and 6 of each accessory, all tagged with the given reason and location.
        ''' </summary>
        Protected Overridable Sub SelectPipeFittingNoSleeves(ByVal pipeFitting As IPipeFitting, ByVal fittingQuantity As Integer, ByVal quantityMultipier As Integer, ByVal isDual As Boolean, ByVal numconnections As Integer, _
                                                ByVal fixtureMaterials As QuoteItemCollection, _
                                                ByVal materialsErrors As MaterialsErrorCollection, _
                                                ByVal location As String, _
                                                ByVal reason As String)


            fixtureMaterials.Add(pipeFitting.Component, fittingQuantity * quantityMultipier, False, reason, location)
            For Each accessory As Component In pipeFitting.AdditionalComponents
                fixtureMaterials.Add(accessory, fittingQuantity * quantityMultipier, False, reason, location)
            Next
        End Sub


        ''' <summary>
        ''' Node fittings and in-line valves both pass through here in CalcMaterials, so an override
        ''' changes selection for both. The component and accessories are added at fittingQuantity ×
        ''' quantityMultipier, with the sleeve hook called in between.
        ''' </summary>
        Protected Overridable Sub SelectPipeFitting(ByVal pipeFitting As IPipeFitting, ByVal fittingQuantity As Integer, _
                                                    ByVal quantityMultipier As Integer, ByVal isDual As Boolean, ByVal numconnections As Integer, _
                                                    ByVal fixtureMaterials As QuoteItemCollection, _
                                                    ByVal materialsErrors As MaterialsErrorCollection, _
                                                    ByVal location As String, _
                                                    ByVal reason As String)

            fixtureMaterials.Add(pipeFitting.Component, fittingQuantity * quantityMultipier, False, reason, location)

            ' The sleeve count differs from the component count only for dual fittings. Dual with
            ' numconnections 2 gives 2, dual with any other count gives 1, and non-dual uses
            ' fittingQuantity. Example: fittingQuantity 2, multiplier 3, dual, 1 connection adds 6
            ' components, sleeves for 3 and 6 of each accessory.
            Dim tempQuant As Integer
            If isDual Then
                If numconnections = 2 Then
                    tempQuant = 2
                Else
                    tempQuant = 1
                End If
            Else
                tempQuant = fittingQuantity
            End If

            SelectSleevesForPipeFitting(pipeFitting, tempQuant * quantityMultipier, fixtureMaterials, materialsErrors, location, reason)
            For Each accessory As Component In pipeFitting.AdditionalComponents
                fixtureMaterials.Add(accessory, fittingQuantity * quantityMultipier, False, reason, location)
            Next

        End Sub

        ''' <summary>
        ''' The base version selects no sleeves. Overrides receive a sleeve count already multiplied
        ''' in SelectPipeFitting.
        ''' </summary>
        Protected Overridable Sub SelectSleevesForPipeFitting(ByVal pipeFitting As IPipeFitting, ByVal quantityMultiplier As Integer, _
                                                                                        ByVal fixtureMaterials As QuoteItemCollection, _
                                                                                        ByVal materialsErrors As MaterialsErrorCollection, _
                                                                                        ByVal location As String, _
                                                                                        ByVal reason As String)
        End Sub

        'Allows overrides to be put in the auto select process for the pipe fitting
        Protected Overridable Sub PostProcessPipeSelection(ByVal pipe As MLPipe, ByVal products As QuoteItemCollection, ByVal location As String, ByVal reason As String, _
                                                           ByVal materialsListErrors As MaterialsErrorCollection)
        End Sub

        'Allows overrides to be put in the auto select process for the pipe node fitting
        Protected Overridable Sub PostProcessNodeSelection(ByVal PNode As MLPipeNode, ByVal products As QuoteItemCollection, ByVal location As String, ByVal reason As String, ByVal materialsListErrors As MaterialsErrorCollection)

            ' ErrorFlag on a node adds a severe error and a one-unit placeholder described by
            ' CustomFittingDescription. An override that does not call the base method drops this
            ' placeholder.
            If PNode.ErrorFlag Then


                Dim errorText As String = "The following required fitting was not found: " & PNode.CustomFittingDescription & ". Please review the materials selection."
                materialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))
                Dim quoteitem As New QuoteItem(PNode.CustomFittingDescription)
                quoteitem.Description = PNode.CustomFittingDescription
                quoteitem.ProductGroupID = "ID_SuppliedByOthers"
                quoteitem.ProductGroupName = "Supplied By Others"
                quoteitem.RequiredIndividualQuantity = 1
                quoteitem.BasePrice = -999
                quoteitem.PartNumber = "Fitting"
                products.Add(quoteitem)
            End If

        End Sub

        ''' <summary>
        ''' Picks tubing products for a tube type by source priority. Straight lengths come first,
        ''' but only when includeStraightLength is True. Per-unit-length coil tubing is used if that
        ''' gave nothing, then coils if the result is still empty. Both callers check Count before
        ''' using item 0.
        ''' </summary>
        Private Function GetTubingForTubeType(ByVal tubeType As TubeType, ByVal includeStraightLength As Boolean) As TubingCoilComponentCollection
            Dim tubes As TubingCoilComponentCollection = Nothing

            If includeStraightLength Then
                tubes = LoopCADAddOnBase.RadiantProvider.ComponentsData.TubingData.StraightLengths.QueryByTubeType(tubeType.ID)
            End If

            If tubes Is Nothing OrElse tubes.Count = 0 Then
                tubes = LoopCADAddOnBase.RadiantProvider.ComponentsData.TubingData.PerUnitLengthCoilTubing.QueryByTubeType(tubeType.ID)
                If tubes.Count > 0 Then
                End If
            End If

            If tubes Is Nothing OrElse tubes.Count = 0 Then
                tubes = LoopCADAddOnBase.RadiantProvider.ComponentsData.TubingData.Coils.QueryByTubeType(tubeType.ID)
            End If

            Return tubes
        End Function

        Private Sub AddPipeSpliceMaterials(ByVal materialsCalculationResult As MaterialsCalculationResult, _
                                                    ByVal materialsListProject As MaterialsListProject)

            ' Splice couplers are counted per pipe, not per tube type summary, so each long pipe
            ' is split on its own.
            RaiseProgressStatusDescriptionChangedEvent("Calculating Pipe Splices...")

            Dim oemComponentData As GenericMaterials.ComponentsData = CType(LoopCADAddOnBase.Instance().ComponentData, GenericMaterials.ComponentsData)
            Dim tubingCoilComponents As TubingCoilComponentCollection = Nothing

            Dim tubeTypesWithSplices As New TubeTypeCollection
            Dim tubeTypeCoilLen As Measure(Of UnitLength) = Nothing

            For Each floorplan As MLFloorPlan In materialsListProject.Floorplans
                Dim locationText As String = floorplan.Name
                Dim reasonText As String = "Pipe Splice"

                ' Each pipe is compared with the coil limit of its own tube type. Pipes without a
                ' TubeType get no couplers and no message.
                For Each pipe As MLPipe In floorplan.PipeNetwork
                    If pipe.TubeType IsNot Nothing Then
                        Dim tubeType As TubeType = pipe.TubeType
                        ' Straight lengths join the search only when the project's supply/return
                        ' settings include them. AddCoilsToMaterials passes the same setting, so
                        ' the coil limit and the coil products come from the same source list. The
                        ' limit here comes from the first item's MaxLength, whereas coil counting
                        ' uses Length.
                        tubingCoilComponents = GetTubingForTubeType(tubeType, materialsListProject.Settings.SupplyReturnSettings.IncludeStraightLengths).SortByLength(System.Windows.Forms.SortOrder.Ascending)

                        If tubingCoilComponents.Count > 0 Then
                            If tubingCoilComponents(0).IsPerUnitLengthComponent Then
                                tubeTypeCoilLen = tubingCoilComponents(0).MaxLength
                            Else
                                tubeTypeCoilLen = tubingCoilComponents(0).MaxLength
                            End If

                            ' Only pipes strictly longer than the limit get couplers; a pipe
                            ' exactly at the limit gets none.
                            If pipe.Length > tubeTypeCoilLen Then
                                Dim lengthText As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(pipe.Length)
                                Dim maxCoilLengthText As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(tubeTypeCoilLen)
                                ' The coupler query uses the tube type for both ends and empty
                                ' strings for its first two arguments.
                                Dim couplerSelection As Fitting.FittingCollection = LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.SelectCoupler(String.Empty, String.Empty, tubeType, tubeType)
                                ' Splices are pieces minus one, computed in feet. For example, a
                                ' 750 ft pipe with a 300 ft limit gives Ceiling(2.5) − 1 = 2. The
                                ' next line doubles the count to 4, and that doubled count is used
                                ' for the coupler, its accessories and the placeholder alike.
                                Dim totalSpliceCoolersRequired As Integer = Math.Ceiling(pipe.Length.ConvertTo(UnitLength.Feet) / tubeTypeCoilLen.ConvertTo(UnitLength.Feet)) - 1

                                totalSpliceCoolersRequired = 2 * totalSpliceCoolersRequired

                                ' Only the first coupler found is used. The component and each of
                                ' its accessories are added at the same doubled quantity, and the
                                ' PostProcessPipeForCouplerSelection hook runs between them.
                                If couplerSelection IsNot Nothing AndAlso couplerSelection.Count > 0 Then
                                    Dim coupler As Fitting = couplerSelection.Item(0)
                                    materialsCalculationResult.Products.Add(coupler.Component, totalSpliceCoolersRequired, False, reasonText, locationText)
                                    PostProcessPipeForCouplerSelection(pipe, coupler.Component, totalSpliceCoolersRequired, materialsCalculationResult.Products, locationText, reasonText, materialsCalculationResult.MaterialsListErrors)
                                    For Each component As Component In coupler.AdditionalComponents
                                        materialsCalculationResult.Products.Add(component, totalSpliceCoolersRequired, False, reasonText, locationText)
                                    Next
                                    ' The warning is added while tubeTypesWithSplices does not
                                    ' contain the tube type's ID, after which the tube type is
                                    ' recorded in it. The collection lives across all floor plans.
                                    If Not tubeTypesWithSplices.Contains(tubeType.ID) Then
                                        Dim errorText As String = "One or more pipe lengths exceeded the maximum coil length of " & maxCoilLengthText & " for " & tubeType.ShortText & ".  Couplers have been added to the materials selection."
                                        materialsCalculationResult.MaterialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))
                                        tubeTypesWithSplices.Add(tubeType)
                                    End If
                                Else
                                    ' When no coupler is found, the error is added for every such
                                    ' pipe rather than once per tube type. The placeholder carries
                                    ' the doubled count.
                                    Dim errorText As String = "One or more pipe lengths exceeded the maximum coil length of " & maxCoilLengthText & " for " & tubeType.ShortText & ".  The required coupler was not found and has not been added to the materials"
                                    materialsCalculationResult.MaterialsListErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))
                                    Dim quoteitem As New QuoteItem
                                    quoteitem.Description = "Coupler for " & tubeType.ShortText
                                    quoteitem.ProductGroupID = "ID_SuppliedByOthers"
                                    quoteitem.ProductGroupName = "Supplied By Others"
                                    quoteitem.RequiredIndividualQuantity = totalSpliceCoolersRequired
                                    quoteitem.BasePrice = -999
                                    quoteitem.PartNumber = tubeType.NominalSize.Text & " Coupler"
                                    quoteitem.SelectionInfos.Add("Pipe Length", tubeType.ShortText & "pipe exceeding " & lengthText, totalSpliceCoolersRequired)
                                    materialsCalculationResult.Products.Add(quoteitem)
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End Sub

#Region "Piping Materials"

        Private Sub AddSRPipingMaterials(ByVal materialsCalculationResult As MaterialsCalculationResult, _
                                                        ByVal materialsListProject As MaterialsListProject)


            ' An exception while summarising or adding coils ends only this stage. CalcMaterials
            ' still goes on to splices and fittings.
            Try

                RaiseProgressStatusDescriptionChangedEvent("Calculating Project Piping...")

                ' Build the SR piping summary.
                Dim pipeTubeTypeSummary As CircuitTubeTypeSummaryMLCollection = _
                    materialsListProject.TubingSummary_PipeNetwork_Rooms_SnowMelt()

                ' Add the piping coils.
                AddCoilsToMaterials(pipeTubeTypeSummary, materialsCalculationResult, materialsListProject)

            Catch
                ' unexpected error. alert user and add generic product
                Dim errorText As String = "An error occurred adding the tubing and materials selection could not be completed.  Please verify your materials list."
                ' Errors from the tubing stage go to CoilMappingSolution.MappingErrors, not to
                ' MaterialsListErrors as in the other stages. The placeholder uses group ID_Tubing
                ' and price −888 instead of the Supplied By Others group used for fittings.
                materialsCalculationResult.CoilMappingSolution.MappingErrors.Add(New MaterialsError(errorText, Library.ErrorSeverity.Severe))
                Dim p As New QuoteItem
                p.Description = "Tubing"
                p.ProductGroupID = "ID_Tubing"
                p.ProductGroupName = "Custom Tubing"
                p.RequiredIndividualQuantity = 1
                p.BasePrice = -888
                p.PartNumber = "Tubing"
                materialsCalculationResult.Products.Add(p)

            End Try
        End Sub

        ''' <summary>
        ''' Adds tubing products for each tube type summary entry, based on the summed TotalLength
        ''' of that tube type.
        ''' </summary>
        Protected Overridable Sub AddCoilsToMaterials(ByVal pipeTubeTypeSummary As CircuitTubeTypeSummaryMLCollection, _
                                    ByVal materialsCalcResult As MaterialsCalculationResult, _
                                    ByVal document As MaterialsListProject)


            Dim SRsafetyfactor As Double

            Dim safetyPercent As Integer = 0
            SRsafetyfactor = 1.0 + document.Settings.SupplyReturnSettings.PipeLengthFactor
            ' PipeLengthFactor is a fraction turned into a whole percent. Assigning it to Integer
            ' rounds halves to even, so 0.1 becomes 10 and 0.125 becomes 12. GetSRTubingComponents
            ' then rebuilds the factor from this rounded percent.
            safetyPercent = document.Settings.SupplyReturnSettings.PipeLengthFactor * 100

            Dim oemComponentData As GenericMaterials.ComponentsData = CType(LoopCADAddOnBase.Instance().ComponentData, GenericMaterials.ComponentsData)
            For Each cst As CircuitTubeTypeSummary In pipeTubeTypeSummary
                ' Get the supply return piping products
                Dim newProducts As QuoteItemCollection = _
                    GetSRTubingComponents(document.Settings.SupplyReturnSettings.IncludeStraightLengths, cst.TubeType, cst.TotalLength, safetyPercent)
                ' The same newProducts collection is passed to both AddRange calls, so the tubing
                ' appears in the quote products and in SupplyReturnStock.
                materialsCalcResult.Products.AddRange(newProducts)

                materialsCalcResult.SupplyReturnStock.AddRange(newProducts)

            Next

        End Sub

        ''' <summary>
        ''' Public and overridable, so a subclass can price tubing differently. It always returns a
        ''' collection holding exactly one QuoteItem. That item is a catalog product when
        ''' GetTubingForTubeType finds any, otherwise a custom piping placeholder.
        ''' </summary>
        Public Overridable Function GetSRTubingComponents(ByVal includeStraightLengths As Boolean, ByVal tubeType As TubeType, ByVal totalLength As Measure(Of UnitLength), ByVal safetyPercent As Integer) As QuoteItemCollection

            'use QuoteItem to eliminate superfulous data
            Dim quoteitem As QuoteItem = Nothing

            Dim SRsafetyfactor As Double

            ' The "/" operator divides as floating point, so 10 gives a factor of 1.1, not 1.
            ' Example: 900 ft total at 10% becomes 990 ft.
            SRsafetyfactor = 1.0 + (safetyPercent / 100)
            Dim tubeLengthWithSafety As Measure(Of UnitLength) = totalLength * SRsafetyfactor

            Dim tubingCoilComponents As TubingCoilComponentCollection = _
                GetTubingForTubeType(tubeType, includeStraightLengths).SortByLength(System.Windows.Forms.SortOrder.Ascending)

            If tubingCoilComponents.Count > 0 Then

                ' Divides by the Length of the first product after the ascending sort. For
                ' example, 990 ft over 300 ft products gives 3.3, which Math.Ceiling below raises
                ' to 4.
                Dim numCoils As Double = tubeLengthWithSafety.ConvertTo(UnitLength.Feet) / tubingCoilComponents(0).Length.ConvertTo(UnitLength.Feet)

                Dim selectionCategory As String = "S/R Piping"
                Dim selectionInfo As String
                ' The selection note shows the length before the safety allowance. The percent is
                ' appended only when it is nonzero.
                If safetyPercent = 0 Then
                    selectionInfo = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(totalLength) & " of " & tubeType.Text
                Else
                    selectionInfo = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(totalLength) & " of " & tubeType.Text & " (+" & safetyPercent.ToString & "%)"
                End If

                quoteitem = New QuoteItem(tubingCoilComponents(0))
                quoteitem.RequiredIndividualQuantity = Math.Ceiling(numCoils)
                quoteitem.SelectionInfos.Add(selectionCategory, selectionInfo, quoteitem.RequiredIndividualQuantity)

            Else
                ' With no catalog tubing, the quantity is the displayed length value in the
                ' template's unit, without the safety allowance. The unit symbol becomes the
                ' package descriptor.
                quoteitem = New QuoteItem
                quoteitem.Description = "User Supplied Piping, " & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(totalLength) & " of " & tubeType.Text
                quoteitem.ProductGroupID = "ID_Piping"
                quoteitem.ProductGroupName = "Custom Piping"
                quoteitem.RequiredIndividualQuantity = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(totalLength)
                quoteitem.PackageDescriptor = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol
                quoteitem.BasePrice = -888
                quoteitem.PartNumber = tubeType.Text

            End If

            Dim result As New QuoteItemCollection
            result.Add(quoteitem)
            Return result

        End Function

        'Allows overrides to be put in the auto select process for the pipe coupler
        Protected Overridable Sub PostProcessPipeForCouplerSelection(ByVal pipe As MLPipe, ByVal coupler As Component, ByVal couplerQuantity As Integer, ByVal products As QuoteItemCollection, ByVal location As String, ByVal reason As String, ByVal materialsListErrors As MaterialsErrorCollection)
        End Sub

#End Region

#End Region

    End Class

End Namespace
