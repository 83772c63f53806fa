Imports System.Collections.ObjectModel

Namespace Belderio.CAD.Geometry

    ''' <summary>An ordered list of points, held by reference.</summary>
    <Serializable()>
    Public Class PointCollection
        Inherits Collection(Of PointG)

#Region "Fields"
        Private m_Tag As Object
#End Region

#Region "Properties"
        ''' <summary>Free object carried by the collection.</summary>
        Public Property Tag As Object
            Get
                Return m_Tag
            End Get
            Set(ByVal value As Object)
                m_Tag = value
            End Set
        End Property

        ''' <summary>The first point, or Nothing when empty.</summary>
        Public ReadOnly Property FirstPoint As PointG
            Get
                If Count = 0 Then Return Nothing
                Return Item(0)
            End Get
        End Property

        ''' <summary>The last point, or Nothing when empty.</summary>
        Public ReadOnly Property LastPoint As PointG
            Get
                If Count = 0 Then Return Nothing
                Return Item(Count - 1)
            End Get
        End Property

        ''' <summary>The lowest point (least Y), the leftmost among equals.</summary>
        Public ReadOnly Property LowestLeftMostPoint As PointG
            Get
                Dim best As PointG = Nothing
                For Each p As PointG In Me
                    If best Is Nothing OrElse p.Y < best.Y - PointG.Tolerance OrElse (Math.Abs(p.Y - best.Y) <= PointG.Tolerance AndAlso p.X < best.X) Then best = p
                Next
                Return best
            End Get
        End Property

        ''' <summary>The axis-aligned rectangle around the points.</summary>
        Public ReadOnly Property BoundingRectangle As RectangleG
            Get
                Return RectangleG.FromPoints(Me)
            End Get
        End Property
#End Region

#Region "Adding and removing"
        ''' <summary>Adds a new point at x, y and returns it.</summary>
        Public Function AddNew(ByVal x As Double, ByVal y As Double) As PointG
            Dim p As New PointG(x, y)
            Add(p)
            Return p
        End Function

        ''' <summary>Adds a new point at x, y, z and returns it.</summary>
        Public Function AddNew(ByVal x As Double, ByVal y As Double, ByVal z As Double) As PointG
            Dim p As New PointG(x, y, z)
            Add(p)
            Return p
        End Function

        ''' <summary>Adds a new tagged point at x, y and returns it.</summary>
        Public Function AddNew(ByVal x As Double, ByVal y As Double, ByVal tag As String) As PointG
            Dim p As New PointG(x, y, tag)
            Add(p)
            Return p
        End Function

        ''' <summary>Adds a new point at x, y, z and returns it.</summary>
        Public Function CreatePoint3D(ByVal x As Double, ByVal y As Double, ByVal z As Double) As PointG
            Return AddNew(x, y, z)
        End Function

        ''' <summary>Adds every point of another collection (same references).</summary>
        Public Sub AddPoints(ByVal points As IEnumerable(Of PointG))
            If points Is Nothing Then Return
            For Each p As PointG In points.ToList
                Add(p)
            Next
        End Sub

        ''' <summary>Puts a point at the front.</summary>
        Public Sub AddFirst(ByVal p As PointG)
            Insert(0, p)
        End Sub

        ''' <summary>Puts the points of another collection, in order, at the front.</summary>
        Public Sub PrependPoints(ByVal points As IEnumerable(Of PointG))
            Dim i As Integer = 0
            For Each p As PointG In points.ToList
                Insert(i, p)
                i += 1
            Next
        End Sub

        ''' <summary>Adds the point unless the last point is already at the same place.</summary>
        Public Sub SafeAdd(ByVal p As PointG)
            If Count > 0 AndAlso LastPoint.Equals3D(p) Then Return
            Add(p)
        End Sub

        ''' <summary>Adds each point with SafeAdd.</summary>
        Public Sub SafeAddPoints(ByVal points As IEnumerable(Of PointG))
            For Each p As PointG In points.ToList
                SafeAdd(p)
            Next
        End Sub

        ''' <summary>Inserts a point before another one of the collection.</summary>
        Public Sub InsertBefore(ByVal p As PointG, ByVal existing As PointG)
            Dim i As Integer = IndexOf(existing)
            If i < 0 Then i = 0
            Insert(i, p)
        End Sub

        ''' <summary>Inserts a point after another one of the collection.</summary>
        Public Sub InsertAfter(ByVal p As PointG, ByVal existing As PointG)
            Dim i As Integer = IndexOf(existing)
            If i < 0 Then i = Count - 1
            Insert(i + 1, p)
        End Sub

        ''' <summary>Removes the first point.</summary>
        Public Sub RemoveFirst()
            If Count > 0 Then RemoveAt(0)
        End Sub

        ''' <summary>Removes the last point.</summary>
        Public Sub RemoveLast()
            If Count > 0 Then RemoveAt(Count - 1)
        End Sub

        ''' <summary>Removes each point that lies at the same plan place as the one before it.</summary>
        Public Sub RemoveSequentialDuplicatePoints()
            For i As Integer = Count - 1 To 1 Step -1
                If Item(i).IsEqualTo(Item(i - 1)) Then RemoveAt(i)
            Next
        End Sub

        ''' <summary>Removes each point that lies at the same place in space as the one before it.</summary>
        Public Sub RemoveSequentialDuplicatePoints3D()
            For i As Integer = Count - 1 To 1 Step -1
                If Item(i).Equals3D(Item(i - 1)) Then RemoveAt(i)
            Next
        End Sub

        ''' <summary>Reverses the order of the points, in place.</summary>
        Public Sub ReverseOrder()
            CType(Items, List(Of PointG)).Reverse()
        End Sub
