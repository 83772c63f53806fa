' Wraps a duct system for editing: the constructor takes the object returned by Clone, and almost
' every property reads or writes that object's DuctSettings, so edits go there rather than to the
' argument, and DuctSystem exposes the result. The attic duct location is kept in its own field,
' and changing it picks a default attic construction from the lookup lists built from the same
' floorplans. The floorplan properties keep the primary and secondary floorplans distinct, and the
' read-only result properties return zero until both summer and winter results exist. Setting any
' location percent, or the attic location, sets a shared mark flag.
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss.ManualJ.DuctLoads
Imports Belderio.Units
Imports FloorplanListItem = Belderio.LoopCAD.DuctSystems.MJFloorplanReference

Namespace DuctSystems
    Public Class DuctSystemController

        ''' <summary>
        ''' Handler signature for the event below; it receives the controller and the value just
        ''' assigned to EncapsulatedAttic.
        ''' </summary>
        Public Delegate Sub AtticEncapsulatedValueChangedEventHandler(sender As DuctSystemController, isEncapsulated As Boolean)
        ''' <summary>
        ''' Raised by the EncapsulatedAttic setter on every assignment, even when the value is
        ''' unchanged.
        ''' </summary>
        Public Event AtticEncapsulatedValueChanged As AtticEncapsulatedValueChangedEventHandler

        ''' <summary>
        ''' The object returned by Clone in the constructor; lowercase "ductSystem" in the floorplan
        ''' and scenario properties also means this object, because VB names are case-insensitive
        ''' and resolve to the DuctSystem property.
        ''' </summary>
        Private ReadOnly mjductSystem As MJDuctSystem
        ''' <summary>
        ''' Left as Nothing when the constructor receives no floorplans; the two-argument
        ''' constructor indexes into it.
        ''' </summary>
        Private drawingCollection As DrawingCollection = Nothing
        Private ReadOnly _lists As DuctSystemLookupLists
        ''' <summary>
        ''' Held apart from DuctSettings so the setter can compare against it and return early on
        ''' unchanged values.
        ''' </summary>
        Private _atticDuctLocation As DuctLocation = DuctLocation.Attic
        ''' <summary>
        ''' Set to True by the constructor, by the AtticDuctLocation setter and by each editable
        ''' percent setter; the two-argument constructor resets it to False.
        ''' </summary>
        Private changeFirstDuctLocationMark As Boolean
        Private Const defaultDiameter As Double = 50.0

        ''' <summary>
        ''' False when either area override was present on the incoming system, True otherwise.
        ''' </summary>
        Private autoCalculateArea As Boolean
        Private Const defaultDuctLocation As DuctLocation = DuctLocation.Attic
        ''' <summary>
        ''' While True, AtticDuctLocation only updates its field and mark, and does not replace
        ''' AtticConstruction.
        ''' </summary>
        Private _ignoreAtticDuctLocationSetter As Boolean = False

