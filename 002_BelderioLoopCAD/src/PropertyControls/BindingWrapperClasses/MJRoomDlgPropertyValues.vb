' Gathers the editable values of a room properties dialog for one or more selected rooms, split
' into tab objects for general, floor, ceiling, per-skylight, wall and radiant settings. Each tab
' builds PropertyValue objects over the selected rooms, walls or skylights and files them into
' collections by what a change would affect: heat loss, calculated loads, back loss, cooling,
' water temperatures or the wall summary. The outer constructor adds each tab's collection to one
' shared aggregate per concern and then points the tab at that aggregate, so a change check made
' through any tab sees the whole dialog. Tabs must be built in a fixed order, because the floor
' and radiant tabs read the general tab's heating type and the radiant tab also reads the floor
' tab's structure type. Each tab's DoUpdate writes the edited values back onto the selected
' objects, and applies zone, insulation, spacing and supplemental-heat changes directly.
Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.Radiant
Imports Belderio.CAD.Application
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.HeatLoss.ManualJ.Fenestration

Namespace PropertyControls.BindingWrapperClasses

    ''' <summary>
    ''' Manuals the j room dialog.
    ''' </summary>
    Friend Class MJRoomDlgPropertyValues

#Region "Constructor Member"
        ''' <summary>
        ''' Creates a New instance of <see cref="MJRoomDlgPropertyValues"></see>
        ''' to load the contents of each Tab.
        ''' </summary>
        ''' <param name="entities">The entities to be used to populate the Tabs.</param>
        Public Sub New(entities As EntityCollection)
            ' Kept for IsCrawlRoomAbove and for the exposed-wall scan further down; the tabs that
            ' need the selection receive the same collection directly as a constructor argument.
            m_Entities = entities

            Dim skylightVals As New List(Of SkylightTabProperties.SkylightTabPropertiesCollection)

            'General Tab
            Me.m_GeneralTabProperties = New GeneralTabProperties(entities, Me)
            ' The General tab is built first and stored in m_GeneralTabProperties before any other
            ' tab exists, because FloorTabProperties and RadiantTabProperties read
            ' GeneralTab.HeatingTypeProperty while they are being constructed. Here the tab's own
            ' AllProperties collection becomes one member of the shared aggregate.
            m_AggrAllProperties.Add(Me.m_GeneralTabProperties.AllProperties)
            ' Replaces the tab's collection with the aggregate itself. From here on AllProperties,
            ' and every check that reads it such as IsBackLossOverrideEnabled, sees all wired tabs
            ' rather than this one. The tab must finish adding its own properties before this
            ' swap, because any later Add on the tab would land in the aggregate.
            m_GeneralTabProperties.AllProperties = m_AggrAllProperties

            ' The same add-then-swap step repeats for each concern, so that after wiring every tab
            ' holds one shared collection per concern instead of its own.
            m_AggrPropertiesAffectingBackLoss.Add(m_GeneralTabProperties.PropertiesAffectingBackLoss)
            m_GeneralTabProperties.PropertiesAffectingBackLoss = m_AggrPropertiesAffectingBackLoss

            m_AggrPropertiesAffectingCalculatedHeatLoads.Add(m_GeneralTabProperties.PropertiesAffectingCalulatedHeatLoads)
            m_GeneralTabProperties.PropertiesAffectingCalulatedHeatLoads = m_AggrPropertiesAffectingCalculatedHeatLoads

            m_AggrPropertiesAffectingCooling.Add(Me.m_GeneralTabProperties.PropertiesAffectingCooling)
            m_GeneralTabProperties.PropertiesAffectingCooling = m_AggrPropertiesAffectingCooling

            m_AggrPropertiesAffectingHeatLoad.Add(m_GeneralTabProperties.PropertiesAffectingHL)
            m_GeneralTabProperties.PropertiesAffectingHL = m_AggrPropertiesAffectingHeatLoad

            m_AggrPropertiesAffectingWaterTempCalcs.Add(m_GeneralTabProperties.PropertiesAffectingWaterTempCalcs)
            m_GeneralTabProperties.PropertiesAffectingWaterTempCalcs = m_AggrPropertiesAffectingWaterTempCalcs

            ' Only the General and Walls tabs feed the wall-summary aggregate. The other tabs keep
            ' their own PropertiesAffectingWallSummary collections, which stay empty because none
            ' of them adds to it.
            m_AggrPropertiesAffectingWallSummary.Add(m_GeneralTabProperties.PropertiesAffectingWallSummary)
            m_GeneralTabProperties.PropertiesAffectingWallSummary = m_AggrPropertiesAffectingWallSummary

            ' AllTabs keeps insertion order: General, Floor, Ceiling, any skylight tabs, Walls,
            ' Radiant, and then any skylight tabs added later through AddSkylightTab. The
            ' visibility checks below walk it in this order.
            AllTabs.Add(Me.m_GeneralTabProperties)

            'Floor Tab
            Me.m_FloorTabProperties = New FloorTabProperties(entities, Me)
            ' The Floor tab may only be built once GeneralTab is assigned, because it routes
            ' several properties by the general heating type. It has no wall-summary entry.
            m_AggrAllProperties.Add(Me.m_FloorTabProperties.AllProperties)
            m_FloorTabProperties.AllProperties = m_AggrAllProperties

            ' The Floor tab's back-loss collection gets members only when the general heating type
            ' was Radiant at construction, so for other selections this adds an empty member.
            m_AggrPropertiesAffectingBackLoss.Add(m_FloorTabProperties.PropertiesAffectingBackLoss)
            m_FloorTabProperties.PropertiesAffectingBackLoss = m_AggrPropertiesAffectingBackLoss

            m_AggrPropertiesAffectingCalculatedHeatLoads.Add(m_FloorTabProperties.PropertiesAffectingCalulatedHeatLoads)
            m_FloorTabProperties.PropertiesAffectingCalulatedHeatLoads = m_AggrPropertiesAffectingCalculatedHeatLoads

            ' The Floor tab adds nothing to cooling, so it contributes an empty member here.
            m_AggrPropertiesAffectingCooling.Add(Me.m_FloorTabProperties.PropertiesAffectingCooling)
            m_FloorTabProperties.PropertiesAffectingCooling = m_AggrPropertiesAffectingCooling

            m_AggrPropertiesAffectingHeatLoad.Add(m_FloorTabProperties.PropertiesAffectingHL)
            m_FloorTabProperties.PropertiesAffectingHL = m_AggrPropertiesAffectingHeatLoad

            m_AggrPropertiesAffectingWaterTempCalcs.Add(m_FloorTabProperties.PropertiesAffectingWaterTempCalcs)
            m_FloorTabProperties.PropertiesAffectingWaterTempCalcs = m_AggrPropertiesAffectingWaterTempCalcs

            AllTabs.Add(Me.m_FloorTabProperties)

            'Ceiling Tab
            Me.m_CeilingTabProperties = New CeilingTabProperties(entities)
            ' The Ceiling tab takes no parent reference and reads nothing from other tabs, so
            ' moving it would only change its place in AllTabs.
            m_AggrAllProperties.Add(Me.m_CeilingTabProperties.AllProperties)
            m_CeilingTabProperties.AllProperties = m_AggrAllProperties

            ' Ceiling properties count only toward heat loss and calculated loads, so its
            ' back-loss, cooling and water-temperature members are empty.
            m_AggrPropertiesAffectingBackLoss.Add(m_CeilingTabProperties.PropertiesAffectingBackLoss)
            m_CeilingTabProperties.PropertiesAffectingBackLoss = m_AggrPropertiesAffectingBackLoss

            m_AggrPropertiesAffectingCalculatedHeatLoads.Add(m_CeilingTabProperties.PropertiesAffectingCalulatedHeatLoads)
            m_CeilingTabProperties.PropertiesAffectingCalulatedHeatLoads = m_AggrPropertiesAffectingCalculatedHeatLoads

            m_AggrPropertiesAffectingCooling.Add(Me.m_CeilingTabProperties.PropertiesAffectingCooling)
            m_CeilingTabProperties.PropertiesAffectingCooling = m_AggrPropertiesAffectingCooling

            m_AggrPropertiesAffectingHeatLoad.Add(m_CeilingTabProperties.PropertiesAffectingHL)
            m_CeilingTabProperties.PropertiesAffectingHL = m_AggrPropertiesAffectingHeatLoad

            m_AggrPropertiesAffectingWaterTempCalcs.Add(m_CeilingTabProperties.PropertiesAffectingWaterTempCalcs)
            m_CeilingTabProperties.PropertiesAffectingWaterTempCalcs = m_AggrPropertiesAffectingWaterTempCalcs

            AllTabs.Add(Me.m_CeilingTabProperties)

            'Skylight Tab
            Me.m_SkylightTabs = New SkylightTabProperties.SkylightTabPropertiesCollection

            ' Skylight tabs are created only for a single-room selection, and that single entity
            ' must be a Room for the assignment to succeed. With several rooms m_SkylightTabs
            ' stays empty, and IsSkylightUnHeatedTempVisible then returns False.
            If entities.Count = 1 Then
                Dim room As Room = entities(0)

                ' One tab per skylight, each wired through AddSkylightTab exactly as a tab added
                ' after construction would be.
                For Each skylight As Skylight In room.Skylights
                    Dim skylightTab As New SkylightTabProperties(skylight)
                    AddSkylightTab(skylightTab)
                Next
            End If

            ' Collects the walls for the Walls tab across every selected room. No duplicate check
            ' is made, so a wall listed by two selected rooms is added once for each room.
            Dim lstExposedWalls As New List(Of Wall)
            For Each room As Room In Me.Entities

                For Each wall As Wall In room.BoundingWalls

                    ' Exposed walls and hot or cold partitions always qualify, whatever their
                    ' other settings.
                    If wall.IsHotOrColdPartition = True Or wall.IsExposed = True Then
                        lstExposedWalls.Add(wall)

                    ElseIf wall.IsExposed = False _
                    AndAlso (wall.RoomDivider = False _
                    And wall.ExcludeFromHeatloss = True) Then

                        ' The second case admits an unexposed wall that is not a room divider but
                        ' is excluded from heat loss. Such a wall is counted in the Walls tab's
                        ' all-wall properties, including ExcludeFromHeatloss, but InitializeWalls
                        ' keeps it out of the exposed lists because it is excluded.
                        lstExposedWalls.Add(wall)
                    End If

                Next
            Next

            'Walls Tab
            Me.m_WallsTabProperties = New WallsTabProperties(lstExposedWalls)
            ' The Walls tab gets the list built above instead of the rooms, so its PropertyValues
            ' bind to Wall objects.
            m_AggrAllProperties.Add(Me.m_WallsTabProperties.AllProperties)
            m_WallsTabProperties.AllProperties = m_AggrAllProperties

            m_AggrPropertiesAffectingBackLoss.Add(m_WallsTabProperties.PropertiesAffectingBackLoss)
            m_WallsTabProperties.PropertiesAffectingBackLoss = m_AggrPropertiesAffectingBackLoss

            m_AggrPropertiesAffectingCalculatedHeatLoads.Add(m_WallsTabProperties.PropertiesAffectingCalulatedHeatLoads)
            m_WallsTabProperties.PropertiesAffectingCalulatedHeatLoads = m_AggrPropertiesAffectingCalculatedHeatLoads

            ' Walls add nothing to cooling or water temperatures, so those two members are empty.
            m_AggrPropertiesAffectingCooling.Add(Me.m_WallsTabProperties.PropertiesAffectingCooling)
            m_WallsTabProperties.PropertiesAffectingCooling = m_AggrPropertiesAffectingCooling

            m_AggrPropertiesAffectingHeatLoad.Add(m_WallsTabProperties.PropertiesAffectingHL)
            m_WallsTabProperties.PropertiesAffectingHL = m_AggrPropertiesAffectingHeatLoad

            m_AggrPropertiesAffectingWaterTempCalcs.Add(m_WallsTabProperties.PropertiesAffectingWaterTempCalcs)
            m_WallsTabProperties.PropertiesAffectingWaterTempCalcs = m_AggrPropertiesAffectingWaterTempCalcs

            ' Second and last contributor to the wall-summary aggregate.
            m_AggrPropertiesAffectingWallSummary.Add(m_WallsTabProperties.PropertiesAffectingWallSummary)
            m_WallsTabProperties.PropertiesAffectingWallSummary = m_AggrPropertiesAffectingWallSummary

            ' Any skylight tabs were appended earlier, so Walls follows them in AllTabs.
            AllTabs.Add(Me.m_WallsTabProperties)


            'Radiant Tab
            Me.m_RadiantTabProperties = New RadiantTabProperties(entities, Me)
            m_AggrAllProperties.Add(Me.m_RadiantTabProperties.AllProperties)
            m_RadiantTabProperties.AllProperties = m_AggrAllProperties

            m_AggrPropertiesAffectingBackLoss.Add(m_RadiantTabProperties.PropertiesAffectingBackLoss)
            m_RadiantTabProperties.PropertiesAffectingBackLoss = m_AggrPropertiesAffectingBackLoss

            m_AggrPropertiesAffectingCalculatedHeatLoads.Add(m_RadiantTabProperties.PropertiesAffectingCalulatedHeatLoads)
            m_RadiantTabProperties.PropertiesAffectingCalulatedHeatLoads = m_AggrPropertiesAffectingCalculatedHeatLoads

            m_AggrPropertiesAffectingCooling.Add(Me.m_RadiantTabProperties.PropertiesAffectingCooling)
            m_RadiantTabProperties.PropertiesAffectingCooling = m_AggrPropertiesAffectingCooling

            m_AggrPropertiesAffectingHeatLoad.Add(m_RadiantTabProperties.PropertiesAffectingHL)
            m_RadiantTabProperties.PropertiesAffectingHL = m_AggrPropertiesAffectingHeatLoad

            m_AggrPropertiesAffectingWaterTempCalcs.Add(m_RadiantTabProperties.PropertiesAffectingWaterTempCalcs)
            m_RadiantTabProperties.PropertiesAffectingWaterTempCalcs = m_AggrPropertiesAffectingWaterTempCalcs

            AllTabs.Add(Me.m_RadiantTabProperties)
        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Adds the skylight tab.
        ''' </summary>
        ''' <param name="skylightTabProperties">The skylight tab properties.</param>
        Public Sub AddSkylightTab(skylightTabProperties As SkylightTabProperties)
            ' Wires a skylight tab the way the constructor wires the fixed tabs, without the wall
            ' summary. It is public, so a tab can also be added after construction; such a tab
            ' lands at the end of AllTabs, after Radiant. Nothing checks for repeats, so passing
            ' the same tab twice adds it twice to every aggregate and list.
            m_AggrAllProperties.Add(skylightTabProperties.AllProperties)
            skylightTabProperties.AllProperties = m_AggrAllProperties

            m_AggrPropertiesAffectingBackLoss.Add(skylightTabProperties.PropertiesAffectingBackLoss)
            skylightTabProperties.PropertiesAffectingBackLoss = m_AggrPropertiesAffectingBackLoss

            m_AggrPropertiesAffectingCalculatedHeatLoads.Add(skylightTabProperties.PropertiesAffectingCalulatedHeatLoads)
            skylightTabProperties.PropertiesAffectingCalulatedHeatLoads = m_AggrPropertiesAffectingCalculatedHeatLoads

            m_AggrPropertiesAffectingCooling.Add(skylightTabProperties.PropertiesAffectingCooling)
            skylightTabProperties.PropertiesAffectingCooling = m_AggrPropertiesAffectingCooling

            m_AggrPropertiesAffectingHeatLoad.Add(skylightTabProperties.PropertiesAffectingHL)
            skylightTabProperties.PropertiesAffectingHL = m_AggrPropertiesAffectingHeatLoad

            m_AggrPropertiesAffectingWaterTempCalcs.Add(skylightTabProperties.PropertiesAffectingWaterTempCalcs)
            skylightTabProperties.PropertiesAffectingWaterTempCalcs = m_AggrPropertiesAffectingWaterTempCalcs

            ' Also kept in m_SkylightTabs, so the skylight-specific checks in
            ' SkylightTabPropertiesCollection walk only skylight tabs.
            Me.m_SkylightTabs.Add(skylightTabProperties)

            AllTabs.Add(skylightTabProperties)
        End Sub

        ''' <summary>
        ''' Determines whether [is crawl room above].
        ''' </summary>
        ''' <returns></returns>
        Public Function IsCrawlRoomAbove() As Boolean
            ' With no entities, or when the first entity's floorplan has no floorplan below, the
            ' function reaches End Function and returns the Boolean default, False. Only the first
            ' entity is looked at, so a selection spanning floorplans is judged by its first room.
            If Me.Entities.Count > 0 Then
                Try
                    ' ParentDrawing is converted to FloorplanDrawing; if that conversion or the
                    ' member access after it throws, the Catch below turns the failure into False.
                    Dim floorplan As FloorplanDrawing = Me.Entities(0).ParentDrawing
                    'just check for a room below. If this floorplan is directly below another one, 
                    'all the rooms in this floorplan will be above a crawl space at the very least
                    If floorplan.FloorplanBelow IsNot Nothing Then
                        Return True
                    End If
                Catch
                    ' Any exception is reported as no crawl room above rather than passed to the
                    ' caller.
                    Return False
                End Try
            End If

        End Function

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' The entity collection passed to the constructor, exposed unchanged.
        ''' </summary>
        Public ReadOnly Property Entities As EntityCollection
            Get
                Return m_Entities
            End Get
        End Property
        Private m_Entities As EntityCollection

        ''' <summary>
        ''' Determines whether all the rooms entities have Back Loss Override enabled.
        ''' </summary>
        ''' <returns></returns>
        Public Function IsBacklossOverrideEnabled() As Boolean

            ' The loop returns on its first pass either way, so only the first tab, General, is
            ' consulted. Because that tab's AllProperties is the shared aggregate holding every
            ' wired tab's AllProperties, the answer is whatever HasAnyValueChanged reports for
            ' that aggregate. With an empty AllTabs the function falls through and returns False.
            For Each RoomTabProperties As RoomTabProperties In Me.AllTabs
                If RoomTabProperties.IsBackLossOverrideEnabled = True Then
                    Return True
                End If
                Return False
            Next

        End Function

        ''' <summary>
        ''' Determines whether all the rooms entities have Unheated Temp Visiblee.
        ''' </summary>
        ''' <returns></returns>
        Public Function IsUnHeatedTempsVisible() As Boolean

            ' The first tab returning True ends the check. Each tab's IsUnHeatedTempVisible reads
            ' PropertiesAffectingHL, which after wiring is the shared heat-loss aggregate, so the
            ' first tab already answers for all of them.
            For Each RoomTabProperties As RoomTabProperties In Me.AllTabs
                If RoomTabProperties.IsUnHeatedTempVisible = True Then
                    Return True
                End If
            Next

            ' IsSkylightUnHeatedTempVisible returns an Object holding a Boolean, which the If
            ' converts. It adds the case of a removed skylight tab while at least one skylight tab
            ' remains, and is False when there are no skylight tabs.
            If Me.m_SkylightTabs.IsSkylightUnHeatedTempVisible Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Determines whether All the rooms entities have Backlosses Visible
        ''' </summary>
        ''' <returns></returns>
        Public Function IsBacklossesVisible() As Boolean

            ' Stops at the first tab that reports a back-loss change; with no tabs it goes
            ' straight to the skylight check.
            For Each RoomTabProperties As RoomTabProperties In Me.AllTabs
                ' AreBackLossTogetherAffectAnyOtherTab reads the shared back-loss aggregate, so this
                ' reports a back-loss edit on any tab.
                If RoomTabProperties.AreBackLossTogetherAffectAnyOtherTab = True Then
                    Return True
                End If
            Next

            ' This adds two cases to the back-loss check above: heat-loss edits on any tab, and a
            ' skylight tab removed while others remain.
            If Me.m_SkylightTabs.IsSkylightUnHeatedTempVisible Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Determines whether all the rooms entities have Water Temp Calc Visible.
        ''' </summary>
        ''' <returns></returns>
        Public Function IsWaterTempCalcsVisible() As Boolean

            ' AreWaterTempsTogetherAffectAnyOtherTab is True when either the heat-loss or the
            ' back-loss aggregate reports a change, so an edit to any property routed to either
            ' concern, on any tab, makes this True.
            For Each RoomTabProperties As RoomTabProperties In Me.AllTabs
                If RoomTabProperties.AreWaterTempsTogetherAffectAnyOtherTab = True Then
                    Return True
                End If
            Next

            ' Same skylight fallback as the other visibility checks, False whenever there are no
            ' skylight tabs.
            If Me.m_SkylightTabs.IsSkylightUnHeatedTempVisible Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Like IsWaterTempCalcsVisible, but tests the heat-loss and water-temperature aggregates
        ''' instead of heat loss and back loss. The water-temperature aggregate holds the floor
        ''' covering, maximum surface temperature, actual spacing and the supplemental heat pair.
        ''' </summary>
        Public Function IsWaterTempSeparate() As Boolean

            For Each RoomTabProperties As RoomTabProperties In Me.AllTabs
                If RoomTabProperties.AreWaterTempsSeparateAffectAnyOtherTab = True Then
                    Return True
                End If
            Next

            ' Same skylight fallback as above.
            If Me.m_SkylightTabs.IsSkylightUnHeatedTempVisible Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Get the Property Values for General Tab
        ''' </summary>
        ''' <value>
        ''' The General Tab.
        ''' </value>
        Public ReadOnly Property GeneralTab() As GeneralTabProperties
            Get
                Return Me.m_GeneralTabProperties
            End Get
        End Property
        Private m_GeneralTabProperties As GeneralTabProperties

        ''' <summary>
        ''' Get the Property Values for Floor Tab
        ''' </summary>
        ''' <value>
        ''' The Floor Tab.
        ''' </value>
        Public ReadOnly Property FloorTab() As FloorTabProperties
            Get
                Return Me.m_FloorTabProperties
            End Get
        End Property
        Private m_FloorTabProperties As FloorTabProperties

        ''' <summary>
        ''' Get the Property Values for Ceiling Tab
        ''' </summary>
        ''' <value>
        ''' The Ceiling Tab.
        ''' </value>
        Public ReadOnly Property CeilingTab() As CeilingTabProperties
            Get
                Return Me.m_CeilingTabProperties
            End Get
        End Property
        Private m_CeilingTabProperties As CeilingTabProperties

        ''' <summary>
        ''' Get the Property Values for Skylight Tab
        ''' </summary>
        ''' <value>
        ''' The Skylight Tab
        ''' </value>
        Public ReadOnly Property SkylightTabs As SkylightTabProperties.SkylightTabPropertiesCollection
            Get
                ' Empty unless the dialog was opened for a single room with skylights or
                ' AddSkylightTab has been called.
                Return m_SkylightTabs
            End Get
        End Property
        Private m_SkylightTabs As SkylightTabProperties.SkylightTabPropertiesCollection

        ''' <summary>
        ''' Get the Property Values for Walls Tab
        ''' </summary>
        ''' <value>
        ''' The Walls Tab.
        ''' </value>
        Public ReadOnly Property WallsTab() As WallsTabProperties
            Get
                Return Me.m_WallsTabProperties
            End Get
        End Property
        Private m_WallsTabProperties As WallsTabProperties

        ''' <summary>
        ''' Get the Property Values for Radiant Tab
        ''' </summary>
        ''' <value>
        ''' The Radiant Tab.
        ''' </value>
        Public ReadOnly Property RadiantTab() As RadiantTabProperties
            Get
                Return Me.m_RadiantTabProperties
            End Get
        End Property
        Private m_RadiantTabProperties As RadiantTabProperties


        ''' <summary>
        ''' Every wired tab in the order it was added; the visibility checks above iterate this
        ''' list.
        ''' </summary>
        Public ReadOnly Property AllTabs() As List(Of RoomTabProperties)
            Get
                Return Me.m_AllTabs
            End Get
        End Property
        Private m_AllTabs As New List(Of RoomTabProperties)

