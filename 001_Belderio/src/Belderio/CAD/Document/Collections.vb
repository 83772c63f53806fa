Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>A list of circuits, with their totals.</summary>
    <Serializable()>
    Public Class CircuitsCollection
        Inherits Collection(Of Circuit)

        ''' <summary>Makes an empty list.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes a list of the given circuits.</summary>
        Public Sub New(ByVal circuits As IEnumerable(Of Circuit))
            AddRange(circuits)
        End Sub

        ''' <summary>Adds each circuit.</summary>
        Public Sub AddRange(ByVal circuits As IEnumerable(Of Circuit))
            For Each c In circuits
                Add(c)
            Next
        End Sub

        ''' <summary>Adds each circuit not yet in the list.</summary>
        Public Sub SafeAddRange(ByVal circuits As IEnumerable(Of Circuit))
            For Each c In circuits
                If Not Contains(c) Then Add(c)
            Next
        End Sub

        ''' <summary>True when a circuit of the list has the ID.</summary>
        Public Overloads Function Contains(ByVal id As Guid) As Boolean
            Return Me.Any(Function(c) c.ID = id)
        End Function

        ''' <summary>The circuit with the ID, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal id As Guid) As Circuit
            Get
                Return Me.FirstOrDefault(Function(c) c.ID = id)
            End Get
        End Property

        ''' <summary>Sorts the circuits by manifold name, then by number.</summary>
        Public Sub SortByNumber()
            Dim list = DirectCast(Me.Items, List(Of Circuit))
            list.Sort(Function(a, b)
                          Dim ma = If(a.Manifold Is Nothing, "", a.Manifold.Name)
                          Dim mb = If(b.Manifold Is Nothing, "", b.Manifold.Name)
                          Dim c = String.Compare(ma, mb, StringComparison.CurrentCultureIgnoreCase)
                          If c <> 0 Then Return c
                          Return a.Number.CompareTo(b.Number)
                      End Function)
        End Sub

        ''' <summary>The sum of the circuits' tube lengths.</summary>
        Public ReadOnly Property TotalLength As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each c In Me
                    total = total + c.Length
                Next
                Return total
            End Get
        End Property

        ''' <summary>The longest tube length, or zero for no circuits.</summary>
        Public ReadOnly Property MaxLength As Measure(Of UnitLength)
            Get
                Dim result As Measure(Of UnitLength) = UnitLength.Zero
                For Each c In Me
                    result = Measure(Of UnitLength).Max(result, c.Length)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The circuits connected to a manifold.</summary>
        Public ReadOnly Property ConnectedCircuits As CircuitsCollection
            Get
                Return New CircuitsCollection(Me.Where(Function(c) c.IsManifoldConnected))
            End Get
        End Property

        ''' <summary>The circuits not connected to any manifold.</summary>
        Public ReadOnly Property UnConnectedCircuits As CircuitsCollection
            Get
                Return New CircuitsCollection(Me.Where(Function(c) Not c.IsManifoldConnected))
            End Get
        End Property

        ''' <summary>The distinct manifolds the circuits run from.</summary>
        Public ReadOnly Property Manifolds As ManifoldCollection
            Get
                Dim result As New ManifoldCollection
                For Each c In Me
                    If c.Manifold IsNot Nothing AndAlso Not result.Contains(c.Manifold) Then result.Add(c.Manifold)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The circuits whose path passes within the tolerance (world units) of the point.</summary>
        Public Function FindCircuitsAtPoint(ByVal p As PointG, Optional ByVal tolerance As Double = 1.0) As CircuitsCollection
            Dim result As New CircuitsCollection
            For Each c In Me
                For Each v As Vector In c.Polyline.Vectors
                    If DistanceToSegment(p, v.Point1, v.Point2) <= tolerance Then
                        result.Add(c)
                        Exit For
                    End If
                Next
            Next
            Return result
        End Function

        ''' <summary>The circuits whose path lies wholly inside the polygon.</summary>
        Public Function CircuitsInsidePolygon(ByVal polygon As Polygon) As CircuitsCollection
            Return New CircuitsCollection(Me.Where(Function(c) c.Polyline.Points.Count > 0 AndAlso polygon.IsPointsInside(c.Polyline.Points)))
        End Function

        ''' <summary>The first circuit (other than the one given) whose path starts or ends at the point, or Nothing.</summary>
        Public Function FindCircuitAtEndPoint(ByVal p As PointG, Optional ByVal exclude As Circuit = Nothing) As Circuit
            For Each c In Me
                If c Is exclude OrElse c.Polyline.Points.Count = 0 Then Continue For
                If c.Polyline.StartPoint.DistancePointToPoint(p) <= PointG.Tolerance OrElse c.Polyline.EndPoint.DistancePointToPoint(p) <= PointG.Tolerance Then Return c
            Next
            Return Nothing
        End Function

        ''' <summary>The sum of the circuits' flows.</summary>
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim total As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                For Each c In Me
                    total = total + c.FlowRate
                Next
                Return total
            End Get
        End Property

        ''' <summary>The sum of the circuits' drawn lengths (leaders left out).</summary>
        Public ReadOnly Property TotalLengthInPanel As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each c In Me
                    total = total + c.LengthInPanel
                Next
                Return total
            End Get
        End Property

        ''' <summary>The distinct tube types (IDs) of the circuits, in the order first met.</summary>
        Public Function UniqueTubeTypes() As Specialized.StringCollection
            Dim result As New Specialized.StringCollection
            For Each c In Me
                If Not result.Contains(c.TubeTypeID) Then result.Add(c.TubeTypeID)
            Next
            Return result
        End Function

        ''' <summary>The total tube length of each tube type (ID), as a Measure(Of UnitLength) per key.</summary>
        Public ReadOnly Property LengthByTubeType As Hashtable
            Get
                Dim result As New Hashtable
                For Each c In Me
                    Dim key = If(c.TubeTypeID, "")
                    If result.ContainsKey(key) Then
                        result(key) = DirectCast(result(key), Measure(Of UnitLength)) + c.Length
                    Else
                        result(key) = c.Length
                    End If
                Next
                Return result
            End Get
        End Property

        ''' <summary>Puts actuators back to the rule: a circuit has one when its manifold serves more than one zone.</summary>
        Public Sub ResetActuators()
            For Each c In Me
                c.OpenForWrite()
                c.HasActuator = c.Manifold IsNot Nothing AndAlso c.Manifold.IsMultiZone
            Next
        End Sub

        ''' <summary>The largest head loss of the circuits (zero for none).</summary>
        Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each c In Me
                    result = Measure(Of UnitPressure).Max(result, c.Headloss)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The largest heating temperature drop of the circuits (zero for none).</summary>
        Public ReadOnly Property MaxDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Dim result As Measure(Of UnitTemperatureDiff) = UnitTemperatureDiff.Zero
                For Each c In Me
                    result = Measure(Of UnitTemperatureDiff).Max(result, c.Heating_ActualDeltaT)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The largest cooling temperature rise of the circuits (zero for none).</summary>
        Public ReadOnly Property Cooling_MaxDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Dim result As Measure(Of UnitTemperatureDiff) = UnitTemperatureDiff.Zero
                For Each c In Me
                    result = Measure(Of UnitTemperatureDiff).Max(result, c.Cooling_ActualDeltaT)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The mean tube length of the circuits (zero for none).</summary>
        Public ReadOnly Property AverageLength As Measure(Of UnitLength)
            Get
                If Count = 0 Then Return UnitLength.Zero
                Return TotalLength / Count
            End Get
        End Property

        ''' <summary>The tube lengths of the circuits.</summary>
        Public ReadOnly Property CircuitLengths As LengthCollection
            Get
                Dim result As New LengthCollection
                For Each c In Me
                    result.Add(c.Length)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The paths of the circuits.</summary>
        Public ReadOnly Property Polylines As PolylineCollection
            Get
                Dim result As New PolylineCollection
                For Each c In Me
                    result.Add(c.Polyline)
                Next
                Return result
            End Get
        End Property

        ''' <summary>How many circuits have an actuator.</summary>
        Public ReadOnly Property TotalNumberOfActuators As Integer
            Get
                Return Me.Where(Function(c) c.HasActuator).Count()
            End Get
        End Property

        ''' <summary>Numbers the circuits 1, 2, 3 ... per manifold in their present order.</summary>
        Public Sub RenumberCircuits()
            Dim next1 As New Dictionary(Of Guid, Integer)
            For Each c In Me
                Dim key = If(c.ManifoldID, Guid.Empty)
                Dim n As Integer
                next1.TryGetValue(key, n)
                n += 1
                next1(key) = n
                c.OpenForWrite()
                c.Renumber(n)
            Next
        End Sub

        Private Shared Function DistanceToSegment(ByVal p As PointG, ByVal a As PointG, ByVal b As PointG) As Double
            Dim dx = b.X - a.X, dy = b.Y - a.Y
            Dim len2 = dx * dx + dy * dy
            Dim t = If(len2 = 0, 0, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / len2)
            t = Math.Max(0, Math.Min(1, t))
            Dim qx = a.X + t * dx, qy = a.Y + t * dy
            Return Math.Sqrt((p.X - qx) ^ 2 + (p.Y - qy) ^ 2)
        End Function

    End Class

    ''' <summary>A list of manifolds.</summary>
    <Serializable()>
    Public Class ManifoldCollection
        Inherits Collection(Of Manifold)

        ''' <summary>Adds each manifold of the other list.</summary>
        Public Overloads Sub Add(ByVal manifolds As ManifoldCollection)
            For Each m In manifolds
                Add(m)
            Next
        End Sub

        ''' <summary>Sorts the manifolds by name.</summary>
        Public Sub SortByName()
            DirectCast(Me.Items, List(Of Manifold)).Sort(Function(a, b) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))
        End Sub

        ''' <summary>The manifold with the given ID, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal id As Guid) As Manifold
            Get
                Return Me.FirstOrDefault(Function(m) m.ID = id)
            End Get
        End Property

        ''' <summary>The quick design manifold with the given manifold ID (ignoring case), or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal manifoldID As String) As QuickDesignManifold
            Get
                Return Me.OfType(Of QuickDesignManifold)().FirstOrDefault(Function(m) String.Equals(m.ManifoldID, manifoldID, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        ''' <summary>True when a quick design manifold has the given manifold ID (ignoring case).</summary>
        Public Overloads Function Contains(ByVal manifoldID As String) As Boolean
            Return Item(manifoldID) IsNot Nothing
        End Function

        ''' <summary>True when a manifold has the given ID.</summary>
        Public Overloads Function Contains(ByVal id As Guid?) As Boolean
            Return id.HasValue AndAlso Item(id.Value) IsNot Nothing
        End Function

        ''' <summary>The manifold with the given name (ignoring case), or Nothing.</summary>
        Public Function FindByName(ByVal name As String) As Manifold
            Return Me.FirstOrDefault(Function(m) String.Equals(m.Name, name, StringComparison.CurrentCultureIgnoreCase))
        End Function

        ''' <summary>The names of the manifolds, joined by ", ".</summary>
        Public ReadOnly Property Names As String
            Get
                Return String.Join(", ", Me.Select(Function(m) m.Name))
            End Get
        End Property

        ''' <summary>The circuits of all the manifolds.</summary>
        Public ReadOnly Property Circuits As CircuitsCollection
            Get
                Dim result As New CircuitsCollection
                For Each m In Me
                    result.AddRange(m.Circuits)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The first manifold within the tolerance (world units) of the point, or Nothing.</summary>
        Public Function ManifoldAtPoint(ByVal p As PointG, Optional ByVal tolerance As Double = 12) As Manifold
            Return Me.FirstOrDefault(Function(m) m.Point.DistancePointToPoint(p) <= tolerance)
        End Function

        ''' <summary>The manifolds fed by a supply that heats and does not cool.</summary>
        Public ReadOnly Property ForHeatingOnly As ManifoldCollection
            Get
                Return Filter(Function(m) m.IsRadiantHeating AndAlso Not m.IsRadiantCooling)
            End Get
        End Property

        ''' <summary>The manifolds fed by a supply that cools and does not heat.</summary>
        Public ReadOnly Property ForCoolingOnly As ManifoldCollection
            Get
                Return Filter(Function(m) m.IsRadiantCooling AndAlso Not m.IsRadiantHeating)
            End Get
        End Property

        ''' <summary>The manifolds fed by a supply that heats and cools.</summary>
        Public ReadOnly Property ForHeatingAndCooling As ManifoldCollection
            Get
                Return Filter(Function(m) m.IsRadiantCooling AndAlso m.IsRadiantHeating)
            End Get
        End Property

        ''' <summary>The flow through all the manifolds.</summary>
        Public ReadOnly Property TotalFlowrate As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim total As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                For Each m In Me
                    total = total + m.FlowRate
                Next
                Return total
            End Get
        End Property

        ''' <summary>Where the manifolds are.</summary>
        Public ReadOnly Property Points As PointCollection
            Get
                Dim result As New PointCollection
                For Each m In Me
                    result.Add(m.Point)
                Next
                Return result
            End Get
        End Property

        ''' <summary>Numbers the circuits of each manifold 1, 2, 3 ... in their present order.</summary>
        Public Sub ReNumberCircuits()
            For Each m In Me
                m.Circuits.RenumberCircuits()
            Next
        End Sub

        Private Function Filter(ByVal keep As Func(Of Manifold, Boolean)) As ManifoldCollection
            Dim result As New ManifoldCollection
            For Each m In Me
                If keep(m) Then result.Add(m)
            Next
            Return result
        End Function

        ''' <summary>How many distinct zones the circuits of these manifolds serve.</summary>
        Public ReadOnly Property TotalNumberOfZones As Integer
            Get
                Return Circuits.Select(Function(c) c.Zone).Where(Function(z) z IsNot Nothing).Distinct().Count()
            End Get
        End Property

        ''' <summary>The total number of circuits on these manifolds.</summary>
        Public ReadOnly Property TotalNumberOfCircuits As Integer
            Get
                Return Me.Sum(Function(m) m.NumberOfCircuits)
            End Get
        End Property

        ''' <summary>A new list holding the same manifolds.</summary>
        Public Function ShallowClone() As ManifoldCollection
            Dim result As New ManifoldCollection
            For Each m In Me
                result.Add(m)
            Next
            Return result
        End Function

    End Class

    ''' <summary>A list of lengths, with their range.</summary>
    Public Class LengthCollection
        Inherits Collection(Of Measure(Of UnitLength))

        ''' <summary>"shortest - longest" in the template's format, the one value when all are equal, or empty for none.</summary>
        Public Function RangeText(ByVal template As IMeasureInputTemplate) As String
            If Count = 0 Then Return String.Empty
            Dim lo = Me.Aggregate(Function(a, b) Measure(Of UnitLength).Min(a, b))
            Dim hi = Me.Aggregate(Function(a, b) Measure(Of UnitLength).Max(a, b))
            If lo.ApproxEqualTo(hi) Then Return template.Format(lo)
            Return template.Format(lo) & " - " & template.Format(hi)
        End Function

    End Class

    ''' <summary>A zone: rooms and circuits controlled together by one thermostat.</summary>
    <Serializable()>
    Public Class Zone

#Region "Fields"
        Private m_ID As Guid = Guid.NewGuid()
        Private m_Name As String = ""
        Private m_Number As Integer
        Private m_Color As Color = Color.Empty
        Private m_Document As CADDocument
        Private m_NumSensors As Integer = 1
#End Region

        ''' <summary>How many thermostats or sensors control the zone.</summary>
        Public Property NumSensors As Integer
            Get
                Return m_NumSensors
            End Get
            Set(value As Integer)
                m_NumSensors = value
            End Set
        End Property

        ''' <summary>Makes a zone with the given name.</summary>
        Public Sub New(ByVal name As String)
            m_Name = name
        End Sub

#Region "Properties"
        ''' <summary>The identity of the zone.</summary>
        Public ReadOnly Property ID As Guid
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>The zone's name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The zone's number.</summary>
        Public Property Number As Integer
            Get
                Return m_Number
            End Get
            Set(value As Integer)
                m_Number = value
            End Set
        End Property

        ''' <summary>The colour the zone's rooms are shaded in.</summary>
        Public Property Color As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                m_Color = value
            End Set
        End Property

        ''' <summary>The document the zone belongs to.</summary>
        Public Property Document As CADDocument
            Get
                Return m_Document
            End Get
            Set(value As CADDocument)
                m_Document = value
            End Set
        End Property

        ''' <summary>The rooms of the document in this zone.</summary>
        Public ReadOnly Property Rooms As Building.RoomCollection
            Get
                Dim result As New Building.RoomCollection
                If m_Document Is Nothing Then Return result
                For Each r In m_Document.AllRooms
                    If r.Zone Is Me Then result.Add(r)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The circuits of the document in this zone.</summary>
        Public ReadOnly Property Circuits As CircuitsCollection
            Get
                If m_Document Is Nothing Then Return New CircuitsCollection
                Return New CircuitsCollection(m_Document.CircuitsAll.Where(Function(c) c.Zone Is Me))
            End Get
        End Property
#End Region

        ''' <summary>The zone's name.</summary>
        Public Overrides Function ToString() As String
            Return m_Name
        End Function

    End Class

    ''' <summary>The zones of a document (the list the document itself holds).</summary>
    <Serializable()>
    Public Class DocumentZoneCollection
        Inherits ZoneCollection

        ''' <summary>Makes the zone list of a document.</summary>
        Public Sub New(ByVal document As CADDocument)
            MyBase.New(document)
        End Sub

    End Class

    ''' <summary>The zones of a document.</summary>
    <Serializable()>
    Public Class ZoneCollection
        Inherits Collection(Of Zone)

        Private m_Document As CADDocument

        ''' <summary>Makes the zone list of a document.</summary>
        Public Sub New(ByVal document As CADDocument)
            m_Document = document
        End Sub

        ''' <summary>The document the zones belong to.</summary>
        Public ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Zone)
            MyBase.InsertItem(index, item)
            If m_Document IsNot Nothing Then item.Document = m_Document
        End Sub

        ''' <summary>Sorts the zones by number.</summary>
        Public Sub SortByNumber()
            DirectCast(Me.Items, List(Of Zone)).Sort(Function(a, b) a.Number.CompareTo(b.Number))
        End Sub

        ''' <summary>The zones that hold at least one room or circuit.</summary>
        Public ReadOnly Property ActiveZones As List(Of Zone)
            Get
                Return Me.Where(Function(z) z.Rooms.Count > 0 OrElse z.Circuits.Count > 0).ToList()
            End Get
        End Property

        ''' <summary>The names of the zones, joined by ", ".</summary>
        Public ReadOnly Property NameList As String
            Get
                Return String.Join(", ", Me.Select(Function(z) z.Name))
            End Get
        End Property

        ''' <summary>Gives each zone without a colour one from a fixed palette, in turn by number.</summary>
        Public Sub SetZoneColors()
            Dim palette() As Color = {Color.Red, Color.Blue, Color.Green, Color.Orange, Color.Purple, Color.Teal, Color.Brown, Color.Magenta}
            SortByNumber()
            For i = 0 To Count - 1
                If Me(i).Color.IsEmpty Then Me(i).Color = palette(i Mod palette.Length)
            Next
        End Sub

    End Class

End Namespace
