Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>Where a floorplan's supply and return pipes are drawn, and whether pipes of the level below show.</summary>
    <Serializable()>
    Public Class PlumbingSettings

        Private m_PipeLocation As PlumbingPipeLocation = PlumbingPipeLocation.FinishedFloor
        Private m_CustomDefaultPipeHeight As Double
        Private m_ShowPipesBelow As Boolean

        ''' <summary>Where new pipes are drawn.</summary>
        Public Property PipeLocation As PlumbingPipeLocation
            Get
                Return m_PipeLocation
            End Get
            Set(value As PlumbingPipeLocation)
                m_PipeLocation = value
            End Set
        End Property

        ''' <summary>The height new pipes are drawn at when the program sets it (ApplicationSpecified).</summary>
        Public Property CustomDefaultPipeHeight As Measure(Of UnitLength)
            Get
                Return m_CustomDefaultPipeHeight * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_CustomDefaultPipeHeight = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>Whether the pipes of the level below are shown.</summary>
        Public Property ShowPipesBelow As Boolean
            Get
                Return m_ShowPipesBelow
            End Get
            Set(value As Boolean)
                m_ShowPipesBelow = value
            End Set
        End Property

        ''' <summary>A copy of these settings.</summary>
        Public Function Clone() As PlumbingSettings
            Return DirectCast(MemberwiseClone(), PlumbingSettings)
        End Function

    End Class

    ' The plumbing settings of a floorplan.
    Partial Public Class FloorplanSettings

        Private m_PlumbingSettings As New PlumbingSettings

        ''' <summary>Where the floorplan's pipes are drawn.</summary>
        Public ReadOnly Property PlumbingSettings As PlumbingSettings
            Get
                If m_PlumbingSettings Is Nothing Then m_PlumbingSettings = New PlumbingSettings
                Return m_PlumbingSettings
            End Get
        End Property

    End Class

End Namespace