#End Region

#Region "Private Members"

        ''' <summary>
        ''' Shared aggregates, one per concern. Each holds, as members, the matching collection of
        ''' every wired tab, and each tab's matching property is reassigned to point here, so a
        ''' change check through any tab covers all tabs.
        ''' </summary>
        Private m_AggrAllProperties As New PropertyValueCollection
        Private m_AggrPropertiesAffectingCooling As New PropertyValueCollection
        Private m_AggrPropertiesAffectingCalculatedHeatLoads As New PropertyValueCollection
        Private m_AggrPropertiesAffectingHeatLoad As New PropertyValueCollection
        Private m_AggrPropertiesAffectingBackLoss As New PropertyValueCollection
        Private m_AggrPropertiesAffectingWaterTempCalcs As New PropertyValueCollection
        ''' <summary>
        ''' Only the General and Walls tabs contribute to this aggregate.
        ''' </summary>
        Private m_AggrPropertiesAffectingWallSummary As New PropertyValueCollection

#End Region

#Region "Room Tab Property base class"

        ''' <summary>
        ''' Base class of the property values of each Tab.
        ''' </summary>
        Friend MustInherit Class RoomTabProperties

            ''' <summary>
            ''' Each field starts as the tab's own collection, filled by the subclass constructor,
            ''' and is later replaced through the public setter with the outer class's shared
            ''' aggregate.
            ''' </summary>
            Protected m_AllProperties As PropertyValueCollection
            Protected m_PropertiesAffectingCooling As PropertyValueCollection
            Protected m_PropertiesAffectingCalulatedHeatLoads As PropertyValueCollection
            Protected m_PropertiesAffectingWallSummary As PropertyValueCollection
            Protected m_PropertiesAffectingHL As PropertyValueCollection
            Protected m_PropertiesAffectingBackLoss As PropertyValueCollection
            Protected m_PropertiesAffectingWaterTempCalcs As PropertyValueCollection
            Protected m_PropertiesAffectingOther As PropertyValueCollection

            ''' <summary>
            ''' Called when dialog updates.
            ''' </summary>
            Public MustOverride Sub DoUpdate()

            ''' <summary>
            ''' Runs before the subclass constructor body, so the Get*Properties methods can add to
            ''' these collections straight away.
            ''' </summary>
            Protected Sub New()
                Me.m_AllProperties = New PropertyValueCollection
                Me.m_PropertiesAffectingCooling = New PropertyValueCollection
                Me.m_PropertiesAffectingCalulatedHeatLoads = New PropertyValueCollection
                Me.m_PropertiesAffectingWallSummary = New PropertyValueCollection
                Me.m_PropertiesAffectingHL = New PropertyValueCollection
                Me.m_PropertiesAffectingBackLoss = New PropertyValueCollection
                Me.m_PropertiesAffectingWaterTempCalcs = New PropertyValueCollection
                Me.m_PropertiesAffectingOther = New PropertyValueCollection
            End Sub

            ''' <summary>
            ''' The setter exists for the outer class's wiring; once it has run, the getter returns
            ''' the aggregate rather than this tab's own list.
            ''' </summary>
            Public Property AllProperties() As PropertyValueCollection
                Get
                    Return Me.m_AllProperties
                End Get
                Set(value As PropertyValueCollection)
                    Me.m_AllProperties = value
                End Set
            End Property

            Public Property PropertiesAffectingCooling() As PropertyValueCollection
                Get
                    Return Me.m_PropertiesAffectingCooling
                End Get
                Set(value As PropertyValueCollection)
                    Me.m_PropertiesAffectingCooling = value
                End Set
            End Property

            Public Property PropertiesAffectingWallSummary() As PropertyValueCollection
                Get
                    Return Me.m_PropertiesAffectingWallSummary
                End Get
                Set(value As PropertyValueCollection)
                    Me.m_PropertiesAffectingWallSummary = value
                End Set
            End Property

            Public Property PropertiesAffectingCalulatedHeatLoads() As PropertyValueCollection
                Get
                    Return Me.m_PropertiesAffectingCalulatedHeatLoads
                End Get
                Set(value As PropertyValueCollection)
                    Me.m_PropertiesAffectingCalulatedHeatLoads = value
                End Set
            End Property

            Public Property PropertiesAffectingHL() As PropertyValueCollection
                Get
                    Return Me.m_PropertiesAffectingHL
                End Get
                Set(value As PropertyValueCollection)
                    Me.m_PropertiesAffectingHL = value
                End Set
            End Property

            Public Property PropertiesAffectingBackLoss() As PropertyValueCollection
                Get
                    Return Me.m_PropertiesAffectingBackLoss
                End Get
                Set(value As PropertyValueCollection)
                    Me.m_PropertiesAffectingBackLoss = value
                End Set
            End Property

            Public Property PropertiesAffectingWaterTempCalcs() As PropertyValueCollection
                Get
                    Return Me.m_PropertiesAffectingWaterTempCalcs
                End Get
                Set(value As PropertyValueCollection)
                    Me.m_PropertiesAffectingWaterTempCalcs = value
                End Set
            End Property

            ''' <summary>
            ''' True when AllProperties reports any changed value; after wiring that collection is
            ''' the aggregate of every tab's AllProperties.
            ''' </summary>
            Public Function IsBackLossOverrideEnabled() As Boolean
                Return Me.m_AllProperties.HasAnyValueChanged
            End Function

            ''' <summary>
            ''' Reads the heat-loss collection; after wiring, a heat-loss edit on any tab makes
            ''' every tab return True here.
            ''' </summary>
            Public Function IsUnHeatedTempVisible() As Boolean
                Return Me.m_PropertiesAffectingHL.HasAnyValueChanged
            End Function

            ''' <summary>
            ''' Reads the back-loss set.
            ''' </summary>
            Public Function AreBackLossTogetherAffectAnyOtherTab() As Boolean
                Return Me.m_PropertiesAffectingBackLoss.HasAnyValueChanged
            End Function

            ''' <summary>
            ''' Or evaluates both sides; True when either the heat-loss or the back-loss collection
            ''' reports a change.
            ''' </summary>
            Public Function AreWaterTempsTogetherAffectAnyOtherTab() As Boolean
                Return Me.m_PropertiesAffectingHL.HasAnyValueChanged Or Me.m_PropertiesAffectingBackLoss.HasAnyValueChanged
            End Function

            ''' <summary>
            ''' True when either the heat-loss or the water-temperature collection reports a change.
            ''' </summary>
            Public Function AreWaterTempsSeparateAffectAnyOtherTab() As Boolean
                Return Me.m_PropertiesAffectingHL.HasAnyValueChanged Or Me.m_PropertiesAffectingWaterTempCalcs.HasAnyValueChanged
            End Function

        End Class

#End Region

#Region "General Property class => General Tab"

        ''' <summary>
        ''' Handles the General Property values in General Tab
        ''' </summary>
        ''' <remarks></remarks>
        Friend Class GeneralTabProperties : Inherits RoomTabProperties

#Region "Public Construct method"

            Public Sub New(entities As EntityCollection, parentPropertyValues As MJRoomDlgPropertyValues)

                ' Defaults to multi-zone cooling and replaces that default from the first entity's
                ' document settings only when at least one entity is present.
                Me.m_IsMultiZoneColling = True

                If entities.Count > 0 Then m_IsMultiZoneColling = entities(0).Document.DesignSettings.IsCoolingMultiZone

                ' Builds every PropertyValue and fills the tab's own collections; all of this must
                ' be done before the outer constructor swaps in the aggregates.
                Me.GetHeatingProperties(entities)

            End Sub

#End Region

            ''' <summary>
            ''' Read once at construction; later changes to the design settings are not reflected.
            ''' </summary>
            Public ReadOnly Property IsMultiZoneColling() As Boolean
                Get
                    Return Me.m_IsMultiZoneColling
                End Get
            End Property
            Private m_IsMultiZoneColling As Boolean

