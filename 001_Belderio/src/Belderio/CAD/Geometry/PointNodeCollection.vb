Imports System.Collections.ObjectModel

Namespace Belderio.CAD.Geometry

    ''' <summary>
    ''' A network made of line segments: its nodes are the segments' end points (ends that meet
    ''' are one node), its edges the segments.
    ''' </summary>
    Public Class PointNodeCollection
        Inherits Collection(Of PointG)

#Region "Fields"
        Private ReadOnly m_Edges As New List(Of Vector)
#End Region

        ''' <summary>Builds the network of the segments (zero-length segments are left out).</summary>
        Public Sub New(ByVal vectors As IEnumerable(Of Vector))
            If vectors Is Nothing Then Exit Sub
            For Each v As Vector In vectors
                If v Is Nothing OrElse v.IsZeroLength Then Continue For
                Dim a = NodeAt(v.Point1), b = NodeAt(v.Point2)
                m_Edges.Add(New Vector(a, b))
            Next
        End Sub

        ''' <summary>The network's segments, between its nodes.</summary>
        Public ReadOnly Property EdgeVectors As VectorCollection
            Get
                Dim vc As New VectorCollection
                vc.Add(m_Edges)
                Return vc
            End Get
        End Property

        ''' <summary>How many segments meet at the node.</summary>
        Public Function Degree(ByVal node As PointG) As Integer
            Return m_Edges.Where(Function(e) e.Point1 Is node OrElse e.Point2 Is node).Count()
        End Function

        ''' <summary>
        ''' Takes dead ends off: segments with an end no other segment meets are removed, again and
        ''' again, until every remaining node joins at least two segments (closed loops remain).
        ''' </summary>
        Public Sub TrimLeaves()
            Do
                Dim leaves = Me.Where(Function(n) Degree(n) <= 1).ToList()
                If leaves.Count = 0 Then Exit Do
                For Each leaf In leaves
                    m_Edges.RemoveAll(Function(e) e.Point1 Is leaf OrElse e.Point2 Is leaf)
                    Remove(leaf)
                Next
            Loop
        End Sub

        Private Function NodeAt(ByVal p As PointG) As PointG
            For Each n As PointG In Me
                If n.IsEqualTo(p) Then Return n
            Next
            Dim node As PointG = p.Clone()
            Add(node)
            Return node
        End Function

    End Class

End Namespace
