Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Geometry
Imports Belderio.Units
Imports Belderio.CAD.Document.Building

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' A tubing circuit: the path its tube follows on the floorplan, the manifold it runs from and its
    ''' number there. Its length comes from its path.
    ''' </summary>
    <Serializable()>
    Partial Public Class Circuit
        Inherits FloorplanEntity

#Region "Fields"
        Private m_Polyline As Polyline
        Private m_Manifold As Manifold
        Private m_ManifoldID As Guid?
        Private m_Number As Integer
        Private m_Zone As Zone
        Private m_Color As Color = Color.Blue
        Private m_ReverseFlow As Boolean
        Private m_LeaderLength As Double
#End Region

        ''' <summary>Makes a circuit with an empty path.</summary>
        Public Sub New()
            m_Polyline = New Polyline()
        End Sub

        ''' <summary>Makes a circuit along the given path (world coordinates).</summary>
        Public Sub New(ByVal path As Polyline)
            m_Polyline = path
        End Sub

        ''' <summary>Makes a circuit through the given points (world coordinates).</summary>
        Public Sub New(ByVal points As IEnumerable(Of PointG))
            m_Polyline = New Polyline(points)
        End Sub

#Region "Path"
        ''' <summary>The pieces of the path by the areas they lie in, as last worked out (saved with the project).</summary>
        Public Property Segments As CircuitSegmentCollection
            Get
                Return m_Segments
            End Get
            Set(value As CircuitSegmentCollection)
                m_Segments = value
            End Set
        End Property
        Private m_Segments As CircuitSegmentCollection

        ''' <summary>The path of the tube, in world coordinates.</summary>
        Public Property Polyline As Polyline
            Get
                Return m_Polyline
            End Get
            Set(value As Polyline)
                m_Polyline = value
            End Set
        End Property

        ''' <summary>
        ''' The extra tube run to and from the manifold that the path does not draw (world units), added
        ''' twice to the length: once for supply, once for return.
        ''' </summary>
        Public Property LeaderLength As Double
            Get
                Return m_LeaderLength
            End Get
            Set(value As Double)
                m_LeaderLength = value
            End Set
        End Property

        ''' <summary>The drawn length of the path.</summary>
        Public ReadOnly Property LengthInPanel As Measure(Of UnitLength)
            Get
                Return FromWorld(m_Polyline.Length)
            End Get
        End Property

        ''' <summary>The tube length: the path plus the leader run both ways.</summary>
        Public ReadOnly Property Length As Measure(Of UnitLength)
            Get
                Return FromWorld(m_Polyline.Length + 2 * m_LeaderLength)
            End Get
        End Property

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return m_Polyline.Points
        End Function

        ''' <summary>Reverses the direction of flow: the path is walked from its other end.</summary>
        Public Sub ReverseFlow()
            m_Polyline = m_Polyline.ReversePoints()
            m_ReverseFlow = Not m_ReverseFlow
        End Sub

        ''' <summary>True when the flow runs against the order the path was drawn in.</summary>
        Public ReadOnly Property IsFlowReversed As Boolean
            Get
                Return m_ReverseFlow
            End Get
        End Property

        ''' <summary>A copy with its own path, on no drawing.</summary>
        Public Overrides Function Clone() As CADEntity
            Dim c = DirectCast(MyBase.Clone(), Circuit)
            c.m_Polyline = m_Polyline.Clone()
            c.m_TubingAreas = Nothing
            Return c
        End Function
#End Region