#Region "Public Method"

            ''' <summary>
            ''' Determines whether [is heating zone dirty].
            ''' </summary>
            ''' <returns></returns>
            Public Function IsHeatingZoneDirty() As Boolean
                ' Reads the calculated-heat-load collection, which after wiring is the aggregate,
                ' so ceiling, wall, skylight and floor override temperature edits count as well as
                ' this tab's heating type and temperatures.
                Return Me.PropertiesAffectingCalulatedHeatLoads.HasAnyValueChanged
            End Function

            ''' <summary>
            ''' Called when dialog updates.
            ''' </summary>
            Public Overrides Sub DoUpdate()

                ' Writes each edited value back through PropertyValue.UpdateObjects.
                ' HeatingZoneProperty is left out of this list because zones are assigned by the
                ' block below.
                Me.NameProperty.UpdateObjects()
                Me.InteriorAreaProperty.UpdateObjects()
                Me.GrossAreaProperty.UpdateObjects()
                Me.HeatingTypeProperty.UpdateObjects()
                Me.SecondaryHeatingTypeProperty.UpdateObjects()
                Me.HeatingTempProperty.UpdateObjects()
                Me.IsManualHeatingLoad.UpdateObjects()
                Me.ManualUnitHeatLossProperty.UpdateObjects()
                Me.CoolingZoneProperty.UpdateObjects()
                Me.CoolingTempProperty.UpdateObjects()
                Me.IsCooledProperty.UpdateObjects()
                Me.UnCooledTempProperty.UpdateObjects()
                Me.UnHeatedTempProperty.UpdateObjects()

                ' Zones are reassigned only when the heating zone was edited. A DataItem whose Tag
                ' holds a Zone means an existing zone was picked; a DataItem with no Tag is taken
                ' as a request for a new zone; any other Tag leaves the rooms untouched.
                If Me.HeatingZoneProperty.IsValueChanged Then
                    If Me.HeatingZoneProperty.Value.Tag IsNot Nothing Then
                        If TypeOf Me.HeatingZoneProperty.Value.Tag Is Zone Then

                            'assign the zone objects of the binders to the zone objects in the heating zone property value
                            ' Existing Zone
                            Me.HeatingZoneProperty.UpdateObjects()

                            ' HeatingZoneProperty was built over the zone binders, not the rooms,
                            ' so the UpdateObjects call above stores the chosen DataItem in each
                            ' binder's HeatingZone; this loop then copies the Zone in its Tag onto
                            ' each binder's room.
                            For Each zb As ZoneBinder In Me.m_ZoneBinders
                                zb.Room.Zone = zb.HeatingZone.Tag
                            Next

                        End If
                    Else
                        ' New Zone
                        If Me.m_ZoneBinders.Count > 0 Then
                            ' The new zone's number comes from the first selected room's
                            ' floorplan; in a selection spanning floorplans the others are not
                            ' consulted. With no binders no zone is created.
                            Dim rm As Room = Me.m_ZoneBinders.Item(0).Room

                            Dim zne As New Zone(CStr(rm.Floorplan.GetNextZoneNumber))
                            ' Registered in App.AW.CurrentDocument.Zones, the collection
                            ' GetHeatingProperties lists zones from, before any room is pointed at
                            ' it.
                            App.AW.CurrentDocument.Zones.Add(zne)

                            For Each zb As ZoneBinder In Me.m_ZoneBinders
                                ' Every selected room receives the same new zone.
                                zb.Room.Zone = zne
                            Next
                        End If

                    End If
                End If

            End Sub

#End Region

#Region "Protected property Get Methods"
            ''' <summary>
            ''' Gets the heating properties.
            ''' </summary>
            ''' <param name="entities">The entities.</param>
            Protected Sub GetHeatingProperties(entities As EntityCollection)


                ' The RoomCollection is used only for the JZoneLoad total; the zone binders and
                ' PropertyValues below take the entities directly.
                Dim roomCollection As New Building.RoomCollection(entities)

                'set Jzone load
                Me.m_JZoneLoad = New JZoneLoad()

                ' With one room the total is that room's own JZoneLoad; with several it is summed
                ' from a fresh JZoneLoad, each Add result becoming the new running total. An empty
                ' collection leaves the fresh, unsummed JZoneLoad.
                If roomCollection.Count = 1 Then
                    Dim room As Room = roomCollection(0)

                    Me.m_JZoneLoad = room.JZoneLoad
                Else
                    For Each room As Room In roomCollection

                        Me.m_JZoneLoad = Me.m_JZoneLoad.Add(room.JZoneLoad)

                    Next
                End If

                Me.m_RoomDataItems = New DataItemCollection

                ' One DataItem per zone in the current document, keyed by the zone ID as a string,
                ' shown by its number and carrying the Zone in its Tag. DoUpdate relies on that
                ' Tag to tell an existing zone from a new one.
                For Each zone As Zone In App.AW.CurrentDocument.Zones
                    Me.m_RoomDataItems.Add(New DataItem(zone.ID.ToString, CStr(zone.Number), zone))
                Next

                ' Starts from the document's cooling zone names, keeping their order.
                Me.m_CoolZones = New List(Of String)
                For Each zone As String In App.AW.CurrentDocument.CoolingZones
                    Me.m_CoolZones.Add(zone)
                Next

                ' Then appends C1 through C10 where missing, so the list offers at least those ten
                ' names. For example, if the document has C2 and C7, the list becomes C2, C7, C1,
                ' C3, C4, C5, C6, C8, C9, C10.
                For index As Integer = 1 To 10
                    Dim aZoneNum As String = "C" + index.ToString()
                    If Not Me.m_CoolZones.Contains(aZoneNum) Then
                        Me.m_CoolZones.Add(aZoneNum)
                    End If
                Next

                ' One binder per selected entity; each entity is read as a Room by the loop.
                Me.m_ZoneBinders = New List(Of ZoneBinder)

                For Each r As Room In entities
                    ' Each binder looks up its room's current zone among the data items built
                    ' above, so every room's zone is expected to be one of the document's zones.
                    Dim zoneBinder As New ZoneBinder(r, Me.m_RoomDataItems)
                    Me.m_ZoneBinders.Add(zoneBinder)
                Next

                ' Each PropertyValue reads the named property across all entities; the names must
                ' match properties of the entity type.
                Me.NameProperty = New PropertyValue(Of String)(entities, "Name")
                Me.InteriorAreaProperty = New PropertyValue(Of Measure(Of UnitArea))(entities, "InteriorArea")
                Me.GrossAreaProperty = New PropertyValue(Of Measure(Of UnitArea))(entities, "GrossArea")
                ' Bound to the binders' HeatingZone rather than to the rooms, so the edited value
                ' is a DataItem that DoUpdate later maps back onto Room.Zone.
                Me.HeatingZoneProperty = New PropertyValue(Of DataItem)(Me.m_ZoneBinders, "HeatingZone")
                Me.HeatingTypeProperty = New PropertyValue(Of HeatingType)(entities, "HeatingType")
                Me.SecondaryHeatingTypeProperty = New PropertyValue(Of HeatingType)(entities, "SecondaryHeatingType")
                Me.HeatingTempProperty = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "HeatingDesignTemperature")
                Me.UnHeatedTempProperty = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "UnHeatedTemperature")
                Me.ManualUnitHeatLossProperty = New PropertyValue(Of Measure(Of UnitPowerFlux))(entities, "ManualUnitHeatLoss")
                Me.IsManualHeatingLoad = New PropertyValue(Of Boolean)(entities, "IsManualHeatloss") 'boolean
                Me.CoolingZoneProperty = New PropertyValue(Of String)(entities, "CoolingZone")
                Me.CoolingTempProperty = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "CoolingDesignTemperature")
                Me.UnCooledTempProperty = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "UnCooledTemperature")
                Me.IsCooledProperty = New PropertyValue(Of Boolean)(entities, "IsCooled") 'checkbox

                ' Every property shown on the tab goes into AllProperties; the concern collections
                ' below hold only the subsets whose change affects that concern.
                Me.AllProperties.Add(Me.NameProperty)
                Me.AllProperties.Add(Me.InteriorAreaProperty)
                Me.AllProperties.Add(Me.GrossAreaProperty)
                Me.AllProperties.Add(Me.HeatingZoneProperty)
                Me.AllProperties.Add(Me.HeatingTypeProperty)
                Me.AllProperties.Add(Me.SecondaryHeatingTypeProperty)
                Me.AllProperties.Add(Me.HeatingTempProperty)
                Me.AllProperties.Add(Me.ManualUnitHeatLossProperty)
                Me.AllProperties.Add(Me.IsManualHeatingLoad)
                Me.AllProperties.Add(Me.CoolingZoneProperty)
                Me.AllProperties.Add(Me.CoolingTempProperty)
                Me.AllProperties.Add(Me.IsCooledProperty)
                Me.AllProperties.Add(Me.UnCooledTempProperty)
                Me.AllProperties.Add(Me.UnHeatedTempProperty)

                ' Heat-loss set: heating type and temperatures plus the manual heat loss switch
                ' and value.
                Me.PropertiesAffectingHL.Add(Me.HeatingTypeProperty)
                Me.PropertiesAffectingHL.Add(Me.HeatingTempProperty)
                Me.PropertiesAffectingHL.Add(Me.UnHeatedTempProperty)
                Me.PropertiesAffectingHL.Add(Me.IsManualHeatingLoad)
                Me.PropertiesAffectingHL.Add(Me.ManualUnitHeatLossProperty)

                ' The calculated-load set leaves out the manual heat loss pair, so editing those
                ' two does not mark calculated loads as changed through this tab.
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.HeatingTypeProperty)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.HeatingTempProperty)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.UnHeatedTempProperty)

                ' Cooling set: whether the room is cooled and its cooling and uncooled
                ' temperatures.
                Me.PropertiesAffectingCooling.Add(Me.IsCooledProperty)
                Me.PropertiesAffectingCooling.Add(Me.CoolingTempProperty)
                Me.PropertiesAffectingCooling.Add(Me.UnCooledTempProperty)


                ' The wall-summary set mixes heating and cooling design values; together with the
                ' Walls tab's set it forms the wall-summary aggregate.
                Me.PropertiesAffectingWallSummary.Add(Me.HeatingTypeProperty)
                Me.PropertiesAffectingWallSummary.Add(Me.HeatingTempProperty)
                Me.PropertiesAffectingWallSummary.Add(Me.IsCooledProperty)
                Me.PropertiesAffectingWallSummary.Add(Me.CoolingTempProperty)

            End Sub

#End Region
            ''' <summary>
            ''' Handles the zone between GUI &amp;amp; Room.
            ''' </summary>
            Private Class ZoneBinder

                ''' <summary>
                ''' Looks up the room's current zone by its ID string in the given collection; the
                ''' room must already have a Zone for this to work.
                ''' </summary>
                Public Sub New(room As Room, rmDataItems As DataItemCollection)
                    Me.m_Room = room
                    Me.m_HeatingZone = rmDataItems(room.Zone.ID.ToString)
                End Sub

                ''' <summary>
                ''' Written by HeatingZoneProperty.UpdateObjects during DoUpdate and then read to
                ''' set Room.Zone.
                ''' </summary>
                Public Property HeatingZone() As DataItem
                    Get
                        Return Me.m_HeatingZone
                    End Get
                    Set(value As DataItem)
                        Me.m_HeatingZone = value
                    End Set
                End Property
                Private m_HeatingZone As DataItem

                Public ReadOnly Property Room() As Room
                    Get
                        Return Me.m_Room
                    End Get
                End Property
                Private m_Room As Room
            End Class

