Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' The water temperature supplies of a project. While not locked the program may re-map
    ''' manifolds to supplies; once the user has mapped them by hand the list is locked.
    ''' </summary>
    <Serializable()>
    Public Class WaterTempSupplyCollection
        Inherits Collection(Of WaterTemperatureSupply)

        Private m_Document As CADDocument
        Private m_IsLocked As Boolean

        ''' <summary>Makes the supply list of a document.</summary>
        Public Sub New(ByVal document As CADDocument)
            m_Document = document
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As WaterTemperatureSupply)
            MyBase.InsertItem(index, item)
            item.Document = m_Document
            ' An unnamed supply (made by the design or by a command) is numbered as the quick design names its supplies.
            Dim number = 1
            While String.IsNullOrEmpty(item.Name)
                If Not Me.Any(Function(w) w.Name = "Water Temp " & number) Then item.Name = "Water Temp " & number
                number += 1
            End While
        End Sub

        ''' <summary>The supply with the ID, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal id As Guid) As WaterTemperatureSupply
            Get
                Return Me.FirstOrDefault(Function(w) w.ID = id)
            End Get
        End Property

        ''' <summary>True when a supply has the ID.</summary>
        Public Overloads Function Contains(ByVal id As Guid?) As Boolean
            Return id.HasValue AndAlso Item(id.Value) IsNot Nothing
        End Function

        ''' <summary>True when the user has mapped manifolds to supplies by hand.</summary>
        Public Property IsLocked As Boolean
            Get
                Return m_IsLocked
            End Get
            Set(value As Boolean)
                m_IsLocked = value
            End Set
        End Property

        ''' <summary>True when any supply provides cooling water.</summary>
        Public ReadOnly Property HasAnyCoolingEnabled As Boolean
            Get
                Return Me.Any(Function(w) w.IsCoolingEnabled)
            End Get
        End Property

        ''' <summary>True when any supply provides heating water.</summary>
        Public ReadOnly Property HasAnyHeatingEnabled As Boolean
            Get
                Return Me.Any(Function(w) w.IsHeatingEnabled)
            End Get
        End Property

        ''' <summary>
        ''' Back to the program's mapping: unlocks the list, keeps one supply (adding one when there is
        ''' none) and puts every manifold of the document on it.
        ''' </summary>
        Public Sub Reset()
            m_IsLocked = False
            If Count = 0 Then Add(New WaterTemperatureSupply("Supply 1"))
            While Count > 1
                RemoveAt(Count - 1)
            End While
            If m_Document Is Nothing Then Return
            For Each m In m_Document.ManifoldsAll
                m.OpenForWrite()
                m.WaterTemperatureSupply = Me(0)
            Next
        End Sub

        ''' <summary>True when the supplies do not all deliver the same fluid.</summary>
        Public ReadOnly Property HasMultipleFluids As Boolean
            Get
                For i = 1 To Count - 1
                    If Not Me(i).Fluid.IsEqualTo(Me(0).Fluid) Then Return True
                Next
                Return False
            End Get
        End Property

        ''' <summary>
        ''' A supply the manifold can join: of the manifold's kind (snow melt or not), delivering the
        ''' given fluid, and with room for the manifold's circuits under the cap. Nothing when none fits.
        ''' </summary>
        Public Function FindWaterTempForManifold(ByVal manifold As Manifold, ByVal fluid As Radiant.Fluid, ByVal maxCircuits As Integer) As WaterTemperatureSupply
            Dim own = manifold.NumberOfCircuits
            For Each w In Me
                If w.IsSnowMelt <> manifold.IsSnowMelt Then Continue For
                If fluid IsNot Nothing AndAlso Not w.Fluid.IsEqualTo(fluid) Then Continue For
                Dim others = w.Manifolds.Where(Function(m) m IsNot manifold).Sum(Function(m) m.NumberOfCircuits)
                If others + own <= maxCircuits Then Return w
            Next
            Return Nothing
        End Function

        ''' <summary>A supply the manifold can join, whatever its fluid (see the other overload).</summary>
        Public Function FindWaterTempForManifold(ByVal manifold As Manifold, ByVal maxCircuits As Integer) As WaterTemperatureSupply
            Return FindWaterTempForManifold(manifold, Nothing, maxCircuits)
        End Function

        ''' <summary>The supplies that deliver the given fluid (a list of the same document).</summary>
        Public Function FilterByFluid(ByVal fluid As Radiant.Fluid) As WaterTempSupplyCollection
            Dim result As New WaterTempSupplyCollection(m_Document)
            For Each w In Me
                If w.Fluid.IsEqualTo(fluid) Then result.Items.Add(w)
            Next
            Return result
        End Function

        ''' <summary>Like FindWaterTempForManifold, among the supplies that already feed a manifold.</summary>
        Public Function FindExistingWaterTempForManifold(ByVal manifold As Manifold, ByVal fluid As Radiant.Fluid, ByVal maxCircuits As Integer) As WaterTemperatureSupply
            Dim used As New WaterTempSupplyCollection(m_Document)
            For Each w In Me
                If w.Manifolds.Count > 0 Then used.Items.Add(w)
            Next
            Return used.FindWaterTempForManifold(manifold, fluid, maxCircuits)
        End Function

        ''' <summary>Like FindWaterTempForManifold, among the supplies that already feed a manifold, whatever their fluid.</summary>
        Public Function FindExistingWaterTempForManifold(ByVal manifold As Manifold, ByVal maxCircuits As Integer) As WaterTemperatureSupply
            Return FindExistingWaterTempForManifold(manifold, Nothing, maxCircuits)
        End Function

        ''' <summary>The flow of all the supplies.</summary>
        Public ReadOnly Property TotalFlowrate As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim total As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                For Each w In Me
                    total = total + w.TotalFlow
                Next
                Return total
            End Get
        End Property

        ''' <summary>Orders the supplies by name.</summary>
        Public Sub Sort()
            DirectCast(Items, List(Of WaterTemperatureSupply)).Sort(Function(a, b) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))
        End Sub

        ''' <summary>A copy of the list (same document, supplies and lock), as an undo step keeps it.</summary>
        Public Function Clone() As WaterTempSupplyCollection
            Dim c As New WaterTempSupplyCollection(m_Document)
            For Each w In Me
                c.Items.Add(w)
            Next
            c.m_IsLocked = m_IsLocked
            Return c
        End Function

        ''' <summary>A new list (of no document) holding the same supplies.</summary>
        Public Function ShallowCopy() As List(Of WaterTemperatureSupply)
            Return Me.ToList()
        End Function

    End Class

    ''' <summary>
    ''' The radiant heating system of a project: its water temperature supplies, its manifolds and
    ''' circuits, and whether the worked-out design is still valid after the last change.
    ''' </summary>
    <Serializable()>
    Public Class RadiantHeatingSystem
        Inherits CADObjectBase

        Private m_Document As CADDocument
        Private m_WaterTempSupplies As WaterTempSupplyCollection
        <NonSerialized()> Private m_IsRadiantDesignValid As Boolean

        ''' <summary>Makes the radiant system of a document.</summary>
        Public Sub New(ByVal document As CADDocument)
            m_Document = document
            m_WaterTempSupplies = New WaterTempSupplyCollection(document)
        End Sub

        ''' <summary>The document the system belongs to.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property

        ''' <summary>The water temperature supplies.</summary>
        Public ReadOnly Property WaterTempSupplies As WaterTempSupplyCollection
            Get
                Return m_WaterTempSupplies
            End Get
        End Property

        ''' <summary>The manifolds of every floorplan.</summary>
        Public ReadOnly Property Manifolds As ManifoldCollection
            Get
                Return m_Document.ManifoldsAll
            End Get
        End Property

        ''' <summary>The circuits of every floorplan.</summary>
        Public ReadOnly Property CircuitsAll As CircuitsCollection
            Get
                Return m_Document.CircuitsAll
            End Get
        End Property

        ''' <summary>The circuits of every floorplan that are connected to a manifold.</summary>
        Public ReadOnly Property CircuitsConnected As CircuitsCollection
            Get
                Return m_Document.CircuitsAll.ConnectedCircuits
            End Get
        End Property

        ''' <summary>The manifolds of snow melt circuits.</summary>
        Public ReadOnly Property SnowMeltManifolds As ManifoldCollection
            Get
                Dim result As New ManifoldCollection
                For Each m In Manifolds
                    If m.IsSnowMelt Then result.Add(m)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The manifolds of heating and cooling (not snow melt) circuits.</summary>
        Public ReadOnly Property RadiantManifolds As ManifoldCollection
            Get
                Dim result As New ManifoldCollection
                For Each m In Manifolds
                    If Not m.IsSnowMelt Then result.Add(m)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The heated floor area of the radiant areas.</summary>
        Public ReadOnly Property HeatedArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each a In m_Document.AllRadiantAreas
                    If a.IsHeated AndAlso a.IsRadiantConditioned Then total = total + a.Area
                Next
                Return total
            End Get
        End Property

