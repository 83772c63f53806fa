' Adapts floor-heating design areas and snow-melt areas for editing in bound lists.
' RadiantAreaView wraps one QuickDesignArea and exposes its values, and those of its
' FloorHeatingPanel, as plain properties, many with text forms that are formatted and parsed
' through the application's measure templates. Most getters return Nothing, zero or an empty
' string while the area has no floorplan. Setters that change circuit layout first check whether
' the circuits are customized and show ErrorMessage instead. QuickSnowMeltAreaCollectionCombined
' gathers the snow-melt areas of every floorplan into one sorted list and keeps each floorplan's
' DataEntities in step when rows are added or removed, wrapping those changes in transactions.
Imports System.ComponentModel
Imports Belderio.Units
Imports Belderio.CAD.Application

''' <summary>
''' Each property reads or writes the wrapped area or its FloorHeatingPanel directly, so the view
''' keeps no copy of its own values.
''' </summary>
Public Class RadiantAreaView

    ''' <summary>
    ''' The wrapped area; every property below goes through it via SourceObject.
    ''' </summary>
    Private _sourceObject As Belderio.CAD.Document.QuickDesignArea

#Region "Constructors"
    ''' <summary>
    ''' Gives the view a new area of its own, so the field is set even when no area is supplied.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _sourceObject = New Belderio.CAD.Document.QuickDesignArea
    End Sub
    ''' <summary>
    ''' Keeps the given area as the source, so edits made through the view act on that area.
    ''' </summary>
    Public Sub New(ByVal area As Belderio.CAD.Document.QuickDesignArea)
        MyBase.New()
        _sourceObject = area
    End Sub
    Public ReadOnly Property SourceObject() As Belderio.CAD.Document.QuickDesignArea
        Get
            Return _sourceObject
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Shared by the setters that refuse changes on customized circuits; the button pressed is
    ''' ignored, so either choice just closes the box and the setter leaves the value unchanged.
    ''' </summary>
    Private Sub ErrorMessage()
        MsgBox("The circuits for this area have been customized.  This value cannot be updated." + vbNewLine + vbNewLine +
            "Use the Circuit Editor to make changes to this panel.", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Read Only")
    End Sub

#Region "DISPLAY PROPERTIES"
    'AREA
    Public Property Name() As String
        Get
            Return Me.SourceObject.Name
        End Get
        Set(ByVal value As String)
            Me.SourceObject.Name = value
        End Set
    End Property

    ''' <summary>
    ''' An area with no floorplan reports the name of the floorplan that is current in the
    ''' application's current document.
    ''' </summary>
    Public Property FloorplanName() As String
        Get
            If Not (Me.SourceObject.Floorplan Is Nothing) Then
                Return Me.SourceObject.Floorplan.Name
            Else 'return the current floorplan
                Return App.AW.CurrentDocument.CurrentFloorplan.Name
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing happens if the area has no floorplan, the name is unchanged, or no floorplan
            ' in the document has exactly this name; the first floorplan whose name matches is
            ' used.
            If Me.SourceObject.Floorplan Is Nothing = False Then
                If Me.SourceObject.Floorplan.Name <> value Then 'IT HAS CHANGED

                    For Each floor As CAD.Document.FloorplanDrawing In Me.SourceObject.ParentDrawing.Document.Floorplans
                        If floor.Name = value Then
                            'This is the one - MOVE IT
                            'the area is responsible for adding and removing itself.  The job of this function
                            ' is just to manage transactions in the interface.
                            App.AW.BeginTransaction("Move Room")
                            Me.SourceObject.Floorplan.DataEntities.Remove(Me.SourceObject)
                            floor.DataEntities.Add(Me.SourceObject)
                            Me.SourceObject.SetFloorplan(floor)
                            ' Making the destination current also changes which floorplan later
                            ' additions land on, since AddNewCore uses the document's
                            ' CurrentFloorplan.
                            Me.SourceObject.ParentDrawing.Document.CurrentFloorplan = floor
                            App.AW.CommitTransaction()
                            ' Leaves as soon as the move is committed, so at most one floorplan
                            ' receives the area.
                            Exit Property
                        End If
                    Next
                End If
            End If
        End Set
    End Property


    Public Property Area() As Measure(Of UnitArea)
        Get
            Return Me.SourceObject.Area
        End Get
        Set(ByVal Value As Measure(Of UnitArea))

            ' With generated circuits, the room area and the tubing area are set to the same value
            ' and the existing circuits are cleared; for example, entering 20 m² sets both values
            ' to 20 m².
            If Me.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = False Then
                Me.SourceObject.Area = Value
                Me.SourceObject.FloorHeatingPanel.Circuits.Clear()
                Me.SourceObject.FloorHeatingPanel.TubingArea = Value
            Else
                ErrorMessage()

            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading returns the computed unit load; writing always switches the area to manual heat
    ''' loss, even for a zero value.
    ''' </summary>
    Public Property HeatLossUnit() As Measure(Of UnitPowerFlux)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return (Me.SourceObject.HeatingUnitLoad)
            Else
                Return UnitPowerFlux.Zero
            End If
        End Get
        Set(ByVal value As Measure(Of UnitPowerFlux))
            Me.SourceObject.IsManualHeatloss = True
            Me.SourceObject.ManualUnitHeatLoss = value
        End Set
    End Property

    ''' <summary>
    ''' Panel output per unit area, or zero while the area has no floorplan.
    ''' </summary>
    Public ReadOnly Property PanelUnitLoad() As Measure(Of UnitPowerFlux)
        Get
            If Not (Me.SourceObject.Floorplan Is Nothing) Then Return Me.SourceObject.FloorHeatingPanel.RequiredUnitPanelOutput
            Return UnitPowerFlux.Zero
        End Get
    End Property

    Public Property HeatLoss() As Measure(Of UnitPower)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.Heatloss
            End If
            Return Nothing
        End Get
        Set(ByVal value As Measure(Of UnitPower))
            ' The total is stored as a per-area manual value, so 2000 W on a 20 m² area stores 100
            ' W/m². Nothing, zero, negative values, or an area with no floorplan leave the area
            ' unchanged.
            If Me.SourceObject.Floorplan Is Nothing = False And value Is Nothing = False Then
                If value.RawValue > 0 Then
                    Me.SourceObject.IsManualHeatloss = True
                    Me.SourceObject.ManualUnitHeatLoss = (value / Me.SourceObject.Area)
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Reading uses the display template and writing uses the input template; an empty string is
    ''' ignored, and parsed text goes through HeatLoss, so its guards still apply.
    ''' </summary>
    Public Property HeatLossText() As String
        Get
            If (Me.HeatLoss) Is Nothing = False Then
                Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(Me.HeatLoss)
            Else : Return String.Empty
            End If

        End Get
        Set(ByVal value As String)
            If Not value = String.Empty Then Me.HeatLoss = App.AW.MeasureInputTemplates.HeatLossTemplate.Parse(value)
        End Set
    End Property

    ''' <summary>
    ''' Nothing while the area has no floorplan.
    ''' </summary>
    Public ReadOnly Property BackLoss() As Measure(Of UnitPower)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.BackLoss
            End If
            Return Nothing
        End Get
    End Property

    Public Property NumCircuits() As Integer
        Get
            Return Me.SourceObject.FloorHeatingPanel.NumCircuits
        End Get
        Set(ByVal value As Integer)

            ' Both branches apply the same rule once past the prompt: a positive count is set
            ' directly, and zero or a negative count resets the circuits to their defaults.
            ' Choosing Cancel on the prompt keeps the customizations and the old count.
            If Me.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = True Then

                If MsgBox("Changing the number of circuits will remove circuit customizations", MsgBoxStyle.OkCancel, "Customize") = MsgBoxResult.Cancel Then Exit Property

                If value > 0 Then
                    Me.SourceObject.FloorHeatingPanel.NumCircuits = value
                Else
                    Me.SourceObject.FloorHeatingPanel.ResetCircuitsToDefaults()
                End If
            Else

                If value > 0 Then
                    Me.SourceObject.FloorHeatingPanel.NumCircuits = value
                Else
                    Me.SourceObject.FloorHeatingPanel.ResetCircuitsToDefaults()
                End If
            End If


        End Set
    End Property

    ''' <summary>
    ''' The setter writes the panel directly, with no floorplan or customization check, unlike
    ''' SpacingText.
    ''' </summary>
    Public Property Spacing() As Measure(Of UnitLength)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.Spacing
            End If
            Return Nothing
        End Get
        Set(ByVal value As Measure(Of UnitLength))
            Me.SourceObject.FloorHeatingPanel.Spacing = value
        End Set
    End Property

    ''' <summary>
    ''' Text has three forms: a multi-spacing string for an automatically resized area, a single
    ''' formatted spacing, or a range over the customized circuits' spacings. The result is Nothing
    ''' while the area has no floorplan.
    ''' </summary>
    Public Property SpacingText() As String
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                If Me.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = False Then
                    If (Me.SourceObject.FloorHeatingPanel.MultiSpacing) Is Nothing = False Then
                        'This is for a section area which has been automatically resized and now has multiple circuit spacing 
                        Return Me.SourceObject.FloorHeatingPanel.MultiSpacing.ToString(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
                    End If
                    'here spacing is a single value
                    Return LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Format(Me.SourceObject.FloorHeatingPanel.Spacing)
                Else
                    Return Me.SourceObject.FloorHeatingPanel.Circuits.SpacingList.RangeText(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)


            ' Customized circuits refuse any spacing text; an empty string clears the spacing to
            ' Nothing even for an area with no floorplan.
            If Me.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = True Then
                'CIRCUITS HAVE BEEN CUSTOMIZED
                ErrorMessage()

                Exit Property

            Else
                'CIRCUITS HAVE NOT BEEN CUSTOMIZED

                If value = String.Empty Then
                    Me.SourceObject.FloorHeatingPanel.Spacing = Nothing
                    Exit Property
                End If


                Dim s As Measure(Of UnitLength) = Nothing

                If Me.SourceObject.Floorplan Is Nothing = False Then
                    ' Writing back the text just shown, such as a multi-spacing or range string,
                    ' exits before it is validated or parsed as a single spacing.
                    If value = Me.SpacingText Then Exit Property
                    ' Text that fails validation or parsing throws ArgumentOutOfRangeException
                    ' carrying the template's validation text, so the caller receives that
                    ' message. Non-empty text for an area with no floorplan is ignored.
                    If LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Validate(value) Then
                        If LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.TryParse(value, s) Then
                            Me.SourceObject.FloorHeatingPanel.Spacing = s
                        Else 'problem parsing spacing value
                            Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValidationText)
                        End If
                    Else
                        Throw New ArgumentOutOfRangeException(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValidationText)
                    End If
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing while the area has no floorplan; the setter writes the panel without a check.
    ''' </summary>
    Public Property LeaderLength() As Measure(Of UnitLength)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.LeaderLength
            End If
            Return Nothing
        End Get
        Set(ByVal value As Measure(Of UnitLength))
            Me.SourceObject.FloorHeatingPanel.LeaderLength = value
        End Set
    End Property

    ''' <summary>
    ''' The panel's single circuit length, used as the average; Nothing while the area has no
    ''' floorplan.
    ''' </summary>
    Public Property CircuitLength_avg() As Measure(Of UnitLength)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.CircuitLength
            End If
            Return Nothing
        End Get
        Set(ByVal value As Measure(Of UnitLength))
            Me.SourceObject.FloorHeatingPanel.CircuitLength = value
        End Set
    End Property

    ''' <summary>
    ''' Generated circuits share one length, so the average is the maximum; customized circuits
    ''' report their own longest length. Any exception falls back to the average.
    ''' </summary>
    Public ReadOnly Property MaxCircuitLength() As Measure(Of UnitLength)
        Get
            Try
                If Me.SourceObject.Floorplan Is Nothing = False Then

                    If Me.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = False Then
                        Return CircuitLength_avg
                    Else
                        Return Me.SourceObject.FloorHeatingPanel.Circuits.MaxLength
                    End If

                Else
                    Return CircuitLength_avg
                End If
            Catch ex As Exception
                Return CircuitLength_avg
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Reading gives one formatted length, or a range over the customized circuits. On writing,
    ''' text that does not parse is dropped without a message, and customized circuits show
    ''' ErrorMessage.
    ''' </summary>
    Public Property CircuitLengthText() As String
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                If Me.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = False Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Format(Me.SourceObject.FloorHeatingPanel.CircuitLength)
                Else
                    Return Me.SourceObject.FloorHeatingPanel.Circuits.CircuitLengthList.RangeText(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If Me.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = False Then
                Dim m As Measure(Of UnitLength) = UnitLength.Zero
                If LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.TryParse(value, m) Then
                    Me.SourceObject.FloorHeatingPanel.CircuitLength = m
                End If
            Else
                'CIRCUITS HAVE BEEN CUSTOMIZED
                ErrorMessage()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading follows the same single-value or range rule as CircuitLengthText.
    ''' </summary>
    Public Property LeaderLengthText() As String
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                If Me.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = False Then
                    Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate.Format(Me.SourceObject.FloorHeatingPanel.LeaderLength)
                Else
                    Return Me.SourceObject.FloorHeatingPanel.Circuits.LeaderLengthList.RangeText(LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate)
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' There is no customization check here: a parsed length is stored on the panel and
            ' also passed to the circuits through SetLeaderLength, so customized circuits change
            ' too. Unreadable text shows a message.
            Dim m As Measure(Of UnitLength) = UnitLength.Zero
            If LoopCADAddOnBase.MeasureInputTemplates.CircuitLeaderLengthTemplate.TryParse(value, m) Then
                Me.SourceObject.FloorHeatingPanel.LeaderLength = m
                Me.SourceObject.FloorHeatingPanel.Circuits.SetLeaderLength(m)
            Else
                MsgBox("The leader length entered could not be read.  This value cannot be updated.", MsgBoxStyle.Exclamation, "Leader Length")
            End If

        End Set
    End Property

    ''' <summary>
    ''' In LINBETWEEN_PERCENT mode the percent is derived rather than stored: 150 W of back loss
    ''' against 1500 W of heat loss gives 10.0. Zero heat loss returns 0.0 instead of dividing.
    ''' </summary>
    Public Property BackLossPercent() As Double
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                If Me.SourceObject.BacklossMode = CAD.Document.BackLossMode.LINBETWEEN_PERCENT Then
                    If Me.SourceObject.Heatloss > UnitPower.Zero Then
                        Return (Me.SourceObject.FloorHeatingPanel.BackLoss / Me.SourceObject.Heatloss * 100).DimensionlessValue
                    Else : Return 0.0
                    End If
                Else
                    Return Me.SourceObject.FloorHeatingPanel.BacklossPercent
                End If
            End If
            Return 0.0
        End Get
        Set(ByVal value As Double)
            ' The stored percent is written in every back-loss mode, but the getter ignores it in
            ' LINBETWEEN_PERCENT mode.
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Me.SourceObject.FloorHeatingPanel.BacklossPercent = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Nothing while the area has no floorplan.
    ''' </summary>
    Public ReadOnly Property SurfaceTemperature() As Measure(Of UnitTemperature)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.RequiredSurfaceTemp
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Nothing while the area has no floorplan.
    ''' </summary>
    Public ReadOnly Property RequiredSupplyWaterTemp() As Measure(Of UnitTemperature)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.RequiredSupplyWaterTemp
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SupplementalHeat() As Measure(Of UnitPower)
        Get
            Return Me.SourceObject.SupplementalHeat
        End Get
    End Property

    ''' <summary>
    ''' Nothing while the area has no floorplan.
    ''' </summary>
    Public ReadOnly Property ActualDeltaT() As Measure(Of UnitTemperatureDiff)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return (Me.SourceObject.FloorHeatingPanel.ActualDeltaT)
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActualSupplyTemp() As Measure(Of UnitTemperature)
        Get
            Return Me.SourceObject.FloorHeatingPanel.ActualSuppliedWaterTemp
        End Get
    End Property

    ''' <summary>
    ''' Nothing while the area has no floorplan.
    ''' </summary>
    Public ReadOnly Property TotalFlowRate() As Measure(Of UnitVolumetricFlowRate)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.TotalFlowRate
            End If
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' An empty string while the area has no floorplan, and writes are then ignored.
    ''' </summary>
    Public Property ManifoldID() As String
        Get

            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.ManifoldID
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Me.SourceObject.FloorHeatingPanel.ManifoldID = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the same panel value as TotalFlowRate.
    ''' </summary>
    Public ReadOnly Property FlowRate() As Measure(Of UnitVolumetricFlowRate)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then

                Return Me.SourceObject.FloorHeatingPanel.TotalFlowRate

            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' The panel's largest circuit head loss, or Nothing while the area has no floorplan.
    ''' </summary>
    Public ReadOnly Property MaxHeadloss() As Measure(Of UnitPressure)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.MaxCircuitHeadloss
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reading exposes only the R-value; writing replaces the covering with a new BuildingRv built
    ''' from that R-value.
    ''' </summary>
    Public Property FloorCovering() As Measure(Of UnitRValue)
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorCovering.Rv
            End If
            Return Nothing
        End Get
        Set(ByVal value As Measure(Of UnitRValue))
            Me.SourceObject.FloorCovering = New HeatLoss.BuildingRv(value)
        End Set
    End Property

    Public ReadOnly Property PanelTypeText() As String
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Return Me.SourceObject.FloorHeatingPanel.RadiantPanel.PanelStructure.Name
            End If
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' The tube type is stored as an ID and shown as its text. Writing matches the provider's tube
    ''' types by exact text, and the first match wins; unmatched text leaves the ID unchanged, and
    ''' an empty string clears it.
    ''' </summary>
    Public Property TubetypeText() As String
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Dim tt As String = Me.SourceObject.FloorHeatingPanel.TubeTypeID
                Return LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tt).Text
            End If
            Return ""
        End Get
        Set(ByVal value As String)
            If Me.SourceObject.Floorplan Is Nothing = False Then
                If value <> String.Empty Then
                    For Each tt As Radiant.TubeType In LoopCADAddOnBase.RadiantProvider.TubeTypes
                        If tt.Text = value Then
                            Me.SourceObject.FloorHeatingPanel.TubeTypeID = tt.ID
                            Exit Property
                        End If
                    Next
                Else : Me.SourceObject.FloorHeatingPanel.TubeTypeID = String.Empty
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolves the stored ID through the provider; assigning Nothing clears the ID to an empty
    ''' string.
    ''' </summary>
    Public Property TubeType() As Radiant.TubeType
        Get
            If Me.SourceObject.Floorplan Is Nothing = False Then
                Dim tt As String = Me.SourceObject.FloorHeatingPanel.TubeTypeID
                Return LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(tt)
            End If
            Return Nothing
        End Get
        Set(ByVal value As Radiant.TubeType)
            If Me.SourceObject.Floorplan Is Nothing = False Then
                If Not value Is Nothing Then
                    Me.SourceObject.FloorHeatingPanel.TubeTypeID = value.ID
                Else : Me.SourceObject.FloorHeatingPanel.TubeTypeID = ""
                End If
            End If
        End Set
    End Property

    Public Property ExposedWallLength() As Measure(Of UnitLength)
        Get
            Return Me.SourceObject.ExposedWallLength
        End Get
        Set(ByVal value As Measure(Of UnitLength))
            Me.SourceObject.ExposedWallLength = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden as Nothing while heat loss is manual; assigning a non-Nothing area switches the area
    ''' back to calculated heat loss, undoing what the HeatLossUnit and HeatLoss setters turn on.
    ''' </summary>
    Public Property WindowArea() As Measure(Of UnitArea)
        Get
            If Me.SourceObject.IsManualHeatloss = False Then
                Return Me.SourceObject.WindowArea
            End If
            Return Nothing
        End Get
        Set(ByVal value As Measure(Of UnitArea))
            If Not (value Is Nothing) Then Me.SourceObject.IsManualHeatloss = False
            Me.SourceObject.WindowArea = value
        End Set
    End Property

    ''' <summary>
    ''' Follows the same manual heat-loss rule as WindowArea.
    ''' </summary>
    Public Property DoorArea() As Measure(Of UnitArea)
        Get
            If Me.SourceObject.IsManualHeatloss = False Then
                Return Me.SourceObject.DoorArea
            End If
            Return Nothing
        End Get
        Set(ByVal value As Measure(Of UnitArea))
            If Not (value Is Nothing) Then Me.SourceObject.IsManualHeatloss = False
            Me.SourceObject.DoorArea = value
        End Set
    End Property

    Public Property Zone() As Integer
        Get
            Return Me.SourceObject.ZoneNumber
        End Get
        Set(ByVal value As Integer)
            Me.SourceObject.ZoneNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Read straight from the panel, with no floorplan check.
    ''' </summary>
    Public ReadOnly Property ActivePanelHeatingArea() As Measure(Of UnitArea)
        Get
            Return Me.SourceObject.FloorHeatingPanel.ActivePanelHeatingArea
        End Get
    End Property

    Public Property HeatedArea() As Measure(Of UnitArea)
        Get
            Return Me.SourceObject.FloorHeatingPanel.TubingArea

        End Get
        Set(ByVal value As Measure(Of UnitArea))

            ' Unlike Area, this changes only the tubing area and leaves the room area unchanged;
            ' the circuits are still cleared.
            If Me.SourceObject.FloorHeatingPanel.Circuits.IsCircuitsCustomized = False Then
                Me.SourceObject.FloorHeatingPanel.Circuits.Clear()
                Me.SourceObject.FloorHeatingPanel.TubingArea = value

            Else
                ErrorMessage()

            End If

        End Set

    End Property

    'radiant only
    Public ReadOnly Property FloorHeatingPanel() As CAD.Document.QuickHeatedPanel
        Get
            ' Gives direct access to the panel for values this view does not expose.
            Return Me.SourceObject.FloorHeatingPanel
        End Get
    End Property


