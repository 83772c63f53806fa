Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The circuit layout settings of a quick heated panel the circuit views edit (the leader length,
    ' the area covered by objects, the target circuit length), a new circuit count, and the reset of
    ' its circuits and tubing area.
    Partial Public Class QuickHeatedPanel

        Private m_LeaderLength As Measure(Of UnitLength) = UnitLength.Zero
        Private m_CoveredArea As Measure(Of UnitArea) = UnitArea.Zero

        ''' <summary>The length of each circuit's leader, from the manifold to the panel.</summary>
        Public Property LeaderLength As Measure(Of UnitLength)
            Get
                Return m_LeaderLength
            End Get
            Set(value As Measure(Of UnitLength))
                m_LeaderLength = If(value, UnitLength.Zero)
            End Set
        End Property

        ''' <summary>The part of the floor covered by objects (a column, a cabinet) where no tube is laid.</summary>
        Public Property CoveredArea As Measure(Of UnitArea)
            Get
                Return m_CoveredArea
            End Get
            Set(value As Measure(Of UnitArea))
                m_CoveredArea = If(value, UnitArea.Zero)
            End Set
        End Property

        ''' <summary>The length the panel's circuits are laid out to (the chosen panel's).</summary>
        Public ReadOnly Property TargetLength As Measure(Of UnitLength)
            Get
                If RadiantPanel Is Nothing Then Return Nothing
                Return RadiantPanel.TargetLength
            End Get
        End Property

        ''' <summary>
        ''' Lays the circuits out anew as a reset does: as many as the target length needs over the
        ''' area's floor less the covered area, at the spacing a reset goes back to, with the panel's
        ''' leader length; the multiple spacings and the customization are dropped.
        ''' </summary>
        Public Sub ResetCircuitsToDefaults()
            MultiSpacing = Nothing
            Dim s = If(RadiantPanel Is Nothing, Nothing, RadiantPanel.GetResetSpacing())
            If s Is Nothing Then s = Spacing
            m_Circuits.SetupPanel(TargetLength, UncoveredArea, s, LeaderLength)
            OwnCircuits()
        End Sub

        ''' <summary>Sets the tubing area back to the area's floor less the covered area.</summary>
        Public Sub ResetTubingArea()
            TubingArea = UncoveredArea
        End Sub

        ' Setting NumCircuits: a different count lays the circuits out anew in equal shares of the
        ' tubing area (the area's floor without one) at the panel's spacing; the same count keeps them.
        Private Sub SetNumCircuits(ByVal value As Integer)
            If value = m_Circuits.Count Then Exit Sub
            Dim area = TubingArea
            If area Is Nothing AndAlso Room IsNot Nothing Then area = Room.Area
            Dim s = Spacing
            If s Is Nothing AndAlso RadiantPanel IsNot Nothing Then s = RadiantPanel.GetResetSpacing()
            MultiSpacing = Nothing
            m_Circuits.SetupPanel(value, area, s, LeaderLength)
            OwnCircuits()
        End Sub

        ' The circuits laid out lie in this panel and run from its manifold.
        Private Sub OwnCircuits()
            For Each c In m_Circuits
                c.RadiantArea = Me
                c.ManifoldID = ManifoldID
            Next
        End Sub

        ' The area's floor less the covered area, never below zero (zero without an area).
        Private ReadOnly Property UncoveredArea As Measure(Of UnitArea)
            Get
                Dim area As Measure(Of UnitArea) = If(Room Is Nothing OrElse Room.Area Is Nothing, UnitArea.Zero, Room.Area)
                If CoveredArea IsNot Nothing Then area = area - CoveredArea
                Return Measure(Of UnitArea).Max(area, UnitArea.Zero)
            End Get
        End Property

    End Class

End Namespace