#Region "Public Properties"

            ''' <summary>
            ''' Gets the name property value.
            ''' </summary>
            ''' <value>
            ''' The name property value.
            ''' </value>
            Public Property NameProperty() As PropertyValue(Of String)
                Get
                    Return m_NameProperty
                End Get
                Set(value As PropertyValue(Of String))
                    m_NameProperty = value
                End Set
            End Property
            Private m_NameProperty As PropertyValue(Of String)

            Public Property InteriorAreaProperty() As PropertyValue(Of Measure(Of UnitArea))

            Public Property GrossAreaProperty() As PropertyValue(Of Measure(Of UnitArea))

            ''' <summary>
            ''' Gets the heating zone property value.
            ''' </summary>
            ''' <value>
            ''' The heating zone property value.
            ''' </value>
            Public Property HeatingZoneProperty() As PropertyValue(Of DataItem)
                Get
                    Return Me.m_HeatingZoneProperty
                End Get
                Set(value As PropertyValue(Of DataItem))
                    Me.m_HeatingZoneProperty = value
                End Set
            End Property
            Private m_HeatingZoneProperty As PropertyValue(Of DataItem) '1

            ''' <summary>
            ''' Gets the heating type property value.
            ''' </summary>
            ''' <value>
            ''' The heating type property value.
            ''' </value>
            Public Property HeatingTypeProperty() As PropertyValue(Of HeatingType)
                Get
                    Return Me.m_HeatingTypeProperty
                End Get
                Set(value As PropertyValue(Of HeatingType))
                    Me.m_HeatingTypeProperty = value
                End Set
            End Property
            Private m_HeatingTypeProperty As PropertyValue(Of HeatingType) '2

            ''' <summary>
            ''' Gets the secondary heating type property value.
            ''' </summary>
            ''' <value>
            ''' The secondary heating type property value.
            ''' </value>
            Public Property SecondaryHeatingTypeProperty() As PropertyValue(Of HeatingType)
                Get
                    Return Me.m_SecondaryHeatingTypeProperty
                End Get
                Set(value As PropertyValue(Of HeatingType))
                    Me.m_SecondaryHeatingTypeProperty = value
                End Set
            End Property
            Private m_SecondaryHeatingTypeProperty As PropertyValue(Of HeatingType) '2

            ''' <summary>
            ''' Gets the heating TEMP property value.
            ''' </summary>
            ''' <value>
            ''' The heating TEMP property value.
            ''' </value>
            Public Property HeatingTempProperty() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return Me.m_HeatingTempProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    Me.m_HeatingTempProperty = value
                End Set
            End Property
            Private m_HeatingTempProperty As PropertyValue(Of Measure(Of UnitTemperature)) '3

            Public Property UnHeatedTempProperty() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return Me.m_UnHeatedTempProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    Me.m_UnHeatedTempProperty = value
                End Set
            End Property
            Private m_UnHeatedTempProperty As PropertyValue(Of Measure(Of UnitTemperature))

            ''' <summary>
            ''' Gets the manual unit heat loss.
            ''' </summary>
            ''' <value>
            ''' The manual unit heat loss.
            ''' </value>
            Public Property ManualUnitHeatLossProperty() As PropertyValue(Of Measure(Of UnitPowerFlux))
                Get
                    Return Me.m_ManualHeatLossProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitPowerFlux)))
                    Me.m_ManualHeatLossProperty = value
                End Set
            End Property
            Private m_ManualHeatLossProperty As PropertyValue(Of Measure(Of UnitPowerFlux)) '4

            Public Property IsManualHeatingLoad() As PropertyValue(Of Boolean)
                Get
                    Return Me.m_IsManualHeatingLoad
                End Get
                Set(value As PropertyValue(Of Boolean))
                    Me.m_IsManualHeatingLoad = value
                End Set
            End Property
            Private m_IsManualHeatingLoad As PropertyValue(Of Boolean)


            ''' <summary>
            ''' Gets all heating zones.
            ''' </summary>
            ''' <value>
            ''' All zones.
            ''' </value>
            Public ReadOnly Property HeatingZonesList() As DataItemCollection
                Get
                    ' The same collection the zone binders look up in, so a DataItem picked from
                    ' this list is one the binders know.
                    Return Me.m_RoomDataItems
                End Get
            End Property

            ''' <summary>
            ''' Gets the is cooled property value.
            ''' </summary>
            ''' <value>
            ''' The is cooled property value.
            ''' </value>
            Public Property IsCooledProperty() As PropertyValue(Of Boolean)
                Get
                    Return Me.m_IsCooledProperty
                End Get
                Set(value As PropertyValue(Of Boolean))
                    Me.m_IsCooledProperty = value
                End Set
            End Property
            Private m_IsCooledProperty As PropertyValue(Of Boolean) '6

            ''' <summary>
            ''' Gets the cooling zone property value.
            ''' </summary>
            ''' <value>
            ''' The cooling zone property value.
            ''' </value>
            Public Property CoolingZoneProperty() As PropertyValue(Of String)
                Get
                    Return Me.m_CoolingZoneProperty
                End Get
                Set(value As PropertyValue(Of String))
                    Me.m_CoolingZoneProperty = value
                End Set
            End Property
            Private m_CoolingZoneProperty As PropertyValue(Of String) '7

            ''' <summary>
            ''' Gets the cooling temp property value.
            ''' </summary>
            ''' <value>
            ''' The cooling temp property value.
            ''' </value>
            Public Property CoolingTempProperty() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return Me.m_CoolingTempProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    Me.m_CoolingTempProperty = value
                End Set
            End Property
            Private m_CoolingTempProperty As PropertyValue(Of Measure(Of UnitTemperature))

            Public Property UnCooledTempProperty() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return Me.m_UnCooledTempProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    Me.m_UnCooledTempProperty = value
                End Set
            End Property
            Private m_UnCooledTempProperty As PropertyValue(Of Measure(Of UnitTemperature))

            ''' <summary>
            ''' Either the single room's JZoneLoad or the sum built in GetHeatingProperties; it is
            ''' not recalculated after edits.
            ''' </summary>
            Public ReadOnly Property JZoneLoadtotal() As JZoneLoad
                Get
                    Return Me.m_JZoneLoad
                End Get
            End Property
            Private m_JZoneLoad As JZoneLoad

            ''' <summary>
            ''' Document cooling zones plus C1 to C10, built once in GetHeatingProperties.
            ''' </summary>
            Public ReadOnly Property CoolingZonesList() As List(Of String)
                Get
                    Return Me.m_CoolZones
                End Get
            End Property
            Private m_CoolZones As List(Of String) '7

#End Region

#Region "Private Members"

            ''' <summary>
            '''  Room Data Item collection
            '''  for storing the room Calc Zones(Zone1, Zone2...)
            ''' </summary>
            Private m_RoomDataItems As DataItemCollection

            ''' <summary>
            '''  Zone Binders list for grouping of
            '''  Zones (common)
            ''' </summary>
            Private m_ZoneBinders As List(Of ZoneBinder)

#End Region

        End Class
#End Region

#Region "Floor Property class =>  Floor Tab"

        ''' <summary>
        ''' Handles the Floor Property values in Floor Tab
        ''' </summary>
        ''' <remarks></remarks>

        Friend Class FloorTabProperties : Inherits RoomTabProperties

#Region "Public Construct method to loads values"

            ''' <summary>
            ''' Stores the parent first, because GetFloorProperties reads the parent's GeneralTab
            ''' while routing properties.
            ''' </summary>
            Public Sub New(entities As EntityCollection, parentPropertyValues As MJRoomDlgPropertyValues)

                Me.m_TheParentPropertyValues = parentPropertyValues

                Me.GetFloorProperties(entities)

            End Sub

#End Region

#Region "Public Method"

            ''' <summary>
            ''' Called when dialog update.
            ''' </summary>
            Public Overrides Sub DoUpdate()

                ' These two are always created, so they are written unconditionally; the rest
                ' exist only when the selection shares one structure type.
                Me.FloorplanStructureType.UpdateObjects()
                Me.FloorCoveringProperty.UpdateObjects()

                If Me.FloorConstructionProperty IsNot Nothing Then
                    Me.FloorConstructionProperty.UpdateObjects()
                End If

                If Me.SpaceBelowSuspendedProperty IsNot Nothing Then
                    Me.SpaceBelowSuspendedProperty.UpdateObjects()
                End If

                If Me.CrawlSpaceInsulationSuspendedProperty IsNot Nothing Then
                    Me.CrawlSpaceInsulationSuspendedProperty.UpdateObjects()
                End If

                If Me.InsulationPlacementSlabProperty IsNot Nothing Then
                    Me.InsulationPlacementSlabProperty.UpdateObjects()
                End If

                If Me.InsulationSlabProperty IsNot Nothing Then
                    Me.InsulationSlabProperty.UpdateObjects()
                End If

                If Me.InsulationBasementProperty IsNot Nothing Then
                    Me.InsulationBasementProperty.UpdateObjects()
                End If

                If Me.ExteriorSummerTemp IsNot Nothing Then
                    Me.ExteriorSummerTemp.UpdateObjects()
                End If

                If Me.ExteriorWinterTemp IsNot Nothing Then
                    Me.ExteriorWinterTemp.UpdateObjects()
                End If

            End Sub

#End Region

#Region "Protected property Get Methods"

            ''' <summary>
            ''' Gives GetFloorProperties access to the General tab's heating type.
            ''' </summary>
            Private m_TheParentPropertyValues As MJRoomDlgPropertyValues

            ''' <summary>
            ''' Get the Floor Properties
            ''' </summary>
            ''' <param name="entities">The entities.</param>
            Protected Sub GetFloorProperties(entities As EntityCollection)

                ' CType throws if the first entity is not a Room.
                Dim room As Room = CType(entities(0), Room)

                Me.FloorplanStructureType = New PropertyValue(Of FloorplanStructureType)(entities, "StructureType")
                Me.FloorCoveringProperty = New PropertyValue(Of BuildingConstruction)(entities, "FloorCovering")

                ' Structure-dependent properties are offered only when every selected room has the
                ' same structure type; otherwise they stay Nothing and every later step, including
                ' DoUpdate, skips them.
                If Me.FloorplanStructureType.HasMultipleValues = False Then

                    Me.FloorConstructionProperty = New PropertyValue(Of BuildingConstruction)(entities, "FloorConstruction")
                    Me.SpaceBelowSuspendedProperty = New PropertyValue(Of JSpaceBelow)(entities, "JSpaceBelow")

                    Me.CrawlSpaceInsulationSuspendedProperty = New PropertyValue(Of Measure(Of UnitRValue))(entities, "JCrawlSpaceBelowInsulation")

                    ' The winter and summer overrides bind to the floor's heating and cooling
                    ' override temperatures.
                    Me.ExteriorWinterTemp = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "FloorHeatingOverrideTemp")
                    Me.ExteriorSummerTemp = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "FloorCoolingOverrideTemp")

                    Me.InsulationPlacementSlabProperty = New PropertyValue(Of String)(entities, "JSlabInsulationConfig")
                    Me.InsulationSlabProperty = New PropertyValue(Of Measure(Of UnitRValue))(entities, "JSlabInsulation")
                    Me.InsulationBasementProperty = New PropertyValue(Of Measure(Of UnitRValue))(entities, "JBasementInsulation")

                End If

                ' Each property's concern is chosen from the General tab's heating type as it
                ' stood at construction: for a radiant selection the floor covering and
                ' below-floor properties count toward back loss, otherwise toward heat loss.
                ' Nothing in these classes re-routes them after the heating type is edited.
                Me.AllProperties.Add(Me.FloorCoveringProperty)
                If Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.Radiant Then
                    Me.PropertiesAffectingBackLoss.Add(Me.FloorCoveringProperty)
                Else
                    Me.PropertiesAffectingHL.Add(Me.FloorCoveringProperty)
                End If
                ' The floor covering counts toward water temperature calculations whatever the
                ' heating type.
                Me.PropertiesAffectingWaterTempCalcs.Add(Me.FloorCoveringProperty)

                Me.AllProperties.Add(Me.FloorplanStructureType)
                ' Structure type and floor construction count toward heat loss whatever the
                ' heating type.
                Me.PropertiesAffectingHL.Add(Me.FloorplanStructureType)
                If Me.FloorConstructionProperty IsNot Nothing Then
                    Me.AllProperties.Add(Me.FloorConstructionProperty)
                    Me.PropertiesAffectingHL.Add(Me.FloorConstructionProperty)
                End If
                If Me.SpaceBelowSuspendedProperty IsNot Nothing Then
                    Me.AllProperties.Add(Me.SpaceBelowSuspendedProperty)

                    If Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.Radiant Then
                        Me.PropertiesAffectingBackLoss.Add(Me.SpaceBelowSuspendedProperty)
                    Else
                        Me.PropertiesAffectingHL.Add(Me.SpaceBelowSuspendedProperty)
                    End If

                End If
                If Me.CrawlSpaceInsulationSuspendedProperty IsNot Nothing Then
                    Me.AllProperties.Add(Me.CrawlSpaceInsulationSuspendedProperty)

                    If Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.Radiant Then
                        Me.PropertiesAffectingBackLoss.Add(Me.CrawlSpaceInsulationSuspendedProperty)
                    Else
                        Me.PropertiesAffectingHL.Add(Me.CrawlSpaceInsulationSuspendedProperty)
                    End If

                End If
                If Me.InsulationPlacementSlabProperty IsNot Nothing Then
                    Me.AllProperties.Add(Me.InsulationPlacementSlabProperty)

                    If Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.Radiant Then
                        Me.PropertiesAffectingBackLoss.Add(Me.InsulationPlacementSlabProperty)
                    Else
                        Me.PropertiesAffectingHL.Add(Me.InsulationPlacementSlabProperty)
                    End If

                End If
                If Me.InsulationSlabProperty IsNot Nothing Then
                    Me.AllProperties.Add(Me.InsulationSlabProperty)

                    If Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.Radiant Then
                        Me.PropertiesAffectingBackLoss.Add(Me.InsulationSlabProperty)
                    Else
                        Me.PropertiesAffectingHL.Add(Me.InsulationSlabProperty)
                    End If

                End If
                If Me.InsulationBasementProperty IsNot Nothing Then
                    Me.AllProperties.Add(Me.InsulationBasementProperty)

                    If Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.Radiant Then
                        Me.PropertiesAffectingBackLoss.Add(Me.InsulationBasementProperty)
                    Else
                        Me.PropertiesAffectingHL.Add(Me.InsulationBasementProperty)
                    End If

                End If

                ' The override temperatures count toward back loss for radiant selections, and
                ' toward heat loss and calculated loads in every case.
                If Me.ExteriorSummerTemp IsNot Nothing Then
                    Me.AllProperties.Add(Me.ExteriorSummerTemp)

                    If Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.Radiant Then
                        Me.PropertiesAffectingBackLoss.Add(Me.ExteriorSummerTemp)
                    End If
                    Me.PropertiesAffectingHL.Add(Me.ExteriorSummerTemp)
                    Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.ExteriorSummerTemp)
                End If

                If Me.ExteriorWinterTemp IsNot Nothing Then
                    Me.AllProperties.Add(Me.ExteriorWinterTemp)

                    If Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.Value Is HeatingType.Radiant Then
                        Me.PropertiesAffectingBackLoss.Add(Me.ExteriorWinterTemp)
                    End If
                    Me.PropertiesAffectingHL.Add(Me.ExteriorWinterTemp)
                    Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.ExteriorWinterTemp)

                End If

            End Sub

#End Region

#Region "Public Properties"

            ''' <summary>
            ''' One of the two floor properties that always exists.
            ''' </summary>
            Public Property FloorCoveringProperty() As PropertyValue(Of BuildingConstruction)
                Get
                    Return Me.m_InsulationsProperty
                End Get
                Set(value As PropertyValue(Of BuildingConstruction))
                    Me.m_InsulationsProperty = value
                End Set
            End Property
            Private m_InsulationsProperty As PropertyValue(Of BuildingConstruction)   '1

            Public Property FloorplanStructureType() As PropertyValue(Of FloorplanStructureType)
                Get
                    Return Me.m_FloorplanStructureTypeProperty
                End Get
                Set(value As PropertyValue(Of FloorplanStructureType))
                    Me.m_FloorplanStructureTypeProperty = value
                End Set
            End Property
            Private m_FloorplanStructureTypeProperty As PropertyValue(Of FloorplanStructureType)


            Public Property FloorConstructionProperty() As PropertyValue(Of BuildingConstruction)
                Get
                    Return Me.m_FloorConstructionProperty
                End Get
                Set(value As PropertyValue(Of BuildingConstruction))
                    Me.m_FloorConstructionProperty = value
                End Set
            End Property
            Private m_FloorConstructionProperty As PropertyValue(Of BuildingConstruction)

            Public Property SpaceBelowSuspendedProperty() As PropertyValue(Of JSpaceBelow)
                Get
                    Return Me.m_SpaceBelowSuspendedProperty
                End Get
                Set(value As PropertyValue(Of JSpaceBelow))
                    Me.m_SpaceBelowSuspendedProperty = value
                End Set
            End Property
            Private m_SpaceBelowSuspendedProperty As PropertyValue(Of JSpaceBelow)

            Public Property CrawlSpaceInsulationSuspendedProperty() As PropertyValue(Of Measure(Of UnitRValue))
                Get
                    Return Me.m_CrawlSpaceInsulationSuspendedProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitRValue)))
                    Me.m_CrawlSpaceInsulationSuspendedProperty = value
                End Set
            End Property
            Private m_CrawlSpaceInsulationSuspendedProperty As PropertyValue(Of Measure(Of UnitRValue))

            Public Property ExteriorWinterTemp() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return m_ExteriorWinterTemp
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    m_ExteriorWinterTemp = value
                End Set
            End Property
            Private m_ExteriorWinterTemp As PropertyValue(Of Measure(Of UnitTemperature))

            Public Property ExteriorSummerTemp() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return m_ExteriorSummerTemp
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    m_ExteriorSummerTemp = value
                End Set
            End Property
            Private m_ExteriorSummerTemp As PropertyValue(Of Measure(Of UnitTemperature))

            ''' <summary>
            ''' Gets the InsulationPlacementSlab property value.
            ''' </summary>
            ''' <value>
            ''' The InsulationPlacementSlab property value.
            ''' </value>
            Public Property InsulationPlacementSlabProperty() As PropertyValue(Of String)
                Get
                    Return Me.m_InsulationPlacementSlabProperty
                End Get
                Set(value As PropertyValue(Of String))
                    Me.m_InsulationPlacementSlabProperty = value
                End Set
            End Property
            Private m_InsulationPlacementSlabProperty As PropertyValue(Of String)

            ''' <summary>
            ''' Gets the InsulationSlab property value.
            ''' </summary>
            ''' <value>
            ''' The InsulationSlab property value.
            ''' </value>
            Public Property InsulationSlabProperty() As PropertyValue(Of Measure(Of UnitRValue))
                Get
                    Return Me.m_InsulationSlabProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitRValue)))
                    Me.m_InsulationSlabProperty = value
                End Set
            End Property
            Private m_InsulationSlabProperty As PropertyValue(Of Measure(Of UnitRValue))

            ''' <summary>
            ''' Gets the InsulationBasement property value.
            ''' </summary>
            ''' <value>
            ''' The InsulationBasement property value.
            ''' </value>
            Public Property InsulationBasementProperty() As PropertyValue(Of Measure(Of UnitRValue))
                Get
                    Return Me.m_InsulationBasementProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitRValue)))
                    Me.m_InsulationBasementProperty = value
                End Set
            End Property
            Private m_InsulationBasementProperty As PropertyValue(Of Measure(Of UnitRValue))