#End Region

#Region "Copies"
        ''' <summary>A collection of copied points.</summary>
        Public Function Clone() As PointCollection
            Dim pc As New PointCollection
            For Each p As PointG In Me
                pc.Add(p.Clone)
            Next
            pc.Tag = m_Tag
            Return pc
        End Function

        ''' <summary>A new collection holding the same point references.</summary>
        Public Function CopyCollection() As PointCollection
            Dim pc As New PointCollection
            CopyReferencesTo(pc)
            Return pc
        End Function

        ''' <summary>Adds this collection's point references to another collection.</summary>
        Public Sub CopyReferencesTo(ByVal target As PointCollection)
            target.AddPoints(Me)
        End Sub

        ''' <summary>Replaces the target's points with copies of these.</summary>
        Public Sub CopyPointsTo(ByVal target As PointCollection)
            target.Clear()
            For Each p As PointG In Me
                target.Add(p.Clone)
            Next
        End Sub

        ''' <summary>The points as System.Drawing points.</summary>
        Public Function ToPointF() As PointF()
            Return Extensions.GeometryExtensions.ToPointF(Me)
        End Function
#End Region

#Region "Searching"
        ''' <summary>True when a point of the collection lies at p (within tolerance; negative means the default).</summary>
        Public Function Includes(ByVal p As PointG, Optional ByVal tol As Double = -1.0) As Boolean
            Return PointAtPoint(p, tol) IsNot Nothing
        End Function

        ''' <summary>The point of the collection that lies at p, or Nothing.</summary>
        Public Function PointAtPoint(ByVal p As PointG, Optional ByVal tol As Double = -1.0) As PointG
            For Each q As PointG In Me
                If q Is p OrElse q.IsEqualTo(p, tol) Then Return q
            Next
            Return Nothing
        End Function

        ''' <summary>The point after p, or Nothing when p is last or absent.</summary>
        Public Function nextPoint(ByVal p As PointG) As PointG
            Dim i As Integer = IndexOf(p)
            If i < 0 OrElse i >= Count - 1 Then Return Nothing
            Return Item(i + 1)
        End Function

        ''' <summary>The point before p, or Nothing when p is first or absent.</summary>
        Public Function PreviousPoint(ByVal p As PointG) As PointG
            Dim i As Integer = IndexOf(p)
            If i <= 0 Then Return Nothing
            Return Item(i - 1)
        End Function

        ''' <summary>The point nearest to p in plan (in space with use3D); Nothing when empty.</summary>
        Public Function NearestPOint(ByVal p As PointG, Optional ByVal use3D As Boolean = False) As PointG
            Dim best As PointG = Nothing
            Dim bestD As Double = Double.MaxValue
            For Each q As PointG In Me
                Dim d As Double = If(use3D, q.DistancePointToPoint3D(p), q.DistancePointToPoint(p))
                If d < bestD Then
                    bestD = d
                    best = q
                End If
            Next
            Return best
        End Function

        ''' <summary>The point nearest to p in plan; Nothing when empty.</summary>
        Public Function NearestPointXY(ByVal p As PointG) As PointG
            Return NearestPOint(p, False)
        End Function

        ''' <summary>A new collection of the same points, nearest to p first.</summary>
        Public Function SortByDistanceFromPoint(ByVal p As PointG) As PointCollection
            Dim pc As New PointCollection
            pc.AddPoints(Me.OrderBy(Function(q) q.DistancePointToPoint(p)))
            Return pc
        End Function
#End Region

#Region "Shapes and transforms"
        ''' <summary>The vectors joining each point to the next (sharing the points).</summary>
        Public Function SequentialVectorization() As VectorCollection
            Dim vc As New VectorCollection
            For i As Integer = 0 To Count - 2
                vc.Add(New Vector(Item(i), Item(i + 1)))
            Next
            Return vc
        End Function

        ''' <summary>Moves every point by dx, dy, dz.</summary>
        Public Sub Translate(ByVal dx As Double, ByVal dy As Double, Optional ByVal dz As Double = 0)
            For Each p As PointG In Me.Distinct.ToList
                p.Translate(dx, dy, dz)
            Next
        End Sub

        ''' <summary>Maps every point through a 2D matrix.</summary>
        Public Sub Translate(ByVal matrix As Drawing2D.Matrix)
            For Each p As PointG In Me.Distinct.ToList
                p.Translate(matrix)
            Next
        End Sub

        ''' <summary>Turns every point about a centre by an angle in radians.</summary>
        Public Sub Rotate(ByVal center As PointG, ByVal angleRadians As Double)
            Dim c As PointG = center.Clone
            For Each p As PointG In Me.Distinct.ToList
                p.Rotate(c, angleRadians)
            Next
        End Sub

#End Region

    End Class

End Namespace
