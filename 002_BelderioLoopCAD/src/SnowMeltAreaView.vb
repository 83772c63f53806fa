' Wraps a QuickSnowMeltArea model so its name, floorplan, area, loads, circuit and tubing settings
' can be shown and edited as properties, with the text properties formatted and parsed through
' MeasureInputTemplates. Most getters read through the model's FloorHeatingPanel and return
' Nothing, zero or an empty string when the area has no floorplan. Setters that would change the
' circuit layout first check IsCircuitsCustomized; if it is set, they leave the model unchanged
' and show the NotifyUser message instead. Setting FloorplanName moves the model from one
' floorplan's DataEntities to another's and makes the target floorplan current.
Imports Belderio.Units
Imports Belderio.CAD.Application.App
Imports Belderio.CAD.Document
Imports Belderio.Radiant

Public Class SnowMeltAreaView

#Region "Memebers"

    Private _sModel As CAD.Document.QuickSnowMeltArea
#End Region
Sub New()
        _sModel = New QuickSnowMeltArea
End Sub
    ''' <summary>
    ''' Uses the passed area as the model behind every property, while the parameterless constructor
    ''' builds a new QuickSnowMeltArea instead.
    ''' </summary>
    Sub New(ByVal area As QuickSnowMeltArea)
        _sModel = area
    End Sub


    ''' <summary>
    ''' Gives callers the wrapped model, so they can reach it directly after editing it through this
    ''' view.
    ''' </summary>
    ReadOnly Property SourceObject() As QuickSnowMeltArea
        Get
            Return _sModel
        End Get
    End Property

