Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' A skylight's heat loss results, the calculation object it was last worked out with, the way
    ''' it faces and the shading of its glazing.
    ''' </summary>
    Partial Public Class Skylight

#Region "Fields"
        Private m_Heatloss As Measure(Of UnitPower)
        Private m_Exposure As Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure = Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure.N
        Private m_GlazingAdjustments As New Global.Belderio.HeatLoss.ManualJ.Fenestration.JGlazingAdjustments
        <NonSerialized()> Private m_JLoad As Global.Belderio.HeatLoss.ManualJ.JLoad
        <NonSerialized()> Private m_Tag As Object
#End Region

        ''' <summary>The heat lost through the skylight; Nothing until a heat loss has been worked out.</summary>
        Public Property Heatloss As Measure(Of UnitPower)
            Get
                Return m_Heatloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_Heatloss = value
            End Set
        End Property

        ''' <summary>The way a tilted skylight faces.</summary>
        Public Property Exposure As Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure
            Get
                Return m_Exposure
            End Get
            Set(value As Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure)
                m_Exposure = value
            End Set
        End Property

        ''' <summary>What shades the skylight's glazing.</summary>
        Public Property GlazingAdjustments As Global.Belderio.HeatLoss.ManualJ.Fenestration.JGlazingAdjustments
            Get
                If m_GlazingAdjustments Is Nothing Then m_GlazingAdjustments = New Global.Belderio.HeatLoss.ManualJ.Fenestration.JGlazingAdjustments
                Return m_GlazingAdjustments
            End Get
            Set(value As Global.Belderio.HeatLoss.ManualJ.Fenestration.JGlazingAdjustments)
                m_GlazingAdjustments = value
            End Set
        End Property

        ''' <summary>The skylight's Manual J load (heating and cooling) from the last calculation.</summary>
        Public Property JLoad As Global.Belderio.HeatLoss.ManualJ.JLoad
            Get
                Return m_JLoad
            End Get
            Set(value As Global.Belderio.HeatLoss.ManualJ.JLoad)
                m_JLoad = value
            End Set
        End Property

        ''' <summary>The calculation object standing for the skylight in the last calculation.</summary>
        Public Property Tag As Object
            Get
                Return m_Tag
            End Get
            Set(value As Object)
                m_Tag = value
            End Set
        End Property

    End Class

End Namespace