#Region "Constructor"
        Public Sub New(ductSystem As MJDuctSystem, floorplans As DocumentFloorplanCollection)
            ' Later edits apply to this object, not to the ductSystem argument.
            mjductSystem = ductSystem.Clone

            If floorplans IsNot Nothing Then
                drawingCollection = New DrawingCollection(floorplans)
            End If

            ' Built even when floorplans is Nothing; what the lists contain in that case depends
            ' on DuctSystemLookupLists.
            _lists = New DuctSystemLookupLists(floorplans)

            ' The guard keeps the construction loaded from the system: without it, the setter
            ' would overwrite AtticConstruction with the first Attic or OnRoof entry of the lists.
            _ignoreAtticDuctLocationSetter = True
            ' Derives the location from the stored construction, so the location field matches
            ' what the system already holds.
            AtticDuctLocation = DuctSystems.ConvertToDuctLocationFromAtticConstruction(mjductSystem.DuctSettings.AtticConstruction)
            _ignoreAtticDuctLocationSetter = False

            changeFirstDuctLocationMark = True

            ' Uses the passed ductSystem, not the clone; with Or both checks run, and either
            ' override being set turns automatic area calculation off.
            If ductSystem.DuctSettings.IsReturnAreaOverridden Or ductSystem.DuctSettings.IsSupplyAreaOverridden Then
                autoCalculateArea = False
            Else
                autoCalculateArea = True
            End If

        End Sub

        ''' <summary>
        ''' Builds a fresh system named so it does not clash with existingDuctSystems, placed on the
        ''' first floorplan with no secondary.
        ''' </summary>
        Public Sub New(floorplans As DocumentFloorplanCollection, existingDuctSystems As MJDuctSystemsCollection)
            Me.New(New MJDuctSystem, floorplans)
            Me.mjductSystem.Name = DuctSystems.GetUniqueDuctSystemName(existingDuctSystems)
            ' If the first constructor already derived Attic, the setter returns early and the
            ' construction is left as it is; otherwise the first attic construction is chosen.
            Me.AtticDuctLocation = DuctLocation.Attic

            ' Needs a non-empty floorplan collection: with Nothing, drawingCollection is Nothing
            ' and this line throws.
            Me.mjductSystem.PrimaryFloorplanID = Me.drawingCollection(0).ID
            Me.mjductSystem.SecondaryFloorplanID = Nothing
            ' Resets the mark that the first constructor set to True.
            Me.changeFirstDuctLocationMark = False
            Me.autoCalculateArea = True
        End Sub
