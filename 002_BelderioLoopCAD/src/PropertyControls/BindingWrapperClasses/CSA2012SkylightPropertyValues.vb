' Builds the editable skylight properties for the property form from a room selection, with one
' SkylightTabProperties for each skylight of a single selected room. Each tab wraps PropertyValue
' objects bound to its skylight. Every tab is registered in two lists, and its own property
' collections are replaced by two shared collections, so a change check made through any tab reads
' the values of all skylights. Skylights added or removed later go through
' addSkylightToPropertyControls and removeSkylightFromPropertyControls, and removal rebuilds the
' shared collections from the tabs that remain.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.Library
Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace PropertyControls.BindingWrapperClasses

Class CSA2012SkylightPropertyValues
    Private m_entityColl As EntityCollection
    Private m_roomTabProperties As List(Of RoomTabProperties)

    ''' <summary>
    ''' After addSkylightToPropertyControls runs, every tab's AllProperties points at this
    ''' collection; SkylightAffectingHL does the same for the heat-loss subset.
    ''' </summary>
    Private SkylightAllProps As PropertyValueCollection
    Private SkylightAffectingHL As PropertyValueCollection

    ' property entries for dynamically added skylights basically a collection of the roomtabproperties that are used in the skylightTab of the properties form
    Private m_skylightTabs As SkylightTabProperties.SkylightTabPropertiesCollection

    ''' <summary>
    ''' With zero or several entities no tabs are built, so the lists stay empty and the change
    ''' queries return False.
    ''' </summary>
    Sub New(ByVal entities As EntityCollection)
        m_roomTabProperties = New List(Of RoomTabProperties)
        SkylightAllProps = New PropertyValueCollection
        SkylightAffectingHL = New PropertyValueCollection

        m_entityColl = entities
        m_skylightTabs = New SkylightTabProperties.SkylightTabPropertiesCollection
        If entities.Count = 1 Then ' Only when one room is selected
            ' CType throws if the single entity is not a Room, so the selection must be a room.
            Dim r As Room = CType(entities.Item(0), Room)
            For Each skylight In r.Skylights
                Dim skylightTab As New SkylightTabProperties(skylight)
                addSkylightToPropertyControls(skylightTab)

            Next
        End If
    End Sub

    ''' <summary>
    ''' The tab's own collection is passed to the shared collection's Add before the tab's reference
    ''' is swapped to the shared one. After the swap, the tab's AllChanged and AffectingHLChanged
    ''' read the shared collections, so a change on any skylight shows on every tab.
    ''' </summary>
    Public Sub addSkylightToPropertyControls(ByVal skylightTabProperties As SkylightTabProperties)
        SkylightAllProps.Add(skylightTabProperties.AllProperties)
        skylightTabProperties.AllProperties = SkylightAllProps

        SkylightAffectingHL.Add(skylightTabProperties.PropertiesAffectingHL)
        skylightTabProperties.PropertiesAffectingHL = SkylightAffectingHL

        m_skylightTabs.Add(skylightTabProperties)

        m_roomTabProperties.Add(skylightTabProperties)

    End Sub

    ''' <summary>
    ''' Tabs are matched to the skylight by reference, and the last matching tab found is the one
    ''' removed. When nothing matches, no tab is removed from the lists, but the shared collections
    ''' are still rebuilt.
    ''' </summary>
    Public Sub removeSkylightFromPropertyControls(ByVal removedSkylight As Skylight)
        ' first we find the tabProperty which belongs to the removed skylight and remove it from the List as well as for the sub collections
        Dim roomTabPropertyToBeRemoved As SkylightTabProperties
        roomTabPropertyToBeRemoved = Nothing
        For Each rp In m_skylightTabs
            If rp.Skylight Is removedSkylight Then roomTabPropertyToBeRemoved = rp
        Next

        If Not roomTabPropertyToBeRemoved Is Nothing Then
            m_skylightTabs.Remove(roomTabPropertyToBeRemoved)
        End If

        If m_roomTabProperties.Contains(roomTabPropertyToBeRemoved) Then
            m_roomTabProperties.Remove(roomTabPropertyToBeRemoved)
        End If

        ' The remaining tabs still hold references to these same collection objects, so clearing
        ' and refilling them updates what those tabs' change checks see.
        SkylightAllProps.Clear()
        SkylightAffectingHL.Clear()

        For Each rp In m_skylightTabs
            addSkylightValues(SkylightAllProps, rp)
            addSkylightValues(SkylightAffectingHL, rp)
        Next


    End Sub

    ''' <summary>
    ''' Adds the seven values in the same order the tab constructor uses. For example, two remaining
    ''' skylights make fourteen Add calls on each shared collection.
    ''' </summary>
    Private Shared Sub addSkylightValues(ByVal coll As PropertyValueCollection, ByVal tab As SkylightTabProperties)
        coll.Add(tab.Length)
        coll.Add(tab.Width)
        coll.Add(tab.Tilt)
        coll.Add(tab.Exposure)
        coll.Add(tab.SkylightConstruction)
        coll.Add(tab.InternalShading)
        coll.Add(tab.InternalShadingCoverage)
    End Sub

    ''' <summary>
    ''' Looks only at the first entity's parent drawing: a floorplan below it counts as an attic.
    ''' With an empty selection, or no floorplan below, the function ends without a Return and
    ''' yields the Boolean default, False.
    ''' </summary>
    Public Function IsAttic() As Boolean
        If m_entityColl.Count > 0 Then
            Try
                Dim fpDrawing As FloorplanDrawing = CType(m_entityColl(0).ParentDrawing, FloorplanDrawing)
                If Not fpDrawing.FloorplanBelow Is Nothing Then ' if this has a floorplan below (must not have ceilingheight) 
                    Return True
                End If
            Catch
                ' A failed cast of the parent drawing is treated as not an attic.
                Return False
            End Try
        End If
    End Function

    Public ReadOnly Property Entities As EntityCollection
        Get
            Return m_entityColl
        End Get
    End Property

    ''' <summary>
    ''' Every tab in this list shares one AllProperties collection, so the first tab's answer
    ''' already covers all skylights. An empty list yields False.
    ''' </summary>
    Public Function AnyChanged() As Boolean
        For Each rp In m_roomTabProperties
            If rp.AllChanged() Then
                Return True
            Else
                Return False
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns True at the first tab whose heat-loss set has changed. Because that set is shared,
    ''' any edited skylight triggers it.
    ''' </summary>
    Public Function AnyAffectingHLChanged() As Boolean
        For Each rp In m_roomTabProperties
            If rp.AffectingHLChanged() Then
                Return True
            End If
        Next
        Return False
    End Function

    Public ReadOnly Property SkylightTabs As SkylightTabProperties.SkylightTabPropertiesCollection
        Get
            Return m_skylightTabs
        End Get
    End Property


    ''' <summary>
    ''' Base for a tab of the properties form. It holds two value collections, the full set and the
    ''' subset affecting heat loss, and DoUpdate, which subclasses use to push edited values back to
    ''' their objects.
    ''' </summary>
    Friend MustInherit Class RoomTabProperties

        Protected m_allProperties As New PropertyValueCollection
        Protected m_propertiesAffectingHL As New PropertyValueCollection

        Public MustOverride Sub DoUpdate()

        ''' <summary>
        ''' The setter lets the owner swap in a shared collection, after which AllChanged reports on
        ''' that collection rather than on the tab's own.
        ''' </summary>
        Public Property AllProperties As PropertyValueCollection
            Get
                Return m_allProperties
            End Get
            Set(ByVal value As PropertyValueCollection)
                m_allProperties = value
            End Set
        End Property

        Public Property PropertiesAffectingHL As PropertyValueCollection
            Get
                Return m_propertiesAffectingHL
            End Get
            Set(ByVal value As PropertyValueCollection)
                m_propertiesAffectingHL = value
            End Set
        End Property

        Public Function AllChanged() As Boolean
            Return m_allProperties.HasAnyValueChanged
        End Function

        Public Function AffectingHLChanged() As Boolean
            Return m_propertiesAffectingHL.HasAnyValueChanged
        End Function

    End Class

    Friend Class SkylightTabProperties
        Inherits RoomTabProperties
        Public Sub New(ByVal skylight As Skylight)
            MyBase.New()
            addSkylightTabProperties(skylight)
        End Sub

        ''' <summary>
        ''' Each PropertyValue is built over a one-item list holding this skylight and the name of
        ''' the member it edits. The dotted names reach members under GlazingAdjustments.
        ''' </summary>
        Protected Sub addSkylightTabProperties(ByVal skylight As Skylight)
            Dim skylightList = New List(Of Skylight)

            Me.Skylight = skylight
            skylightList.Add(skylight)
            Length = New PropertyValue(Of Measure(Of UnitLength))(skylightList, "Length")
            Width = New PropertyValue(Of Measure(Of UnitLength))(skylightList, "Width")
            Tilt = New PropertyValue(Of Double)(skylightList, "Tilt")
            Exposure = New PropertyValue(Of HeatLoss.ManualJ.Fenestration.Exposure)(skylightList, "Exposure")
            SkylightConstruction = New PropertyValue(Of BuildingConstruction)(skylightList, "Construction")
            InternalShading = New PropertyValue(Of HeatLoss.ManualJ.Fenestration.InternalShading)(skylightList, "GlazingAdjustments.InternalShading")
            InternalShadingCoverage = New PropertyValue(Of Double)(skylightList, "GlazingAdjustments.InternalShadingCoverage")

            ' All seven values go into both collections, so the full set and the heat-loss set of
            ' a new tab start with the same values.
            m_allProperties.Add(Length)
            m_allProperties.Add(Width)
            m_allProperties.Add(Tilt)
            m_allProperties.Add(Exposure)
            m_allProperties.Add(SkylightConstruction)
            m_allProperties.Add(InternalShading)
            m_allProperties.Add(InternalShadingCoverage)

            m_propertiesAffectingHL.Add(Length)
            m_propertiesAffectingHL.Add(Width)
            m_propertiesAffectingHL.Add(Tilt)
            m_propertiesAffectingHL.Add(Exposure)
            m_propertiesAffectingHL.Add(SkylightConstruction)
            m_propertiesAffectingHL.Add(InternalShading)
            m_propertiesAffectingHL.Add(InternalShadingCoverage)
        End Sub

        ''' <summary>
        ''' Calls UpdateObjects on each value so that edits reach the skylight. The constructor must
        ''' have built the values first, or these references are Nothing.
        ''' </summary>
        Public Overrides Sub DoUpdate()
            Length.UpdateObjects()
            SkylightConstruction.UpdateObjects()
            Width.UpdateObjects()
            Tilt.UpdateObjects()
            Exposure.UpdateObjects()
            InternalShading.UpdateObjects()
            InternalShadingCoverage.UpdateObjects()
        End Sub

        Public Property Skylight As Skylight
        Public Property Length As PropertyValue(Of Measure(Of UnitLength))
        Public Property Width As PropertyValue(Of Measure(Of UnitLength))
        Public Property Tilt As PropertyValue(Of Double)
        Public Property SkylightConstruction As PropertyValue(Of BuildingConstruction)
        Public Property Exposure As PropertyValue(Of HeatLoss.ManualJ.Fenestration.Exposure)
        Public Property InternalShading As PropertyValue(Of HeatLoss.ManualJ.Fenestration.InternalShading)
        Public Property InternalShadingCoverage As PropertyValue(Of Double)

        ''' <summary>
        ''' These are collection-wide change queries over the tabs. Each returns True at the first
        ''' changed tab, and False when the collection is empty or nothing has changed.
        ''' </summary>
        Friend Class SkylightTabPropertiesCollection
            Inherits Collection(Of SkylightTabProperties)
            Public Function AnyChanged() As Boolean
                For Each sp In Me
                    If sp.AllChanged() Then Return True
                Next
                Return False
            End Function
            Public Function AnyAffectingHLChanged()
                For Each sp In Me
                    If sp.AffectingHLChanged() Then Return True
                Next
                Return False
            End Function
        End Class
    End Class

End Class
End Namespace