#Region "Validity of worked-out values"
        ''' <summary>True while the worked-out radiant design matches the project.</summary>
        Public Property IsRadiantDesignValid As Boolean
            Get
                Return m_IsRadiantDesignValid
            End Get
            Set(value As Boolean)
                m_IsRadiantDesignValid = value
            End Set
        End Property

        ''' <summary>Marks the radiant design out of date.</summary>
        Public Sub InvalidateRadiantDesign()
            m_IsRadiantDesignValid = False
        End Sub

        ''' <summary>True while the circuits' split into segments per room matches their paths on every floorplan (each floorplan's settings keep its own).</summary>
        Public Property IsCircuitSegmentsValid As Boolean
            Get
                Return m_Document.Floorplans.All(Function(f) f.Settings.IsCircuitSegmentsValid)
            End Get
            Set(value As Boolean)
                For Each f In m_Document.Floorplans
                    f.Settings.IsCircuitSegmentsValid = value
                Next
            End Set
        End Property

        ''' <summary>Marks the circuit segments (and tubing areas) of every floorplan out of date, and with them the design.</summary>
        Public Sub InvalidateCircuitSegments()
            For Each f In m_Document.Floorplans
                f.Settings.InvalidateCircuitSegments()
            Next
            m_IsRadiantDesignValid = False
        End Sub

        ''' <summary>True while the areas covered by tubing match the circuits on every floorplan.</summary>
        Public Property IsCircuitAreasValid As Boolean
            Get
                Return m_Document.Floorplans.All(Function(f) f.Settings.IsCircuitAreasValid)
            End Get
            Set(value As Boolean)
                For Each f In m_Document.Floorplans
                    f.Settings.IsCircuitAreasValid = value
                Next
            End Set
        End Property

        ''' <summary>Marks the tubing areas out of date, and with them the segments and the design.</summary>
        Public Sub InvalidateCircuitAreas()
            InvalidateCircuitSegments()
        End Sub
#End Region

    End Class

End Namespace