#End Region

End Class


''' <summary>
''' Combines the snow-melt areas of every floorplan in the document into one sorted binding list of
''' views.
''' </summary>
Public Class QuickSnowMeltAreaCollectionCombined
    Inherits Belderio.Library.SortedBindingList(Of SnowMeltAreaView)

    ''' <summary>
    ''' Supplies the floorplans that fill the list and the target floorplan for new rows.
    ''' </summary>
    Private _document As CAD.Document.CADDocument

    Public Sub New(ByVal document As CAD.Document.CADDocument)
        MyBase.new()
        _document = document
        ' Views are added floorplan by floorplan, in each floorplan's own area order; the list is
        ' filled only here and in AddNewCore.
        For Each fp As CAD.Document.FloorplanDrawing In _document.Floorplans
            For Each s As CAD.Document.QuickSnowMeltArea In fp.QuickSnowMeltDesignAreas
                Dim v As New SnowMeltAreaView(s)
                Me.Add(v)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The base creates the view; it then gets a default name and a fresh Guid, and its area is
    ''' added to the current floorplan inside an "Add Snow Melt" transaction.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        MyBase.SortingSuspend()
        Dim v As SnowMeltAreaView = MyBase.AddNewCore
        v.Name = "New Snow Melt"
        v.SourceObject.ID = Guid.NewGuid
        ' With no current floorplan, the document's first floorplan becomes current, so the new
        ' area has somewhere to go.
        If _document.CurrentFloorplan Is Nothing Then
            _document.CurrentFloorplan = _document.Floorplans(0)
        End If
        If Not v Is Nothing Then
            If v.SourceObject.Floorplan Is Nothing Then
                ' Areas already on a floorplan, or already present in this one, are not added
                ' again, so a floorplan never holds the same area twice.
                If Not (_document.CurrentFloorplan.DataEntities.Contains(v.SourceObject)) Then
                    App.AW.BeginTransaction("Add Snow Melt")

                    _document.CurrentFloorplan.DataEntities.Add(v.SourceObject)

                    App.AW.CommitTransaction()
                End If
            End If
        End If
        Return v
    End Function

    ''' <summary>
    ''' Only the list is emptied; unlike RemoveItem, the areas stay on their floorplans.
    ''' </summary>
    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
    End Sub

    Protected Overrides Sub OnAddingNew(ByVal e As AddingNewEventArgs)

        ' Sorting is suspended before the AddingNew event is raised, as AddNewCore also does.
        MyBase.SortingSuspend()
        MyBase.OnAddingNew(e)
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        ' The view is taken before the base removal, because afterwards the index no longer refers
        ' to it.
        Dim i As SnowMeltAreaView = Me.Items(index)
        MyBase.RemoveItem(index)
        ' The area is removed from its floorplan through the document's own transaction, so
        ' deleting a row also deletes the area.
        If i.SourceObject.Floorplan.DataEntities.Contains(i.SourceObject) Then
            _document.BeginTransaction("Delete Area", "")
            i.SourceObject.Floorplan.DataEntities.Remove(i.SourceObject)
            _document.CommitTransaction()
        End If
    End Sub

End Class