#End Region

        End Class
#End Region

#Region "Ceiling Property class =>  Ceiling Tab"

        ''' <summary>
        ''' Handles the Ceiling Property values in Ceiling Tab
        ''' </summary>
        ''' <remarks></remarks>

        Friend Class CeilingTabProperties : Inherits RoomTabProperties

#Region "Public Construct method"

            ''' <summary>
            ''' Needs no parent; everything is built from the rooms.
            ''' </summary>
            Public Sub New(entities As EntityCollection)
                GetCeilingProperties(entities)
            End Sub

#End Region

#Region "Protected property Get Methods"

            ''' <summary>
            ''' Get the Ceiling Properties
            ''' </summary>
            ''' <param name="entities">The entities.</param>
            Protected Sub GetCeilingProperties(entities As EntityCollection)

                ' Every ceiling property binds across the whole selection and counts toward heat
                ' loss and calculated loads; none affects back loss, cooling or water temperatures
                ' through this tab.
                Me.Area = New PropertyValue(Of Measure(Of UnitArea))(entities, "GrossExposedCeilingArea")
                Me.Height = New PropertyValue(Of Measure(Of UnitLength))(entities, "CeilingHeight")
                Me.SpaceAbove = New PropertyValue(Of Boolean)(entities, "SpaceAboveHeated")
                Me.Construction = New PropertyValue(Of BuildingConstruction)(entities, "CeilingConstruction")
                Me.OverrideDesignTemps = New PropertyValue(Of Boolean)(entities, "OverrideCeilingExternalTemps")
                Me.ExteriorWinterTemp = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "CeilingHeatingOverrideTemp")
                Me.ExteriorSummerTemp = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "CeilingCoolingOverrideTemp")

                ' Read through the dotted path Floorplan.FloorplanAbove. It joins no collection
                ' and DoUpdate does not write it back.
                Me.FloorPlaneAbove = New PropertyValue(Of FloorplanDrawing)(entities, "Floorplan.FloorplanAbove")

                Me.AllProperties.Add(Me.Area)
                Me.AllProperties.Add(Me.Height)
                Me.AllProperties.Add(Me.SpaceAbove)
                Me.AllProperties.Add(Me.Construction)
                Me.AllProperties.Add(Me.OverrideDesignTemps)
                Me.AllProperties.Add(Me.ExteriorWinterTemp)
                Me.AllProperties.Add(Me.ExteriorSummerTemp)

                Me.PropertiesAffectingHL.Add(Me.Area)
                Me.PropertiesAffectingHL.Add(Me.Height)
                Me.PropertiesAffectingHL.Add(Me.SpaceAbove)
                Me.PropertiesAffectingHL.Add(Me.Construction)
                Me.PropertiesAffectingHL.Add(Me.OverrideDesignTemps)
                Me.PropertiesAffectingHL.Add(Me.ExteriorWinterTemp)
                Me.PropertiesAffectingHL.Add(Me.ExteriorSummerTemp)

                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.Area)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.Height)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.SpaceAbove)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.Construction)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.OverrideDesignTemps)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.ExteriorWinterTemp)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.ExteriorSummerTemp)

            End Sub

#End Region

#Region "Public Method"

            ''' <summary>
            ''' Called when update dialog.
            ''' </summary>
            Public Overrides Sub DoUpdate()

                ' Writes the seven editable ceiling values; FloorPlaneAbove is not among them.
                Me.Area.UpdateObjects()
                Me.Construction.UpdateObjects()
                Me.Height.UpdateObjects()
                Me.SpaceAbove.UpdateObjects()
                Me.OverrideDesignTemps.UpdateObjects()
                Me.ExteriorWinterTemp.UpdateObjects()
                Me.ExteriorSummerTemp.UpdateObjects()

            End Sub

#End Region

#Region "Public Properties"

            Public Property Height() As PropertyValue(Of Measure(Of UnitLength))
                Get
                    Return m_Height
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitLength)))
                    m_Height = value
                End Set
            End Property
            Private m_Height As PropertyValue(Of Measure(Of UnitLength))

            Public Property Area() As PropertyValue(Of Measure(Of UnitArea))
                Get
                    Return m_Area
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitArea)))
                    m_Area = value
                End Set
            End Property
            Private m_Area As PropertyValue(Of Measure(Of UnitArea))

            Public Property Construction() As PropertyValue(Of BuildingConstruction)
                Get
                    Return m_Construction
                End Get
                Set(value As PropertyValue(Of BuildingConstruction))
                    m_Construction = value
                End Set
            End Property
            Private m_Construction As PropertyValue(Of BuildingConstruction)

            Public Property SpaceAbove() As PropertyValue(Of Boolean)
                Get
                    Return m_SpaceAbove
                End Get
                Set(value As PropertyValue(Of Boolean))
                    m_SpaceAbove = value
                End Set
            End Property
            Private m_SpaceAbove As PropertyValue(Of Boolean)

            Public Property OverrideDesignTemps() As PropertyValue(Of Boolean)
                Get
                    Return m_OverrideDesignTemps
                End Get
                Set(value As PropertyValue(Of Boolean))
                    m_OverrideDesignTemps = value
                End Set
            End Property
            Private m_OverrideDesignTemps As PropertyValue(Of Boolean)

            Public Property ExteriorWinterTemp() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return m_ExteriorWinterTemp
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    m_ExteriorWinterTemp = value
                End Set
            End Property
            Private m_ExteriorWinterTemp As PropertyValue(Of Measure(Of UnitTemperature))

            Public Property ExteriorSummerTemp() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return m_ExteriorSummerTemp
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    m_ExteriorSummerTemp = value
                End Set
            End Property
            Private m_ExteriorSummerTemp As PropertyValue(Of Measure(Of UnitTemperature))

            Public Property FloorPlaneAbove() As PropertyValue(Of FloorplanDrawing)
                Get
                    Return m_FloorPlaneAbove
                End Get
                Set(value As PropertyValue(Of FloorplanDrawing))
                    m_FloorPlaneAbove = value
                End Set
            End Property
            Private m_FloorPlaneAbove As PropertyValue(Of FloorplanDrawing)
#End Region

        End Class
#End Region

#Region "Skylight Property class =>  Skylight Tab"

        ''' <summary>
        ''' Handles the Skylight Property values in Skylight Tab
        ''' </summary>
        ''' <remarks></remarks>
        Friend Class SkylightTabProperties : Inherits RoomTabProperties

#Region "Public Construct method"

            ''' <summary>
            ''' Each skylight tab covers exactly one skylight.
            ''' </summary>
            Public Sub New(skylight As Skylight)
                GetSkylightProperties(skylight)
            End Sub

#End Region

#Region "Protected property Get Methods"

            ''' <summary>
            ''' Get the SkyLight Properties
            ''' </summary>
            Protected Sub GetSkylightProperties(skylight As Skylight)

                'create the list of skylights
                Dim skylights As New List(Of Skylight)
                ' The skylight is wrapped in a one-element list so the PropertyValues bind to it
                ' alone; unlike the room tabs, values are never merged across several objects.
                Me.Skylight = skylight
                skylights.Add(skylight)

                Me.Length = New PropertyValue(Of Measure(Of UnitLength))(skylights, "Length")
                Me.Width = New PropertyValue(Of Measure(Of UnitLength))(skylights, "Width")
                Me.Tilt = New PropertyValue(Of Double)(skylights, "Tilt")
                Me.Exposure = New PropertyValue(Of Exposure)(skylights, "Exposure")
                Me.SkylightConstruction = New PropertyValue(Of BuildingConstruction)(skylights, "Construction")
                ' Dotted paths reach into the skylight's GlazingAdjustments object.
                Me.InternalShading = New PropertyValue(Of InternalShading)(skylights, "GlazingAdjustments.InternalShading")
                Me.InternalShadingCoverage = New PropertyValue(Of Double)(skylights, "GlazingAdjustments.InternalShadingCoverage")


                ' All seven skylight values go into AllProperties, heat loss and calculated loads
                ' alike.
                Me.AllProperties.Add(Me.Length)
                Me.AllProperties.Add(Me.Width)
                Me.AllProperties.Add(Me.Tilt)
                Me.AllProperties.Add(Me.Exposure)
                Me.AllProperties.Add(Me.SkylightConstruction)
                Me.AllProperties.Add(Me.InternalShading)
                Me.AllProperties.Add(Me.InternalShadingCoverage)

                Me.PropertiesAffectingHL.Add(Me.Length)
                Me.PropertiesAffectingHL.Add(Me.Width)
                Me.PropertiesAffectingHL.Add(Me.Tilt)
                Me.PropertiesAffectingHL.Add(Me.Exposure)
                Me.PropertiesAffectingHL.Add(Me.SkylightConstruction)
                Me.PropertiesAffectingHL.Add(Me.InternalShading)
                Me.PropertiesAffectingHL.Add(Me.InternalShadingCoverage)

                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.Length)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.Width)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.Tilt)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.Exposure)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.SkylightConstruction)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.InternalShading)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.InternalShadingCoverage)

            End Sub

#End Region

#Region "Public Method"

            ''' <summary>
            ''' Called when dialog update.
            ''' </summary>
            Public Overrides Sub DoUpdate()

                ' Writes all seven values back to the one skylight.
                Me.Length.UpdateObjects()
                Me.SkylightConstruction.UpdateObjects()
                Me.Width.UpdateObjects()
                Me.Tilt.UpdateObjects()
                Me.Exposure.UpdateObjects()
                Me.InternalShading.UpdateObjects()
                Me.InternalShadingCoverage.UpdateObjects()

            End Sub

#End Region

#Region "Public Properties"

            ''' <summary>
            ''' The skylight this tab edits, set once in GetSkylightProperties.
            ''' </summary>
            Public Property Skylight() As Skylight
                Get
                    Return Me.m_Skylight
                End Get
                Set(value As Skylight)
                    Me.m_Skylight = value
                End Set
            End Property
            Private m_Skylight As Skylight


            Public Property Length() As PropertyValue(Of Measure(Of UnitLength))
                Get
                    Return m_Length
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitLength)))
                    m_Length = value
                End Set
            End Property
            Private m_Length As PropertyValue(Of Measure(Of UnitLength))


            Public Property Width() As PropertyValue(Of Measure(Of UnitLength))
                Get
                    Return m_Width
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitLength)))
                    m_Width = value
                End Set
            End Property
            Private m_Width As PropertyValue(Of Measure(Of UnitLength))

            Public Property Tilt() As PropertyValue(Of Double)
                Get
                    Return m_Tilt
                End Get
                Set(value As PropertyValue(Of Double))
                    m_Tilt = value
                End Set
            End Property
            Private m_Tilt As PropertyValue(Of Double)

            Public Property SkylightConstruction() As PropertyValue(Of BuildingConstruction)
                Get
                    Return m_Construction
                End Get
                Set(value As PropertyValue(Of BuildingConstruction))
                    m_Construction = value
                End Set
            End Property
            Private m_Construction As PropertyValue(Of BuildingConstruction)

            Public Property Exposure() As PropertyValue(Of Exposure)
                Get
                    Return m_Exposure
                End Get
                Set(value As PropertyValue(Of Exposure))
                    m_Exposure = value
                End Set
            End Property
            Private m_Exposure As PropertyValue(Of Exposure)

            Public Property InternalShading() As PropertyValue(Of InternalShading)
                Get
                    Return m_InternalShading
                End Get
                Set(value As PropertyValue(Of InternalShading))
                    m_InternalShading = value
                End Set
            End Property
            Private m_InternalShading As PropertyValue(Of InternalShading)

            Public Property InternalShadingCoverage() As PropertyValue(Of Double)
                Get
                    Return m_InternalShadingCoverage
                End Get
                Set(value As PropertyValue(Of Double))
                    m_InternalShadingCoverage = value
                End Set
            End Property
            Private m_InternalShadingCoverage As PropertyValue(Of Double)

