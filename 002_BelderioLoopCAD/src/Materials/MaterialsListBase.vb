' Builds a materials list for a CAD document. Subclasses supply validation, the material
' calculation and the provider data. GenerateMaterials is the entry point. It holds the document
' validator's writer lock while it stamps the quotation, reruns radiant calculations when needed
' and validates. It then creates a MaterialsListProject, seeds the coil mapping, calls
' CalcMaterials and appends warning quote items. CalculateTubeCoils,
' AddTubeCoilsForMappingSolution, CheckSolution and CalcSRTubing turn the coil mapping and tubing
' summaries into quote items. Failures are recorded as MaterialsError entries rather than thrown,
' and progress is reported through three events with no sender.
#Region " Imports "

Imports Belderio.Radiant.GenericMaterials

Imports Belderio.Radiant.GenericMaterials.Spreadsheet
Imports Belderio.Radiant.GenericMaterials.Radiant.Components
Imports Belderio.CAD.Document
Imports Belderio.Radiant
Imports Belderio.Quotation
Imports Belderio.Library
Imports Belderio.Radiant.GenericMaterials.LoopCADFramework
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.CAD.Application


#End Region

Namespace Materials
Public MustInherit Class MaterialsListBase
    Implements IProgressStatusProvider

#Region " Abstract Methods & Properties "

    ''' <summary>
    ''' Called by GenerateMaterials after the radiant calculations and before the materials list
    ''' project exists, so implementations can only inspect the CADDocument; findings go into the
    ''' result's MaterialsListErrors.
    ''' </summary>
    Protected MustOverride Sub Validate(ByVal document As Belderio.CAD.Document.CADDocument, ByVal materialsErrors As Belderio.Quotation.MaterialsErrorCollection)

    ''' <summary>
    ''' Called once per GenerateMaterials run, after validation, project creation and seeding of
    ''' CoilMappingSolution; any exception it throws is caught by GenerateMaterials, which then
    ''' clears the products.
    ''' </summary>
    Protected MustOverride Sub CalcMaterials(ByVal materialsCalcResult As MaterialsCalculationResult, ByVal document As CADDocument, ByVal materialsListProject As MaterialsListProject)

    ''' <summary>
    ''' Source of tube types and component data (tube coils, coils with straight lengths) used by
    ''' the project creator, coil mapping and supply/return sizing below.
    ''' </summary>
    Protected MustOverride ReadOnly Property ProviderData() As Belderio.Radiant.GenericMaterials.IProviderData

#End Region

#Region " ProgressStatus "

    ''' <summary>
    ''' The events are private but implement the interface, so subscribers attach through
    ''' IProgressStatusProvider; raising one with no subscriber does nothing.
    ''' </summary>
    Private Event ProgressStatusChanged As EventHandler(Of ProgressStatusChangedEventArgs) Implements IProgressStatusProvider.ProgressStatusChanged
    Private Event ProgressPercentChanged As EventHandler(Of ProgressPercentChangedEventArgs) Implements IProgressStatusProvider.ProgressPercentChanged
    Private Event ProgressStatusDescriptionChanged As EventHandler(Of ProgressStatusDescriptionChangedEventArgs) Implements IProgressStatusProvider.ProgressStatusDescriptionChanged

    Public Sub RaiseProgressStatusChangedEvent(ByVal percentChanged As Integer, ByVal statusDescription As String)
        ' Sender is always Nothing here, so handlers must rely on the event args alone.
        RaiseEvent ProgressStatusChanged(Nothing, New ProgressStatusChangedEventArgs(percentChanged, statusDescription))
    End Sub

    Public Sub RaiseProgressPercentChangedEvent(ByVal percentChanged As Integer)
        RaiseEvent ProgressPercentChanged(Nothing, New ProgressPercentChangedEventArgs(percentChanged))
    End Sub

    Public Sub RaiseProgressStatusDescriptionChangedEvent(ByVal statusDescription As String)
        RaiseEvent ProgressStatusDescriptionChanged(Nothing, New ProgressStatusDescriptionChangedEventArgs(statusDescription))
    End Sub

