Imports Belderio.Units

Namespace Belderio.CAD.Document

    Partial Public Class QuickHeatedPanel

        Private m_TargetLength As Measure(Of UnitLength)
        Private m_CoveredArea As Measure(Of UnitArea)

        ''' <summary>The circuit length the user aims at when the panel's circuits are edited; Nothing when none is set.</summary>
        Public Property TargetLength As Measure(Of UnitLength)
            Get
                Return m_TargetLength
            End Get
            Set(value As Measure(Of UnitLength))
                m_TargetLength = value
            End Set
        End Property

        ''' <summary>The floor area the panel's circuits cover: as the circuit editor set it, else the sum of the circuits' areas.</summary>
        Public Property CoveredArea As Measure(Of UnitArea)
            Get
                If m_CoveredArea IsNot Nothing Then Return m_CoveredArea
                Return Circuits.TotalCircuitArea
            End Get
            Set(value As Measure(Of UnitArea))
                m_CoveredArea = value
            End Set
        End Property

        ''' <summary>
        ''' Splits the panel into count circuits (at least one): the panel's default circuits, each
        ''' with an equal share of the tubing area at the panel's spacing. Custom edits are dropped.
        ''' </summary>
        Private Sub SetNumCircuits(ByVal count As Integer)
            MakeDefaultCircuits(Math.Max(1, count))
        End Sub

        ''' <summary>
        ''' Replaces the circuits by the default ones: as many as now (at least one), each with an
        ''' equal share of the tubing area at the panel's spacing, on the panel's manifold. Custom
        ''' edits and the covered area set by the editor are dropped.
        ''' </summary>
        Public Sub ResetCircuitsToDefaults()
            MakeDefaultCircuits(Math.Max(1, Circuits.Count))
        End Sub

        ''' <summary>Sets the tubing area back to the whole floor area of the panel's room (nothing without a room).</summary>
        Public Sub ResetTubingArea()
            Dim area = TryCast(Room, QuickDesignArea)
            If area Is Nothing OrElse area.Area Is Nothing Then Return
            TubingArea = area.Area
            m_CoveredArea = Nothing
        End Sub

        Private Sub MakeDefaultCircuits(ByVal count As Integer)
            Dim circuits As New QuickCircuitsCollection
            Dim share As Measure(Of UnitArea) = If(TubingArea Is Nothing, UnitArea.Zero, TubingArea / count)
            For i = 1 To count
                Dim c As New QuickCircuit
                c.RadiantArea = Me
                c.ManifoldID = ManifoldID
                c.Area1 = share
                c.Spacing1 = Spacing
                circuits.Add(c)
            Next
            circuits.IsCircuitsCustomized = False
            Me.Circuits = circuits
            m_CoveredArea = Nothing
        End Sub

    End Class

End Namespace