#End Region

            ''' <summary>
            ''' Collection of skylight tabs that remembers whether any tab has been removed, so that
            ''' a removal can count as a change.
            ''' </summary>
            Friend Class SkylightTabPropertiesCollection : Inherits Collection(Of SkylightTabProperties)

                ''' <summary>
                ''' Set by RemoveItem and never cleared, so after the first removal it stays True
                ''' for the life of the collection.
                ''' </summary>
                Private boolUpdateDirty As Boolean

                ''' <summary>
                ''' Collection(Of T) routes Remove and RemoveAt through RemoveItem, so either sets
                ''' the flag before the item goes; Clear goes through ClearItems and does not set
                ''' it.
                ''' </summary>
                Protected Overrides Sub RemoveItem(index As Integer)
                    Me.boolUpdateDirty = True
                    MyBase.RemoveItem(index)
                End Sub

                Public Sub New()
                    Me.boolUpdateDirty = False
                End Sub

                ''' <summary>
                ''' True if any tab reports a changed value in AllProperties, or if a tab has been
                ''' removed. The flag is only tested inside the loop, so with no tabs left the
                ''' result is False. Example: two tabs, one removed, no edits gives True; both
                ''' removed gives False.
                ''' </summary>
                Public Function IsSkylightBacklossVisible() As Boolean
                    For Each skylightTab As SkylightTabProperties In Me
                        If skylightTab.IsBackLossOverrideEnabled = True _
                            Or Me.boolUpdateDirty = True Then
                            Return True
                        End If
                    Next
                    Return False
                End Function

                ''' <summary>
                ''' Same shape as IsSkylightBacklossVisible but tests each tab's heat-loss
                ''' collection; declared As Object, so callers receive a boxed Boolean.
                ''' </summary>
                Public Function IsSkylightUnHeatedTempVisible() As Object
                    For Each skylightTab As SkylightTabProperties In Me
                        If skylightTab.IsUnHeatedTempVisible = True _
                            Or Me.boolUpdateDirty = True Then
                            Return True
                        End If
                    Next
                    Return False
                End Function

            End Class

        End Class

#End Region

#Region "Walls Property class =>  Walls Tab"

        ''' <summary>
        ''' Handles the Walls Property values in Walls Tab
        ''' </summary>
        ''' <remarks></remarks>
        Friend Class WallsTabProperties : Inherits RoomTabProperties

#Region "Public Construct method to loads values"

            ''' <summary>
            ''' AllWalls returns this same List instance, while the exposed sub-lists are built once
            ''' in InitializeWalls and not refreshed.
            ''' </summary>
            Public Sub New(walls As List(Of Wall))

                Me.m_AllWalls = walls

                Me.InitializeWalls()

            End Sub

#End Region

#Region "Protected property Get Methods"

            Private Sub InitializeWalls()

                ' The flags start False and only turn True inside the loop, so an empty wall list
                ' leaves all three False and both exposed lists empty.
                Me.HasRoomBoundaryWalls = False
                Me.HasExposedWalls = False
                Me.HasNonBoundaryWalls = False
                Me.m_ExposedBasementWalls = New List(Of Wall)
                Me.m_ExposedAboveGradeWalls = New List(Of Wall)

                ' A wall enters an exposed list only when it is not excluded from heat loss and is
                ' exposed or a hot or cold partition; basement walls go to one list, all others to
                ' the other. Example: an exposed basement wall, an exposed above-grade wall and an
                ' excluded unexposed wall give one entry in each list, the third wall in neither.
                For Each wall As Wall In Me.m_AllWalls
                    If Not wall.ExcludeFromHeatloss Then
                        If wall.IsExposed Or wall.IsHotOrColdPartition Then
                            If wall.IsBasementWall Then
                                Me.m_ExposedBasementWalls.Add(wall)
                            Else
                                Me.m_ExposedAboveGradeWalls.Add(wall)
                            End If
                        End If
                    End If

                    ' The boundary and exposure flags come from every wall, excluded ones
                    ' included, so they can be True while both exposed lists are empty.
                    If wall.IsRoomBoundary Then
                        Me.HasRoomBoundaryWalls = True
                    Else
                        Me.HasNonBoundaryWalls = True
                    End If

                    If wall.IsExposed Or wall.IsHotOrColdPartition Then
                        Me.HasExposedWalls = True
                    End If

                Next


                ' Height, constructions, exclusion, circuits and override temperatures bind to
                ' every wall passed in.
                Me.TotalWallHeightProperty = New PropertyValue(Of Measure(Of UnitLength))(Me.m_AllWalls, "AverageHeight")
                ' The basement-only values bind to the exposed basement walls alone; when that
                ' list is empty, HasExposedBasementWalls is False.
                Me.DepthBelowGradeProperty = New PropertyValue(Of Measure(Of UnitLength))(Me.m_ExposedBasementWalls, "DepthBelowGrade")
                Me.BasementHeightAboveGradeProperty = New PropertyValue(Of Measure(Of UnitLength))(Me.m_ExposedBasementWalls, "BasementHeightAboveGrade")

                Me.AboveGradeConstructionProperty = New PropertyValue(Of BuildingConstruction)(Me.m_AllWalls, "AboveGradeConstruction")
                Me.BasementWallConstructionProperty = New PropertyValue(Of BuildingConstruction)(Me.m_AllWalls, "BasementWallConstruction")

                Me.FullHeightBasementProperty = New PropertyValue(Of Boolean)(Me.m_ExposedBasementWalls, "FullHeightBasement")
                Me.ExcludeFromHeatloss = New PropertyValue(Of Boolean)(Me.m_AllWalls, "ExcludeFromHeatloss")
                Me.AllowCircuitsBelow = New PropertyValue(Of Boolean)(Me.m_AllWalls, "AllowCircuitsBelow")

                Me.ExteriorWinterTemp = New PropertyValue(Of Measure(Of UnitTemperature))(Me.m_AllWalls, "OutsideWinterTempOverride")
                Me.ExteriorSummerTemp = New PropertyValue(Of Measure(Of UnitTemperature))(Me.m_AllWalls, "OutsideSummerTempOverride")
                Me.OverrideDesignTemps = New PropertyValue(Of Boolean)(Me.m_AllWalls, "OverrideExternalTemps")

                ' Add Values to collection

                Me.AllProperties.Add(Me.TotalWallHeightProperty)
                Me.AllProperties.Add(Me.DepthBelowGradeProperty)
                Me.AllProperties.Add(Me.BasementHeightAboveGradeProperty)
                Me.AllProperties.Add(Me.AboveGradeConstructionProperty)
                Me.AllProperties.Add(Me.BasementWallConstructionProperty)
                Me.AllProperties.Add(Me.FullHeightBasementProperty)
                Me.AllProperties.Add(Me.ExcludeFromHeatloss)
                ' AllowCircuitsBelow goes only into AllProperties, so it triggers no heat-loss,
                ' load or summary check.
                Me.AllProperties.Add(Me.AllowCircuitsBelow)

                Me.AllProperties.Add(Me.ExteriorWinterTemp)
                Me.AllProperties.Add(Me.ExteriorSummerTemp)
                Me.AllProperties.Add(Me.OverrideDesignTemps)

                ' Every wall property except AllowCircuitsBelow counts toward heat loss.
                Me.PropertiesAffectingHL.Add(Me.TotalWallHeightProperty)
                Me.PropertiesAffectingHL.Add(Me.DepthBelowGradeProperty)
                Me.PropertiesAffectingHL.Add(Me.BasementHeightAboveGradeProperty)
                Me.PropertiesAffectingHL.Add(Me.AboveGradeConstructionProperty)
                Me.PropertiesAffectingHL.Add(Me.BasementWallConstructionProperty)
                Me.PropertiesAffectingHL.Add(Me.FullHeightBasementProperty)
                Me.PropertiesAffectingHL.Add(Me.ExcludeFromHeatloss)

                Me.PropertiesAffectingHL.Add(Me.ExteriorWinterTemp)
                Me.PropertiesAffectingHL.Add(Me.ExteriorSummerTemp)
                Me.PropertiesAffectingHL.Add(Me.OverrideDesignTemps)

                ' The calculated-load set has the same members as the heat-loss set.
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.ExcludeFromHeatloss)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.TotalWallHeightProperty)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.DepthBelowGradeProperty)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.BasementHeightAboveGradeProperty)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.AboveGradeConstructionProperty)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.BasementWallConstructionProperty)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.FullHeightBasementProperty)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.ExteriorWinterTemp)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.ExteriorSummerTemp)
                Me.PropertiesAffectingCalulatedHeatLoads.Add(Me.OverrideDesignTemps)

                ' The wall-summary set leaves out ExcludeFromHeatloss and AllowCircuitsBelow.
                Me.PropertiesAffectingWallSummary.Add(Me.TotalWallHeightProperty)
                Me.PropertiesAffectingWallSummary.Add(Me.DepthBelowGradeProperty)
                Me.PropertiesAffectingWallSummary.Add(Me.BasementHeightAboveGradeProperty)
                Me.PropertiesAffectingWallSummary.Add(Me.AboveGradeConstructionProperty)
                Me.PropertiesAffectingWallSummary.Add(Me.BasementWallConstructionProperty)
                Me.PropertiesAffectingWallSummary.Add(Me.FullHeightBasementProperty)
                Me.PropertiesAffectingWallSummary.Add(Me.ExteriorWinterTemp)
                Me.PropertiesAffectingWallSummary.Add(Me.ExteriorSummerTemp)
                Me.PropertiesAffectingWallSummary.Add(Me.OverrideDesignTemps)

            End Sub

#End Region

#Region "Public Method"

            ''' <summary>
            ''' Called when dialog updates.
            ''' </summary>
            Public Overrides Sub DoUpdate()

                ' Writes every wall value back, including AllowCircuitsBelow.
                Me.TotalWallHeightProperty.UpdateObjects()
                Me.DepthBelowGradeProperty.UpdateObjects()
                Me.AboveGradeConstructionProperty.UpdateObjects()
                Me.BasementWallConstructionProperty.UpdateObjects()
                Me.BasementHeightAboveGradeProperty.UpdateObjects()
                Me.FullHeightBasementProperty.UpdateObjects()
                Me.ExcludeFromHeatloss.UpdateObjects()
                Me.AllowCircuitsBelow.UpdateObjects()
                Me.ExteriorWinterTemp.UpdateObjects()
                Me.ExteriorSummerTemp.UpdateObjects()
                Me.OverrideDesignTemps.UpdateObjects()

            End Sub


#End Region

