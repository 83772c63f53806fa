' Recomputes an HVAC duct design for a CAD document. Ducts are first traced back from each supply
' and return grill to an air handler, which tags them as supply or return. Stray and very short
' dead-end ducts are then deleted, the duct path network is updated, and room loads are spread
' onto supply grills. Last, for each air handler the tagged ducts are oriented away from it and
' built into a Duct.AirHandler calculation model, which is evaluated. Flows, sizes and velocities
' are then written back onto the CAD ducts and their grills. Later steps depend on the PathSystem,
' DuctFlow, path direction and AirTerminal values that earlier steps set on each duct.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Public Class HeatingDuctUpdate

    ''' <summary>
    ''' The order matters: CreateDuctModel only picks up ducts whose PathSystem was set during
    ''' validation, and it reads the grill loads that UpdateSupplyGrills assigns.
    ''' </summary>
    Public Shared Sub UpdateDesign(doc As CADDocument)
        ValidateDucts(doc)

        ' The network is built after ValidateDucts, so ducts deleted there are no longer in the
        ' document when it is created.
        Dim ductNetwork = PathNetwork.CreateMainNetwork(doc, ConnectorSystemDomain.DuctHVAC)
        ductNetwork.UpdateAll()

        UpdateSupplyGrills(doc)

        ' Each air handler gets its own duct model and its own evaluation.
        For Each handler As AirHandler In doc.GetEntitiesByType(GetType(AirHandler))
            CreateDuctModel(handler)
        Next

    End Sub

    ''' <summary>
    ''' Connections are traced from the grills first, and only then are short dead-end ducts
    ''' removed.
    ''' </summary>
    Public Shared Sub ValidateDucts(doc As CADDocument)
        UpdateEndPointConnections(doc)
        CheckForZeroLengthDucts(doc)
    End Sub

    Private Shared Sub CheckForZeroLengthDucts(doc As CADDocument)
        ' Terminals are ducts with a free end, as found by GetAllTerminals.
        Dim terminals = GetAllTerminals(doc)

        ' remove zero length ducts...
        doc.UndoManager.DisableUndoTracking = True
        ' Undo tracking is off around the deletes, so these clean-up deletions are not recorded as
        ' undo steps.
        For Each duct As AirDuct In terminals
            ' Only dead-end ducts are tested. A 0.3 ft duct with a free end is deleted, but a 0.3
            ' ft duct joined at both ends never reaches this test.
            If duct.DesignLength < 0.5 * UnitLength.Feet Then
                duct.Delete()

            End If
        Next
        doc.UndoManager.DisableUndoTracking = False
    End Sub

    ''' <summary>
    ''' A duct is a terminal when its start point, or failing that its end point, is touched by
    ''' exactly one duct end (its own) and is neither inside an air handler nor on a grill. For
    ''' example, if duct A runs from P to Q and Q is shared with B, the count at P is 1, so A is a
    ''' terminal unless P is on a handler or a grill.
    ''' </summary>
    Private Shared Function GetAllTerminals(doc As CADDocument) As EntityCollection
        Dim ducts = doc.AllDucts()
        Dim airHandlers As EntityCollection = doc.GetEntitiesByType(GetType(AirHandler))
        Dim airGrills As EntityCollection = doc.GetEntitiesByType(GetType(AirGrill))
        Dim terminals = New EntityCollection
        For Each duct As AirDuct In ducts
            If NumberOfConnectedDucts(duct.Path.StartPoint, ducts) = 1 AndAlso
                IsValidTerminalPoint(duct.Path.StartPoint, ducts, airHandlers, airGrills) Then
                terminals.Add(duct)
            ElseIf NumberOfConnectedDucts(duct.Path.EndPoint, ducts) = 1 AndAlso
            IsValidTerminalPoint(duct.Path.EndPoint, ducts, airHandlers, airGrills) Then
                terminals.Add(duct)
            End If
        Next
        Return terminals
    End Function

    ''' <summary>
    ''' Every duct end that matches exactly in 3D adds one. A duct whose start and end are both at
    ''' pt therefore adds two.
    ''' </summary>
    Private Shared Function NumberOfConnectedDucts(pt As PointG, ducts As PathEntityCollection(Of AirDuct)) As Integer
        Dim count = 0
        For Each duct As AirDuct In ducts
            If duct.Path.StartPoint.Equals3D(pt) Then
                count += 1
            End If
            If duct.Path.EndPoint.Equals3D(pt) Then
                count += 1
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' The point is reduced to a zero-size 2D rectangle to test it against the air handlers (passed
    ''' in as terminals). It is a valid terminal point only if no handler intersects it and no grill
    ''' point equals it in 3D.
    ''' </summary>
    Private Shared Function IsValidTerminalPoint(pt As PointG, ducts As PathEntityCollection(Of AirDuct), terminals As EntityCollection, grills As EntityCollection) As Boolean
        If Not terminals.IntersectsWith(New RectangleF(pt.ToPointF, New SizeF(0.0F, 0.0F))) Then
            ' need to identify terminal points...
            For Each grill As AirGrill In grills
                If pt.Equals3D(grill.Point) Then
                    Return False
                End If
            Next
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The copy lets every unordered pair be visited once. Removing the current duct before the
    ''' inner loop means that for A, B and C the pairs are (A,B), (A,C) and (B,C).
    ''' </summary>
    Private Shared Sub CheckForMissingConnections(ducts As PathEntityCollection(Of AirDuct))
        Dim newducts As PathEntityCollection(Of AirDuct) = ducts.ShallowCopy()
        For Each duct As AirDuct In ducts
            newducts.Remove(duct)
            For Each otherduct As AirDuct In newducts
                MergeConstrolPointData(duct, otherduct)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only otherduct is changed. If one of its ends is close to an end of duct (IsEqualTo true,
    ''' Equals3D false), that end of duct is prepended or appended to otherduct's control points, so
    ''' otherduct reaches it exactly.
    ''' </summary>
    Private Shared Sub MergeConstrolPointData(duct As AirDuct, otherduct As AirDuct)
        Dim ptA = otherduct.Path.StartPoint
        Dim ptB = otherduct.Path.EndPoint
        ' Ducts whose start and end compare equal are skipped.
        If ptA.IsEqualTo(ptB) Then Exit Sub

        ' The start of duct is checked first. Each branch exits, so at most one point is added per
        ' call.
        Dim pt1 As PointG = duct.Path.StartPoint
        If IsTouchingD(pt1, otherduct) Then
            ' check if otherduct endpoints are the same as the 
            ' otherduct...
            If otherduct.Path.StartPoint.IsEqualTo(pt1) AndAlso
                Not otherduct.Path.StartPoint.Equals3D(pt1) Then
                otherduct.Path.ControlPoints.AddFirst(pt1)
                Exit Sub
            End If
            If otherduct.Path.EndPoint.IsEqualTo(pt1) AndAlso
                Not otherduct.Path.EndPoint.Equals3D(pt1) Then
                otherduct.Path.ControlPoints.Add(pt1)
                Exit Sub
            End If
        End If

        ' The end of duct is checked only when its start caused no change.
        pt1 = duct.Path.EndPoint
        If IsTouchingD(pt1, otherduct) Then
            ' check if otherduct endpoints are the same as the 
            ' otherduct...
            If otherduct.Path.StartPoint.IsEqualTo(pt1) AndAlso
                Not otherduct.Path.StartPoint.Equals3D(pt1) Then
                otherduct.Path.ControlPoints.AddFirst(pt1)
                Exit Sub
            End If
            If otherduct.Path.EndPoint.IsEqualTo(pt1) AndAlso
                Not otherduct.Path.EndPoint.Equals3D(pt1) Then
                otherduct.Path.ControlPoints.Add(pt1)
                Exit Sub
            End If
        End If


    End Sub

    ''' <summary>
    ''' True only for a near miss: an end that matches under IsEqualTo but not exactly in 3D. Ends
    ''' that already coincide exactly return False, because no joining is needed.
    ''' </summary>
    Private Shared Function IsTouchingD(pt As PointG, duct As AirDuct) As Boolean
        If duct.Path.StartPoint.IsEqualTo(pt) AndAlso Not duct.Path.StartPoint.Equals3D(pt) Then
            Return True
        ElseIf duct.Path.EndPoint.IsEqualTo(pt) AndAlso Not duct.Path.EndPoint.Equals3D(pt) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A duct is queued when none of its control points lies outside every air handler, so
    ''' hasTerminal becomes True only on finding such a point. A duct with no control points is
    ''' therefore queued.
    ''' </summary>
    Private Shared Sub CheckForDuctsWithoutGrills(doc As CADDocument)
        doc.UndoManager.DisableUndoTracking = True
        Dim airHandlers As EntityCollection = doc.GetEntitiesByType(GetType(AirHandler))
        ' Deletions wait until the loops end, so doc.AllDucts is not changed while it is being
        ' enumerated.
        Dim deleteDucts As New Collection
        For Each ah As AirHandler In airHandlers
            For Each duct As AirDuct In doc.AllDucts()
                Dim hasTerminal As Boolean = False
                ' check for terminal
                For Each pt As PointG In duct.Path.ControlPoints
                    If FindConnectorAtPointFast(pt, airHandlers) Is Nothing Then
                        hasTerminal = True
                        Exit For
                    End If
                Next
                If Not hasTerminal Then
                    deleteDucts.Add(duct)
                End If
            Next
        Next
        For Each ah As AirDuct In deleteDucts
            ah.Delete()
        Next
        doc.UndoManager.DisableUndoTracking = False

    End Sub


    ''' <summary>
    ''' The ductNetwork collection is shared across all grills as the exclude set. The first grill
    ''' to reach a duct claims it, and supply grills run before return grills, so a duct reachable
    ''' from both ends up tagged as supply.
    ''' </summary>
    Private Shared Sub UpdateEndPointConnections(doc As CADDocument)
        CheckForDuctsWithoutGrills(doc)

        Dim ductNetwork As New PathEntityCollection(Of AirDuct)
        Dim allDucts = doc.AllDucts()
        Dim airhandlers As EntityCollection = doc.GetEntitiesByType(GetType(AirHandler))
        For Each grill As SupplyAirGrill In doc.GetEntitiesByType(GetType(SupplyAirGrill))
            CheckTerminalConnections(grill.Point,
                allDucts, airhandlers, ConnectorFlowDirection.FlowOutOfNode, ConnectorSystemSubType.DuctHVACSupply,
                ductNetwork)
        Next

        For Each grill As ReturnAirGrill In doc.GetEntitiesByType(GetType(ReturnAirGrill))
            CheckTerminalConnections(grill.Point,
                allDucts, airhandlers, ConnectorFlowDirection.FlowIntoNode, ConnectorSystemSubType.DuctHVACReturn,
                ductNetwork)

        Next

    End Sub

    ''' <summary>
    ''' Walks depth-first outward from a grill point. Each unexcluded duct at pt gets the flow
    ''' direction and system (bypass ducts keep theirs). The walk then continues from the duct's far
    ''' end, and a branch stops when that far end lies inside an air handler.
    ''' </summary>
    Private Shared Sub CheckTerminalConnections(pt As PointG, ducts As PathEntityCollection(Of AirDuct),
                                                airhandlers As EntityCollection,
                                            flowDirection As ConnectorFlowDirection,
                                            systemSubType As ConnectorSystemSubType,
                                                exclude As PathEntityCollection(Of AirDuct))
        Dim connections As PathEntityCollection(Of AirDuct) = ducts.FindEntitiesAtPoint(pt, exclude)
        Dim islast = False
        If connections.Count > 0 Then
            For Each duct As AirDuct In connections
                If Not duct.IsBypassDuct Then
                    duct.DuctFlow = flowDirection
                    duct.PathSystem = systemSubType
                End If
                ' The duct is excluded before recursion, so loops in the duct graph end and no
                ' duct is retagged.
                exclude.Add(duct)
                Dim pt2 As PointG
                ' If the duct ends at pt, its far end is the start and islast is True. A handler
                ' point reached that way is prepended; otherwise it is appended.
                If duct.Path.EndPoint.Equals3D(pt) Then
                    pt2 = duct.Path.StartPoint
                    islast = True
                Else
                    pt2 = duct.Path.EndPoint
                    islast = False
                End If
                ' FindConnectorAtPointFast returns Nothing when pt2 is outside every handler, so
                ' tracing goes on from pt2.
                Dim ah = FindConnectorAtPointFast(pt2, airhandlers)
                If ah Is Nothing Then
                    CheckTerminalConnections(pt2, ducts, airhandlers, flowDirection, systemSubType, exclude)
                Else
                    ' The duct is extended to the handler's point only when its far end lies
                    ' inside the handler but not on that point.
                    If Not pt2.IsEqualTo(ah.Point) Then
                        ' set terminal
                        If islast Then
                            duct.Path.ControlPoints.AddFirst(ah.Point)
                        Else
                            duct.Path.ControlPoints.Add(ah.Point)
                        End If
                        ' The view is refreshed after the duct geometry changes.
                        App.AW.InvokeRefreshView()

                    End If

                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Returns the first handler in collection order whose ContainsPoint accepts the point, or
    ''' Nothing.
    ''' </summary>
    Private Shared Function FindConnectorAtPointFast(pt0 As PointG, connectors As EntityCollection) As AirHandler
        For Each connector As AirHandler In connectors
            If connector.ContainsPoint(pt0) Then
                Return connector

            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' All supply grill loads on each floorplan are reset first, so grills outside any loaded room
    ''' stay at zero.
    ''' </summary>
    Public Shared Sub UpdateSupplyGrills(doc As CADDocument)
        For Each fp As FloorplanDrawing In doc.Floorplans
            Dim grills As EntityCollection = fp.Entities.EntitiesByType(GetType(SupplyAirGrill))
            For Each supplygrill As SupplyAirGrill In grills
                supplygrill.HeatingLoad = UnitPower.Zero
                supplygrill.CoolingLoad = UnitPower.Zero
            Next
            For Each fpRoom As Room In fp.Rooms
                grills = SupplyGrillAutoLayout.FindAirGrillsInRoom(fpRoom)
                ' Requiring at least one grill avoids dividing by zero. Rooms without a JZoneLoad
                ' leave their grills at zero.
                If grills.Count > 0 AndAlso fpRoom.JZoneLoad IsNot Nothing Then
                    For Each supplygrill As SupplyAirGrill In grills
                        ' The sensible-less-radiant loads are split evenly. A 6000 Btu/h winter
                        ' load over 3 grills gives 2000 Btu/h each.
                        supplygrill.HeatingLoad = fpRoom.JZoneLoad.Winter.TotalSensibleLessRadiantLoad / grills.Count
                        supplygrill.CoolingLoad = fpRoom.JZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLessRadiantLoad / grills.Count
                        ' Estimated CFM is set only on grills without an AirHandler. Grills with
                        ' one get CFM later from the evaluated duct model in CreateDuctModel.
                        If supplygrill.AirHandler Is Nothing Then
                            supplygrill.CoolingCFM = fpRoom.JZoneLoad.Rooms.EstimatedCoolingCFM / grills.Count
                            supplygrill.HeatingCFM = fpRoom.JZoneLoad.Rooms.EstimatedHeatingCFM / grills.Count
                        End If
                        ' A return grill is set up when none exists or AutoReturn is on.
                        If (supplygrill.ReturnAirGrill Is Nothing) OrElse supplygrill.AutoReturn Then
                            SupplyGrillAutoLayout.SetupReturnGrill(supplygrill)
                        End If
                    Next
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' mainducts is shared by the supply and return passes and by CheckforMainDucts, so a duct
    ''' claimed once is not walked again.
    ''' </summary>
    Public Shared Sub CreateDuctModel(ah As AirHandler)
        Dim allducts As PathEntityCollection(Of AirDuct) = ah.Document.AllDucts
        Dim mainducts As New DuctCollection
        Dim supplyducts As New DuctCollection
        Dim returnducts As New DuctCollection

        ' Only non-bypass ducts already tagged as supply during validation qualify at outlet
        ' connectors.
        For Each outconn As Connector In ah.Connectors.FlowOutConnectors
            Dim connectedducts = allducts.FindPipesAtPoint(outconn.Point)
            If connectedducts.Count > 0 Then
                For Each cadDuct As AirDuct In connectedducts
                    If Not cadDuct.IsBypassDuct AndAlso cadDuct.PathSystem = ConnectorSystemSubType.DuctHVACSupply Then
                        mainducts.Add(cadDuct)
                        cadDuct.DuctFlow = ConnectorFlowDirection.FlowOutOfNode
                        cadDuct.PathSystem = ConnectorSystemSubType.DuctHVACSupply
                        supplyducts.Add(cadDuct)
                        ' The path is reversed so it starts at the connector. CheckforMainDucts
                        ' continues from EndPoint, and the model's branches follow this
                        ' orientation.
                        If Not cadDuct.Path.StartPoint.Equals3D(outconn.Point) Then
                            cadDuct.Path.Reverse()
                        End If
                        CheckforMainDucts(cadDuct, allducts, mainducts)
                    End If
                Next
            End If
        Next
        ' The return pass mirrors the supply pass, using inlet connectors and ducts tagged as
        ' return.
        For Each inconn As Connector In ah.Connectors.FlowInConnectors
            Dim connectedducts = allducts.FindPipesAtPoint(inconn.Point)
            If connectedducts.Count > 0 Then
                For Each cadDuct As AirDuct In connectedducts

                    If Not cadDuct.IsBypassDuct AndAlso cadDuct.PathSystem = ConnectorSystemSubType.DuctHVACReturn Then
                        mainducts.Add(cadDuct)
                        cadDuct.DuctFlow = ConnectorFlowDirection.FlowIntoNode
                        cadDuct.PathSystem = ConnectorSystemSubType.DuctHVACReturn
                        returnducts.Add(cadDuct)
                        If Not cadDuct.Path.StartPoint.Equals3D(inconn.Point) Then
                            cadDuct.Path.Reverse()
                        End If
                        CheckforMainDucts(cadDuct, allducts, mainducts)
                    End If
                Next
            End If
        Next

        ' need to add a duct system for the airhandler...
        Dim ductsystem As New Duct.AirHandler
        ductsystem.Block_HeatingLoad = 10000 * UnitPower.Btu_per_Hour
        ductsystem.Block_CoolingLoad = UnitPower.Zero

        ' set static pressure...
        ductsystem.ESP = ah.ESP
        ' Heating flow and cooling flow both use the blower capacity.
        ductsystem.HeatingFlow = ah.BlowerCapacity
        ductsystem.CoolingFlow = ah.BlowerCapacity
        ' The block heating load is replaced here by the heat-loss summary's forced-air load. The
        ' block cooling load stays zero.
        ductsystem.Block_HeatingLoad = App.AW.CurrentDocument.GetHeatlossSummary.ForcedAirLoad

        ' add supply ducts and return ducts
        Dim AppliedSupplyDucts As New DuctCollection

        ' AppliedSupplyDucts is shared across all trunks, so a branch reachable from two trunks is
        ' modeled only once.
        For Each cadDuct As AirDuct In supplyducts
            If Not cadDuct.IsBypassDuct Then
                AppliedSupplyDucts.Add(cadDuct)
                ' Each trunk is modeled as a round spiral galvanized hanging duct with the CAD
                ' duct's design length. Source links the model back to its CAD duct for
                ' write-back.
                Dim ductModel As New Duct.Duct(Duct.DuctType.HangingDuct, cadDuct.DesignLength, Duct.DuctShape.RoundDuct, Duct.DuctMaterial.SpirialGalvanizedSteel)
                ductModel.Source = cadDuct
                ductsystem.SupplyDucts.Add(ductModel)
                AddApplieBranches(cadDuct, ductModel, AppliedSupplyDucts)
            End If
        Next

        Dim AppliedReturnDucts As New DuctCollection
        For Each cadDuct As AirDuct In returnducts
            If Not cadDuct.IsBypassDuct Then
                AppliedReturnDucts.Add(cadDuct)
                Dim ductModel As New Duct.Duct(Duct.DuctType.HangingDuct, cadDuct.DesignLength, Duct.DuctShape.RoundDuct, Duct.DuctMaterial.SpirialGalvanizedSteel)
                ductModel.Source = cadDuct
                ductsystem.ReturnDucts.Add(ductModel)
                AddReturnApplieBranches(cadDuct, ductModel, AppliedReturnDucts)
            End If
        Next

        ' Evaluate fills in the flows, sizes and velocities that are read back below.
        Duct.Calculations.Evaluate(ductsystem)
        ' map back to the model (AirDuct)
        ah.TEL = ductsystem.TELTotal
        ah.FrictionRate = ductsystem.FrictionRate
        For Each ductModel As Duct.Duct In ductsystem.AllDownstreamSupplyDucts
            If ductModel.Source IsNot Nothing Then
                Dim cadDuct As AirDuct = ductModel.Source
                cadDuct.DesignFlow = ductModel.DesignFlow
                ' A computed size of 100 ft² or more is not applied. For example, 150 ft² leaves
                ' the duct with an empty DuctSize and zero velocity.
                If ductModel.FinalSize.Area < 100 * UnitArea.Feet2 Then
                    cadDuct.DuctSize = ductModel.FinalSize
                    cadDuct.DesignVelocity = ductModel.Velocity
                Else
                    cadDuct.DuctSize = New Duct.DuctSize
                    cadDuct.DesignVelocity = UnitVelocity.Zero
                End If
                ' Terminal CFM is copied only when both the CAD duct and the model have a terminal
                ' and that flow is set.
                If cadDuct.AirTerminal IsNot Nothing And ductModel.AirTerminal IsNot Nothing Then
                    If ductModel.AirTerminal.CoolingFlow IsNot Nothing Then
                        cadDuct.AirTerminal.CoolingCFM = ductModel.AirTerminal.CoolingFlow
                    End If
                    If ductModel.AirTerminal.HeatingFlow IsNot Nothing Then
                        cadDuct.AirTerminal.HeatingCFM = ductModel.AirTerminal.HeatingFlow
                    End If
                End If
            End If
        Next
        ' Return ducts are written back the same way as supply ducts.
        For Each ductModel As Duct.Duct In ductsystem.AllDownstreamReturnDucts
            If ductModel.Source IsNot Nothing Then
                Dim cadDuct As AirDuct = ductModel.Source
                cadDuct.DesignFlow = ductModel.DesignFlow
                If ductModel.FinalSize.Area < 100 * UnitArea.Feet2 Then
                    cadDuct.DuctSize = ductModel.FinalSize
                    cadDuct.DesignVelocity = ductModel.Velocity
                Else
                    cadDuct.DuctSize = New Duct.DuctSize
                    cadDuct.DesignVelocity = UnitVelocity.Zero
                End If
                If cadDuct.AirTerminal IsNot Nothing And ductModel.AirTerminal IsNot Nothing Then
                    If ductModel.AirTerminal.CoolingFlow IsNot Nothing Then
                        cadDuct.AirTerminal.CoolingCFM = ductModel.AirTerminal.CoolingFlow
                    End If
                    If ductModel.AirTerminal.HeatingFlow IsNot Nothing Then
                        cadDuct.AirTerminal.HeatingCFM = ductModel.AirTerminal.HeatingFlow
                    End If
                End If
            End If
        Next


    End Sub

    ' add any runout branches to the modeled ducts
    Private Shared Sub AddApplieBranches(cadDuct As AirDuct, ductmodel As Duct.Duct, ductCollection As DuctCollection)
        ' keep the topology of the model intact...
        For Each branch As AirDuct In cadDuct.PipesAtEnd
            ' Each non-bypass branch at this duct's end that has not already been modeled becomes
            ' a runout of the parent model with the branch's design length, then is walked
            ' recursively. Adding it to the collection first stops it being modeled twice.
            If Not branch.IsBypassDuct And Not ductCollection.Contains(branch) Then
                Dim model = ductmodel.AddRunout("test", branch.DesignLength)
                model.Source = branch
                ductCollection.Add(branch)
                AddApplieBranches(branch, model, ductCollection)
            End If
        Next
        ' add terminal at the end of the branch, if needed
        If cadDuct.PipesAtEnd.Count = 0 AndAlso cadDuct.AirTerminal IsNot Nothing Then
            ' Only leaf ducts get a terminal. It carries the grill's ID and heating load and, for
            ' a supply grill with a return grill, that return's ID.
            ductmodel.AirTerminal = New Duct.AirTerminal(cadDuct.AirTerminal.ID.ToString)
            ductmodel.AirTerminal.HeatingLoad = cadDuct.AirTerminal.HeatingLoad
            Dim grill = TryCast(cadDuct.AirTerminal, SupplyAirGrill)
            If grill IsNot Nothing AndAlso grill.ReturnAirGrill IsNot Nothing Then
                ductmodel.AirTerminal.AssociatedReturnID = grill.ReturnAirGrill.ID.ToString
            End If

        End If
    End Sub

    ''' <summary>
    ''' Walks return branches the same way as AddApplieBranches, but the terminal is given no
    ''' associated return ID.
    ''' </summary>
    Private Shared Sub AddReturnApplieBranches(cadDuct As AirDuct, ductmodel As Duct.Duct, ductCollection As DuctCollection)
        ' keep the topology of the model intact...
        For Each branch As AirDuct In cadDuct.PipesAtEnd
            If Not branch.IsBypassDuct And Not ductCollection.Contains(branch) Then
                Dim model = ductmodel.AddRunout("test", branch.DesignLength)
                model.Source = branch
                ductCollection.Add(branch)
                AddReturnApplieBranches(branch, model, ductCollection)
            End If
        Next
        ' add terminal at the end of the branch, if needed
        If cadDuct.PipesAtEnd.Count = 0 AndAlso cadDuct.AirTerminal IsNot Nothing Then
            ductmodel.AirTerminal = New Duct.AirTerminal(cadDuct.AirTerminal.ID.ToString)
            ductmodel.AirTerminal.HeatingLoad = cadDuct.AirTerminal.HeatingLoad
            ductmodel.AirTerminal.ID = cadDuct.AirTerminal.ID.ToString

        End If
    End Sub


    ''' <summary>
    ''' At the parent's end point, a result of more than one duct means a junction. Each other
    ''' non-bypass, unclaimed duct there inherits the parent's flow and system, is oriented to start
    ''' at that point, and is followed recursively.
    ''' </summary>
    Private Shared Sub CheckforMainDucts(parentDuct As AirDuct, ducts As PathEntityCollection(Of AirDuct), mainducts As DuctCollection)
        Dim ductspoint = ducts.FindPipesAtPoint(parentDuct.Path.EndPoint)
        If ductspoint.Count > 1 Then
            For Each coduct As AirDuct In ductspoint
                If coduct IsNot parentDuct And Not coduct.IsBypassDuct AndAlso
                    Not mainducts.Contains(coduct) Then
                    mainducts.Add(coduct)
                    coduct.DuctFlow = parentDuct.DuctFlow
                    coduct.PathSystem = parentDuct.PathSystem
                    If Not coduct.Path.StartPoint.Equals3D(parentDuct.Path.EndPoint) Then
                        coduct.Path.Reverse()
                    End If
                    CheckforMainDucts(coduct, ducts, mainducts)
                End If
            Next
        Else
            ' check for terminals at the end of the ducts
            Dim pt = parentDuct.Path.EndPoint
            ' With no junction, a grill whose first connector sits exactly on the end point
            ' becomes the duct's AirTerminal. If several match, the last one wins.
            For Each grill As AirGrill In parentDuct.Document.Floorplans.Entities.FilterByInterface(GetType(AirGrill))
                If grill.Connectors.First.Point.Equals3D(pt) Then
                    parentDuct.AirTerminal = grill
                End If
            Next

        End If
    End Sub


End Class