#Region "Manifold"
        ''' <summary>The manifold the circuit runs from, or Nothing.</summary>
        Public Property Manifold As Manifold
            Get
                Return m_Manifold
            End Get
            Set(value As Manifold)
                m_Manifold = value
                m_ManifoldID = If(value Is Nothing, CType(Nothing, Guid?), value.ID)
            End Set
        End Property

        ''' <summary>
        ''' The ID of the manifold the circuit runs from, or Nothing. Setting it connects the circuit
        ''' to the document's manifold of that ID when there is one; the ID is kept either way.
        ''' </summary>
        Public Property ManifoldID As Guid?
            Get
                If m_Manifold Is Nothing Then Return m_ManifoldID
                Return m_Manifold.ID
            End Get
            Set(value As Guid?)
                m_ManifoldID = value
                m_Manifold = Nothing
                If value.HasValue AndAlso Document IsNot Nothing Then m_Manifold = Document.ManifoldsAll.FirstOrDefault(Function(m) m.ID = value.Value)
            End Set
        End Property

        ''' <summary>True when the circuit is connected to a manifold.</summary>
        Public ReadOnly Property IsManifoldConnected As Boolean
            Get
                Return m_Manifold IsNot Nothing
            End Get
        End Property

        ''' <summary>Disconnects the circuit from its manifold.</summary>
        Public Sub DisconnectManifold()
            m_Manifold = Nothing
            m_ManifoldID = Nothing
        End Sub

        ''' <summary>
        ''' The circuit's number at its manifold. A number another circuit of the manifold has is
        ''' refused (ArgumentException), and the circuit keeps its own.
        ''' </summary>
        Public Property Number As Integer
            Get
                Return m_Number
            End Get
            Set(value As Integer)
                If m_Manifold IsNot Nothing AndAlso m_Manifold.Circuits.Any(Function(c) c IsNot Me AndAlso c.Number = value) Then
                    Throw New ArgumentException("Circuit " & m_Manifold.Name & "-" & value.ToString() & " already exists.", NameOf(value))
                End If
                m_Number = value
            End Set
        End Property

        ''' <summary>
        ''' Sets the number as numbering a manifold's circuits anew does: they take their new numbers
        ''' one by one, so a number may stand twice on the way.
        ''' </summary>
        Friend Sub Renumber(ByVal value As Integer)
            m_Number = value
        End Sub

        ''' <summary>The manifold's name and the circuit's number, as "M1-3"; the number alone with no manifold.</summary>
        Public ReadOnly Property FullNumber As String
            Get
                If m_Manifold Is Nothing Then Return m_Number.ToString()
                Return m_Manifold.Name & "-" & m_Number.ToString()
            End Get
        End Property

        ''' <summary>
        ''' The zone the circuit belongs to: the one given it (Circuit Properties), else the zone of the
        ''' room it heats (its tubing areas' first room, else the first room its path runs through);
        ''' Nothing when none.
        ''' </summary>
        Public Property Zone As Zone
            Get
                If m_Zone IsNot Nothing Then Return m_Zone
                Dim heated = TubingAreas.Select(Function(a) a.Room).FirstOrDefault(Function(r) r IsNot Nothing AndAlso r.Zone IsNot Nothing)
                If heated IsNot Nothing Then Return heated.Zone
                Dim served = RoomsServed.OfType(Of Room)().FirstOrDefault(Function(r) r.Zone IsNot Nothing)
                Return If(served Is Nothing, Nothing, served.Zone)
            End Get
            Set(value As Zone)
                m_Zone = value
            End Set
        End Property

        ''' <summary>The colour the circuit is drawn in.</summary>
        Public Property Color As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                m_Color = value
            End Set
        End Property

        ''' <summary>The radiant areas of the floorplan (rooms, snow melt areas) that the circuit's path runs into (a point inside, not on an edge only).</summary>
        Public ReadOnly Property RoomsServed As RadiantAreaCollection
            Get
                Dim result As New RadiantAreaCollection
                If Floorplan Is Nothing Then Return result
                For Each a In Floorplan.RadiantAreas
                    If a.Polygon IsNot Nothing AndAlso m_Polyline.Points.Any(Function(p) a.Polygon.IsPointInside(p, False)) Then result.Add(a)
                Next
                Return result
            End Get
        End Property
#End Region

        Private Function FromWorld(ByVal worldLength As Double) As Measure(Of UnitLength)
            If Floorplan IsNot Nothing Then Return Floorplan.ConvertFromWorld(worldLength)
            Return worldLength * UnitLength.Inches
        End Function


#Region "Rendering"
        ''' <summary>
        ''' Draws the circuit's path in its colour (faded while the circuits layer is disabled), with
        ''' rounded corners when the document fillets circuits, a dashed straight leader from each end
        ''' to its manifold when the document draws virtual leaders and the circuit has a leader
        ''' length, and its label text unless the label detail is None.
        ''' </summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Polyline Is Nothing OrElse m_Polyline.Points.Count < 2 Then Return
            Dim doc = Document
            Dim penColor = LayerColor(LayerIDs.RADIANT_CIRCUITS, m_Color)
            renderList.Add(New CADPenStyle(penColor))
            If doc IsNot Nothing AndAlso doc.RenderingSettings.FilletCircuits Then
                m_Polyline.Fillet(If(DisplayDesignSpacing1 Is Nothing OrElse Floorplan Is Nothing, CAD.Geometry.Polyline.DefaultFilletRadius, Floorplan.ConvertToWorld(DisplayDesignSpacing1) / 2))
                For Each v As Vector In m_Polyline.FilletVectors
                    renderList.Add(New CADLine(v))
                Next
                For Each a In m_Polyline.FilletArcs
                    renderList.Add(New CADArc(New PointF(CSng(a.Center.X), CSng(a.Center.Y)), a.Radius, a.StartAngle / 180 * Math.PI, a.SweepAngleDegrees / 180 * Math.PI))
                Next
            Else
                renderList.Add(New CADPolyline(ToPointsF(m_Polyline.Points)))
            End If
            If doc IsNot Nothing AndAlso doc.RenderingSettings.DrawVirtualCircuitLeaders AndAlso m_Manifold IsNot Nothing AndAlso m_Manifold.Point IsNot Nothing AndAlso m_LeaderLength > 0 Then
                renderList.Add(New CADPenStyle(penColor, 1, Drawing2D.DashStyle.Dash))
                For Each p In {m_Polyline.StartPoint, m_Polyline.EndPoint}
                    renderList.Add(New CADLine(p.X, p.Y, m_Manifold.Point.X, m_Manifold.Point.Y))
                Next
            End If
            If doc IsNot Nothing AndAlso doc.RadiantDesignDefaults.LabelSettings.LabelDetail <> LabelDetail.None AndAlso m_Label IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_Label.Text) Then
                Dim at = If(m_Label.Location, m_Polyline.Points(m_Polyline.Points.Count \ 2))
                renderList.Add(New CADText(New PointF(CSng(at.X), CSng(at.Y)), m_Label.Text, 4))
            End If
            renderList.Add(New CADPenStyle(System.Drawing.Color.Black))
        End Sub
#End Region
    End Class

    ''' <summary>A manifold: the point on the floorplan where circuits start and end.</summary>
    <Serializable()>
    Partial Public Class Manifold
        Inherits FloorplanEntity

