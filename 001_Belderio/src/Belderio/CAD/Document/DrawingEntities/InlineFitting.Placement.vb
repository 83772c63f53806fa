Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' Where a fitting sits on its pipe: its distance along the pipe and the point it was last put at.
    Partial Public Class InlineFitting

        Private m_Position As Measure(Of UnitLength) = UnitLength.Zero
        Private m_LastLocation As PointG

        ''' <summary>The distance along the pipe from its start to the fitting (drawing units).</summary>
        Public Property Position As Measure(Of UnitLength)
            Get
                Return m_Position
            End Get
            Set(value As Measure(Of UnitLength))
                m_Position = If(value, UnitLength.Zero)
            End Set
        End Property

        ''' <summary>The point (world coordinates) the fitting was last put at on its pipe, or Nothing.</summary>
        Public Property LastLocation As PointG
            Get
                Return m_LastLocation
            End Get
            Set(value As PointG)
                m_LastLocation = value
            End Set
        End Property

    End Class

End Namespace
