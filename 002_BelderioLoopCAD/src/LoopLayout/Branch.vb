Imports Belderio.CAD.Geometry

Namespace LoopLayout

    ''' <summary>
    ''' A branch of a circuit tree: a run (polyline) with branches leaving it from points on it. A
    ''' circuit traced through the tree goes out along every branch and back to where it left.
    ''' </summary>
    Public Class Branch

#Region "Fields"
        Private ReadOnly m_Polyline As Polyline
        Private ReadOnly m_Branches As New List(Of Branch)
#End Region

        ''' <summary>Makes a branch along polyline, with no branches of its own yet.</summary>
        Public Sub New(ByVal polyline As Polyline)
            m_Polyline = polyline
        End Sub

        ''' <summary>The branch's run.</summary>
        Public ReadOnly Property Polyline As Polyline
            Get
                Return m_Polyline
            End Get
        End Property

        ''' <summary>Adds a branch along polyline, which starts on this branch's run; returns it.</summary>
        Public Function AddBranch(ByVal polyline As Polyline) As Branch
            Dim b As New Branch(polyline)
            m_Branches.Add(b)
            Return b
        End Function

        ''' <summary>
        ''' The circuit through the tree: from the start of the run along it, out and back along each
        ''' branch where it leaves (in their order along the run), to the end of the run and back to
        ''' the start. Supply and return are both at the run's start.
        ''' </summary>
        Public Function GenerateCircuit() As Polyline
            Return New Polyline(Tour(True))
        End Function

        ''' <summary>
        ''' The circuit through the tree from one end of the run to the other: out and back along
        ''' each branch where it leaves, ending at the run's end without coming back along it.
        ''' </summary>
        Public Function GenerateCircuit2() As Polyline
            Return New Polyline(Tour(False))
        End Function

        ' The points of the walk along the run from its start, taking in every branch (out and
        ' back) where it leaves; with returnToStart, back along the run to its start.
        Private Function Tour(ByVal returnToStart As Boolean) As List(Of PointG)
            Dim result As New List(Of PointG)
            Dim pts = m_Polyline.Points
            If pts.Count = 0 Then Return result
            Dim attached = m_Branches.Where(Function(b) b.m_Polyline.Points.Count > 0).
                Select(Function(b) New With {.Branch = b, .At = m_Polyline.DistanceAlongLineToPoint(b.m_Polyline.Points(0))}).
                OrderBy(Function(x) x.At).ToList()
            Dim run As Double = 0
            Dim nextBranch = 0
            AddPoint(result, pts(0))
            For i = 0 To pts.Count - 2
                Dim segEnd = run + pts(i).DistancePointToPoint(pts(i + 1))
                While nextBranch < attached.Count AndAlso (attached(nextBranch).At <= segEnd + PointG.Tolerance OrElse i = pts.Count - 2)
                    For Each p In attached(nextBranch).Branch.Tour(True)
                        AddPoint(result, p)
                    Next
                    nextBranch += 1
                End While
                AddPoint(result, pts(i + 1))
                run = segEnd
            Next
            If pts.Count = 1 Then
                For Each x In attached
                    For Each p In x.Branch.Tour(True)
                        AddPoint(result, p)
                    Next
                Next
            End If
            If returnToStart Then
                For i = pts.Count - 2 To 0 Step -1
                    AddPoint(result, pts(i))
                Next
            End If
            Return result
        End Function

        Private Shared Sub AddPoint(ByVal points As List(Of PointG), ByVal p As PointG)
            If points.Count > 0 AndAlso points(points.Count - 1).IsEqualTo(p) Then Return
            points.Add(p.Clone())
        End Sub

    End Class

End Namespace