#End Region

        Public ReadOnly Property DuctSystem() As MJDuctSystem
            Get
                Return mjductSystem
            End Get
        End Property

        Public ReadOnly Property Lists() As DuctSystemLookupLists
            Get
                Return _lists
            End Get
        End Property

        Public Property DuctSystemName() As String
            Get
                Return Me.mjductSystem.Name
            End Get

            Set
                Me.mjductSystem.Name = Value
            End Set
        End Property

        ''' <summary>
        ''' The setter first forces the location to Attic, which resets AtticConstruction to the
        ''' first attic entry only if the location was something else, then stores the flag and
        ''' raises the event.
        ''' </summary>
        Public Property EncapsulatedAttic() As Boolean
            Get
                Return Me.mjductSystem.DuctSettings.EncapsulatedAttic
            End Get

            Set
                Me.AtticDuctLocation = DuctLocation.Attic
                Me.mjductSystem.DuctSettings.EncapsulatedAttic = Value

                RaiseEvent AtticEncapsulatedValueChanged(Me, Value)

            End Set
        End Property

        Public Property AtticDuctLocation() As DuctLocation
            Get
                Return Me._atticDuctLocation
            End Get
            Set
                ' An unchanged value returns here, so reassigning the current location never
                ' resets AtticConstruction or sets the mark.
                If Value = Me._atticDuctLocation Then
                    Return
                End If

                Me._atticDuctLocation = Value

                ' Only Attic and OnRoof choose a construction; any other location changes just the
                ' field and the mark. Index 0 requires the matching list to have at least one
                ' entry.
                If Not Me._ignoreAtticDuctLocationSetter Then
                    If Value = DuctLocation.Attic Then
                        Me.AtticConstruction = Me.Lists.GetAtticConstructions()(0)
                    ElseIf Value = DuctLocation.OnRoof Then
                        Me.AtticConstruction = Me.Lists.GetOnRoofConstructions()(0)
                    End If
                End If

                ' Runs even when the ignore flag is on, so the constructor's assignment also sets
                ' the mark.
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property


        ''' <summary>
        ''' The getter looks up the stored ID in the primary list; .Value throws if
        ''' PrimaryFloorplanID holds no value.
        ''' </summary>
        Public Property PrimaryFloorplan() As FloorplanListItem
            Get
                Return _lists.GetPrimaryFloorplans()(ductSystem.PrimaryFloorplanID.Value)
            End Get
            Set
                If ductSystem.PrimaryFloorplanID <> value.ID Then
                    ductSystem.PrimaryFloorplanID = value.ID
                    ' Keeps the two floorplans different: with primary 3 and secondary 5, choosing
                    ' primary 5 stores 5 and clears the secondary.
                    If ductSystem.PrimaryFloorplanID = ductSystem.SecondaryFloorplanID Then
                        ductSystem.SecondaryFloorplanID = Nothing
                    End If
                End If
            End Set
        End Property

        Public Property SecondaryFloorplan() As FloorplanListItem
            Get
                ' Defaults to the placeholder item that stands for no secondary floorplan.
                Dim floorplan = DuctSystems.DUMMY_NONE_FLOORPLAN
                If ductSystem.SecondaryFloorplanID IsNot Nothing Then
                    ' Secondary choices are looked up in the list keyed by the current primary's
                    ' ID, then by the stored secondary ID.
                    floorplan = _lists(Me.PrimaryFloorplan.ID)(ductSystem.SecondaryFloorplanID.Value)
                End If
                Return floorplan
            End Get
            Set
                ' Choosing the placeholder clears the ID; choosing the current primary is ignored
                ' and leaves the previous secondary in place.
                If value.ID = DuctSystems.DUMMY_NONE_FLOORPLAN.ID Then
                    ductSystem.SecondaryFloorplanID = Nothing
                Else
                    If value.ID <> ductSystem.PrimaryFloorplanID Then
                        ductSystem.SecondaryFloorplanID = value.ID
                    End If
                End If
            End Set
        End Property

        Public Property Scenario() As JFloorplanScenario
            Get
                Return ductSystem.Scenario
            End Get
            Set
                ductSystem.Scenario = Value
            End Set
        End Property

        ''' <summary>
        ''' Joins the floorplan names: primary "Main" with a secondary "Upper" whose item has a
        ''' Floorplan gives "Main, Upper"; a secondary item without a Floorplan adds nothing.
        ''' </summary>
        Public ReadOnly Property FloorplanLayoutDescription() As String
            Get
                Dim floorplanName As String = String.Empty
                If Me.PrimaryFloorplan IsNot Nothing Then
                    floorplanName = Me.PrimaryFloorplan.Name
                End If

                If (Me.SecondaryFloorplan IsNot Nothing) AndAlso Me.SecondaryFloorplan.Floorplan IsNot Nothing Then
                    floorplanName &= ", " & Me.SecondaryFloorplan.Name
                End If

                Return floorplanName
            End Get
        End Property

        ''' <summary>
        ''' Each editable supply and return percent below forwards to the matching field of
        ''' SupplyDuctPercents or ReturnDuctPercents and sets the mark on every assignment.
        ''' </summary>
        Public Property SupplyPercent_Attic() As Double
            Get
                Return Me.mjductSystem.DuctSettings.SupplyDuctPercents.AtticPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.SupplyDuctPercents.AtticPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        Public Property ReturnPercent_Attic() As Double
            Get
                Return Me.mjductSystem.DuctSettings.ReturnDuctPercents.AtticPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.ReturnDuctPercents.AtticPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        Public Property SupplyPercent_OpenCrawlspace() As Double
            Get
                Return Me.mjductSystem.DuctSettings.SupplyDuctPercents.OpenCrawlPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.SupplyDuctPercents.OpenCrawlPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        Public Property ReturnPercent_OpenCrawlspace() As Double
            Get
                Return Me.mjductSystem.DuctSettings.ReturnDuctPercents.OpenCrawlPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.ReturnDuctPercents.OpenCrawlPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        Public Property SupplyPercent_ClosedCrawlspace() As Double
            Get
                Return Me.mjductSystem.DuctSettings.SupplyDuctPercents.ClosedCrawlPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.SupplyDuctPercents.ClosedCrawlPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        Public Property ReturnPercent_ClosedCrawlspace() As Double
            Get
                Return Me.mjductSystem.DuctSettings.ReturnDuctPercents.ClosedCrawlPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.ReturnDuctPercents.ClosedCrawlPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        Public Property SupplyPercent_BasementClosedCrawlspace() As Double
            Get
                Return Me.mjductSystem.DuctSettings.SupplyDuctPercents.BasementClosedCrawlPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.SupplyDuctPercents.BasementClosedCrawlPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        Public Property ReturnPercent_BasementClosedCrawlspace() As Double
            Get
                Return Me.mjductSystem.DuctSettings.ReturnDuctPercents.BasementClosedCrawlPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.ReturnDuctPercents.BasementClosedCrawlPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        Public Property SupplyPercent_SupplyUnderSlab() As Double
            Get
                Return Me.mjductSystem.DuctSettings.SupplyDuctPercents.SupplyUnderSlabPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.SupplyDuctPercents.SupplyUnderSlabPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        Public Property ReturnPercent_SupplyUnderSlab() As Double
            Get
                Return Me.mjductSystem.DuctSettings.ReturnDuctPercents.SupplyUnderSlabPercent
            End Get

            Set
                Me.mjductSystem.DuctSettings.ReturnDuctPercents.SupplyUnderSlabPercent = Value
                Me.changeFirstDuctLocationMark = True
            End Set
        End Property

        ''' <summary>
        ''' Has no setter, so this value is only read from SupplyDuctPercents, never set here.
        ''' </summary>
        Public ReadOnly Property SupplyPercent_ConditionedSpace() As Double
            Get
                Return Me.mjductSystem.DuctSettings.SupplyDuctPercents.ConditionedPercent
            End Get
        End Property

        ''' <summary>
        ''' Has no setter, so this value is only read from ReturnDuctPercents, never set here.
        ''' </summary>
        Public ReadOnly Property ReturnPercent_ConditionedSpace() As Double
            Get
                Return Me.mjductSystem.DuctSettings.ReturnDuctPercents.ConditionedPercent
            End Get
        End Property

        ''' <summary>
        ''' Returns CalculatedFloorplanLookupArea unchanged; any rounding happens in the duct system
        ''' object.
        ''' </summary>
        Public ReadOnly Property RoundedFloorplanArea() As Measure(Of UnitArea)
            Get
                Return Me.mjductSystem.CalculatedFloorplanLookupArea
            End Get

        End Property

        Public Property DuctInsulation() As Measure(Of UnitRValue)
            Get
                Return Me.mjductSystem.DuctSettings.DuctInsulation
            End Get
            Set
                Me.mjductSystem.DuctSettings.DuctInsulation = Value
            End Set
        End Property

        Public Property DuctLeakage() As JDuctLeakage
            Get
                Return Me.mjductSystem.DuctSettings.DuctLeakage
            End Get

            Set
                Me.mjductSystem.DuctSettings.DuctLeakage = value
            End Set
        End Property

        Public Property VentConfiguration() As VentConfiguration
            Get
                Return Me.mjductSystem.DuctSettings.VentConfig
            End Get

            Set
                Me.mjductSystem.DuctSettings.VentConfig = Value
            End Set
        End Property

        Public Property AtticConstruction() As JDuctAtticConstruction
            Get
                Return Me.mjductSystem.DuctSettings.AtticConstruction
            End Get

            Set
                Me.mjductSystem.DuctSettings.AtticConstruction = Value
            End Set
        End Property


        Public Property HeatingDischargeTemperature() As Measure(Of UnitTemperature)
            Get
                Return Me.mjductSystem.DuctSettings.HeatingDischargeTemp
            End Get

            Set
                Me.mjductSystem.DuctSettings.HeatingDischargeTemp = Value
            End Set
        End Property

        ''' <summary>
        ''' The getter converts the stored measure to CFM, and CInt rounds to the nearest integer
        ''' with ties to even, so 400.5 reads as 400 and 401.5 as 402; the setter builds the measure
        ''' by multiplying the integer by the CFM unit.
        ''' </summary>
        Public Property TargetReturnCFM() As Integer
            Get
                Return CInt(Me.mjductSystem.DuctSettings.TargetReturnCFM.ConvertTo(UnitVolumetricFlowRate.CFM))
            End Get
            Set
                Me.mjductSystem.DuctSettings.TargetReturnCFM = CDbl(Value) * UnitVolumetricFlowRate.CFM
            End Set
        End Property

        Public Property SupplyRisersDrops() As Double
            Get
                Return Me.mjductSystem.DuctSettings.SupplyRisersDrops
            End Get

            Set
                Me.mjductSystem.DuctSettings.SupplyRisersDrops = Value
            End Set
        End Property

        Public Property ReturnRisersDrops() As Double
            Get
                Return Me.mjductSystem.DuctSettings.ReturnRisersDrops
            End Get

            Set
                Me.mjductSystem.DuctSettings.ReturnRisersDrops = Value
            End Set
        End Property

        Public Property SupplyOutletPosition() As SupplyVentLocation
            Get
                Return Me.mjductSystem.DuctSettings.SupplyLocation
            End Get

            Set
                Me.mjductSystem.DuctSettings.SupplyLocation = Value
            End Set
        End Property

        Public Property ReturnGrillePosition() As ReturnVentLocation
            Get
                Return Me.mjductSystem.DuctSettings.ReturnLocation
            End Get

            Set
                Me.mjductSystem.DuctSettings.ReturnLocation = Value
            End Set
        End Property

        ''' <summary>
        ''' Turning automatic calculation on clears both overrides to Nothing; turning it off
        ''' replaces any existing override with 0 ft². Any assignment, even of the current value,
        ''' rewrites both overrides.
        ''' </summary>
        Public Property AutoCalculateDuctAreas() As Boolean
            Get
                Return Me.autoCalculateArea
            End Get
            Set
                Me.autoCalculateArea = Value
                If Me.autoCalculateArea Then
                    Me.DuctSystemAreaSupplyOverride = Nothing
                    Me.DuctSystemAreaReturnOverride = Nothing
                Else
                    Me.DuctSystemAreaSupplyOverride = CDbl(0) * UnitArea.Feet2
                    Me.DuctSystemAreaReturnOverride = CDbl(0) * UnitArea.Feet2
                End If

            End Set
        End Property

        ''' <summary>
        ''' Reads the settings flag directly; it is not derived from the autoCalculateArea field.
        ''' </summary>
        Public ReadOnly Property IsDuctSystemAreaSupplyOverridden() As Boolean
            Get
                Return Me.mjductSystem.DuctSettings.IsSupplyAreaOverridden
            End Get
        End Property


        Public ReadOnly Property IsDuctSystemAreaReturnOverridden() As Boolean
            Get
                Return Me.mjductSystem.DuctSettings.IsReturnAreaOverridden
            End Get
        End Property

        ''' <summary>
        ''' Writes go straight to the settings; this setter does not change autoCalculateArea.
        ''' </summary>
        Public Property DuctSystemAreaSupplyOverride() As Measure(Of UnitArea)
            Get
                Return Me.mjductSystem.DuctSettings.SupplyArea
            End Get
            Set
                Me.mjductSystem.DuctSettings.SupplyArea = Value
            End Set
        End Property

        Public Property DuctSystemAreaReturnOverride() As Measure(Of UnitArea)
            Get
                Return Me.mjductSystem.DuctSettings.ReturnArea
            End Get
            Set
                Me.mjductSystem.DuctSettings.ReturnArea = Value
            End Set
        End Property

        ''' <summary>
        ''' Taken from the summer results, and zero unless both seasonal results exist.
        ''' </summary>
        Public ReadOnly Property DuctSystemAreaSupply() As Measure(Of UnitArea)
            Get
                Dim area As Measure(Of UnitArea) = UnitArea.Zero
                If IsSeasonalResultsAvailable() Then
                    area = mjductSystem.SummerResults.SupplySurfaceArea
                End If
                Return area
            End Get
        End Property

        ''' <summary>
        ''' Taken from the summer results, and zero unless both seasonal results exist.
        ''' </summary>
        Public ReadOnly Property DuctSystemAreaReturn() As Measure(Of UnitArea)
            Get
                Dim area As Measure(Of UnitArea) = UnitArea.Zero
                If IsSeasonalResultsAvailable() Then
                    area = mjductSystem.SummerResults.ReturnSurfaceArea
                End If
                Return area
            End Get
        End Property

        ''' <summary>
        ''' Read from the winter results; 0 unless both seasons are available.
        ''' </summary>
        Public ReadOnly Property HeatingFactor() As Double
            Get
                Dim factor As Double = 0
                If IsSeasonalResultsAvailable() Then
                    factor = Me.mjductSystem.WinterResults.HeatLossFactor
                End If

                Return factor
            End Get
        End Property

        ''' <summary>
        ''' Read from the summer results; 0 unless both seasons are available.
        ''' </summary>
        Public ReadOnly Property CoolingFactor() As Double
            Get
                Dim factor As Double = 0
                If IsSeasonalResultsAvailable() Then
                    factor = Me.mjductSystem.SummerResults.SensibleFactor
                End If
                Return factor
            End Get
        End Property

        ''' <summary>
        ''' Zero power unless both seasonal results exist.
        ''' </summary>
        Public ReadOnly Property LatentGain() As Measure(Of UnitPower)
            Get
                Dim dissLoad As Measure(Of UnitPower) = UnitPower.Zero
                If IsSeasonalResultsAvailable() Then
                    dissLoad = mjductSystem.SummerResults.LatentGain
                End If
                Return dissLoad
            End Get
        End Property

        ''' <summary>
        ''' True only when both summer and winter results are set; Or evaluates both checks, which
        ''' is harmless here because neither has side effects.
        ''' </summary>
        Public Function IsSeasonalResultsAvailable() As Boolean
            Return Not (Me.mjductSystem.SummerResults Is Nothing Or Me.mjductSystem.WinterResults Is Nothing)
        End Function

        ''' <summary>
        ''' Clearing the flag goes through EncapsulatedAttic, so it also forces the Attic location
        ''' and raises AtticEncapsulatedValueChanged, before all ten editable percents are zeroed.
        ''' </summary>
        Private Sub firstDuctSystem_CoolingDischargeTemperatureChanged()
            Me.EncapsulatedAttic = False
            Me.ClearSupplyPercents()
            Me.ClearReturnPercents()

        End Sub

        ''' <summary>
        ''' Each assignment goes through its property setter, so the mark is set again; the
        ''' read-only conditioned percent is not touched.
        ''' </summary>
        Private Sub ClearSupplyPercents()
            Me.SupplyPercent_Attic = 0
            Me.SupplyPercent_BasementClosedCrawlspace = 0
            Me.SupplyPercent_ClosedCrawlspace = 0
            Me.SupplyPercent_OpenCrawlspace = 0
            Me.SupplyPercent_SupplyUnderSlab = 0
        End Sub

        ''' <summary>
        ''' Zeroes the five return percents that have setters, each assignment also setting the
        ''' mark.
        ''' </summary>
        Private Sub ClearReturnPercents()
            Me.ReturnPercent_Attic = 0
            Me.ReturnPercent_BasementClosedCrawlspace = 0
            Me.ReturnPercent_ClosedCrawlspace = 0
            Me.ReturnPercent_OpenCrawlspace = 0
            Me.ReturnPercent_SupplyUnderSlab = 0
        End Sub


    End Class

End Namespace
