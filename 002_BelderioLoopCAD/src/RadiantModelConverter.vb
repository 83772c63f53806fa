' Builds a RadiantModel HVAC system object graph from a CAD document, and later pushes some
' results back onto the document. ConvertToRadiantModel first copies project-wide design settings.
' It then picks one of three builders by document type and contents: a spreadsheet builder that
' reads quick-design area records, a quick-design builder that generates equal circuits per room,
' or a drawing builder that copies the drawn circuits, rooms and manifolds one to one. Each
' builder fills floorplans, rooms, panels, circuits, tubing areas, manifolds and water supplies,
' and links them in both directions, such as circuit to manifold and manifold to circuits. Model
' objects keep a SourceObject reference to the CAD entity they came from, and later matching steps
' find them by reference identity through it. UpdateRadiantModelToSource ends by resetting the
' floor panel results of drawn rooms that are not radiantly heated.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units

Public Class RadiantModelConverter

    ''' <summary>
    ''' The constructor is private and every other member is Shared, so the class is only used
    ''' through its shared functions.
    ''' </summary>
    Private Sub New()
    End Sub


    ''' <summary>
    ''' Copies a drawn design in three passes per floorplan: circuits with their tubing areas, then
    ''' rooms that take up those tubing areas, then manifolds that collect the floorplan's circuits.
    ''' Water supplies are linked last, across all floorplans. The order matters because rooms and
    ''' manifolds find their model objects by scanning what the earlier passes created. If the
    ''' passes were reordered, those links would stay empty. Returns the same system object it was
    ''' given, now filled.
    ''' </summary>
    Public Shared Function ConvertToRadiantModel_Drawing(ByVal radiantModelHVACSystem As RadiantModel.RadiantModelHVACSystem,
                                                         ByVal doc As CADDocument,
                                                         ByVal provider As IProviderData) As RadiantModel.RadiantModelHVACSystem

        ' Collects every model tubing area created on every floorplan. The room pass searches it
        ' by SourceObject to attach each CAD tubing area's model twin to its room and panel. It is
        ' never reset between floorplans, so the search covers all floorplans seen so far.
        Dim radiantarea As New RadiantModel.RadiantTubingAreaCollection

        For Each floorplan As FloorplanDrawing In doc.Floorplans

            Dim radiantModelFloorplan = radiantModelHVACSystem.Floorplans.AddNew(floorplan.Name, floorplan)

            'create circuits
            For Each drawingCircuit In floorplan.Circuits
                ' Only circuits connected to a manifold become model circuits. An unconnected
                ' circuit and all its tubing areas are left out, so the room and manifold passes
                ' never see them.
                If drawingCircuit.IsManifoldConnected Then
                    Dim radiantCircuit = radiantModelFloorplan.Circuits.Add(drawingCircuit.Name, drawingCircuit)
                    radiantCircuit.SourceObject = drawingCircuit
                    radiantCircuit.Length = drawingCircuit.Length
                    radiantCircuit.Name = drawingCircuit.Name
                    radiantCircuit.Heating.DeltaT_Design = drawingCircuit.Heating_DesignDeltaT
                    radiantCircuit.DeltaTMode = drawingCircuit.DeltaTMode
                    ' TubeTypes is indexed by the circuit's TubeTypeID, so the provider must hold
                    ' an entry for that ID.
                    radiantCircuit.TubeType = provider.TubeTypes(drawingCircuit.TubeTypeID)
                    radiantCircuit.Heating.TotalRequiredPower = drawingCircuit.Heating_TotalRequiredPower
                    ' Zones are stored as the text of the CAD zone ID, the same way in all three
                    ' builders, so zones in the model compare as strings.
                    radiantCircuit.Zone = drawingCircuit.Zone.ID.ToString

                    'when converting tubing areas only add those that are associated with a room
                    For Each c In drawingCircuit.TubingAreas
                        ' The test reaches through c.RadiantArea.RadiantPanel, so every tubing
                        ' area here needs a RadiantArea with a panel. An area with no circuit
                        ' segments gets no model twin, and the room pass later passes over it.
                        If c.RadiantArea.RadiantPanel.TubingAreas.Count > 0 And c.CircuitSegments.Count > 0 Then
                            Dim tubingarea As New RadiantModel.RadiantTubingArea
                            tubingarea.SourceObject = c
                            tubingarea.Area = c.Area
                            tubingarea.Heating.RequiredUnitOutput = c.Heating_RequiredUnitOutput
                            tubingarea.Spacing = c.Spacing
                            tubingarea.Circuit = radiantCircuit
                            ' The tubing area is linked both ways with its circuit here. Its Room
                            ' and RadiantPanel stay unset until the room pass below finds it.
                            radiantCircuit.TubingAreas.Add(tubingarea)
                            tubingarea.IsPrimaryHeatTransferArea = c.IsPrimaryHeatingArea
                            radiantarea.Add(tubingarea)
                        End If

                    Next
                End If
            Next


            'add rooms, radiant panels and active radiant areas
            'to the radiant model
            For Each drawingRoom In floorplan.Rooms
                ' A room that is not radiantly heated gets no model room. Tubing areas whose CAD
                ' source belongs only to such a room keep Room and RadiantPanel empty.
                If drawingRoom.IsRadiantHeating Then

                    Dim radiantRoom = radiantModelFloorplan.Rooms.AddNew(drawingRoom.Name, drawingRoom)
                    radiantRoom.SourceObject = drawingRoom
                    With radiantRoom

                        .Name = .Name
                        ' The room's area is its interior area. The panel's active heat-transfer
                        ' area is set separately below and can differ from it.
                        .Area = drawingRoom.InteriorArea
                        .Zone = drawingRoom.Zone.ID.ToString


                        .FloorPlanStructureType = drawingRoom.StructureType
                        .IsRadiantHeating = drawingRoom.IsRadiantHeating

                        .HeatingType = drawingRoom.HeatingType

                        .CoolingDesignTemperature = drawingRoom.CoolingDesignTemperature
                        .HeatingDesignTemperature = drawingRoom.HeatingDesignTemperature
                        .DesignHeatingLoad = drawingRoom.Heatloss
                        .IsAutoSupplemental = drawingRoom.IsAutoSupplemental
                        .SupplementalHeating = drawingRoom.SupplementalHeat


                        'add floors
                        .Floor.FloorCoveringRV = drawingRoom.FloorCovering.Rv

                        'radiant panels
                        .Floor.FloorRadiantPanel = New RadiantModel.Panel()
                        .Floor.FloorRadiantPanel.RadiantPanel = drawingRoom.FloorRadiantPanel.RadiantPanel
                        .Floor.FloorRadiantPanel.TubeSpacing_Average = drawingRoom.FloorRadiantPanel.TubeSpacingAverage
                        .Floor.FloorRadiantPanel.Heating.SurfaceTemp_MaxAllowed = drawingRoom.FloorRadiantPanel.Heating_TargetSurfaceTemp

                        'active radiant area

                        If drawingRoom.FloorRadiantPanel.RadiantTubingAreas.Count = 0 Then
                            ' While no tubing areas are drawn in the room, the panel's estimated
                            ' heated area stands in for the active area. Once at least one is
                            ' drawn, the actual heated area is used instead.
                            .Floor.FloorRadiantPanel.ActiveHeatTransferArea = drawingRoom.FloorRadiantPanel.EstimatedHeatedArea
                        Else
                            .Floor.FloorRadiantPanel.ActiveHeatTransferArea = drawingRoom.FloorRadiantPanel.ActualHeatedArea
                        End If

                        'add existing areas from cad document over to new radiant model
                        For Each cadTubingArea In drawingRoom.FloorRadiantPanel.RadiantTubingAreas
                            ' The inner scan matches by reference (Is), so each CAD tubing area
                            ' must be the very instance stored in SourceObject during the circuit
                            ' pass. For example, a room with 3 tubing areas against 50 collected
                            ' model areas makes 150 comparisons. A CAD area with no model twin,
                            ' because its circuit is unconnected or it has no segments, matches
                            ' nothing and is skipped without error.
                            For Each radiantModelTubingArea In radiantarea
                                If radiantModelTubingArea.SourceObject Is cadTubingArea Then
                                    radiantModelTubingArea.Room = radiantRoom
                                    radiantModelTubingArea.RadiantPanel = .Floor.FloorRadiantPanel
                                    .Floor.FloorRadiantPanel.RadiantTubingAreas.Add(radiantModelTubingArea)
                                End If
                            Next
                        Next
                    End With
                End If
            Next


            'manifolds
            For Each drawingMainifold As Manifold In floorplan.Manifolds

                ' One model manifold is made for each manifold drawn on this floorplan. It is
                ' added to the system-wide Manifolds list at the end of this loop body, and the
                ' water supply pass later searches that list.
                Dim radiantModelManifold As RadiantModel.RadiantManifold = New RadiantModel.RadiantManifold(drawingMainifold, drawingMainifold.Name)

                With radiantModelManifold

                    .Name = drawingMainifold.Name
                    .SourceObject = drawingMainifold
                    .ManifoldSettings = drawingMainifold.ManifoldSettings.Clone
                    .HasWaterTempControl = drawingMainifold.HasWaterTempControl


                    'Add circuits to manifold
                    For Each radiantModelCircuit In radiantModelFloorplan.Circuits

                        ' Every model circuit on this floorplan was made from a
                        ' DrawingEntities.Circuit in the first pass with SourceObject set, so the
                        ' cast holds. Only this floorplan's circuits are checked, so a circuit on
                        ' another floorplan is never attached to this manifold.
                        Dim drawingCircuit As DrawingEntities.Circuit = CType(radiantModelCircuit.SourceObject, DrawingEntities.Circuit)

                        ' The comparison is by reference. A circuit joins only the manifold whose
                        ' drawing object it points to.
                        If drawingCircuit.Manifold Is drawingMainifold Then
                            radiantModelCircuit.Manifold = radiantModelManifold
                            radiantModelManifold.Circuits.Add(radiantModelCircuit)
                        End If
                    Next

                End With

                radiantModelHVACSystem.Manifolds.Add(radiantModelManifold)

            Next

        Next


        'water temperatures
        For Each wts As WaterTemperatureSupply In doc.RadiantHeatingSystem.WaterTempSupplies

            ' Water supplies are built after all floorplans because each one must find its
            ' manifolds in radiantModelHVACSystem.Manifolds, which fills up only during the
            ' floorplan loop.
            Dim radiantModelWaterSupply = New RadiantModel.RadiantWaterSupply(wts)
            radiantModelWaterSupply.Name = wts.Name
            radiantModelWaterSupply.Fluid = wts.Fluid
            radiantModelWaterSupply.Heating.Temperature = wts.Heating_Temperature
            radiantModelWaterSupply.Heating.IsUserTemp = wts.IsUserHeatingTemp
            radiantModelWaterSupply.Cooling.IsUserTemp = wts.IsUserCoolingTemp

            ' Every manifold the CAD supply lists must already have a model manifold with that
            ' SourceObject. If none is found, the whole conversion stops with an exception. The
            ' inner loop has no early exit, so every model manifold with a matching source is
            ' linked, not just the first.
            For Each sourceManifld In wts.Manifolds
                Dim found As Boolean = False
                For Each radiantModelManifold In radiantModelHVACSystem.Manifolds

                    If radiantModelManifold.SourceObject Is sourceManifld Then
                        found = True
                        radiantModelWaterSupply.Manifolds.Add(radiantModelManifold)
                        ' This is the back-reference from manifold to supply. A later supply that
                        ' lists the same manifold would replace it.
                        radiantModelManifold.WaterTemperatureSupply = radiantModelWaterSupply
                    End If
                Next
                If Not (found) Then
                    Throw New Exception("Manifold was not found in the Radiant Model framework")
                End If
            Next

            radiantModelHVACSystem.WaterSupplyTemperatures.Add(radiantModelWaterSupply)

        Next


        Return radiantModelHVACSystem

    End Function

    ''' <summary>
    ''' Builds the model from quick-design data instead of drawn circuits. For each
    ''' radiant-conditioned Room it generates NumCircuits equal circuits from a
    ''' QuickDesignRadiantObjectView, and each circuit gets one tubing area holding an equal share
    ''' of the heated area and of the required power. Water supplies are shared across floorplans by
    ''' water temperature ID, while manifolds are cached per floorplan. Circuit numbering starts
    ''' again on each floorplan.
    ''' </summary>
    Public Shared Function ConvertToRadiantModel_QuickDesign(ByVal radiantModelHVACSystem As RadiantModel.RadiantModelHVACSystem,
                                                             ByVal doc As CADDocument,
                                                             ByVal provider As IProviderData) As RadiantModel.RadiantModelHVACSystem

        ' Water supplies are cached by the text of WaterTempID for the whole document, so each
        ' supply becomes one model object no matter how many manifolds or floorplans use it.
        Dim d_water As New Dictionary(Of String, RadiantModel.RadiantWaterSupply)

        For Each floorplan As FloorplanDrawing In doc.Floorplans

            ' Numbers the generated circuits on this floorplan. With floorplan letter A, the third
            ' circuit generated is named "Circuit A-3". The next floorplan starts again at 1.
            Dim circuitCount As Integer = 0
            Dim radiantmodelfloorplan = radiantModelHVACSystem.Floorplans.AddNew(floorplan.Name, floorplan)
            ' The manifold cache is created anew for each floorplan. A manifold used on several
            ' floorplans therefore gets one model object per floorplan; water supplies are shared.
            Dim d_manifolds As New Dictionary(Of String, RadiantModel.RadiantManifold)


            For Each entity In floorplan.Entities.EntitiesByInterface(GetType(IRadiantArea))

                Dim radiantArea As IRadiantArea = CType(entity, IRadiantArea)
                ' Every entity returned for IRadiantArea must also implement
                ' IQuickDrawingDesignPanelInfo, or this CType throws InvalidCastException before
                ' the conditioned check is reached.
                Dim rad As IQuickDrawingDesignPanelInfo = CType(radiantArea, IQuickDrawingDesignPanelInfo)

                ' A conditioned area that is not a Room still gets a model room with its area and
                ' heating flag, but no panel, manifold or circuits, because manifold stays
                ' Nothing.
                If radiantArea.IsRadiantConditioned Then

                    Dim radiantModelRoom = radiantmodelfloorplan.Rooms.AddNew(radiantArea.Name, radiantArea)
                    radiantModelRoom.Area = radiantArea.Area
                    radiantModelRoom.IsRadiantHeating = radiantArea.IsRadiantHeating

                    Dim manifold As Manifold = Nothing

                    If TypeOf radiantArea Is Belderio.CAD.Document.DrawingEntities.Room Then

                        Dim drawingRoom As Belderio.CAD.Document.DrawingEntities.Room = CType(radiantArea, Belderio.CAD.Document.DrawingEntities.Room)
                        radiantModelRoom.Zone = drawingRoom.Zone.ID.ToString
                        radiantModelRoom.FloorPlanStructureType = drawingRoom.StructureType
                        radiantModelRoom.HeatingType = drawingRoom.HeatingType
                        radiantModelRoom.HeatingDesignTemperature = drawingRoom.HeatingDesignTemperature
                        radiantModelRoom.DesignHeatingLoad = drawingRoom.Heatloss
                        radiantModelRoom.SupplementalHeating = drawingRoom.SupplementalHeat


                        'add floors
                        radiantModelRoom.Floor.FloorCoveringRV = drawingRoom.FloorCovering.Rv

                        'radiant panels
                        radiantModelRoom.Floor.FloorRadiantPanel = New RadiantModel.Panel()
                        radiantModelRoom.Floor.FloorRadiantPanel.RadiantPanel = drawingRoom.FloorRadiantPanel.RadiantPanel
                        ' Tube spacing and the active area come from the quick-design panel info,
                        ' not from the drawn floor panel. The surface temperature limit still
                        ' comes from the drawn panel.
                        radiantModelRoom.Floor.FloorRadiantPanel.TubeSpacing_Average = rad.Spacing
                        radiantModelRoom.Floor.FloorRadiantPanel.Heating.SurfaceTemp_MaxAllowed = drawingRoom.FloorRadiantPanel.Heating_TargetSurfaceTemp

                        'active radiant area
                        radiantModelRoom.Floor.FloorRadiantPanel.ActiveHeatTransferArea = rad.AvailableCircuitArea

                        manifold = drawingRoom.QuickDesignManifold

                        'same logic as the spreadsheet; a manifold no water temperature feeds yet
                        'is left out with its circuits, as the materials list leaves it out
                        If manifold IsNot Nothing AndAlso manifold.WaterTemperatureSupply IsNot Nothing Then

                            Dim watersupply As RadiantModel.RadiantWaterSupply = Nothing
                            ' The cache key is the text form of WaterTempID. The lookup into
                            ' WaterTempSupplies uses its Value.
                            If Not d_water.ContainsKey(manifold.WaterTempID.ToString) Then

                                Dim waterTemp = doc.RadiantHeatingSystem.WaterTempSupplies(manifold.WaterTempID.Value)
                                watersupply = New RadiantModel.RadiantWaterSupply(waterTemp, waterTemp.Name)
                                watersupply.Name = waterTemp.Name
                                watersupply.Fluid = waterTemp.Fluid
                                watersupply.Heating.Temperature = waterTemp.Heating_Temperature
                                watersupply.Heating.IsUserTemp = waterTemp.IsUserHeatingTemp
                                watersupply.Cooling.IsUserTemp = waterTemp.IsUserCoolingTemp
                                radiantModelHVACSystem.WaterSupplyTemperatures.Add(watersupply)

                                d_water.Add(manifold.WaterTempID.ToString, watersupply)
                            Else
                                watersupply = d_water(manifold.WaterTempID.ToString)
                            End If

                            Dim radiantMan As RadiantModel.RadiantManifold = Nothing
                            ' The first room on this floorplan that uses a manifold creates its
                            ' model object and registers it with the water supply and the system.
                            ' Later rooms reuse it, so its WaterTemperatureSupply stays whatever
                            ' it was set to at creation.
                            If Not d_manifolds.ContainsKey(manifold.ID.ToString) Then
                                radiantMan = New RadiantModel.RadiantManifold(manifold, manifold.Name)
                                radiantMan.Name = manifold.Name
                                radiantMan.SourceObject = manifold
                                radiantMan.HasWaterTempControl = manifold.HasWaterTempControl
                                radiantMan.ManifoldSettings = manifold.ManifoldSettings.Clone()
                                radiantMan.WaterTemperatureSupply = watersupply

                                d_manifolds.Add(manifold.ID.ToString, radiantMan)
                                watersupply.Manifolds.Add(radiantMan)
                                radiantModelHVACSystem.Manifolds.Add(radiantMan)
                            Else
                                radiantMan = d_manifolds(manifold.ID.ToString)
                            End If

                            Dim view As New QuickDesignRadiantObjectView(radiantArea)
                            Dim _ismultizone = manifold.IsMultiZone

                            ' If the view reports zero circuits, the loop does not run. The room
                            ' keeps its panel but gets no circuits or tubing areas.
                            Dim numCircuits As Integer = view.NumCircuits
                            For i As Integer = 1 To numCircuits

                                circuitCount += 1

                                Dim circuit As New RadiantModel.RadiantCircuit
                                ' Names follow floorplan letter and running count, as in "Circuit
                                ' B-5". They are unique within a floorplan, not across floorplans
                                ' that share a letter.
                                circuit.Name = "Circuit " & floorplan.FloorplanLetter & "-" & circuitCount.ToString
                                circuit.Length = view.CircuitLength
                                circuit.Heating.DeltaT_Design = drawingRoom.RadiantPanel.RadiantPanel.Heating_DeltaT
                                circuit.DeltaTMode = drawingRoom.RadiantPanel.RadiantPanel.DeltaTMode
                                circuit.TubeType = view.TubeType
                                ' Each circuit carries an equal share of panel output plus total
                                ' backloss. For example, 1200 W of output and 300 W of backloss
                                ' over 3 circuits gives 500 W per circuit.
                                circuit.Heating.TotalRequiredPower = (drawingRoom.FloorRadiantPanel.Heating_RequiredPanelOutput + drawingRoom.FloorRadiantPanel.Heating_TotalBackloss) / view.NumCircuits
                                circuit.Zone = drawingRoom.Zone.ID.ToString

                                radiantmodelfloorplan.Circuits.Add(circuit)

                                circuit.Manifold = radiantMan

                                radiantMan.Circuits.Add(circuit)

                                Dim tubingArea As New RadiantModel.RadiantTubingArea
                                ' There is no CAD tubing area behind a generated area, so anything
                                ' that matches model areas by SourceObject will not find these.
                                tubingArea.SourceObject = Nothing
                                ' The view's heated area is split evenly, so 30 m² over 3 circuits
                                ' gives each tubing area 10 m².
                                tubingArea.Area = view.HeatedArea / view.NumCircuits
                                tubingArea.IsPrimaryHeatTransferArea = True
                                tubingArea.Spacing = view.Spacing
                                tubingArea.Heating.RequiredUnitOutput = drawingRoom.FloorRadiantPanel.Heating_RequiredUnitPanelOutput
                                tubingArea.Room = radiantModelRoom

                                tubingArea.Circuit = circuit
                                circuit.TubingAreas.Add(tubingArea)

                                tubingArea.Room = radiantModelRoom
                                ' The tubing area joins the floor panel created for this room
                                ' above. That panel therefore ends with one tubing area per
                                ' generated circuit.
                                tubingArea.RadiantPanel = radiantModelRoom.Floor.FloorRadiantPanel
                                radiantModelRoom.Floor.FloorRadiantPanel.RadiantTubingAreas.Add(tubingArea)

                            Next

                        End If

                    End If

                End If


            Next

        Next

        Return radiantModelHVACSystem

    End Function

    ''' <summary>
    ''' Builds the model from spreadsheet QuickDesignArea records, shaped like the quick-design
    ''' builder. Manifolds and water temperatures come from doc.QuickDesignSettings, keyed by string
    ''' IDs. Water supplies are cached for the whole document and manifolds per floorplan. Each
    ''' manifold gets the document's default manifold settings and a name built from its ID.
    ''' </summary>
    Public Shared Function ConvertToRadiantModel_SpreadSheet(ByVal radiantModelHVACSystem As RadiantModel.RadiantModelHVACSystem,
                                                              ByVal doc As CADDocument,
                                                              ByVal provider As IProviderData) As RadiantModel.RadiantModelHVACSystem

        Dim panelCollection = QuickDesignRadiantCalcs.GetAllPanels(doc)
        Dim d_water As New Dictionary(Of String, RadiantModel.RadiantWaterSupply)

        For Each floorplan As FloorplanDrawing In doc.Floorplans

            Dim circuitCount As Integer = 0
            Dim radiantmodelfloorplan = radiantModelHVACSystem.Floorplans.AddNew(floorplan.Name, floorplan)
            Dim d_manifolds As New Dictionary(Of String, RadiantModel.RadiantManifold)

            For Each radiantArea In floorplan.QuickDesignAreas

                Dim area As Belderio.CAD.Document.QuickDesignArea = radiantArea

                ' Only floor-heated areas become model rooms. Others contribute no room, manifold
                ' or circuits.
                If area.IsFloorHeated Then

                    Dim radiantModelRoom = radiantmodelfloorplan.Rooms.AddNew(area.Name, area)
                    With radiantModelRoom

                        .Area = area.Area
                        .Zone = area.Zone.ID.ToString
                        .FloorPlanStructureType = area.StructureType
                        .IsRadiantHeating = area.IsFloorHeated
                        .HeatingType = area.HeatingType
                        .HeatingDesignTemperature = area.HeatingDesignTemperature
                        .DesignHeatingLoad = area.Heatloss
                        .SupplementalHeating = area.SupplementalHeat


                        'add floors
                        .Floor.FloorCoveringRV = area.FloorCovering.Rv

                        'radiant panels
                        .Floor.FloorRadiantPanel = New RadiantModel.Panel()
                        .Floor.FloorRadiantPanel.RadiantPanel = area.FloorHeatingPanel.RadiantPanel
                        .Floor.FloorRadiantPanel.TubeSpacing_Average = area.FloorHeatingPanel.Spacing
                        .Floor.FloorRadiantPanel.Heating.SurfaceTemp_MaxAllowed = area.FloorHeatingPanel.TargetSurfaceTemp

                        'active radiant area
                        .Floor.FloorRadiantPanel.ActiveHeatTransferArea = area.FloorHeatingPanel.TubingArea

                    End With

                    ' ManifoldID is a string key. It must exist in
                    ' doc.QuickDesignSettings.Manifolds, and that manifold's WaterTempID must
                    ' exist in WaterTemps.
                    Dim manifoldID = area.FloorHeatingPanel.ManifoldID

                    Dim radiantMan As RadiantModel.RadiantManifold = Nothing
                    If Not d_manifolds.ContainsKey(manifoldID) Then

                        Dim manifold = doc.QuickDesignSettings.Manifolds(manifoldID)
                        Dim waterID = manifold.WaterTempID
                        Dim watersupply As RadiantModel.RadiantWaterSupply = Nothing
                        If Not d_water.ContainsKey(waterID) Then
                            Dim waterTemp = doc.QuickDesignSettings.WaterTemps.Item(waterID)
                            watersupply = New RadiantModel.RadiantWaterSupply(waterTemp, waterTemp.Name)
                            watersupply.Heating.Temperature = waterTemp.Temperature
                            watersupply.Fluid = waterTemp.Fluid

                            ' Spreadsheet supplies are always marked as not user-set for heating.
                            ' The name comes only through the constructor.
                            watersupply.Heating.IsUserTemp = False
                            radiantModelHVACSystem.WaterSupplyTemperatures.Add(watersupply)
                            d_water.Add(waterID, watersupply)
                        Else
                            watersupply = d_water(waterID)
                        End If

                        ' The model manifold is created through the water supply's own
                        ' Manifolds.Add, which also returns it, so it is already in that supply's
                        ' list. The placeholder name is replaced on the next line.
                        radiantMan = watersupply.Manifolds.Add("Manifold", manifold)

                        ' The name is built from the ID, so ManifoldID "2" gives "Manifold 2".
                        radiantMan.Name = "Manifold " & area.FloorHeatingPanel.ManifoldID
                        radiantMan.WaterTemperatureSupply = watersupply
                        ' Every spreadsheet manifold gets a copy of the document-wide default
                        ' settings, since the quick-design manifold record supplies none of its
                        ' own here.
                        radiantMan.ManifoldSettings = doc.RadiantDesignDefaults.DefaultManifoldSettings.Clone()
                        radiantModelHVACSystem.Manifolds.Add(radiantMan)

                        d_manifolds.Add(manifoldID, radiantMan)
                    Else
                        radiantMan = d_manifolds(manifoldID)
                    End If

                    Dim _ismultizone = panelCollection.IsManfoldMultiZone(manifoldID)

                    ' NumCircuits of zero skips the loop. The room then has a panel but no
                    ' circuits or tubing areas.
                    For i As Integer = 1 To area.FloorHeatingPanel.NumCircuits

                        circuitCount += 1

                        Dim circuit As New RadiantModel.RadiantCircuit
                        circuit.Name = "Circuit " & floorplan.FloorplanLetter & "-" & circuitCount.ToString
                        circuit.Length = area.FloorHeatingPanel.CircuitLength
                        circuit.Heating.DeltaT_Design = area.FloorHeatingPanel.RadiantPanel.Heating_DeltaT
                        circuit.DeltaTMode = area.FloorHeatingPanel.RadiantPanel.DeltaTMode
                        circuit.TubeType = provider.TubeTypes(area.FloorHeatingPanel.TubeTypeID)
                        ' Each circuit carries an equal share of the area's total heating load.
                        ' For example, 900 W over 2 circuits gives 450 W each.
                        circuit.Heating.TotalRequiredPower = area.TotalHeatingLoad / area.FloorHeatingPanel.NumCircuits
                        circuit.Zone = area.Zone.ID.ToString

                        radiantmodelfloorplan.Circuits.Add(circuit)

                        circuit.Manifold = radiantMan

                        radiantMan.Circuits.Add(circuit)

                        Dim tubingArea As New RadiantModel.RadiantTubingArea
                        tubingArea.SourceObject = Nothing
                        ' Tubing area is divided the same way, so 24 m² over 4 circuits gives 6 m²
                        ' per tubing area.
                        tubingArea.Area = area.FloorHeatingPanel.TubingArea / area.FloorHeatingPanel.NumCircuits
                        tubingArea.IsPrimaryHeatTransferArea = True
                        tubingArea.Spacing = area.FloorHeatingPanel.Spacing
                        tubingArea.Heating.RequiredUnitOutput = area.HeatingUnitLoad
                        tubingArea.Room = radiantModelRoom

                        tubingArea.Circuit = circuit
                        circuit.TubingAreas.Add(tubingArea)

                        tubingArea.Room = radiantModelRoom
                        tubingArea.RadiantPanel = radiantModelRoom.Floor.FloorRadiantPanel
                        radiantModelRoom.Floor.FloorRadiantPanel.RadiantTubingAreas.Add(tubingArea)

                    Next


                End If

            Next

        Next

        Return radiantModelHVACSystem

    End Function

    Private Shared Sub UpdateRadiantModelAreas(ByVal _doc As CADDocument)
    End Sub

    ''' <summary>
    ''' Entry point. Creates a new system, copies location, flow limits, fluid, maximum water
    ''' temperature and heat-loss method from the document, then hands the system to one builder and
    ''' returns what that builder returns.
    ''' </summary>
    Public Shared Function ConvertToRadiantModel(ByVal document As CADDocument,
                                                 ByVal provider As IProviderData) As RadiantModel.RadiantModelHVACSystem

        Dim _radiantModelHVACSystem As New RadiantModel.RadiantModelHVACSystem

        'properties
        UpdateRadiantModelAreas(document)

        'project settings
        _radiantModelHVACSystem.DesignLocation = document.DesignSettings.DesignLocation.Clone

        ' The soil temperature from the design settings is written over the mean soil temperature
        ' carried in the location copy.
        _radiantModelHVACSystem.DesignLocation.MeanSoilTemp = document.DesignSettings.SoilTemperature

        ' Maps the document's flow-mode enum to the model's. Any value other than ByVelocity ends
        ' up as None.
        Select Case document.RadiantDesignDefaults.MinCircuitFlowMode
            Case CircuitMinFlowMode.ByVelocity
                _radiantModelHVACSystem.MinCircuitFlowMode = RadiantModel.RadiantModelHVACSystem.CircuitMinFlowMode.ByVelocity
            Case CircuitMinFlowMode.None
                _radiantModelHVACSystem.MinCircuitFlowMode = RadiantModel.RadiantModelHVACSystem.CircuitMinFlowMode.None
            Case Else
                _radiantModelHVACSystem.MinCircuitFlowMode = RadiantModel.RadiantModelHVACSystem.CircuitMinFlowMode.None
        End Select

        _radiantModelHVACSystem.MinCircuitFlow = document.RadiantDesignDefaults.MinCircuitFlow
        _radiantModelHVACSystem.MinCircuitVelocity = document.RadiantDesignDefaults.MinCircuitVelocity

        _radiantModelHVACSystem.Fluid = document.RadiantDesignDefaults.DefaultHeatingFluid
        _radiantModelHVACSystem.MaxWaterTemperature_Heating = document.RadiantDesignDefaults.MaxWaterTemperature

        _radiantModelHVACSystem.HeatLossMethodID = document.DesignSettings.HeatlossMethodID

        ' Spreadsheet documents always use the spreadsheet builder, whatever else they contain.
        If document.DocumentType = DocumentType.Spreadsheet Then

            _radiantModelHVACSystem = ConvertToRadiantModel_SpreadSheet(_radiantModelHVACSystem, document, provider)

        Else

            ' The quick-design builder runs only when no circuits are drawn and RadiantQuickDesign
            ' is set. As soon as any circuit exists, the drawing builder is used, even in
            ' quick-design mode.
            If document.RadiantHeatingSystem.CircuitsAll.Count = 0 And document.RadiantQuickDesign Then

                _radiantModelHVACSystem = ConvertToRadiantModel_QuickDesign(_radiantModelHVACSystem, document, provider)
            Else

                _radiantModelHVACSystem = ConvertToRadiantModel_Drawing(_radiantModelHVACSystem, document, provider)
            End If

        End If

        Return _radiantModelHVACSystem

    End Function

    ''' <summary>
    ''' Walks the model's floorplans, rooms, circuits, manifolds and water supplies, casting each
    ''' SourceObject back to its CAD type. It then resets the panel results of drawn rooms that are
    ''' not radiantly heated.
    ''' </summary>
    Public Shared Sub UpdateRadiantModelToSource(ByVal radiantModelHVACSystem As RadiantModel.RadiantModelHVACSystem,
                                                  ByVal CADDoc As CADDocument)


        For Each rmFloorplan As RadiantModel.RadiantFloorplan In radiantModelHVACSystem.Floorplans
            Dim drwFloorplan As FloorplanDrawing = CType(rmFloorplan.SourceObject, FloorplanDrawing)
            For Each rmCircuit As RadiantModel.RadiantCircuit In rmFloorplan.Circuits
                Dim drwCircuit As DrawingEntities.Circuit = CType(rmCircuit.SourceObject, DrawingEntities.Circuit)
            Next

            For Each rmRoom As RadiantModel.RadiantRoom In rmFloorplan.Rooms

                Dim drwRoom As Room = CType(rmRoom.SourceObject, Room)

            Next

        Next

        For Each rmManifold As RadiantModel.RadiantManifold In radiantModelHVACSystem.Manifolds

            Dim drwManifold As Manifold = CType(rmManifold.SourceObject, Manifold)

        Next

        For Each radiantModelWaterSupply As RadiantModel.RadiantWaterSupply In radiantModelHVACSystem.WaterSupplyTemperatures

            ' Supplies without a source object are passed over before the cast.
            If radiantModelWaterSupply.SourceObject IsNot Nothing Then
                Dim waterSupply As WaterTemperatureSupply = CType(radiantModelWaterSupply.SourceObject, WaterTemperatureSupply)

            End If

        Next

        ' The reset runs over every floorplan of the document, not only over rooms present in the
        ' model.
        UpdateCADDocToRadiantModelAreas(CADDoc)

    End Sub

    ''' <summary>
    ''' For each drawn room that is not radiantly heated, it sets the floor panel's required and
    ''' actual surface temperatures to the room's heating design temperature, sets required unit
    ''' output and both backlosses to zero, and empties its tubing area list. Rooms with radiant
    ''' heating are not touched.
    ''' </summary>
    Private Shared Sub UpdateCADDocToRadiantModelAreas(ByVal _doc As CADDocument)

        Dim cadTubeAreas As New RadiantModel.RadiantTubingAreaCollection
        For Each floorplan As FloorplanDrawing In _doc.Floorplans

            For Each drawingRoom As Belderio.CAD.Document.DrawingEntities.Room In floorplan.Rooms
                If drawingRoom.IsRadiantHeating = False Then
                    ' With both surface temperatures equal to the design temperature and all
                    ' outputs zero, the panel shows no heat exchange with the room.
                    drawingRoom.FloorRadiantPanel.Heating_RequiredSurfaceTemp = drawingRoom.HeatingDesignTemperature
                    drawingRoom.FloorRadiantPanel.Heating_RequiredUnitPanelOutput = UnitPowerFlux.Zero
                    drawingRoom.FloorRadiantPanel.Heating_BacklossExterior = UnitPower.Zero
                    drawingRoom.FloorRadiantPanel.Heating_BacklossInteriors = UnitPower.Zero
                    drawingRoom.FloorRadiantPanel.Heating_ActualSurfaceTemp = drawingRoom.HeatingDesignTemperature
                    drawingRoom.FloorRadiantPanel.RadiantTubingAreas.Clear()
                End If

            Next

        Next


    End Sub


End Class