#Region "Properties"
    Property Name() As String
        Get
            Return _sModel.Name
        End Get
        Set(ByVal value As String)
            _sModel.Name = value
        End Set
    End Property
    ''' <summary>
    ''' The Floorplan that this tube line belongs to
    ''' </summary>
    Property FloorplanName() As String
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.Floorplan.Name
            Else
                ' With no floorplan assigned, the getter reports the name of the application's
                ' current floorplan rather than an empty value, so an unplaced area shows the
                ' active floorplan.
                Return AW.CurrentDocument.CurrentFloorplan.Name
            End If
        End Get
        Set(ByVal value As String)
            'set the floorplan.
            If _sModel.Floorplan IsNot Nothing AndAlso _sModel.Floorplan.Name <> value Then
                ' This is reached only when the area already has a floorplan and the new name
                ' differs. The search covers the floorplans of the model's own document, and the
                ' first one whose name matches wins. If no floorplan matches, the set does
                ' nothing, and an area with no floorplan cannot be placed through this setter.
                For Each floorplan In _sModel.ParentDrawing.Document.Floorplans
                    If floorplan.Name = value Then
                        'remove from current floorplan and add to new floorplan then set CADObject floorplan..  all automatcially references
                        _sModel.Floorplan.DataEntities.Remove(_sModel)
                        floorplan.DataEntities.Add(_sModel)
                        _sModel.SetFloorplan(floorplan)
                        ' set the current floorplan to the container floopran. 
                        _sModel.ParentDrawing.Document.CurrentFloorplan = floorplan
                        Exit For
                    End If
                Next
            End If
        End Set
    End Property

    Public Property Area As Measure(Of UnitArea)
        Get
            Return _sModel.Area
        End Get
        Set(ByVal value As Measure(Of UnitArea))
            ' The area can only change while the circuits are not customized. The existing
            ' circuits are then cleared and the panel's tubing area is set to the same value,
            ' keeping the panel in step with the area; otherwise the area stays as it was.
            If Not _sModel.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                _sModel.Area = value
                _sModel.FloorHeatingPanel.Circuits.Clear()
                _sModel.FloorHeatingPanel.TubingArea = value

            Else
                Call NotifyUser()

            End If
        End Set
    End Property

    Property HeatlossUnitText As String
        Get
            ' Formats HeatLossUnit, so an area with no floorplan shows the template's rendering of
            ' zero.
            Return MeasureInputTemplates.SnowMeltUnitLoadTemplate.Format(HeatLossUnit)
        End Get
        Set
            ' Empty text while the document's default is calculated load switches the area back to
            ' calculated heatloss. Any other text, including empty text when manual load is the
            ' default, is parsed and assigned through HeatLossUnit, which marks the load as
            ' manual.
            If value = String.Empty AndAlso _sModel.Document.RadiantDesignDefaults.IsSnowmeltManualLoad = False Then
                _sModel.IsManualHeatloss = False
            Else
                HeatLossUnit = MeasureInputTemplates.SnowMeltUnitLoadTemplate.Parse(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' the value of the unit heatloss 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HeatLossUnit As Measure(Of UnitPowerFlux)
        Get
            ' The model decides whether HeatingUnitLoad is the manual or the calculated value;
            ' without a floorplan this reports zero rather than Nothing, unlike the other loads.
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.HeatingUnitLoad
            Else
                Return UnitPowerFlux.Zero
            End If
        End Get
        Set(ByVal value As Measure(Of UnitPowerFlux))
            ' The manual flag is set together with the value, so any unit load assigned here
            ' overrides the calculated one.
            _sModel.IsManualHeatloss = True
            _sModel.ManualUnitHeatLoss = value
        End Set
    End Property

    Public Property HeatLoss() As Measure(Of UnitPower)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.SnowMeltLoad
            End If
            Return Nothing
        End Get
        Set(ByVal value As Measure(Of UnitPower))
            ' A total load that is Nothing, zero or negative is ignored, and so is any load while
            ' there is no floorplan. Otherwise the total is stored as a manual unit load divided
            ' by the current area; for example, a 12 kW load on a 100 m² area stores 120 W/m².
            If _sModel.Floorplan IsNot Nothing And value IsNot Nothing AndAlso value.RawValue > 0 Then
                _sModel.IsManualHeatloss = True
                _sModel.ManualUnitHeatLoss = value / _sModel.Area
            End If
        End Set
    End Property

    Public ReadOnly Property BackLoss As Measure(Of UnitPower)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.BackLoss
            Else
                Return Nothing
            End If

        End Get
    End Property


    Public ReadOnly Property TotalLoad As Measure(Of UnitPower)
        Get
            ' Unlike HeatLoss and BackLoss, this sum has no floorplan check and reads the model
            ' and panel directly.
            Return _sModel.SnowMeltLoad + _sModel.FloorHeatingPanel.BackLoss
        End Get
    End Property

    Public Property NumCircuits() As Integer
        Get
            Return _sModel.FloorHeatingPanel.NumCircuits
        End Get
        Set(ByVal value As Integer)

            ' For customized circuits the user must confirm, because applying a new count discards
            ' the customizations; Cancel leaves the count unchanged. After confirmation both
            ' branches follow one rule: a positive value sets the circuit count, and zero or a
            ' negative value resets the circuits to their defaults.
            If _sModel.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                Dim numChange = MsgBox("Changing the number of circuits will remove circuit customizations", MsgBoxStyle.OkCancel, "Customize")

                If numChange = MsgBoxResult.Cancel Then
                    Exit Property
                End If

                'apply change
                If value > 0 Then
                    _sModel.FloorHeatingPanel.NumCircuits = value
                Else
                    _sModel.FloorHeatingPanel.ResetCircuitsToDefaults()
                End If

            Else
                'apply change
                If value > 0 Then
                    _sModel.FloorHeatingPanel.NumCircuits = value
                Else
                    _sModel.FloorHeatingPanel.ResetCircuitsToDefaults()
                End If
            End If

        End Set
    End Property

    Public Property Spacing() As Measure(Of UnitLength)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.Spacing
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Measure(Of UnitLength))
            ' The setter writes the spacing even when there is no floorplan, although the getter
            ' then reports Nothing.
            _sModel.FloorHeatingPanel.Spacing = value
        End Set
    End Property

    Public Property SpacingText() As String
        Get
            If _sModel.Floorplan IsNot Nothing Then
                ' Uncustomized panels show their single spacing, while customized ones show the
                ' range of the per-circuit spacing list, formatted with the same template.
                If Not _sModel.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                    Return MeasureInputTemplates.GenericCircuitSpacingTemplate.Format(_sModel.FloorHeatingPanel.Spacing)
                Else
                    Return _sModel.FloorHeatingPanel.Circuits.SpacingList.RangeText(MeasureInputTemplates.GenericCircuitSpacingTemplate)
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' The customization check comes first, so even clearing the spacing is refused for
            ' customized circuits.
            If _sModel.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                NotifyUser()
            Else
                If value = String.Empty Then
                    ' Empty text clears the spacing to Nothing, even when the area has no
                    ' floorplan.
                    _sModel.FloorHeatingPanel.Spacing = Nothing
                Else
                    Dim outSpace As Measure(Of UnitLength) = Nothing
                    If _sModel.Floorplan IsNot Nothing Then
                        ' Text that fails validation raises ArgumentOutOfRangeException, with the
                        ' template's validation text passed as its argument. Text that passes
                        ' validation but fails TryParse is silently ignored, as is any non-empty
                        ' text while there is no floorplan.
                        If MeasureInputTemplates.GenericCircuitSpacingTemplate.Validate(value) Then
                            If MeasureInputTemplates.GenericCircuitSpacingTemplate.TryParse(value, outSpace) Then
                                _sModel.FloorHeatingPanel.Spacing = outSpace
                            End If
                        Else
                            Throw New ArgumentOutOfRangeException(MeasureInputTemplates.GenericCircuitSpacingTemplate.ValidationText)
                        End If
                    End If  'Not _sModel.Floorplan Is Nothing
                End If
            End If
        End Set
    End Property

    'circuit length
    Public Property CircuitLengthText() As String
        Get
            If _sModel.Floorplan IsNot Nothing Then
                If Not _sModel.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                    Return MeasureInputTemplates.CircuitLengthTemplate.Format(_sModel.FloorHeatingPanel.CircuitLength)
                Else
                    Return _sModel.FloorHeatingPanel.Circuits.CircuitLengthList.RangeText(MeasureInputTemplates.CircuitLengthTemplate)
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If _sModel.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                NotifyUser()
                Exit Property
            End If
            Dim inCircuitLength As Measure(Of UnitLength) = UnitLength.Zero
            ' Text that cannot be parsed leaves the length unchanged. Unlike SpacingText, this
            ' setter has no floorplan check.
            If MeasureInputTemplates.CircuitLengthTemplate.TryParse(value, inCircuitLength) Then
                _sModel.FloorHeatingPanel.CircuitLength = inCircuitLength
            End If
        End Set
    End Property
    'leader length
    Public Property LeaderLengthText() As String
        Get
            If _sModel.Floorplan IsNot Nothing Then
                If Not _sModel.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                    Return MeasureInputTemplates.CircuitLeaderLengthTemplate.Format(_sModel.FloorHeatingPanel.LeaderLength)


                Else
                    Return _sModel.FloorHeatingPanel.Circuits.LeaderLengthList.RangeText(MeasureInputTemplates.CircuitLeaderLengthTemplate)
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If _sModel.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                NotifyUser()
            Else
                Dim outLeaderLength As Measure(Of UnitLength) = UnitLength.Zero
                If MeasureInputTemplates.CircuitLeaderLengthTemplate.TryParse(value, outLeaderLength) Then
                    ' The parsed length goes to the panel and is also pushed into the circuit
                    ' collection through SetLeaderLength, so the panel value and the circuit data
                    ' agree.
                    _sModel.FloorHeatingPanel.LeaderLength = outLeaderLength
                    _sModel.FloorHeatingPanel.Circuits.SetLeaderLength(outLeaderLength)
                End If
            End If
        End Set
    End Property

    Public Property LeaderLength() As Measure(Of UnitLength)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.LeaderLength
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Measure(Of UnitLength))
            _sModel.FloorHeatingPanel.LeaderLength = value
        End Set
    End Property

    Public Property CircuitLength_avg() As Measure(Of UnitLength)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.CircuitLength
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Measure(Of UnitLength))
            _sModel.FloorHeatingPanel.CircuitLength = value
        End Set
    End Property
    ''' <summary>
    ''' Max circuit length read only
    ''' </summary>
    Public ReadOnly Property MaxCircuitLength() As Measure(Of UnitLength)
        Get
            ' Any exception while reading the customized maximum falls back to the panel's average
            ' length. Without a floorplan the fallback itself returns Nothing.
            Try
                If _sModel.Floorplan IsNot Nothing Then
                    If Not _sModel.FloorHeatingPanel.Circuits.IsCircuitsCustomized Then
                        'return average
                        Return CircuitLength_avg
                    Else
                        'check to see if circuits have been customized.
                        Return (_sModel.FloorHeatingPanel.Circuits.MaxLength)
                    End If
                Else
                    Return CircuitLength_avg
                End If
            Catch
                Return CircuitLength_avg
            End Try
        End Get
    End Property

    'backloss percent 
    Public Property BackLossPercent() As Double
        Get
            ' In Design mode the entered percentage is reported; in any other mode the panel's
            ' actual backloss percentage is reported instead.
            If _sModel.BacklossMode = BackLossMode.Design Then
                Return _sModel.FloorHeatingPanel.BacklossPercent

            Else
                Return _sModel.FloorHeatingPanel.ActualBacklossPercent
            End If
        End Get

        Set(ByVal value As Double)

            _sModel.FloorHeatingPanel.BacklossPercent = value
            ' Any assignment switches the area to Design mode, so the getter then returns the
            ' value just entered.
            _sModel.BacklossMode = BackLossMode.Design
        End Set
    End Property

    ''' <summary>
    ''' the Average required temp for the floor panel. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RequiredAvgWaterTemp() As Measure(Of UnitTemperature)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.AvgRequiredWaterTemp

            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property RequiredSupplyWaterTemp() As Measure(Of UnitTemperature)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.RequiredSupplyWaterTemp
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ActualDeltaT() As Measure(Of UnitTemperatureDiff)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.ActualDeltaT
            Else
                Return Nothing
            End If
        End Get
    End Property

    ReadOnly Property ActualSupplyTemp() As Measure(Of UnitTemperature)
        Get
            ' This getter has no floorplan check, unlike the other temperature properties.
            Return _sModel.FloorHeatingPanel.ActualSuppliedWaterTemp
        End Get
    End Property


    Public ReadOnly Property TotalFlowRate() As Measure(Of UnitVolumetricFlowRate)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.TotalFlowRate
            Else
                Return Nothing
            End If
        End Get

    End Property

    Public Property ManifoldID() As String
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.ManifoldID
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            ' Without a floorplan the manifold ID cannot be changed, and the getter reports an
            ' empty string.
            If _sModel.Floorplan IsNot Nothing Then
                _sModel.FloorHeatingPanel.ManifoldID = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' total flow rate for the area. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FlowRate() As Measure(Of UnitVolumetricFlowRate)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                ' Returns the same panel value as TotalFlowRate.
                Return _sModel.FloorHeatingPanel.TotalFlowRate
            Else
                Return Nothing
            End If
        End Get

    End Property

    ''' <summary>
    ''' The maximum headloss for the floor panel. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MaxHeadloss() As Measure(Of UnitPressure)
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.MaxCircuitHeadloss
            Else
                Return Nothing
            End If
        End Get

    End Property

    'panel type
