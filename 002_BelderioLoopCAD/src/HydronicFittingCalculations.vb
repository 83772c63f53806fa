Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant.CADRadiantCalculations
Imports Belderio.LoopCAD.LoopSmartParts
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.Radiant
Imports Belderio.Units
Imports System.Windows.Forms
''' <summary>
''' Calculates hydronic boiler generated fittings.
''' </summary>
Public Class HydronicFittingCalculations
    ''' <summary>
    ''' Plumbing data items
    ''' </summary>
    Private _plumbingData As Fittings.PlumbingData
    ''' <summary>
    ''' Connector system we are working within
    ''' </summary>
    Private _domain As ConnectorSystemDomain
    '
    Sub New(data As Fittings.PlumbingData, domain As ConnectorSystemDomain)
        ' The catalog and domain are fixed for the life of the object. Every tube type and fitting
        ' lookup below uses this catalog, and pipe passes only visit pipes of this domain.
        _plumbingData = data
        _domain = domain
    End Sub

    ''' <summary>
    ''' Removes the plumbing manifolds that have no connectors
    ''' </summary>
    ''' <param name="doc">The document being refreshed</param>
    Private Sub RemovePipingManifolds(ByVal doc As CADDocument)
        Dim manifolds As EntityCollection = doc.GetEntitiesByType(GetType(PlumbingManifold))
        For Each manifold As PlumbingManifold In manifolds
            If manifold.ManifoldConnectors.Count = 0 Then
                ' Each empty manifold is deleted in its own transaction, so each removal is
                ' committed as a separate step.
                Belderio.CAD.Application.App.AW.BeginTransaction("Remove Invalid Manifold")
                manifold.Delete()
                Belderio.CAD.Application.App.AW.CommitTransaction()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Updates the size labels of the pipes
    ''' </summary>
    ''' <param name="doc">The document being updated</param>
    Public Sub UpdatePipeLabels(ByVal doc As CADDocument)
        ' Pipes supplied by others read "By Others". Pipes whose tube type is missing or not in
        ' the catalog read "N/A". All others show the nominal size followed by the drawn length
        ' and any additional length.
        For Each p As Pipe In doc.AllPipes(_domain)
            If Not p.SuppliedByOthers Then
                If p.TubeTypeID IsNot Nothing AndAlso _plumbingData.TubeTypes.Contains(p.TubeTypeID) Then
                    Dim lengthText As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(p.DrawingLength)
                    Dim additionalText As String
                    ' Additional length is only shown when it is strictly positive. Zero gives a
                    ' label with the drawn length alone.
                    If p.AdditionalLength > UnitLength.Zero Then
                        additionalText = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(p.AdditionalLength)
                    Else
                        additionalText = String.Empty
                    End If
                    Dim tt As TubeType = _plumbingData.TubeTypes(p.TubeTypeID)
                    If additionalText <> String.Empty Then
                        ' The label reads size(drawn + additional), for example 3/4(12 ft + 3 ft);
                        ' the exact length text comes from the circuit length template.
                        p.PipeSizeLabel = tt.NominalSize.Text & "(" & lengthText & " + " & additionalText & ")"
                    Else
                        p.PipeSizeLabel = tt.NominalSize.Text & "(" & lengthText & ")"
                    End If
                    ' NominalSize is only updated for pipes with a catalog tube type. "N/A" and
                    ' "By Others" pipes keep their previous size.
                    p.NominalSize = tt.NominalSize
                Else
                    p.PipeSizeLabel = "N/A"
                End If
            Else
                p.PipeSizeLabel = "By Others"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Start by refreshing the pipes and fittings
    ''' </summary>
    ''' <param name="doc">The document being refreshed</param>
    Public Sub RefreshPipesAndFittings(ByVal doc As CADDocument)
        'V2021006: Remove any invalid manifolds
        RemovePipingManifolds(doc)
        '
        'V20221006: Refresh the pipe connector tubetypes based on list ID
        '
        Dim pipes As PipeCollection = doc.AllPipes(_domain)
        ' This pass must finish before fitting selection. The tee and elbow routines read the
        ' TubeTypeID and SuppliedByOthers values settled here, and they add to the
        ' FittingHeadlossData cleared here.
        For Each p As Pipe In pipes
            '
            'Clear out the pipe footnotes
            p.FittingHeadlossData.Clear()
            ' A missing flow rate is treated as zero so auto sizing always receives a value.
            If p.FlowRate Is Nothing Then p.FlowRate = UnitVolumetricFlowRate.Zero
            If p.AutoSize Then
                'Auto sizing
                Dim t As TubeType = LoopCADAddOnBase.RadiantCalculations.AutoSizeSupplyReturnTubing(Nothing, doc.RadiantDesignDefaults.AutoPipeSizingSettings, p.TubeFamilyID, p.FlowRate)
                ' The fallback order is: the tube sized within the pipe's family; if none and the
                ' family is not in the catalog, the first catalog family is sized instead;
                ' otherwise the pipe is marked as supplied by others.
                If t IsNot Nothing Then
                    p.TubeTypeID = t.ID
                ElseIf _plumbingData.TubeTypes.TubeFamilies.Contains(p.TubeFamilyID) = False Then
                    p.TubeFamilyID = _plumbingData.TubeTypes.TubeFamilies(0).ID
                    t = LoopCADAddOnBase.RadiantCalculations.AutoSizeSupplyReturnTubing(Nothing, doc.RadiantDesignDefaults.AutoPipeSizingSettings, p.TubeFamilyID, p.FlowRate)
                    p.TubeTypeID = If(t IsNot Nothing, t.ID, "OTHERS")
                Else
                    p.TubeTypeID = "OTHERS"
                    p.SuppliedByOthers = True
                End If
            End If
            ' An empty tube type takes the first tube type the catalog returns for the pipe's
            ' family.
            If p.TubeTypeID = String.Empty AndAlso _plumbingData.TubeTypes.TubeFamilies.Contains(p.TubeFamilyID) Then p.TubeTypeID = _plumbingData.TubeTypes.Query(p.TubeFamilyID)(0).ID
            ' A tube type that is neither "OTHERS", empty, nor in the catalog leaves
            ' SuppliedByOthers unchanged.
            If p.TubeTypeID = "OTHERS" Or p.TubeTypeID = String.Empty Then
                'Pipe supplied by others
                p.SuppliedByOthers = True
            ElseIf p.TubeTypeID IsNot Nothing AndAlso _plumbingData.TubeTypes.Contains(p.TubeTypeID) Then
                p.SuppliedByOthers = False
            End If
        Next
        '
        Dim pathNodes As PathNetworkNodeCollection = PathNetwork.CreateMainNetwork(doc, ConnectorSystemDomain.Heating).Nodes

        'Clear existing data, error flag when refreshing
        For Each ipnode As PipeNetworkNodeEntity In pathNodes
            ' State from the previous refresh is cleared so a node that no longer gets a fitting
            ' does not keep an old fitting, text or error flag.
            ipnode.AdditionalData.Clear()
            ipnode.ErrorFlag = False
            ipnode.Data = Nothing
        Next
        '
        'Create a copy of the supply return defaults. We don't want to select fittings from the catalog if the user has
        'not used them on the drawing. Hydronic manifolds are special cases. In a case where the user has not specified
        'fittings for a supply return pipes then they probably don't have tees in the catalog which they can't use.
        Dim sdefaults As New Belderio.CAD.Document.SupplyReturn.SupplyReturnDefaults
        ' Round-tripping through SaveState gives a separate copy, and fitting selection reads
        ' preferences from it, not from the document's object. The network above is always built
        ' for the heating domain, independent of the domain passed to the constructor.
        sdefaults.RestoreState(doc.RadiantDesignDefaults.SupplyReturnDefaults.SaveState)
        ' Tees are handled before elbows and couplings, so tee headloss entries are added to the
        ' pipes first.
        Fitting3Way(pathNodes.FilterToDegree(3), sdefaults)
        '
        '
        'Elbow Calculations in separate routine
        Fitting2Way(pathNodes.FilterToDegree(2), sdefaults, doc.PlumbingDefaults.ElbowSelectionThreshold)
    End Sub
    '
    ''' <summary>
    ''' Evaluates all three way fittings based on the angle formed between the lines
    ''' </summary>
    ''' <param name="pathNetworkNodeCollection"></param>
    ''' <param name="supplyReturnDefaults"></param>
    Private Sub Fitting3Way(pathNetworkNodeCollection As PathNetworkNodeCollection,
                            supplyReturnDefaults As Belderio.CAD.Document.SupplyReturn.SupplyReturnDefaults)
        '
        'Track which pipes are in the three way fitting
        Dim va As Pipe = Nothing
        Dim vb As Pipe = Nothing
        Dim vc As Pipe = Nothing
        For Each itpnode As PathNetworkNode In pathNetworkNodeCollection
            '
            'Clear the current custom description
            itpnode.CustomFittingDescription = String.Empty
            '
            'Tube type options include:
            'A tee or a tee with one of the pipes removed. 
            'The methodology is for every path, attempt to find a three way fitting, if not
            Dim va1 As Pipe = CType(itpnode.AllPaths(0), Pipe)
            Dim ttva As TubeType = Nothing
            If _plumbingData.TubeTypes.Contains(va1.TubeTypeID) Then
                ttva = _plumbingData.TubeTypes(va1.TubeTypeID)
            End If
            Dim vb1 As Pipe = CType(itpnode.AllPaths(1), Pipe)
            Dim ttvb As TubeType = Nothing
            If _plumbingData.TubeTypes.Contains(vb1.TubeTypeID) Then
                ttvb = _plumbingData.TubeTypes(vb1.TubeTypeID)
            End If
            Dim vc1 As Pipe = CType(itpnode.AllPaths(2), Pipe)
            Dim ttvc As TubeType = Nothing
            If _plumbingData.TubeTypes.Contains(vc1.TubeTypeID) Then
                ttvc = _plumbingData.TubeTypes(vc1.TubeTypeID)
            End If
            '
            If ttva Is Nothing Or ttvb Is Nothing Or ttvc Is Nothing _
                Or va1.SuppliedByOthers Or vb1.SuppliedByOthers Or vc1.SuppliedByOthers Then
                'One of the pipes is missing
                itpnode.Data = Nothing
                ' The node is flagged as an error when any of its three pipes lacks a catalog tube
                ' type or is supplied by others.
                itpnode.Text = "N/A"
                itpnode.ErrorFlag = True
            Else
                Dim selectedFamilyID As String = String.Empty
                ' A preferred fitting family is passed only when all three pipes share one tube
                ' family and the defaults hold a preference for that family's fitting group.
                ' Otherwise an empty ID is passed.
                If ttva.TubeTypeFamily.ID = ttvb.TubeTypeFamily.ID And
                    ttva.TubeTypeFamily.ID = ttvc.TubeTypeFamily.ID Then
                    If supplyReturnDefaults.SRDrawingFittingFamilyPrefs.Contains(ttva.TubeTypeFamily.FittingGroup.ID) = True Then
                        selectedFamilyID = supplyReturnDefaults.SRDrawingFittingFamilyPrefs(ttva.TubeTypeFamily.FittingGroup.ID).FittingFamilyID
                    Else
                        selectedFamilyID = String.Empty
                    End If
                Else
                    selectedFamilyID = String.Empty
                End If
                '
                itpnode.ErrorFlag = False
                'Three path degree fitting found
                Dim vectora As Vector = itpnode.VectorForPath(itpnode.AllPaths(0)).UnitVector
                ' Unit vectors make each dot product the cosine of the angle between two paths.
                ' Taking the absolute value treats same and opposite directions alike: 1 for
                ' collinear, 0 for perpendicular.
                Dim vectorb As Vector = itpnode.VectorForPath(itpnode.AllPaths(1)).UnitVector
                Dim vectorc As Vector = itpnode.VectorForPath(itpnode.AllPaths(2)).UnitVector
                '
                Dim dota As Double = Math.Abs(vectora.dotproduct(vectorb))
                Dim dotb As Double = Math.Abs(vectora.dotproduct(vectorc))
                Dim dotc As Double = Math.Abs(vectorb.dotproduct(vectorc))
                ' The run is the pair with the largest |cos|, which must exceed 0.6 (within about
                ' 53 degrees of collinear) while another pair is below 0.4 (more than about 66
                ' degrees off). A straight run with a square branch gives 1, 0 and 0.
                Dim tta As TubeType = Nothing
                Dim ttb As TubeType = Nothing
                Dim ttc As TubeType = Nothing
                '
                If dota > dotb And dota > dotc And dota > 0.6 And (dotb < 0.4 Or dotc < 0.4) Then
                    '
                    'a is the run
                    ttb = ttva
                    ' Roles passed on are as follows. tta is the branch and ttb and ttc are the
                    ' run pipes; va and vb are the run pipes and vc is the branch, matching Tee-A,
                    ' Tee-B and Tee-C.
                    va = va1
                    ttc = ttvb
                    vb = vb1
                    tta = ttvc
                    vc = vc1
                ElseIf dotb > dota And dotb > dotc And dotb > 0.6 And (dota < 0.4 Or dotc < 0.4) Then
                    'B is the run
                    '
                    ttb = ttva
                    va = va1
                    ttc = ttvc
                    vb = vc1
                    tta = ttvb
                    vc = vb1
                ElseIf dotc >= dota And dotc >= dotb And dotc > 0.6 And (dota < 0.4 Or dotb < 0.4) Then
                    'The 2/3 is the run
                    '
                    ttb = ttvb
                    va = vb1
                    ttc = ttvc
                    vb = vc1
                    tta = ttva
                    vc = va1
                End If
                Dim teeCollection As Fittings.Tee.TeeCollection
                ' When no run is found, ttb stays Nothing and the empty collection leads to the
                ' "Not Found" branch.
                If ttb IsNot Nothing Then
                    teeCollection = _plumbingData.SelectTee(selectedFamilyID, String.Empty, tta, ttb, ttc)
                Else
                    teeCollection = New Fittings.Tee.TeeCollection
                End If
                If teeCollection.Count > 0 Then
                    'Fitting Found
                    itpnode.Data = teeCollection(0)
                    itpnode.Text = teeCollection(0).SizeText
                    itpnode.ErrorFlag = False
                    'Update the fitting description
                    Dim tempTee As Fittings.Tee = teeCollection(0)
                    '
                    'Add all connector fittings to the footnotes list
                    va.FittingHeadlossData.Add("Tee-A", tempTee.ConnectionA.HeadlossData)
                    vb.FittingHeadlossData.Add("Tee-B", tempTee.ConnectionB.HeadlossData)
                    vc.FittingHeadlossData.Add("Tee-C", tempTee.ConnectionTee.HeadlossData)
                Else
                    'Tee was not found in the catalog
                    itpnode.Data = Nothing
                    itpnode.Text = "Not Found"
                    ' The description lists run, run, branch, for example "1 x 1 x 3/4".
                    If ttb IsNot Nothing Then itpnode.CustomFittingDescription = FittingDescriptionNotFound(ttb, ttc, tta)
                    itpnode.ErrorFlag = True
                End If
            End If
        Next


    End Sub
    '
    ''' <summary>
    ''' Evaluates all two way fittings based on the angle formed between the lines
    ''' </summary>
    ''' <param name="pathNetworkNodeCollection">Nodes can be 2 degree or greater.</param>
    ''' <param name="supplyReturnDefaults">Standard supply return defaults</param>
    ''' <param name="nominalPipeSize">The sizing threshold used to decide whether to apply a 90 or elbow.</param>
    '''<remarks>For two way fittings we want to eliminate the non usable values and update the pipe connector fittings.</remarks>
    Private Sub Fitting2Way(pathNetworkNodeCollection As PathNetworkNodeCollection,
                            supplyReturnDefaults As Belderio.CAD.Document.SupplyReturn.SupplyReturnDefaults,
                            nominalPipeSize As NominalPipeSize)
        '
        For Each itpnode As PathNetworkNode In pathNetworkNodeCollection
            '
            'Cannot find fitting if two tube types not specified
            Dim processFitting As Boolean = True
            '
            'Tube type options include:
            '
            Dim va1 As Pipe = CType(itpnode.AllPaths(0), Pipe)
            Dim ttva As TubeType = Nothing
            If _plumbingData.TubeTypes.Contains(va1.TubeTypeID) Then
                ttva = _plumbingData.TubeTypes(va1.TubeTypeID)
            End If
            Dim vb1 As Pipe = CType(itpnode.AllPaths(1), Pipe)
            Dim ttvb As TubeType = Nothing
            If _plumbingData.TubeTypes.Contains(vb1.TubeTypeID) Then
                ttvb = _plumbingData.TubeTypes(vb1.TubeTypeID)
            End If
            '
            If ttva Is Nothing Or ttvb Is Nothing Or va1.SuppliedByOthers Or vb1.SuppliedByOthers Then
                'One of the pipes is missing
                itpnode.Data = Nothing
                ' Unlike tees, a node with a missing or others-supplied pipe gets empty text and
                ' is not flagged here.
                itpnode.Text = String.Empty
            Else
                ' Sizes are listed in path order, for example "1 x 3/4", and prefix the fitting
                ' description in the node text.
                Dim tSizeText As String = ttva.NominalSize.Text & " x " & ttvb.NominalSize.Text
                '
                Dim delta As Double = 0.25
                Dim vectora As Vector = itpnode.VectorForPath(itpnode.AllPaths(0))
                Dim vectorb As Vector = itpnode.VectorForPath(itpnode.AllPaths(1))
                '
                Dim fittings As Fittings.Fitting.FittingCollection = Nothing
                Dim fittingDescription As String = String.Empty
                '
                Dim selectedFamilyID As String
                If ttva.TubeTypeFamily.ID = ttvb.TubeTypeFamily.ID Then
                    If supplyReturnDefaults.SRDrawingFittingFamilyPrefs.Contains(ttva.TubeTypeFamily.FittingGroup.ID) = True Then
                        selectedFamilyID = supplyReturnDefaults.SRDrawingFittingFamilyPrefs(ttva.TubeTypeFamily.FittingGroup.ID).FittingFamilyID
                    Else
                        selectedFamilyID = String.Empty
                    End If
                Else
                    selectedFamilyID = String.Empty
                End If

                '
                'Unit vectors should go more or less in the same direction or in opposite directions.
                Dim uvecta As Vector = vectora.UnitVector()
                Dim uvectorb As Vector = vectorb.UnitVector()
                ' For couplings, a |cos| above 0.8 counts as straight, meaning within about 37
                ' degrees of collinear in either direction.
                Dim Dot As Double = uvecta.dotproduct(uvectorb)
                '
                If Math.Abs(Math.Abs(Dot) - 0.707) < delta Then
                    'An elbow is required
                    fittings = _plumbingData.SelectElbow(selectedFamilyID, String.Empty, ttva, ttvb, 45)
                    ' If the catalog has no 45 elbow, the node falls through to the coupling and
                    ' elbow checks below.
                    If fittings.Count > 0 Then
                        fittingDescription = "45 Elbow"
                    End If
                End If
                '
                If fittings Is Nothing OrElse fittings.Count = 0 Then
                    'Not a 45
                    If Math.Abs(vectora.dotproduct(vectorb)) > 0.8 Then
                        'A coupler may be required 
                        If ttva.ID <> ttvb.ID Or itpnode.IsUserAdded Then
                            'Connector pipes are different, use a coupler fitting
                            fittings = _plumbingData.SelectCoupler(selectedFamilyID, String.Empty, ttva, ttvb)
                            fittingDescription = "Coupling"
                        Else
                            'If the pipes are the same there is probably a smart part in the middle
                            'Remove the fitting, do not proceed
                            fittings = New Fittings.Fitting.FittingCollection
                            ' Equal tube types on a near-straight node that was not user-added get
                            ' no fitting and no error.
                            processFitting = False
                            fittingDescription = String.Empty
                        End If
                    ElseIf ttva.NominalSize >= nominalPipeSize Or ttva.ID <> ttvb.ID Then
                        'Attempt to find an elbow
                        fittings = _plumbingData.SelectElbow(selectedFamilyID, String.Empty, ttva, ttvb)
                        ' Elbows are sought when the first pipe is at or above the threshold size
                        ' or the two tube types differ.
                        fittingDescription = "Elbow"
                    Else
                        'Use no fitting, used a transition smart parts
                        'Remove the fitting, do not proceed
                        fittings = New Fittings.Fitting.FittingCollection
                        ' Bends below the threshold between identical tube types are left with no
                        ' fitting and no error.
                        processFitting = False
                        fittingDescription = String.Empty
                    End If

                End If
                '
                'Fitting Selected
                If processFitting Then
                    ' The first catalog match is used. Its headloss is keyed by description, for
                    ' example "Coupling-A" and "Coupling-B".
                    If fittings IsNot Nothing AndAlso fittings.Count > 0 Then
                        'Fitting Found
                        itpnode.Data = fittings(0)
                        'Fitting description text
                        itpnode.Text = tSizeText & " " & fittingDescription
                        '
                        'Add all connector fittings to the footnotes list
                        va1.FittingHeadlossData.Add(fittingDescription & "-A", fittings(0).ConnectionA.HeadlossData)
                        vb1.FittingHeadlossData.Add(fittingDescription & "-B", fittings(0).ConnectionB.HeadlossData)
                    Else
                        'Drawing fitting not found in the catalog
                        itpnode.Data = Nothing
                        itpnode.Text = "Not Found"
                        itpnode.ErrorFlag = True
                        '20220710: Add to custom fitting description as well.
                        itpnode.CustomFittingDescription = FittingDescriptionNotFound(ttva, ttvb)
                    End If
                Else
                    'Fitting was not processed, no error flag or fitting.
                    itpnode.ErrorFlag = False
                    itpnode.Data = Nothing
                    itpnode.Text = String.Empty
                End If
            End If
        Next
    End Sub
    '
    ''' <summary>
    ''' Create a string containing the drawing fitting information from three tube types
    ''' </summary>
    ''' <param name="primary"></param>
    ''' <param name="trim"></param>
    ''' <param name="secondary"></param>
    ''' <returns></returns>
    Private Function FittingDescriptionNotFound(ByVal primary As TubeType, ByVal trim As TubeType, ByVal secondary As TubeType) As String
        Dim fn As String = String.Empty
        ' Any missing tube type gives a fixed message instead of sizes.
        If primary Is Nothing Or trim Is Nothing Or secondary Is Nothing Then
            Return "Pipe type missing."
        End If

        ' Three tube types give text such as "1 x 1 x 3/4".
        fn = fn & primary.NominalSize.Text & " x "
        fn = fn & trim.NominalSize.Text & " x "
        fn = fn & secondary.NominalSize.Text
        Return fn
    End Function
    '
    ''' <summary>
    ''' Create a string containing the drawing fitting information from two tube types
    ''' </summary>
    ''' <param name="primary"></param>
    ''' <param name="secondary"></param>
    ''' <returns></returns>
    Private Function FittingDescriptionNotFound(ByVal primary As TubeType, ByVal secondary As TubeType) As String
        Dim fn As String = String.Empty
        ' Any exception while building the text returns an empty description instead of
        ' propagating.
        Try
            If primary Is Nothing Or secondary Is Nothing Then
                Return "Pipe type missing."
            End If

            fn = fn & primary.NominalSize.Text & " x "
            fn = fn & secondary.NominalSize.Text
            Return fn
        Catch
            Return String.Empty
        End Try

    End Function

End Class