#Region "Public Properties"

            ''' <summary>
            ''' Gets all walls.
            ''' </summary>
            ''' <value>
            ''' All walls.
            ''' </value>
            Public ReadOnly Property AllWalls() As List(Of Wall)
                Get
                    Return Me.m_AllWalls
                End Get
            End Property
            Private m_AllWalls As List(Of Wall) '1

            ''' <summary>
            ''' Get the exposed basement walls.
            ''' </summary>
            ''' <value>
            ''' The M exposed basement walls.
            ''' </value>
            Private Property m_ExposedBasementWalls() As List(Of Wall)

            ''' <summary>
            ''' Gets the exposed above grade walls.
            ''' </summary>
            ''' <value>
            ''' The M exposed above grade walls.
            ''' </value>
            Private Property m_ExposedAboveGradeWalls() As List(Of Wall)

            ''' <summary>
            ''' True when at least one non-excluded, exposed or partition wall is a basement wall.
            ''' </summary>
            Public ReadOnly Property HasExposedBasementWalls() As Boolean
                Get
                    Return (Me.m_ExposedBasementWalls.Count > 0)
                End Get
            End Property

            ''' <summary>
            ''' Gets the TotalWallHeight property value.
            ''' </summary>
            ''' <value>
            ''' The TotalWallHeightProperty property value.
            ''' </value>
            Public Property TotalWallHeightProperty() As PropertyValue(Of Measure(Of UnitLength))
                Get
                    Return Me.m_TotalWallHeightProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitLength)))
                    Me.m_TotalWallHeightProperty = value
                End Set
            End Property
            Private m_TotalWallHeightProperty As PropertyValue(Of Measure(Of UnitLength))

            ''' <summary>
            ''' Gets the TotalExposedLength value for walls.
            ''' </summary>
            ''' <value>
            ''' The total exposed length.
            ''' </value>
            Public ReadOnly Property TotalExposedLength() As Measure(Of UnitLength)
                Get

                    ' Sums live wall lengths over both exposed lists on every read. A hot or cold
                    ' partition contributes its whole Length, any other wall its ExposedLength.
                    ' Example: an exposed wall 20 ft long with 16 ft exposed plus a 10 ft
                    ' partition gives 26 ft.
                    Dim totalExposedWallLength As Measure(Of UnitLength) = UnitLength.Zero

                    For Each wall As Wall In Me.m_ExposedBasementWalls

                        'for hotorcold partition don't subtract wallsinside room from length
                        If wall.IsHotOrColdPartition = True Then
                            totalExposedWallLength += wall.Length
                        Else
                            totalExposedWallLength += wall.ExposedLength
                        End If
                    Next

                    For Each wall As Wall In Me.m_ExposedAboveGradeWalls

                        'for hotorcold partition don't subtract wallsinside room from length
                        If wall.IsHotOrColdPartition = True Then
                            totalExposedWallLength += wall.Length
                        Else
                            totalExposedWallLength += wall.ExposedLength
                        End If
                    Next

                    Return totalExposedWallLength

                End Get
            End Property

            ''' <summary>
            ''' Gets the total gross area.
            ''' </summary>
            ''' <value>
            ''' The total gross area.
            ''' </value>
            Public ReadOnly Property TotalGrossArea() As Measure(Of UnitArea)
                Get
                    ' Sums Area over both exposed lists on every read; excluded walls never count.
                    Dim totalExposedWallArea As Measure(Of UnitArea) = UnitArea.Zero

                    For Each wall As Wall In Me.m_ExposedBasementWalls
                        totalExposedWallArea += wall.Area
                    Next

                    For Each wall As Wall In Me.m_ExposedAboveGradeWalls
                        totalExposedWallArea += wall.Area
                    Next

                    Return totalExposedWallArea

                End Get
            End Property

            ''' <summary>
            ''' Gets the total below grade area.
            ''' </summary>
            ''' <value>
            ''' The total below grade area.
            ''' </value>
            Public ReadOnly Property TotalBelowGradeArea() As Measure(Of UnitArea)
                Get
                    ' Only exposed basement walls contribute, each by its AreaBelowGrade; zero
                    ' when there are none.
                    Dim totalExposedBsmtWallArea As Measure(Of UnitArea) = UnitArea.Zero

                    For Each wall As Wall In Me.m_ExposedBasementWalls
                        totalExposedBsmtWallArea += wall.AreaBelowGrade
                    Next

                    Return totalExposedBsmtWallArea

                End Get
            End Property

            ''' <summary>
            ''' Gets the BasementHeightAboveGrade property value.
            ''' </summary>
            ''' <value>
            ''' The BasementHeightAboveGradeProperty property value.
            ''' </value>
            Public Property BasementHeightAboveGradeProperty() As PropertyValue(Of Measure(Of UnitLength))
                Get
                    Return Me.m_BasementHeightAboveGradeProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitLength)))
                    Me.m_BasementHeightAboveGradeProperty = value
                End Set
            End Property
            Private m_BasementHeightAboveGradeProperty As PropertyValue(Of Measure(Of UnitLength))

            ''' <summary>
            ''' Gets the DepthBelowGrade property value.
            ''' </summary>
            ''' <value>
            ''' The DepthBelowGradeProperty property value.
            ''' </value>
            Public Property DepthBelowGradeProperty() As PropertyValue(Of Measure(Of UnitLength))
                Get
                    Return Me.m_DepthBelowGradeProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitLength)))
                    Me.m_DepthBelowGradeProperty = value
                End Set
            End Property
            Private m_DepthBelowGradeProperty As PropertyValue(Of Measure(Of UnitLength))

            ''' <summary>
            ''' Gets the AboveGradeConstruction property value.
            ''' </summary>
            ''' <value>
            ''' The WallConstructionProperty property value.
            ''' </value>
            Public Property AboveGradeConstructionProperty() As PropertyValue(Of BuildingConstruction)
                Get
                    Return Me.m_AboveGradeConstructionProperty
                End Get
                Set(value As PropertyValue(Of BuildingConstruction))
                    Me.m_AboveGradeConstructionProperty = value
                End Set
            End Property
            Private m_AboveGradeConstructionProperty As PropertyValue(Of BuildingConstruction)

            ''' <summary>
            ''' Gets the BasementWallConstructionProperty property value.
            ''' </summary>
            ''' <value>
            ''' The BasementWallConstructionProperty property value.
            ''' </value>
            Public Property BasementWallConstructionProperty() As PropertyValue(Of BuildingConstruction)
                Get
                    Return Me.m_BasementWallConstruction
                End Get
                Set(value As PropertyValue(Of BuildingConstruction))
                    Me.m_BasementWallConstruction = value
                End Set
            End Property
            Private m_BasementWallConstruction As PropertyValue(Of BuildingConstruction)

            ''' <summary>
            ''' Gets the FullHeightBasement property value.
            ''' </summary>
            ''' <value>
            ''' The FullHeightBasement property value.
            ''' </value>
            Public Property FullHeightBasementProperty() As PropertyValue(Of Boolean)
                Get
                    Return Me.m_FullHeightBasement
                End Get
                Set(value As PropertyValue(Of Boolean))
                    Me.m_FullHeightBasement = value
                End Set
            End Property
            Private m_FullHeightBasement As PropertyValue(Of Boolean)

            Public Property ExcludeFromHeatloss() As PropertyValue(Of Boolean)
                Get
                    Return m_ExcludeFromHeatloss
                End Get
                Set(value As PropertyValue(Of Boolean))
                    m_ExcludeFromHeatloss = value
                End Set
            End Property
            Private m_ExcludeFromHeatloss As PropertyValue(Of Boolean)

            Public Property AllowCircuitsBelow() As PropertyValue(Of Boolean)
                Get
                    Return m_AllowCircuitsBelow
                End Get
                Set(value As PropertyValue(Of Boolean))
                    m_AllowCircuitsBelow = value
                End Set
            End Property
            Private m_AllowCircuitsBelow As PropertyValue(Of Boolean)

            Public Property HasNonBoundaryWalls() As Boolean
                Get
                    Return m_HasNonBoundaryWalls
                End Get
                Set(value As Boolean)
                    m_HasNonBoundaryWalls = value
                End Set
            End Property
            Private m_HasNonBoundaryWalls As Boolean

            Public Property HasExposedWalls() As Boolean
                Get
                    Return m_HasExposedWalls
                End Get
                Set(value As Boolean)
                    m_HasExposedWalls = value
                End Set
            End Property
            Private m_HasExposedWalls As Boolean

            Public Property HasRoomBoundaryWalls() As Boolean
                Get
                    Return m_HasRoomBoundaryWalls
                End Get
                Set(value As Boolean)
                    m_HasRoomBoundaryWalls = value
                End Set
            End Property
            Private m_HasRoomBoundaryWalls As Boolean


            Public Property ExteriorWinterTemp() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return m_ExteriorWinterTemp
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    m_ExteriorWinterTemp = value
                End Set
            End Property
            Private m_ExteriorWinterTemp As PropertyValue(Of Measure(Of UnitTemperature))

            Public Property ExteriorSummerTemp() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return m_ExteriorSummerTemp
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    m_ExteriorSummerTemp = value
                End Set
            End Property
            Private m_ExteriorSummerTemp As PropertyValue(Of Measure(Of UnitTemperature))

            Public Property OverrideDesignTemps() As PropertyValue(Of Boolean)
                Get
                    Return m_OverrideDesignTemps
                End Get
                Set(value As PropertyValue(Of Boolean))
                    m_OverrideDesignTemps = value
                End Set
            End Property
            Private m_OverrideDesignTemps As PropertyValue(Of Boolean)

#End Region

        End Class
#End Region

#Region "Radiant Property class =>  Radiant Tab"

        Friend Class RadiantTabProperties : Inherits RoomTabProperties

#Region "Public Construct method"
            ''' <summary>
            ''' The parent must already hold both the General and Floor tabs, because
            ''' GetRadiantProperties reads them.
            ''' </summary>
            Public Sub New(entities As EntityCollection, parentPropertyValues As MJRoomDlgPropertyValues)

                Me.m_TheParentPropertyValues = parentPropertyValues
                Me.GetRadiantProperties(entities)

            End Sub

#End Region

            Private m_TheParentPropertyValues As MJRoomDlgPropertyValues
            ''' <summary>
            ''' Kept for DoUpdate, which writes some values room by room instead of through a
            ''' PropertyValue.
            ''' </summary>
            Private m_EntityCollection As EntityCollection


#Region "Protected property Get Methods"

            ''' <summary>
            ''' Computes the summary totals, then creates the radiant properties and files them by
            ''' concern; for a non-radiant selection only the back-loss trio is created and none of
            ''' the collections receives anything.
            ''' </summary>
            Protected Sub GetRadiantProperties(entities As EntityCollection)

                ' The summary totals are gathered before, and independently of, the heating type
                ' check below.
                Me.m_EntityCollection = entities
                Me.GetRoomCrawlSpaceInsulation(entities)

                ' Every radiant-only property starts as Nothing, so for a non-radiant selection
                ' DoUpdate's Nothing checks skip them.
                Me.PanelStructureProperty = Nothing
                Me.SuspendedFloorInsulation = Nothing
                Me.DesignSpacing = Nothing
                Me.ActualSpacing = Nothing
                Me.SupplementalHeat = Nothing
                Me.IsAutoSupplemental = Nothing
                Me.TempWaterReq = Nothing
                Me.TempSurfaceReq = Nothing
                Me.TempSurfaceActual = Nothing
                Me.TempSurfaceMax = Nothing


                ' Back-loss settings are created for every selection but join the collections only
                ' in the radiant branch; DoUpdate writes BackLossMode and BackLossPercent back
                ' regardless.
                Me.BackLossMode = New PropertyValue(Of BackLossMode)(entities, "BacklossMode")
                Me.BackLossPercent = New PropertyValue(Of Double)(entities, "BacklossPercent")
                Me.IncludeBacklosses = New PropertyValue(Of Boolean)(entities, "IncludeBacklosses")

                ' The radiant-only properties exist only when every selected room is radiant.
                If Me.IsRadiant = True Then

                    ' Panel structures are compared with RadiantPanelStructure.ArePanelsEqual
                    ' rather than default equality when deciding whether the selection shares one
                    ' value.
                    Me.PanelStructureProperty = New PropertyValue(Of RadiantPanelStructure)(entities, "FloorRadiantPanel.RadiantPanel.PanelStructure", _
                                            New PropertyValue(Of RadiantPanelStructure).PropertyEquality(Of RadiantPanelStructure)(AddressOf RadiantPanelStructure.ArePanelsEqual))

                    ' Dotted paths reach through each room's floor radiant panel.
                    Me.DesignSpacing = New PropertyValue(Of Measure(Of UnitLength))(entities, "FloorRadiantPanel.RadiantPanel.DefaultSpacing")     'applies to all panels

                    Me.ActualSpacing = New PropertyValue(Of Measure(Of UnitLength))(entities, "FloorRadiantPanel.TubeSpacingAverage")

                    Me.SupplementalHeat = New PropertyValue(Of Measure(Of UnitPower))(entities, "SupplementalHeat") 'applies to all panels

                    Me.IsAutoSupplemental = New PropertyValue(Of Boolean)(entities, "IsAutoSupplemental") 'applies to all panels

                    Me.TempWaterReq = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "FloorRadiantPanel.Heating_DesignRequiredWaterTemp")     'applies to all panels

                    Me.TempSurfaceReq = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "FloorRadiantPanel.Heating_RequiredSurfaceTemp")     'applies to all panels

                    Me.TempSurfaceActual = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "FloorRadiantPanel.Heating_ActualSurfaceTemp")     'applies to all panels

                    Me.TempSurfaceMax = New PropertyValue(Of Measure(Of UnitTemperature))(entities, "FloorRadiantPanel.Heating_TargetSurfaceTemp")     'applies to all panels

                    ' Both insulation flags start False and are raised only when the floor
                    ' structure type is known and unedited.
                    Me.m_IsSuspendedFloorInsulationVisible = False
                    Me.m_IsSlabPanelInsulationVisible = False

                    ' Needs one unedited structure type across the selection; otherwise neither
                    ' insulation property is created.
                    If Me.m_TheParentPropertyValues.FloorTab.FloorplanStructureType.IsValueChanged = False AndAlso
                        Me.m_TheParentPropertyValues.FloorTab.FloorplanStructureType.HasMultipleValues = False Then

                        ' A suspended floor gets SuspendedFloorInsulation and every other
                        ' structure type gets InsulationSlabPanelProperty; both bind to the Rv of
                        ' the panel structure's primary insulation layer.
                        If Me.m_TheParentPropertyValues.FloorTab.FloorplanStructureType.Value = FloorplanStructureType.SuspendedFloor Then

                            Me.SuspendedFloorInsulation = New PropertyValue(Of Measure(Of UnitRValue))(entities, "RadiantPanel.RadiantPanel.PanelStructure.PrimaryInsulationLayer.Rv") 'applies to all panels
                            ' Stays True only if every room has a primary insulation layer that
                            ' allows editing; the first room failing either test clears it and
                            ' ends the scan. The property itself is still created and filed in the
                            ' collections.
                            Me.m_IsSuspendedFloorInsulationVisible = True
                            For Each room As Room In entities
                                If room.RadiantPanel.RadiantPanel.PanelStructure.PrimaryInsulationLayer Is Nothing Then
                                    Me.m_IsSuspendedFloorInsulationVisible = False
                                    Exit For
                                ElseIf CType(room.RadiantPanel.RadiantPanel.PanelStructure.PrimaryInsulationLayer, BuildingLayer).AllowEdit = False Then
                                    Me.m_IsSuspendedFloorInsulationVisible = False
                                    Exit For
                                End If
                            Next
                        Else

                            Me.InsulationSlabPanelProperty = New PropertyValue(Of Measure(Of UnitRValue))(entities, "RadiantPanel.RadiantPanel.PanelStructure.PrimaryInsulationLayer.Rv") 'applies to all panels

                            ' Same visibility rule as the suspended-floor case.
                            Me.m_IsSlabPanelInsulationVisible = True
                            For Each room As Room In entities
                                If room.RadiantPanel.RadiantPanel.PanelStructure.PrimaryInsulationLayer Is Nothing Then
                                    Me.m_IsSlabPanelInsulationVisible = False
                                    Exit For
                                ElseIf CType(room.RadiantPanel.RadiantPanel.PanelStructure.PrimaryInsulationLayer, BuildingLayer).AllowEdit = False Then
                                    Me.m_IsSlabPanelInsulationVisible = False
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' DesignSpacing was just created, so its Nothing check always passes here.
                    Me.AllProperties.Add(Me.PanelStructureProperty)
                    If Me.DesignSpacing IsNot Nothing Then Me.AllProperties.Add(Me.DesignSpacing)
                    Me.AllProperties.Add(Me.SupplementalHeat)
                    Me.AllProperties.Add(Me.IsAutoSupplemental)
                    Me.AllProperties.Add(Me.TempWaterReq)
                    Me.AllProperties.Add(Me.TempSurfaceReq)
                    Me.AllProperties.Add(Me.TempSurfaceActual)
                    Me.AllProperties.Add(Me.TempSurfaceMax)
                    Me.AllProperties.Add(Me.ActualSpacing)
                    Me.AllProperties.Add(Me.BackLossMode)
                    Me.AllProperties.Add(Me.BackLossPercent)
                    Me.AllProperties.Add(Me.IncludeBacklosses)

                    ' At most one of the two insulation properties exists.
                    If Me.InsulationSlabPanelProperty IsNot Nothing Then Me.AllProperties.Add(Me.InsulationSlabPanelProperty)
                    If Me.SuspendedFloorInsulation IsNot Nothing Then Me.AllProperties.Add(Me.SuspendedFloorInsulation)

                    ' Panel structure and design spacing count toward heat loss.
                    Me.PropertiesAffectingHL.Add(Me.PanelStructureProperty)
                    Me.PropertiesAffectingHL.Add(Me.DesignSpacing)

                    ' Insulation under the panel, the back-loss settings, maximum surface
                    ' temperature and actual spacing count toward back loss.
                    If Me.SuspendedFloorInsulation IsNot Nothing Then Me.PropertiesAffectingBackLoss.Add(Me.SuspendedFloorInsulation)
                    If Me.InsulationSlabPanelProperty IsNot Nothing Then Me.PropertiesAffectingBackLoss.Add(Me.InsulationSlabPanelProperty)

                    Me.PropertiesAffectingBackLoss.Add(Me.BackLossMode)
                    Me.PropertiesAffectingBackLoss.Add(Me.BackLossPercent)
                    Me.PropertiesAffectingBackLoss.Add(Me.IncludeBacklosses)

                    Me.PropertiesAffectingBackLoss.Add(Me.TempSurfaceMax)
                    Me.PropertiesAffectingBackLoss.Add(Me.ActualSpacing)

                    ' Maximum surface temperature and actual spacing also count toward water
                    ' temperatures, together with the supplemental heat pair. TempWaterReq,
                    ' TempSurfaceReq and TempSurfaceActual appear only in AllProperties.
                    Me.PropertiesAffectingWaterTempCalcs.Add(Me.TempSurfaceMax)
                    Me.PropertiesAffectingWaterTempCalcs.Add(Me.ActualSpacing)

                    Me.PropertiesAffectingWaterTempCalcs.Add(Me.IsAutoSupplemental)
                    Me.PropertiesAffectingWaterTempCalcs.Add(Me.SupplementalHeat)

                End If

            End Sub

            ''' <summary>
            ''' Radiant only when the heating type is single-valued and equals Radiant; a mixed
            ''' selection counts as not radiant.
            ''' </summary>
            Private ReadOnly Property IsRadiant() As Boolean
                Get
                    If Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.HasMultipleValues = False AndAlso Me.m_TheParentPropertyValues.GeneralTab.HeatingTypeProperty.Value = HeatingType.Radiant Then
                        Return True
                    Else
                        Return False
                    End If
                End Get
            End Property

            ''' <summary>
            ''' False unless the radiant branch created SuspendedFloorInsulation and every room's
            ''' insulation layer is editable.
            ''' </summary>
            Public ReadOnly Property IsSuspendedFloorInsulationVisible() As Boolean
                Get
                    Return Me.m_IsSuspendedFloorInsulationVisible
                End Get
            End Property
            Private m_IsSuspendedFloorInsulationVisible As Boolean

            Public ReadOnly Property IsSlabPanelInsulationVisible() As Boolean
                Get
                    Return Me.m_IsSlabPanelInsulationVisible
                End Get
            End Property
            Private m_IsSlabPanelInsulationVisible As Boolean

#End Region

