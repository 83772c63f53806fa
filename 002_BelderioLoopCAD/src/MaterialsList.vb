' Builds the materials quote for a radiant heating document by adding tube coils, manifolds,
' unions, actuators and zone control boxes to a calculation result. CalcMaterials runs these steps
' in a fixed order, and each step appends items to the same product collection. Component catalogs
' come from the ProviderData singleton. Items are added only when the catalog offers a matching
' component and, except for manifolds, only when that component is marked available. Validate
' reports no errors.
Imports Belderio.CAD.Document

Public Class MaterialsList
    Inherits Materials.MaterialsListBase

    Protected Overrides Sub CalcMaterials(materialsCalcResult As Quotation.MaterialsCalculationResult, document As CADDocument, materialsListProject As Radiant.GenericMaterials.MLFramework.MaterialsListProject)
        CalculateTubeCoils(materialsCalcResult, materialsListProject)
        CalcManifolds(materialsCalcResult.Products, document)
        CalcUnions(materialsCalcResult.Products, document)
        CalcActuators(materialsCalcResult.Products, document)
        CalcZoneControlBoxes(materialsCalcResult.Products, document)
    End Sub

    ''' <summary>
    ''' For each manifold entity, picks the catalog component of the manifold's type that matches
    ''' its circuit count. It then writes a description that tallies how many circuits use each
    ''' nominal tube size.
    ''' </summary>
    Protected Sub CalcManifolds(products As Quotation.QuoteItemCollection, document As CADDocument)

        Dim data As Radiant.GenericMaterials.Radiant.GenericComponenData = CType(ProviderData.ComponentsData, Radiant.GenericMaterials.Radiant.GenericComponenData)

        'Expected manifold by actual PanelCount or expected panelcount
        Dim manifoldConfigDataList As New Library.DataItemCollection
        Dim manifolds As EntityCollection = document.Floorplans.Entities.FilterByType(GetType(DrawingEntities.Manifold))
        For Each manifold As DrawingEntities.Manifold In manifolds
            ' The tally is recreated for each manifold, so counts do not carry over from the
            ' previous one.
            manifoldConfigDataList = New Library.DataItemCollection
            Dim manifoldComponents As Radiant.GenericMaterials.Radiant.Components.GenericManifoldComponentCollection = data.Manifolds.Query(manifold.ManifoldSettings.TypeID)
            ' The circuit count is passed as text. A manifold with no component for that port
            ' count gets no product line at all.
            Dim manifoldcomponent As Radiant.GenericMaterials.Radiant.Components.GenericManifoldComponent = manifoldComponents.SelectOnPortCount(CStr(manifold.NumberOfCircuits))
            If manifoldcomponent IsNot Nothing Then
                For Each circuit As DrawingEntities.Circuit In manifold.Circuits
                    Dim tubeType As Radiant.TubeType = ProviderData.TubeTypes(circuit.TubeTypeID)
                    ' The tally is keyed by the nominal size text. For example, three circuits of
                    ' size X and one of size Y give entries X=3 and Y=1.
                    If manifoldConfigDataList.Exists(tubeType.NominalSize.Text) Then
                        Dim MfConfigData As Library.DataItem = manifoldConfigDataList(tubeType.NominalSize.Text)
                        MfConfigData.Text = CStr(CInt(MfConfigData.Text) + 1)
                    Else
                        manifoldConfigDataList.AddNew(tubeType.NominalSize.Text, CStr(1))
                    End If
                Next
                Dim description As String = "["
                If manifoldcomponent.MaxNumCircuits = 1000 Then description &= manifold.NumberOfCircuits.ToString & ", "
                For Each MfConfigData As Library.DataItem In manifoldConfigDataList
                    ' Each entry appends count, dash, size and an inch mark. For the tally above
                    ' this builds [3 - X", 1 - Y", before the trailing separator is trimmed.
                    description &= MfConfigData.Text & " - " & MfConfigData.Key & """, "
                Next
                ' Strips the trailing ", " (a manifold without circuits has none).
                description = description.TrimEnd(","c, " "c)
                If manifold.ManifoldSettings.HasCirculator Then
                    Dim circulator As String = "<TODO: Circulator specs>"
                    description &= ", " & circulator
                    If Radiant.GenericMaterials.Materials.Constants.Parts._CIRCULATOR.IsAvailable Then
                        ' The circulator becomes its own product line with quantity 1, labeled
                        ' with the manifold name.
                        products.Add(Radiant.GenericMaterials.Materials.Constants.Parts._CIRCULATOR, 1, False, " (" & manifold.Name & ", " & circulator & ")")
                    End If
                End If
                description &= "]"
                ' Each manifold adds its component with quantity 2 and the bracketed description.
                products.Add(manifoldcomponent, 2, False, description)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Groups all circuits by tube type and adds the first fitting listed for each type. It adds
    ''' one fitting per 2000 feet of total tube length, with at least one per type.
    ''' </summary>
    Protected Sub CalcUnions(products As Quotation.QuoteItemCollection, document As CADDocument)
        Dim tubeTypeData As New Materials.CircuitTubeTypeSummaryCADCollection(document.RadiantHeatingSystem.CircuitsAll, ProviderData.TubeTypes)
        Dim data As Radiant.GenericMaterials.Radiant.GenericComponenData = CType(ProviderData.ComponentsData, Radiant.GenericMaterials.Radiant.GenericComponenData)
        For Each tubeLeghtByType As Radiant.GenericMaterials.MLFramework.CircuitTubeTypeSummary In tubeTypeData
            ' CInt rounds to nearest with ties to even. For example, 4500 ft gives 2.25 and so 2,
            ' 5000 ft gives 2.5 and so 2, and 500 ft gives 0.25 and so 0, which the next line
            ' raises to 1.
            Dim qty As Integer = CInt(tubeLeghtByType.TotalLength.ConvertTo(Units.UnitLength.Feet) / 2000)
            If qty = 0 Then qty = 1
            Dim unionComponents As Radiant.GenericMaterials.Radiant.Components.FittingComponentCollection = data.Fittings.Query(tubeLeghtByType.TubeType)
            ' Only the first fitting for the tube type is considered. If it is unavailable, no
            ' union is added for that type.
            If unionComponents.Count > 0 AndAlso unionComponents(0).IsAvailable Then
                products.Add(unionComponents(0), qty, False)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Counts the circuits flagged HasActuator and adds that many of the first actuator that is
    ''' both default and available. Nothing is added if there are no such circuits or no such
    ''' actuator.
    ''' </summary>
    Protected Sub CalcActuators(products As Quotation.QuoteItemCollection, document As CADDocument)
        Dim data As Radiant.GenericMaterials.Radiant.GenericComponenData = CType(ProviderData.ComponentsData, Radiant.GenericMaterials.Radiant.GenericComponenData)

        Dim circuitsEntities As EntityCollection = document.Floorplans.Entities.FilterByType(GetType(DrawingEntities.Circuit))
        Dim circuitsWithActuator As Integer = 0
        Dim defaultComponent As Quotation.Component = Nothing
        For Each circuit As DrawingEntities.Circuit In circuitsEntities
            If circuit.HasActuator Then circuitsWithActuator += 1
        Next
        Dim components As Radiant.GenericMaterials.Radiant.Components.GenericComponentCollection(Of Radiant.GenericMaterials.Radiant.Components.ActuatorComponent) = data.Actuators
        For Each component As Radiant.GenericMaterials.Radiant.Components.ActuatorComponent In components
            If component.IsDefault And component.IsAvailable Then
                defaultComponent = component
                Exit For
            End If
        Next

        If circuitsWithActuator > 0 AndAlso defaultComponent IsNot Nothing Then

            products.Add(defaultComponent, circuitsWithActuator, False)

        End If

    End Sub

    ''' <summary>
    ''' Adds one zone control box per floorplan, each described with the floorplan name.
    ''' </summary>
    Protected Sub CalcZoneControlBoxes(products As Quotation.QuoteItemCollection, document As CADDocument)
        Dim component As Quotation.Component = Radiant.GenericMaterials.Materials.Constants.Parts._ZONECONTROLBOX
        If component.IsAvailable Then
            For Each floorPlan As FloorplanDrawing In document.Floorplans
                Dim description As String = "(" & floorPlan.Name & "; TODO:zone qty)"
                products.Add(component, 1, False, description)
            Next
        End If
    End Sub

    Protected Overrides Sub Validate(document As CADDocument, materialsErrors As Quotation.MaterialsErrorCollection)

    End Sub

    ''' <summary>
    ''' Every catalog lookup in this class goes through this singleton.
    ''' </summary>
    Protected Overrides ReadOnly Property ProviderData As Radiant.GenericMaterials.IProviderData
        Get
            Return Radiant.GenericMaterials.LoopCADData.Instance
        End Get
    End Property

End Class
