Imports Belderio.CAD.Geometry
Imports Belderio.Units
Imports Belderio.Radiant

Namespace Belderio.CAD.Document.DrawingEntities

    ' What the circuit editors and drawing operations do to a circuit: gaps, fillets, depth,
    ' placeholder manifolds and default values.
    Partial Public Class Circuit

#Region "Gaps"
        ''' <summary>
        ''' Cuts a gap into the circuit between the points of the path nearest gap's two ends: the
        ''' circuit keeps the part from its start to the gap, and a copy of it (same properties, new
        ''' ID, added to the same drawing) takes the part from the gap to the end. Returns both,
        ''' this circuit first; empty when the gap does not fall inside the path.
        ''' </summary>
        Public Function InsertGap(ByVal gap As Vector) As CircuitsCollection
            Return CutGap(gap, False)
        End Function

        ''' <summary>
        ''' Cuts a gap as <see cref="InsertGap"/> does, and reverses the part after the gap, so both
        ''' parts end at the gap.
        ''' </summary>
        Public Function InsertReverseGap(ByVal gap As Vector) As CircuitsCollection
            Return CutGap(gap, True)
        End Function

        Private Function CutGap(ByVal gap As Vector, ByVal reverseSecond As Boolean) As CircuitsCollection
            Dim result As New CircuitsCollection
            If gap Is Nothing OrElse m_Polyline Is Nothing OrElse m_Polyline.Points.Count < 2 Then Return result
            Dim a As PointG = NearestOnPath(gap.Point1), b As PointG = NearestOnPath(gap.Point2)
            Dim da = m_Polyline.DistanceAlongLineToPoint(a), db = m_Polyline.DistanceAlongLineToPoint(b)
            If da > db Then
                Dim t = a : a = b : b = t
                Dim td = da : da = db : db = td
            End If
            If da <= PointG.Tolerance OrElse db >= m_Polyline.Length - PointG.Tolerance OrElse db - da <= PointG.Tolerance Then Return result

            Dim first As Polyline = m_Polyline.Clone()
            first.TruncateAtPoint(a)
            Dim second As Polyline = m_Polyline.ReversePoints()
            second.TruncateAtPoint(b)
            If Not reverseSecond Then second = second.ReversePoints()

            Dim other = DirectCast(Clone(), Circuit)
            other.ID = Guid.NewGuid()
            other.m_Polyline = second
            OpenForWrite()
            m_Polyline = first
            If ParentDrawing IsNot Nothing Then ParentDrawing.Entities.Add(other)
            Regen()
            other.Regen()
            result.Add(Me)
            result.Add(other)
            Return result
        End Function

        Private Function NearestOnPath(ByVal p As PointG) As PointG
            Dim best As PointG = Nothing, bestD = Double.MaxValue
            For Each v As Vector In m_Polyline.SequentialVectorization()
                Dim q = v.ClosestPointOnVector(p)
                Dim d = q.DistancePointToPoint(p)
                If d < bestD Then
                    bestD = d
                    best = q
                End If
            Next
            Return best
        End Function
#End Region

#Region "Fillets and depth"
        ''' <summary>
        ''' Rounds the path's corners again for the spacing: every inner corner gets a radius of
        ''' half the spacing (in drawing units), and the circuit is redrawn.
        ''' </summary>
        Public Sub Refillet(ByVal spacing As Measure(Of UnitLength))
            If m_Polyline Is Nothing OrElse spacing Is Nothing Then Exit Sub
            Dim world As Double = If(Floorplan IsNot Nothing, Floorplan.ConvertToWorld(spacing), spacing.ConvertTo(UnitLength.Inches))
            Dim radius As Double = world / 2
            If radius <= 0 Then Exit Sub
            OpenForWrite()
            For i As Integer = 1 To m_Polyline.Points.Count - 2
                m_Polyline.Points(i).Tag = CStr(radius)
            Next
            m_Polyline.Fillet()
            Regen()
        End Sub

        ''' <summary>True when some point of the path lies off the floor level (a section moved below the floor).</summary>
        Public ReadOnly Property IsAnyBelowFloor As Boolean
            Get
                If m_Polyline Is Nothing Then Return False
                Return m_Polyline.Points.Any(Function(p) p.D <> 0)
            End Get
        End Property
#End Region

#Region "Manifold and defaults"
        ''' <summary>
        ''' Connects the circuit to a placeholder manifold (one laid out for a room entry, not placed by
        ''' the user); a circuit new to the manifold is numbered after its circuits.
        ''' </summary>
        Public Sub SetVirtualManifold(ByVal manifold As Manifold)
            OpenForWrite()
            If manifold IsNot Nothing AndAlso manifold IsNot Me.Manifold Then Renumber(manifold.Circuits.Select(Function(c) c.Number).DefaultIfEmpty(0).Max() + 1)
            Me.Manifold = manifold
            IsVirtualManifold = manifold IsNot Nothing
        End Sub

        ''' <summary>
        ''' Puts the circuit's design settings back to their defaults: the heating temperature drop
        ''' of its manifold (see Heating_DesignDeltaT), 5 °F cooling, the supply's fluid, no actuator
        ''' or valve setting, and the tube of the floorplan's default radiant panel.
        ''' </summary>
        Public Sub ResetToDefaults()
            DeltaTMode = CircuitDeltaTMode.DefaultDeltaT
            Heating_DesignDeltaT = Nothing
            Cooling_DesignDeltaT = 5 * UnitTemperatureDiff.Fahernheit
            Fluid = Nothing
            HasActuator = False
            ValveSetting = ""
            If Floorplan IsNot Nothing AndAlso Floorplan.DefaultRadiantPanel IsNot Nothing AndAlso Not String.IsNullOrEmpty(Floorplan.DefaultRadiantPanel.TubeTypeID) Then
                TubeTypeID = Floorplan.DefaultRadiantPanel.TubeTypeID
            End If
        End Sub
#End Region

    End Class

End Namespace
