Imports Belderio.HeatLoss.ManualJ.Fenestration
Imports Belderio.Units

Namespace Belderio.CAD.Document.GenericHeatlossSurfaces

    ''' <summary>A typed-in wall's facing and its heat loss and gain results.</summary>
    Partial Public Class GenericWall

#Region "Fields"
        Private m_Exposure As Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure = Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure.N
        Private m_HeatLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_HeatGain As Measure(Of UnitPower) = UnitPower.Zero
#End Region

        ''' <summary>The way the wall faces.</summary>
        Public Property Exposure As Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure
            Get
                Return m_Exposure
            End Get
            Set(value As Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure)
                m_Exposure = value
            End Set
        End Property

        ''' <summary>The heat lost through the wall.</summary>
        Public Property HeatLoss As Measure(Of UnitPower)
            Get
                Return m_HeatLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_HeatLoss = value
            End Set
        End Property

        ''' <summary>The heat gained through the wall.</summary>
        Public Property HeatGain As Measure(Of UnitPower)
            Get
                Return m_HeatGain
            End Get
            Set(value As Measure(Of UnitPower))
                m_HeatGain = value
            End Set
        End Property

    End Class

    ''' <summary>A typed-in window's size, shading and its heat loss and gain results.</summary>
    Partial Public Class GenericWindow

#Region "Fields"
        Private m_Heatloss As Measure(Of UnitPower)
        Private m_HeatGain As Measure(Of UnitPower)
        Private m_CSAInteriorShading As Global.Belderio.HeatLoss.CSA2012.GlazingInteriorShading = Global.Belderio.HeatLoss.CSA2012.GlazingInteriorShading.None
        Private m_ManualJGlazingAdjustments As New JGlazingAdjustments
        <NonSerialized()> Private m_JLoad As Global.Belderio.HeatLoss.ManualJ.JLoad
#End Region

        ''' <summary>The window's width.</summary>
        Public Property Width As Measure(Of UnitLength)
            Get
                Return m_Width * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Width = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The window's height.</summary>
        Public Property Height As Measure(Of UnitLength)
            Get
                Return m_Height * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_Height = value.ConvertTo(UnitLength.Inches)
            End Set
        End Property

        ''' <summary>The heat lost through the window; Nothing until a heat loss has been worked out.</summary>
        Public Property Heatloss As Measure(Of UnitPower)
            Get
                Return m_Heatloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_Heatloss = value
            End Set
        End Property

        ''' <summary>The heat gained through the window; Nothing until worked out.</summary>
        Public Property HeatGain As Measure(Of UnitPower)
            Get
                Return m_HeatGain
            End Get
            Set(value As Measure(Of UnitPower))
                m_HeatGain = value
            End Set
        End Property

        ''' <summary>The window's interior shading as the CSA F280-12 method names it.</summary>
        Public Property CSAInteriorShading As Global.Belderio.HeatLoss.CSA2012.GlazingInteriorShading
            Get
                Return m_CSAInteriorShading
            End Get
            Set(value As Global.Belderio.HeatLoss.CSA2012.GlazingInteriorShading)
                m_CSAInteriorShading = value
            End Set
        End Property

        ''' <summary>What shades the window's glazing, as Manual J takes it (overhang, screens, shading).</summary>
        Public Property ManualJGlazingAdjustments As JGlazingAdjustments
            Get
                If m_ManualJGlazingAdjustments Is Nothing Then m_ManualJGlazingAdjustments = New JGlazingAdjustments
                Return m_ManualJGlazingAdjustments
            End Get
            Set(value As JGlazingAdjustments)
                m_ManualJGlazingAdjustments = value
            End Set
        End Property

        ''' <summary>The window's Manual J load (heating and cooling) from the last calculation.</summary>
        Public Property JLoad As Global.Belderio.HeatLoss.ManualJ.JLoad
            Get
                Return m_JLoad
            End Get
            Set(value As Global.Belderio.HeatLoss.ManualJ.JLoad)
                m_JLoad = value
            End Set
        End Property

    End Class

End Namespace
