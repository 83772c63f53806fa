Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document

    Partial Public Class FloorplanSettings

        Private m_DefaultCircuitOffset As Measure(Of UnitLength)
        Private m_DefaultCircuitLayoutPatternID As String = String.Empty
        Private m_JoistSettings As JoistSettings

        ''' <summary>
        ''' The distance new circuits of this level keep from the walls; Nothing when the level
        ''' takes the project's default layout settings.
        ''' </summary>
        Public Property DefaultCircuitOffset As Measure(Of UnitLength)
            Get
                Return m_DefaultCircuitOffset
            End Get
            Set(value As Measure(Of UnitLength))
                m_DefaultCircuitOffset = value
            End Set
        End Property

        ''' <summary>
        ''' The layout pattern (its ID) new circuits of this level get; empty when the level takes the
        ''' project's default layout settings.
        ''' </summary>
        Public Property DefaultCircuitLayoutPatternID As String
            Get
                Return m_DefaultCircuitLayoutPatternID
            End Get
            Set(value As String)
                m_DefaultCircuitLayoutPatternID = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>
        ''' The floor joists of this level: along the X axis, 16 in apart until set.
        ''' </summary>
        Public Property JoistSettings As JoistSettings
            Get
                If m_JoistSettings Is Nothing Then m_JoistSettings = New JoistSettings(New Vector(0, 0, 1, 0), 16)
                Return m_JoistSettings
            End Get
            Set(value As JoistSettings)
                m_JoistSettings = value
            End Set
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class JoistSettings

        ''' <summary>The distance between joists (world units are inches).</summary>
        Public Property Spacing As Measure(Of UnitLength)
            Get
                Return SpacingWorld * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                If value IsNot Nothing Then SpacingWorld = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

    End Class

End Namespace