#End Region

#Region " Generate Materials List "

    ''' <summary>
    ''' Fills materialsCalcResult in place. On any exception it shows a message box, empties the
    ''' product list and adds a generic error, but keeps errors already collected.
    ''' </summary>
    Public Sub GenerateMaterials(ByVal materialsCalcResult As MaterialsCalculationResult, ByVal document As CADDocument)
        Dim errorText As String = String.Empty
        Try
            RaiseProgressStatusDescriptionChangedEvent("Beginning Materials List Calculation...")

            ' Waits up to 5000 ms for the writer lock; on timeout the call throws, so the run goes
            ' straight to the catch block and the Finally skips the release.
            Belderio.CAD.Application.DocumentValidator.m_lock.AcquireWriterLock(5000)

            ' Currency and pricing version are written onto the document's quotation before any
            ' calculation, so the result is priced against the add-on's current settings.
            document.Quotation.Currency = App.AW.MainAddOn.Info.CurrencyID

            Dim mlAddon As IMaterialsList = CType(App.AW.MainAddOn, IMaterialsList)
            document.Quotation.PricingVersion = mlAddon.ComponentData.CurrentPricingVersion


            ' Radiant calculations are redone when the design is not marked valid or the project
            ' is a quick design, so later steps read up-to-date loads and circuits.
            If document.RadiantHeatingSystem.IsRadiantDesignValid = False Or document.RadiantQuickDesign Then LoopCADAddOnBase.RadiantCalculations.FullCalculation()

            Validate(document, materialsCalcResult.MaterialsListErrors)

            ' Create the materials list project.
            Dim materialsListProject As MaterialsListProject = MaterialsProjectCreator.CreateMaterialsProject(document, ProviderData)

            ' Spreadsheet-mode back-loss check; it only adds errors and does not stop the
            ' calculation.
            ValidateSSMode(materialsListProject, materialsCalcResult.MaterialsListErrors)

            ' Copy the stock mapping from the heated floor solving if set
            If document.Quotation.StockMappingResult IsNot Nothing Then
                ' Seeds the result with a clone of the document's stock mapping; when the document
                ' has none, the result keeps whatever CoilMappingSolution it already held.
                materialsCalcResult.CoilMappingSolution = document.Quotation.StockMappingResult.Clone
            End If

            CalcMaterials(materialsCalcResult, document, materialsListProject)

            ' The finished message is raised even when the warnings below are still to be added;
            ' the failure path raises its own message instead.
            RaiseProgressStatusDescriptionChangedEvent("Materials List Calculations Finished...")
            materialsCalcResult.Products.QuoteVersion = App.AW.MainAddOn.Info.FullVersionText

            ' Picks one of three texts: both flags set gives the combined quick design message,
            ' drawing-only alone gives the no-load message, and quick design alone gives the
            ' circuit-detail message.
            If document.DesignSettings.DrawingOnly Or document.RadiantQuickDesign Then
                If document.DesignSettings.DrawingOnly And document.RadiantQuickDesign Then
                    errorText = $"This 'Quick Design' project does not include load or system calculations, and does not include detailed circuit information.  Materials list calculations requiring information such as circuit layouts, project loads, flow rates, head losses and temperatures may not be accurate or complete."
                ElseIf document.DesignSettings.DrawingOnly Then
                    errorText = "This project does not include load or system calculations.  Materials list calculations requiring information such as load, flow rate, head loss and temperature may not be accurate or complete."
                Else
                    errorText = "This is a 'Quick Design' project and does not include detailed circuit information.  Materials list calculations requiring specific circuit information such as length, quantity, flow rate, and head loss may not be as accurate as those with a detailed circuit drawing."
                End If
                ' The same text is recorded twice: as an error here and as a quote line below, so
                ' it appears in the product list as well.
                materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))

                Dim warningItem As New QuoteItem("Drawing-Only and QD Warning")
                warningItem.PartNumber = "Quote Warning"
                warningItem.Description = errorText
                ' BasePrice -888 is the value these warning lines carry; the same value is used
                ' for every quote warning in this class.
                warningItem.BasePrice = -888
                warningItem.RequiredIndividualQuantity = 1
                materialsCalcResult.Products.Add(warningItem)

                If document.RadiantQuickDesign Then
                    Dim designErrors As Belderio.CAD.Document.DesignValidation.DesignErrorCollection
                    Dim rule As New Belderio.LoopCAD.DesignValidation.DesignRules.QDNoManifoldsRule
                    ' Only the first design error's description is turned into a second warning
                    ' line, however many the rule returns.
                    designErrors = rule.Validate(document)
                    If designErrors.Count > 0 Then
                        errorText = designErrors.Item(0).Description
                        warningItem = New QuoteItem("QDNoManifolds")
                        warningItem.PartNumber = "Quote Warning"
                        warningItem.Description = errorText
                        warningItem.BasePrice = -888
                        warningItem.RequiredIndividualQuantity = 1
                        materialsCalcResult.Products.Add(warningItem)
                    End If
                End If
            End If

            ' Zero-load check is skipped for drawing-only projects, which already got a warning
            ' above, and for thermostat documents. A quick design project that is not drawing-only
            ' can receive both the quick design and zero-load warnings.
            If document.DesignSettings.DrawingOnly = False AndAlso document.DocumentType <> DocumentType.Thermostat Then
                'if the project has zero loads - add a warning
                Dim has0Load As Boolean = False
                ' A project counts as zero-load only when both the heat-loss total and the net
                ' snow-melt load are zero; either one non-zero suppresses the warning.
                If document.GetHeatlossSummary.TotalLoad = Belderio.Units.UnitPower.Zero AndAlso document.RadiantHeatingSystem.TotalNetSnowMeltLoad = Belderio.Units.UnitPower.Zero Then
                    has0Load = True
                End If
                If has0Load Then
                    errorText = "The total load for the project is zero.  Materials list calculations requiring information such as load, flow rate, head loss and temperature may not be accurate or complete."
                    materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))

                    Dim warningItem As New QuoteItem("Drawing-Only and QD Warning")
                    warningItem.PartNumber = "Quote Warning"
                    warningItem.Description = errorText
                    warningItem.BasePrice = -888
                    warningItem.RequiredIndividualQuantity = 1
                    materialsCalcResult.Products.Add(warningItem)
                End If
            End If

        Catch ex As Exception
            MsgBox($"An error occurred during the calculation of the materials list.{vbCrLf}{vbCrLf}{ex.Message}", MsgBoxStyle.Exclamation, "Error!")
            RaiseProgressStatusDescriptionChangedEvent("MATERIALS LIST CALCULATION FAILED...")

            ' Products are discarded entirely so a partial list is never returned, while earlier
            ' validation errors are left in place alongside the generic one.
            materialsCalcResult.Products.Clear()
            errorText = $"An error occurred during the calculation of the materials list.  Please contact technical support."
            materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))

        Finally
            ' Checking IsWriterLockHeld avoids releasing a lock this thread never acquired, as
            ' happens when the acquire timed out.
            If Belderio.CAD.Application.DocumentValidator.m_lock.IsWriterLockHeld Then Belderio.CAD.Application.DocumentValidator.m_lock.ReleaseWriterLock()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Order matters: validate or build the mapping, add coil items (which also runs
    ''' CheckSolution), then user tubing, then supply/return. CheckSolution clears mapping errors,
    ''' so errors added before it are lost unless re-added.
    ''' </summary>
    Protected Overridable Sub CalculateTubeCoils(ByVal materialsCalcResult As MaterialsCalculationResult, ByVal document As MaterialsListProject)

        RaiseProgressStatusDescriptionChangedEvent("Mapping Project Circuits and Selecting Tube Coils...")

        ' 1st validate the existing mapping, if any...
        ' User custom mapping can be lost
        Try
            ' A failure here is recorded in MaterialsListErrors rather than the mapping errors, so
            ' CheckSolution's clearing does not remove it.
            StockCutter.ValidateMappingSolution(document, materialsCalcResult.CoilMappingSolution)
        Catch ex As Exception
            Dim errorText As String = $"An error occurred during the circuit mapping validation and the circuit mapping was reset.  Any custom circuit mapping was lost.  Use the 'Coil Schedule' utility to review and customize the mapping."
            materialsCalcResult.MaterialsListErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))
        End Try

        '2nd calculate the cutting solution if no custom solution found
        Dim coilSelectionError As MaterialsError = Nothing
        ' A fresh mapping is computed only when the current solution has no stock items; an
        ' existing, validated solution is used as is.
        If materialsCalcResult.CoilMappingSolution.StockItems.Count = 0 Then
            Try
                Dim tubeTypes As New TubeTypeCollection
                ' Tube types are copied into a new collection because MapStock takes a
                ' TubeTypeCollection alongside the tube coils and preferences.
                tubeTypes.Add(ProviderData.TubeTypes)
                StockCutter.MapStock(document, document.Settings.CoilMappingPreferences, tubeTypes, ProviderData.ComponentsData.TubeCoils, materialsCalcResult)
            Catch ex As Exception
                Dim errorText As String = $"An error occurred during the circuit mapping and coil selection could not be completed.  Please verify your materials list."
                coilSelectionError = New MaterialsError(errorText, ErrorSeverity.Error)
                materialsCalcResult.CoilMappingSolution.MappingErrors.Add(coilSelectionError)
            End Try
        End If

        'add all of the items to the materials list
        AddTubeCoilsForMappingSolution(materialsCalcResult, document)
        ' CheckSolution, reached through AddTubeCoilsForMappingSolution, clears MappingErrors, so
        ' the coil selection error is added again here to keep it.
        If coilSelectionError IsNot Nothing Then materialsCalcResult.CoilMappingSolution.MappingErrors.Add(coilSelectionError)

        Try
            'add the user supplied circuit tubing
            Dim circuits As New MLCircuitCollection
            ' Circuits whose tube type is not mapped to stock are excluded from coil selection and
            ' are listed here as user-supplied tubing, one line per tube type summary.
            For Each circuit As MLCircuit In document.CircuitsAll
                If circuit.TubeType.MapToStock = False Then
                    circuits.Add(circuit)
                End If
            Next

            Dim ttSummaryUserTubing As New CircuitTubeTypeSummaryMLCollection(circuits)
            For Each ttSummary As CircuitTubeTypeSummary In ttSummaryUserTubing
                Dim qi As New QuoteItem
                qi.Description = "User supplied tubing, " + LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(ttSummary.TotalLength) + " of " + ttSummary.TubeType.Text
                qi.ProductGroupID = "ID_UserTubing"
                qi.ProductGroupName = "Custom Tubing"
                ' Quantity is the displayed length text converted with CInt, so a fractional value
                ' rounds to the nearest integer in the circuit length unit (e.g. "152.6" gives
                ' 153); the unit symbol becomes the package descriptor.
                qi.RequiredIndividualQuantity = CInt(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(ttSummary.TotalLength))
                qi.PackageDescriptor = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol
                qi.BasePrice = -999
                qi.PartNumber = ttSummary.TubeType.Text

                materialsCalcResult.Products.Add(qi)
            Next
        Catch ex As Exception
            Dim errorText As String = $"An error occurred adding the copper supply/return tubing and copper selection could not be completed.  Please verify your materials list."
            materialsCalcResult.CoilMappingSolution.MappingErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))
        End Try

        ' Supply/return tubing runs last, after CheckSolution has already cleared mapping errors,
        ' so its errors survive.
        If document.Settings.SupplyReturnSettings.IsSupplyReturnEnabled Then CalcSRTubing(materialsCalcResult, document)

    End Sub

    ''' <summary>
    ''' Adds one coil line with quantity 1 per stock item, looked up by StockID in the provider's
    ''' tube coils and grouped under "Project Coils".
    ''' </summary>
    Public Overridable Sub AddTubeCoilsForMappingSolution(ByVal materialsCalcResult As MaterialsCalculationResult, ByVal document As MaterialsListProject)

        'add all of the items to the materials list
        For Each stockItem As StockItem In materialsCalcResult.CoilMappingSolution.StockItems
            Dim description As String = "See Coil Schedule"
            Dim productGroup As String = "Project Coils"
            materialsCalcResult.Products.Add(ProviderData.ComponentsData.TubeCoils(stockItem.StockID), 1, False, productGroup, description)
        Next

        ' Check and fix the project spreadsheet data (if there is any) for each circuit
        CheckSolution(materialsCalcResult.CoilMappingSolution, document.CircuitsAll, document.ManifoldsAll, document)

        'if there are any unassigned parts add in generic copper.
        If materialsCalcResult.CoilMappingSolution.UnassignedParts.Count > 0 Then
            ' Unassigned parts are grouped by material, and each material becomes one generic
            ' tubing line sized by the length of that material's parts.
            For Each material As String In materialsCalcResult.CoilMappingSolution.UnassignedParts.Materials().Keys
                Dim unassignedItems As PartItem.PartItemCollection = materialsCalcResult.CoilMappingSolution.UnassignedParts.QueryByMaterial(material)
                Dim unassignedTubingQuantity As QuoteItem = New QuoteItem
                unassignedTubingQuantity.Description = "Coils for unassigned tubing: " + materialsCalcResult.CoilMappingSolution.UnassignedParts.Materials()(material).Value
                unassignedTubingQuantity.ProductGroupID = "ID_UNASSIGNEDTUBING"
                unassignedTubingQuantity.ProductGroupName = "Unassigned Tubing"
                ' Same CInt conversion of the displayed length as the user tubing lines, so the
                ' quantity is in circuit length units, not coils.
                unassignedTubingQuantity.RequiredIndividualQuantity = CInt(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(unassignedItems.Length))
                unassignedTubingQuantity.PackageDescriptor = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol
                unassignedTubingQuantity.BasePrice = -999
                unassignedTubingQuantity.PartNumber = "Tubing"

                materialsCalcResult.Products.Add(unassignedTubingQuantity)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Replaces the solution's mapping errors with a fresh set, so callers must add any earlier
    ''' errors again afterwards. Up to three independent errors can be added.
    ''' </summary>
    Protected Overridable Sub CheckSolution(ByVal solution As Belderio.Quotation.StockMapping, ByVal circuits As MLCircuitCollection, ByVal manifolds As MLManifoldCollection, ByVal document As MaterialsListProject)

        solution.MappingErrors.Clear()

        Dim errorText As String
        ' Manifolds are passed through but ValidateSolution checks parts against circuits only.
        If ValidateSolution(solution, circuits, manifolds) = False Then
            errorText = $"The circuit mapping validation failed.  It seems that one or more circuits and/or supply/return piping were not mapped to tubing stock.  Please verify your tubing mapping and/or your materials list."
            solution.MappingErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))
        End If

        If solution.UnassignedParts.Count > 0 Then
            errorText = $"The circuit mapping has some circuits and/or supply/return piping that have not been mapped to tubing stock.  Please use the 'Coil Schedule' utility to review these and assign them to stock manually."
            solution.MappingErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))
        End If

        ' Flags stock whose length is exceeded by the parts mapped to it.
        If solution.HasOverspecifiedStock Then
            errorText = $"There is tubing stock whose length has been exceeded.  You can use the 'Coil Schedule' utility to review the tubing requirements and correct this."
            solution.MappingErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))
        End If

    End Sub

    ''' <summary>
    ''' True only when parts and circuits match one to one by ID. For 3 circuits and 3 parts where
    ''' two parts share a source ID, the count and part checks pass but the circuit loop finds the
    ''' missing ID and returns False.
    ''' </summary>
    Private Function ValidateSolution(ByVal stockMapping As StockMapping, ByVal mlcircuitCollection As MLCircuitCollection, ByVal mlmanifoldCollection As MLManifoldCollection) As Boolean

        ' An empty mapping with no circuits passes all three checks and returns True.
        If stockMapping.GetPartsAll.Count <> mlcircuitCollection.Count Then Return False

        For Each part As PartItem In stockMapping.GetPartsAll
            If mlcircuitCollection.Contains(part.SourceID) = False Then Return False
        Next

        For Each circuit As MLCircuit In mlcircuitCollection
            If stockMapping.GetPartsAll.ContainsSourceID(circuit.ID) = False Then Return False
        Next

        Return True

    End Function

    ''' <summary>
    ''' Sizes supply/return stock for one tube type from the shortest matching coil. It returns an
    ''' empty collection when the provider has no coils of that type, which CalcSRTubing treats as
    ''' user-supplied piping.
    ''' </summary>
    Protected Overridable Function GetSRTubingComponents(ByVal includeStraightLengths As Boolean, ByVal TubeType As CircuitTubeTypeSummary, ByVal safetyFactor As Double) As QuoteItemCollection
        Dim qiv As QuoteItem = Nothing
        ' Percentage shown in the description, rounded by CInt to the nearest whole number; 0.1
        ' gives 10.
        Dim siv As Integer = CInt(safetyFactor * 100)
        ' The factor is added to 1, so 0 means the exact length. For 200 ft with a factor of 0.1
        ' the required length is 220 ft.
        Dim requiredLengthIncludingSafetyFactor As Belderio.Units.Measure(Of Belderio.Units.UnitLength) = TubeType.TotalLength * (safetyFactor + 1)
        Dim QipcVals As New QuoteItemCollection()
        Dim coilsOfThisType As TubingCoilComponentCollection
        If includeStraightLengths Then
            ' After ascending sort by length, index 0 is the shortest coil, which is the only one
            ' used.
            coilsOfThisType = ProviderData.ComponentsData.TubeCoilsWithStraightLengths.QueryByTubeType(TubeType.TubeType.ID).SortByLength(SortOrder.Ascending)
        Else
            coilsOfThisType = ProviderData.ComponentsData.TubeCoils.QueryByTubeType(TubeType.TubeType.ID).SortByLength(SortOrder.Ascending)
        End If


        If coilsOfThisType.Count > 0 Then
            ' Both lengths are converted to feet before dividing. Continuing the example, 220 ft
            ' over a 100 ft coil gives 2.2, which the ceiling below turns into 3.
            Dim PipeOrCoilsCount As Double = ((requiredLengthIncludingSafetyFactor.ConvertTo(Belderio.Units.UnitLength.Feet)) / (coilsOfThisType(0).Length.ConvertTo(Belderio.Units.UnitLength.Feet)))
            Dim pgn As String = "S/R Piping"
            Dim pgd As String
            ' The "(+n%)" suffix is shown only when the rounded percentage is non-zero; the length
            ' shown is the total before the safety factor.
            If siv = 0 Then
                pgd = $"{LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(TubeType.TotalLength)} of {TubeType.TubeType.Text}"
            Else
                pgd = $"{LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(TubeType.TotalLength)} of {TubeType.TubeType.Text} (+{siv.ToString}%)"
            End If
            qiv = New QuoteItem(coilsOfThisType(0))
            qiv.RequiredIndividualQuantity = CInt((Math.Ceiling(PipeOrCoilsCount)))
            ' The selection info records the quantity under the "S/R Piping" group with the length
            ' description.
            qiv.SelectionInfos.Add(pgn, pgd, qiv.RequiredIndividualQuantity)
            QipcVals.Add(qiv)
        End If

        Return QipcVals

    End Function

    ''' <summary>
    ''' Adds one supply/return line per tube type summary to both Products and SupplyReturnStock,
    ''' from room summaries or, for snow-melt projects, snow-melt summaries.
    ''' </summary>
    Protected Overridable Sub CalcSRTubing(ByVal materialsCalcResult As MaterialsCalculationResult, ByVal document As MaterialsListProject)
        Try
            Dim ttData As CircuitTubeTypeSummaryMLCollection
            If Not document.IsSnowMeltProject Then
                ttData = document.TubingSummary_TextSR_Rooms()
            Else
                ttData = document.TubingSummary_TextSR_SnowMelt()
            End If
            Dim qc As QuoteItemCollection

            For Each item As CircuitTubeTypeSummary In ttData
                qc = GetSRTubingComponents(document.Settings.SupplyReturnSettings.IncludeStraightLengths, item, document.Settings.SupplyReturnSettings.PipeLengthFactor)

                ' An empty result means no stock coil exists for that tube type, so the length is
                ' entered as a custom piping line instead.
                If qc IsNot Nothing AndAlso qc.Count > 0 Then
                    materialsCalcResult.Products.AddRange(qc)
                    materialsCalcResult.SupplyReturnStock.AddRange(qc)
                Else
                    'we have to add the pipe by hand here
                    'add the user supplied piping
                    Dim miv As New QuoteItem()
                    miv.Description = "User supplied Piping, " + LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(item.TotalLength) + " of " + item.TubeType.Text
                    miv.ProductGroupID = "ID_SRPiping"
                    miv.ProductGroupName = "Custom S/R Piping"
                    ' Quantity is the rounded displayed length in circuit length units, as with
                    ' user tubing.
                    miv.RequiredIndividualQuantity = CInt(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(item.TotalLength))
                    miv.PackageDescriptor = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.UnitSymbol
                    miv.BasePrice = -888
                    miv.PartNumber = item.TubeType.Text
                    materialsCalcResult.Products.Add(miv)
                    materialsCalcResult.SupplyReturnStock.Add(miv)
                End If

            Next

        Catch ex As Exception
            Dim errorText As String = $"An error occurred adding the supply/return piping and materials selection could not be completed.  Please verify your materials list."
            ' On failure, the items already added for earlier tube types stay. A single
            ' placeholder line with quantity 1 is appended to Products only, not to
            ' SupplyReturnStock.
            materialsCalcResult.CoilMappingSolution.MappingErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))
            Dim qiv As New QuoteItem
            qiv.Description = $"S/R Piping"
            qiv.ProductGroupID = "ID_SRPiping"
            qiv.ProductGroupName = "Custom S/R Piping"
            qiv.RequiredIndividualQuantity = 1
            qiv.BasePrice = -888
            qiv.PartNumber = "S/R Piping"
            materialsCalcResult.Products.Add(qiv)
        End Try

    End Sub

    ''' <summary>
    ''' Matches on description and severity together; an empty collection returns False, as does a
    ''' same-text error with a different severity.
    ''' </summary>
    Protected Overridable Function MaterialsListErrorExists(ByVal materialsListErrors As MaterialsErrorCollection, ByVal materialsListError As MaterialsError) As Boolean
        For Each currentErrorLine As MaterialsError In materialsListErrors
            If materialsListError.Description = currentErrorLine.Description _
            AndAlso materialsListError.Severity = currentErrorLine.Severity Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Applies only to spreadsheet projects and adds at most one error.
    ''' </summary>
    Protected Overridable Sub ValidateSSMode(materialsListProject As MaterialsListProject, materialsErrors As MaterialsErrorCollection)

        Dim errorText As String = String.Empty

        'create blocking back error when back/down loss exceeds top load.
        If materialsListProject.IsSpreadSheetProject Then
            Dim rule As New Belderio.LoopCAD.DesignValidation.DesignRules.RoomPanelBacklossRule
            For Each room As MLFramework.MLRadiantArea In materialsListProject.RoomAreas
                Dim designErrors As Belderio.CAD.Document.DesignValidation.DesignErrorCollection
                ' The rule is checked room by room, and the first room that returns any design
                ' error stops the loop.
                designErrors = rule.Validate(room)
                If designErrors.Count > 0 Then
                    errorText = $"Some panels have excessive downward loss.  The water temperature calculations are not valid when the downward losses (or back losses) exceed the required upward load. This can occur when inadequate, or no insulation is specified under the panel.   It is recommended that adequate insulation be added to radiant panels"
                    materialsErrors.Add(New MaterialsError(errorText, ErrorSeverity.Error))
                    ' Leaving after the first failing room means one message covers every affected
                    ' room rather than repeating per room.
                    Exit For
                End If
            Next
        End If
    End Sub

End Class
End Namespace
