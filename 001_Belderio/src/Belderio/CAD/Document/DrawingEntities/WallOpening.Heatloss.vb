Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' An opening's heat loss results and the calculation object it was last worked out with,
    ''' and the shading of its glazing.
    ''' </summary>
    Partial Public MustInherit Class WallOpening

#Region "Fields"
        Private m_Heatloss As Measure(Of UnitPower)
        Private m_GlazingAdjustments As New Global.Belderio.HeatLoss.ManualJ.Fenestration.JGlazingAdjustments
        <NonSerialized()> Private m_JLoad As Global.Belderio.HeatLoss.ManualJ.JLoad
        <NonSerialized()> Private m_Tag As Object
#End Region

        ''' <summary>The heat lost through the opening; Nothing until a heat loss has been worked out.</summary>
        Public Property Heatloss As Measure(Of UnitPower)
            Get
                Return m_Heatloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_Heatloss = value
            End Set
        End Property

        ''' <summary>The opening's Manual J load (heating and cooling) from the last calculation.</summary>
        Public Property JLoad As Global.Belderio.HeatLoss.ManualJ.JLoad
            Get
                Return m_JLoad
            End Get
            Set(value As Global.Belderio.HeatLoss.ManualJ.JLoad)
                m_JLoad = value
            End Set
        End Property

        ''' <summary>The calculation object standing for the opening in the last calculation.</summary>
        Public Property Tag As Object
            Get
                Return m_Tag
            End Get
            Set(value As Object)
                m_Tag = value
            End Set
        End Property

        ''' <summary>What shades the opening's glazing: interior shading, screens, overhang.</summary>
        Public Property GlazingAdjustments As Global.Belderio.HeatLoss.ManualJ.Fenestration.JGlazingAdjustments
            Get
                If m_GlazingAdjustments Is Nothing Then m_GlazingAdjustments = New Global.Belderio.HeatLoss.ManualJ.Fenestration.JGlazingAdjustments
                Return m_GlazingAdjustments
            End Get
            Set(value As Global.Belderio.HeatLoss.ManualJ.Fenestration.JGlazingAdjustments)
                m_GlazingAdjustments = value
            End Set
        End Property

    End Class

    ''' <summary>A window's interior shading for the CSA method and the wall it is in.</summary>
    Partial Public Class Window

        Private m_CSAInteriorShading As Global.Belderio.HeatLoss.CSA2012.GlazingInteriorShading = Global.Belderio.HeatLoss.CSA2012.GlazingInteriorShading.None

        ''' <summary>The window's interior shading as the CSA F280-12 method names it.</summary>
        Public Property CSAInteriorShading As Global.Belderio.HeatLoss.CSA2012.GlazingInteriorShading
            Get
                Return m_CSAInteriorShading
            End Get
            Set(value As Global.Belderio.HeatLoss.CSA2012.GlazingInteriorShading)
                m_CSAInteriorShading = value
            End Set
        End Property

        ''' <summary>The wall the window is in (same as ParentWall).</summary>
        Public ReadOnly Property Wall As Global.Belderio.CAD.Document.DrawingEntities.Wall
            Get
                Return ParentWall
            End Get
        End Property

    End Class

End Namespace