#Region "Public Method"

            ''' <summary>
            ''' Accumulates the tab's summary figures from every selected room, then derives
            ''' per-area values. Totals add onto the fields' zero initial values, so this must run
            ''' only once per instance, as the constructor does.
            ''' </summary>
            Private Sub GetRoomCrawlSpaceInsulation(entities As EntityCollection)

                ' Used as they stand: the first sums HeatedArea and the second ActualHeatedArea;
                ' both only guard the per-area values below.
                Dim totalLengthCrawlspaceWalls As Measure(Of UnitArea) = 0.0 * UnitArea.Feet2
                Dim totalGrossCrawlSpaceWallArea As Measure(Of UnitArea) = 0.0 * UnitArea.Feet2

                ' Cleared when any radiant room lacks a required unit panel output.
                Me.m_IsRequiredPanelOutputAvailable = True

                For Each r As Room In entities

                    ' Panel figures come only from radiant rooms that have a floor radiant panel;
                    ' other rooms contribute only their below-grade wall loss.
                    If r.HeatingType Is HeatingType.Radiant Then

                        If r.FloorRadiantPanel IsNot Nothing Then

                            Me.m_TotalBackLosses += r.FloorRadiantPanel.Heating_TotalBackloss
                            Me.m_TotalInteriorArea += r.InteriorArea

                            ' A room whose required unit panel output is Nothing adds nothing to
                            ' DesignLoad and clears IsRequiredPanelOutputAvailable; otherwise its
                            ' required panel output is added.
                            If r.FloorRadiantPanel.Heating_RequiredUnitPanelOutput IsNot Nothing Then
                                Me.m_DesignLoad += r.FloorRadiantPanel.Heating_RequiredPanelOutput
                            Else
                                Me.m_IsRequiredPanelOutputAvailable = False
                            End If
                            totalLengthCrawlspaceWalls += r.FloorRadiantPanel.HeatedArea
                            Me.m_PanelOutput += r.FloorRadiantPanel.Heating_ActualOutput
                            totalGrossCrawlSpaceWallArea += r.FloorRadiantPanel.ActualHeatedArea
                            Me.m_TotalSupplementalHeat += r.SupplementalHeat
                            Me.m_RecoveredPanelLosses += r.GetHeatlossSummary.RecoveredPanelLoss

                        End If

                    End If

                    ' Counted for every selected room, radiant or not.
                    Me.m_BelowGradeWallLosses += r.BelowGradeWallLoss

                Next

                ' Back loss per area divides by total interior area, with a 0.01 ft² floor against
                ' division by zero. Example: rooms of 150 and 100 ft² with 600 and 400 Btu/h back
                ' loss give 1000 / 250 = 4 Btu/h per ft².
                If Me.m_TotalInteriorArea >= (0.01 * UnitArea.Feet2) Then
                    Me.m_BacklossesUnit = Me.m_TotalBackLosses / Me.m_TotalInteriorArea
                Else
                    Me.m_BacklossesUnit = 0.0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                End If

                ' Design load per area is guarded by summed heated area, at least 1 ft², but
                ' divided by total interior area. Example: 5000 Btu/h required over 250 ft² of
                ' interior area gives 20 Btu/h per ft².
                If totalLengthCrawlspaceWalls < (1 * UnitArea.Feet2) Then
                    Me.m_DesignLoadUnit = 0.0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                Else
                    Me.m_DesignLoadUnit = Me.m_DesignLoad / Me.m_TotalInteriorArea
                End If

                ' Panel output per area is likewise guarded by summed actual heated area and
                ' divided by total interior area.
                If totalGrossCrawlSpaceWallArea < (1 * UnitArea.Feet2) Then
                    Me.m_PanelOutputUnit = 0.0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                Else
                    Me.m_PanelOutputUnit = Me.m_PanelOutput / Me.m_TotalInteriorArea
                End If

            End Sub

            ''' <summary>
            ''' Called when dialog get updated.
            ''' </summary>
            Public Overrides Sub DoUpdate()

                ' Insulation edits are applied before PanelStructureProperty.UpdateObjects runs
                ' further down, so the structure written to the rooms carries the new R-value.
                If Me.SuspendedFloorInsulation IsNot Nothing Then
                    If Me.SuspendedFloorInsulation.IsValueChanged = True Then

                        ' When every room shares one structure, a clone is edited and set as the
                        ' property's value, so the structure the rooms hold is untouched until
                        ' UpdateObjects writes the clone. If the clone has no primary insulation
                        ' layer the edit is not applied.
                        If Me.PanelStructureProperty.HasMultipleValues = False Then
                            Dim panelStructure As RadiantPanelStructure = Me.PanelStructureProperty.Value.Clone

                            If panelStructure.PrimaryInsulationLayer IsNot Nothing Then

                                panelStructure.PrimaryInsulationLayer.Rv = Me.SuspendedFloorInsulation.Value
                                Me.PanelStructureProperty.Value = panelStructure
                            End If
                        Else

                            ' With differing structures, any structure edit is pushed first, then
                            ' each room's own structure is cloned, given the new R-value and
                            ' assigned back, so each room keeps its other layers.
                            If Me.PanelStructureProperty.IsValueChanged = True Then Me.PanelStructureProperty.UpdateObjects()

                            For Each r As Room In Me.m_EntityCollection

                                Dim theClonedPanelStructure As RadiantPanelStructure = r.RadiantPanel.RadiantPanel.PanelStructure.Clone
                                theClonedPanelStructure.PrimaryInsulationLayer.Rv = Me.SuspendedFloorInsulation.Value
                                r.RadiantPanel.RadiantPanel.PanelStructure = theClonedPanelStructure

                            Next

                        End If


                    End If

                End If

                ' Same procedure as the suspended-floor block, for the slab panel insulation.
                If Me.InsulationSlabPanelProperty IsNot Nothing Then
                    If Me.InsulationSlabPanelProperty.IsValueChanged = True Then

                        If Me.PanelStructureProperty.HasMultipleValues = False Then
                            Dim panelStructure As RadiantPanelStructure = Me.PanelStructureProperty.Value.Clone

                            If panelStructure.PrimaryInsulationLayer IsNot Nothing Then

                                panelStructure.PrimaryInsulationLayer.Rv = Me.InsulationSlabPanelProperty.Value
                                Me.PanelStructureProperty.Value = panelStructure
                            End If
                        Else
                            If Me.PanelStructureProperty.IsValueChanged = True Then Me.PanelStructureProperty.UpdateObjects()

                            For Each r As Room In Me.m_EntityCollection

                                Dim theClonedPanelStructure As RadiantPanelStructure = r.RadiantPanel.RadiantPanel.PanelStructure.Clone
                                theClonedPanelStructure.PrimaryInsulationLayer.Rv = Me.InsulationSlabPanelProperty.Value
                                r.RadiantPanel.RadiantPanel.PanelStructure = theClonedPanelStructure

                            Next

                        End If


                    End If

                End If
                ' Writes the panel structure, which may now be the clone built above.
                If Me.PanelStructureProperty IsNot Nothing Then

                    Me.PanelStructureProperty.UpdateObjects()

                End If

                If Me.DesignSpacing IsNot Nothing Then
                    ' A spacing change is also applied to each room's panel through
                    ' RoomSpacingMenu and to its circuit entry layout, where outer band spacing is
                    ' turned off and set equal to the new spacing.
                    If Me.DesignSpacing.IsValueChanged = True Then

                        For Each r As Room In Me.m_EntityCollection
                            Dim roomSpacingMenu As New RoomSpacingMenu(r)
                            roomSpacingMenu.ApplySpacing(Me.DesignSpacing.Value)

                            If r.CircuitEntry IsNot Nothing Then
                                r.CircuitEntry.LayoutSettings.Spacing = Me.DesignSpacing.Value
                                r.CircuitEntry.LayoutSettings.IsOuterBandSpacingEnabled = False
                                r.CircuitEntry.LayoutSettings.OuterBandSpacing = Me.DesignSpacing.Value
                            End If

                        Next
                    End If
                    Me.DesignSpacing.UpdateObjects()
                End If


                If Me.ActualSpacing IsNot Nothing Then
                    Me.ActualSpacing.UpdateObjects()
                End If

                ' Supplemental heat is written to each room's UserSupplementalHeat rather than
                ' through the SupplementalHeat path it was read from, and only when edited.
                If Me.SupplementalHeat IsNot Nothing Then
                    If Me.SupplementalHeat.IsValueChanged = True Then
                        For Each r As Room In Me.m_EntityCollection
                            r.UserSupplementalHeat = Me.SupplementalHeat.Value
                        Next
                    End If

                End If

                If Me.IsAutoSupplemental IsNot Nothing Then
                    Me.IsAutoSupplemental.UpdateObjects()
                End If

                If Me.TempWaterReq IsNot Nothing Then
                    Me.TempWaterReq.UpdateObjects()
                End If

                If Me.TempSurfaceReq IsNot Nothing Then
                    Me.TempSurfaceReq.UpdateObjects()
                End If

                If Me.TempSurfaceActual IsNot Nothing Then
                    Me.TempSurfaceActual.UpdateObjects()
                End If

                If Me.TempSurfaceMax IsNot Nothing Then
                    Me.TempSurfaceMax.UpdateObjects()
                End If

                If Me.DesignSpacing IsNot Nothing Then
                    Me.DesignSpacing.UpdateObjects()
                End If
                ' Both exist for every selection, so they are written back even when the selection
                ' is not radiant.
                Me.BackLossMode.UpdateObjects()
                Me.BackLossPercent.UpdateObjects()

                If Me.IncludeBacklosses IsNot Nothing Then
                    Me.IncludeBacklosses.UpdateObjects()
                End If
            End Sub

#End Region

#Region "Public Properties"

            Public Property PanelStructureProperty() As PropertyValue(Of RadiantPanelStructure)
                Get
                    Return Me.m_PanelStructureProperty
                End Get
                Set(value As PropertyValue(Of RadiantPanelStructure))
                    Me.m_PanelStructureProperty = value
                End Set
            End Property
            Private m_PanelStructureProperty As PropertyValue(Of RadiantPanelStructure)

            Public Property SupplementalHeat() As PropertyValue(Of Measure(Of UnitPower))
                Get
                    Return Me.m_SupplementalHeat
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitPower)))
                    Me.m_SupplementalHeat = value
                End Set
            End Property
            Private m_SupplementalHeat As PropertyValue(Of Measure(Of UnitPower))

            Public Property IsAutoSupplemental() As PropertyValue(Of Boolean)
                Get
                    Return Me.m_IsAutoSupplementalProperty
                End Get
                Set(value As PropertyValue(Of Boolean))
                    Me.m_IsAutoSupplementalProperty = value
                End Set
            End Property
            Private m_IsAutoSupplementalProperty As PropertyValue(Of Boolean)


            Public Property DesignSpacing() As PropertyValue(Of Measure(Of UnitLength))
                Get
                    Return Me.m_DesignSpacing
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitLength)))
                    Me.m_DesignSpacing = value
                End Set
            End Property
            Private m_DesignSpacing As PropertyValue(Of Measure(Of UnitLength))

            Public Property ActualSpacing() As PropertyValue(Of Measure(Of UnitLength))
                Get
                    Return Me.m_ActualSpacing
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitLength)))
                    Me.m_ActualSpacing = value
                End Set
            End Property
            Private m_ActualSpacing As PropertyValue(Of Measure(Of UnitLength))


            Public Property SuspendedFloorInsulation() As PropertyValue(Of Measure(Of UnitRValue))
                Get
                    Return Me.m_SuspendedFloorInsulation
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitRValue)))
                    Me.m_SuspendedFloorInsulation = value
                End Set
            End Property
            Private m_SuspendedFloorInsulation As PropertyValue(Of Measure(Of UnitRValue))


            Public Property TempWaterReq() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return Me.m_TempWaterReq
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    Me.m_TempWaterReq = value
                End Set
            End Property
            Private m_TempWaterReq As PropertyValue(Of Measure(Of UnitTemperature))


            Public Property TempSurfaceReq() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return Me.m_TempSurfaceReq
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    Me.m_TempSurfaceReq = value
                End Set
            End Property
            Private m_TempSurfaceReq As PropertyValue(Of Measure(Of UnitTemperature))

            Public Property TempSurfaceActual() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return Me.m_TempSurfaceActual
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    Me.m_TempSurfaceActual = value
                End Set
            End Property
            Private m_TempSurfaceActual As PropertyValue(Of Measure(Of UnitTemperature))

            Public Property TempSurfaceMax() As PropertyValue(Of Measure(Of UnitTemperature))
                Get
                    Return Me.m_TempSurfaceMax
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitTemperature)))
                    Me.m_TempSurfaceMax = value
                End Set
            End Property
            Private m_TempSurfaceMax As PropertyValue(Of Measure(Of UnitTemperature))

            Public Property IncludeBacklosses() As PropertyValue(Of Boolean)
                Get
                    Return m_IncludeBacklosses
                End Get
                Set(value As PropertyValue(Of Boolean))
                    m_IncludeBacklosses = value
                End Set
            End Property
            Private m_IncludeBacklosses As PropertyValue(Of Boolean)

            Public Property BackLossMode() As PropertyValue(Of BackLossMode)
                Get
                    Return m_ID_Backloss
                End Get
                Set(value As PropertyValue(Of BackLossMode))
                    m_ID_Backloss = value
                End Set
            End Property
            Private m_ID_Backloss As PropertyValue(Of BackLossMode)

            Public Property BackLossPercent() As PropertyValue(Of Double)
                Get
                    Return m_BackLossPercent
                End Get
                Set(value As PropertyValue(Of Double))
                    m_BackLossPercent = value
                End Set
            End Property
            Private m_BackLossPercent As PropertyValue(Of Double)


            ''' <summary>
            ''' Gets the Backlosses.
            ''' </summary>
            ''' <value>
            ''' The Backlosses.
            ''' </value>
            Public ReadOnly Property Backlosses() As Measure(Of UnitPower)
                Get
                    ' Summed at construction from radiant rooms with a floor panel; not refreshed
                    ' after DoUpdate.
                    Return Me.m_TotalBackLosses
                End Get
            End Property

            ''' <summary>
            ''' Back losses divided by total interior area, or zero below 0.01 ft².
            ''' </summary>
            Public ReadOnly Property BacklossesUnit() As Measure(Of UnitPowerFlux)
                Get
                    Return Me.m_BacklossesUnit
                End Get
            End Property

            ''' <summary>
            ''' Gets the calculated Design Load.
            ''' </summary>
            ''' <value>
            ''' The design load.
            ''' </value>
            Public ReadOnly Property DesignLoad() As Measure(Of UnitPower)
                Get
                    ' Sum of required panel output over the rooms that report a required unit
                    ' output; check IsRequiredPanelOutputAvailable before treating it as complete.
                    Return Me.m_DesignLoad
                End Get
            End Property

            Public ReadOnly Property DesignLoadUnit() As Measure(Of UnitPowerFlux)
                Get
                    Return Me.m_DesignLoadUnit
                End Get
            End Property


            ''' <summary>
            ''' Gets the calculated Panel OutPut.
            ''' </summary>
            ''' <value>
            ''' The panel output.
            ''' </value>
            Public ReadOnly Property PanelOutput() As Measure(Of UnitPower)
                Get
                    Return Me.m_PanelOutput
                End Get
            End Property

            Public ReadOnly Property PanelOutputUnit() As Measure(Of UnitPowerFlux)
                Get
                    Return Me.m_PanelOutputUnit
                End Get
            End Property

            ''' <summary>
            ''' Sum of each radiant room's recovered panel loss from its heat-loss summary.
            ''' </summary>
            Public ReadOnly Property RecoveredPanelLosses() As Measure(Of UnitPower)
                Get
                    Return Me.m_RecoveredPanelLosses
                End Get
            End Property

            Public ReadOnly Property RecoveredPanelLossesUnit() As Measure(Of UnitPowerFlux)
                Get
                    ' Computed on every read with the same 0.01 ft² guard as BacklossesUnit.
                    If Me.m_TotalInteriorArea >= (0.01 * UnitArea.Feet2) Then
                        Return Me.m_RecoveredPanelLosses / Me.m_TotalInteriorArea
                    Else
                        Return 0.0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                    End If

                End Get
            End Property

            ''' <summary>
            ''' Summed over every selected room, not only radiant ones.
            ''' </summary>
            Public ReadOnly Property BelowGradeWallLoss() As Measure(Of UnitPower)
                Get
                    Return Me.m_BelowGradeWallLosses
                End Get
            End Property


            ''' <summary>
            ''' Gets the Supplemental Heat.
            ''' </summary>
            ''' <value>
            ''' The Supplemental Heat.
            ''' </value>
            Public ReadOnly Property TotalSupplementalHeat() As Measure(Of UnitPower)
                Get
                    Return Me.m_TotalSupplementalHeat
                End Get
            End Property

            ''' <summary>
            ''' Interior area of radiant rooms with a floor panel only; the divisor for every
            ''' per-area figure.
            ''' </summary>
            Public ReadOnly Property TotalInteriorArea() As Measure(Of UnitArea)
                Get
                    Return m_TotalInteriorArea

                End Get
            End Property

            ''' <summary>
            ''' Gets the IsRequiredPanelOutputAvailable.
            ''' </summary>
            ''' <value>
            ''' The IsRequiredPanelOutputAvailable.
            ''' </value>
            Public ReadOnly Property IsRequiredPanelOutputAvailable() As Boolean
                Get
                    Return Me.m_IsRequiredPanelOutputAvailable
                End Get
            End Property
            ''' <summary>
            ''' Starts True; GetRoomCrawlSpaceInsulation also sets it True before scanning.
            ''' </summary>
            Private m_IsRequiredPanelOutputAvailable As Boolean = True

#End Region

#Region "Public Property"
            ''' <summary>
            ''' Zero-valued starting points for the sums in GetRoomCrawlSpaceInsulation, in Btu/h;
            ''' the per-area fields are in Btu/h per ft².
            ''' </summary>
            Private m_TotalBackLosses As New Measure(Of UnitPower)(0.0, UnitPower.Btu_per_Hour)
            Private m_DesignLoad As New Measure(Of UnitPower)(0.0, UnitPower.Btu_per_Hour)
            Private m_PanelOutput As New Measure(Of UnitPower)(0.0, UnitPower.Btu_per_Hour)
            Private m_BacklossesUnit As New Measure(Of UnitPowerFlux)(0.0, UnitPowerFlux.Btu_per_Hour_per_ft2)
            Private m_DesignLoadUnit As New Measure(Of UnitPowerFlux)(0.0, UnitPowerFlux.Btu_per_Hour_per_ft2)
            Private m_PanelOutputUnit As New Measure(Of UnitPowerFlux)(0.0, UnitPowerFlux.Btu_per_Hour_per_ft2)
            Private m_RecoveredPanelLosses As New Measure(Of UnitPower)(0.0, UnitPower.Btu_per_Hour)
            Private m_BelowGradeWallLosses As New Measure(Of UnitPower)(0.0, UnitPower.Btu_per_Hour)
            Private m_TotalSupplementalHeat As New Measure(Of UnitPower)(0.0, UnitPower.Btu_per_Hour)

            Private m_TotalInteriorArea As New Measure(Of UnitArea)(0.0, UnitArea.Feet2)

            ''' <summary>
            ''' Gets the InsulationSlabPanelProperty property value.
            ''' </summary>
            ''' <value>
            ''' The InsulationSlabPanelProperty property value.
            ''' </value>
            Public Property InsulationSlabPanelProperty() As PropertyValue(Of Measure(Of UnitRValue))
                Get
                    ' Set only for a radiant selection whose single, unedited structure type is
                    ' not a suspended floor.
                    Return Me.m_InsulationSlabPanelProperty
                End Get
                Set(value As PropertyValue(Of Measure(Of UnitRValue)))
                    Me.m_InsulationSlabPanelProperty = value
                End Set
            End Property
            Private m_InsulationSlabPanelProperty As PropertyValue(Of Measure(Of UnitRValue))

#End Region

        End Class
#End Region

    End Class

End Namespace
