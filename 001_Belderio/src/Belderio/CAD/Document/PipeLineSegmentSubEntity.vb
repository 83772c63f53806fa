Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' One straight segment of a pipe's path (between a point of the path and the next), picked
    ''' on its own to be edited.
    ''' </summary>
    Public Class PipeLineSegmentSubEntity

#Region "Fields"
        Private ReadOnly m_Pipe As Pipe
        Private ReadOnly m_SegmentIndex As Integer
#End Region

        ''' <summary>The segment of the pipe's path that starts at the point of the given index.</summary>
        Public Sub New(ByVal pipe As Pipe, ByVal segmentIndex As Integer)
            If pipe Is Nothing Then Throw New ArgumentNullException(NameOf(pipe))
            If segmentIndex < 0 OrElse segmentIndex > pipe.Path.ControlPoints.Count - 2 Then Throw New ArgumentOutOfRangeException(NameOf(segmentIndex))
            m_Pipe = pipe
            m_SegmentIndex = segmentIndex
        End Sub

#Region "Properties"
        ''' <summary>The pipe the segment belongs to.</summary>
        Public ReadOnly Property Pipe As Pipe
            Get
                Return m_Pipe
            End Get
        End Property

        ''' <summary>The index of the path point the segment starts at.</summary>
        Public ReadOnly Property SegmentIndex As Integer
            Get
                Return m_SegmentIndex
            End Get
        End Property

        ''' <summary>The segment as it is now, from its start point to its end point (the path's own points).</summary>
        Public ReadOnly Property Vector As Vector
            Get
                Dim pts = m_Pipe.Path.ControlPoints
                Return New Vector(pts(m_SegmentIndex), pts(m_SegmentIndex + 1))
            End Get
        End Property
#End Region

    End Class

End Namespace