#Region "Fields"
        Private m_Point As PointG = New PointG(0, 0)
        Private m_Rotation As Double
        Private m_Number As Integer
        Private m_WaterTemperatureSupply As WaterTemperatureSupply
#End Region

        ''' <summary>Makes a manifold at the origin.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes a named manifold at the given point (world coordinates).</summary>
        Public Sub New(ByVal name As String, ByVal point As PointG)
            m_Name = name
            m_Point = point
        End Sub

#Region "Properties"
        ''' <summary>Where the manifold is, in world coordinates.</summary>
        Public Property Point As PointG
            Get
                Return m_Point
            End Get
            Set(value As PointG)
                m_Point = value
            End Set
        End Property

        ''' <summary>The rotation of the manifold's symbol, in radians.</summary>
        Public Property Rotation As Double
            Get
                Return m_Rotation
            End Get
            Set(value As Double)
                m_Rotation = value
            End Set
        End Property

        ''' <summary>The manifold's number in the project.</summary>
        Public Property Number As Integer
            Get
                Return m_Number
            End Get
            Set(value As Integer)
                m_Number = value
            End Set
        End Property

        ''' <summary>The water temperature supply feeding this manifold, or Nothing.</summary>
        Public Property WaterTemperatureSupply As WaterTemperatureSupply
            Get
                Return m_WaterTemperatureSupply
            End Get
            Set(value As WaterTemperatureSupply)
                m_WaterTemperatureSupply = value
            End Set
        End Property

        ''' <summary>The ID of the supply feeding this manifold, or Nothing.</summary>
        Public ReadOnly Property WaterTempID As Guid?
            Get
                If m_WaterTemperatureSupply Is Nothing Then Return Nothing
                Return m_WaterTemperatureSupply.ID
            End Get
        End Property

        ''' <summary>The circuits of the document connected to this manifold, by number.</summary>
        Public Overridable ReadOnly Property Circuits As CircuitsCollection
            Get
                Dim result As New CircuitsCollection
                Dim doc = Document
                If doc Is Nothing Then Return result
                For Each c As Circuit In doc.CircuitsAll
                    If c.Manifold Is Me Then result.Add(c)
                Next
                result.SortByNumber()
                Return result
            End Get
        End Property

        ''' <summary>How many circuits are connected to this manifold.</summary>
        Public ReadOnly Property NumberOfCircuits As Integer
            Get
                Return Circuits.Count
            End Get
        End Property

        ''' <summary>The total tube length of the connected circuits.</summary>
        Public ReadOnly Property TotalLengthOfCircuits As Measure(Of UnitLength)
            Get
                Return Circuits.TotalLength
            End Get
        End Property
#End Region

        ''' <summary>The points that place the entity (moved by Translate and Transform).</summary>
        Protected Overrides Function GeometryPoints() As IEnumerable(Of PointG)
            Return {m_Point}
        End Function


#Region "Rendering"
        ''' <summary>The side of the manifold's square symbol, in world units.</summary>
        Public Const SymbolSize As Double = 12

        ''' <summary>Draws the manifold's symbol: a square around its point, turned by its rotation, with a bar across its supply side.</summary>
        Public Overrides Sub DoRender2D(ByVal renderList As EntityList2D, Optional ByVal context As EntityRenderingContext = EntityRenderingContext.Normal)
            If m_Point Is Nothing Then Return
            Dim h = SymbolSize / 2
            Dim c = Math.Cos(m_Rotation), s = Math.Sin(m_Rotation)
            Dim corner = Function(x As Double, y As Double) New PointF(CSng(m_Point.X + x * c - y * s), CSng(m_Point.Y + x * s + y * c))
            renderList.Add(New CADPolygon({corner(-h, -h), corner(h, -h), corner(h, h), corner(-h, h)}))
            Dim a = corner(-h, h / 2), b = corner(h, h / 2)
            renderList.Add(New CADLine(a.X, a.Y, b.X, b.Y))
        End Sub
#End Region
    End Class

End Namespace
