Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The circuit layout settings of a quick heated panel the circuit views edit: the leader
    ' length, the area covered by objects, the target circuit length, and a new circuit count.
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

        ' Setting NumCircuits: a different count lays the circuits out anew in equal shares of the
        ' tubing area (the owner's area without one) at the panel's spacing; the same count keeps them.
        Private Sub SetNumCircuits(ByVal value As Integer)
            If value = m_Circuits.Count Then Exit Sub
            Dim area = TubingArea
            If area Is Nothing AndAlso Room IsNot Nothing Then area = Room.Area
            Dim s = Spacing
            If s Is Nothing AndAlso RadiantPanel IsNot Nothing Then s = RadiantPanel.GetResetSpacing()
            MultiSpacing = Nothing
            m_Circuits.SetupPanel(value, area, s, LeaderLength)
        End Sub

    End Class

End Namespace