#Region "panel type"
    Public ReadOnly Property PanelTypeText() As String
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Return _sModel.FloorHeatingPanel.RadiantPanel.PanelStructure.Name
            Else
                Return ""
            End If
        End Get
    End Property

    Public Property TubetypeText() As String
        Get
            If _sModel.Floorplan IsNot Nothing Then
                Dim ttID As String = _sModel.FloorHeatingPanel.TubeTypeID
                ' The tube type is looked up from the stored ID with SafeGetTubeType, and its Text
                ' is returned directly.
                Dim foundType As TubeType = RadiantProvider.SafeGetTubeType(ttID)
                Return foundType.Text
            Else
                Return ""
            End If

        End Get
        Set(ByVal value As String)

            If _sModel.Floorplan Is Nothing Then Exit Property
            If value <> String.Empty Then
                ' Matching is by display text, and the first tube type with that text is used.
                ' Text that matches no tube type leaves the ID unchanged, while empty text clears
                ' it.
                For Each t In RadiantProvider.TubeTypes
                    If t.Text = value Then
                        _sModel.FloorHeatingPanel.TubeTypeID = t.ID
                        Exit For
                    End If
                Next
            Else
                _sModel.FloorHeatingPanel.TubeTypeID = String.Empty
            End If

        End Set

    End Property


    Public Property TubeType() As TubeType

        Get
            If _sModel.Floorplan IsNot Nothing Then
                Dim ttID As String = _sModel.FloorHeatingPanel.TubeTypeID
                Return RadiantProvider.SafeGetTubeType(ttID)
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As TubeType)
            If _sModel.Floorplan Is Nothing Then Exit Property
            If value IsNot Nothing Then
                _sModel.FloorHeatingPanel.TubeTypeID = value.ID
            Else
                ' Nothing clears the tube ID to an empty string, which has the same effect as
                ' assigning empty text to TubetypeText.
                _sModel.FloorHeatingPanel.TubeTypeID = ""
            End If
        End Set
    End Property

#End Region


#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The setters that refuse edits on customized circuits share this message. It only informs the
    ''' user: each caller leaves the model unchanged whichever button is pressed.
    ''' </summary>
    Private Sub NotifyUser()
        Dim userResp As MsgBoxResult =
                MsgBox("The circuits for this area have been customized.  This value cannot be updated." & vbNewLine & vbNewLine &
                        "Use the Circuit Editor to make changes to this panel.",
                        MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Question, "Read Only")
    End Sub
#End Region


End Class
