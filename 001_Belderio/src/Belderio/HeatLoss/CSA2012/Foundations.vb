Imports Belderio.Units
Imports Belderio.HeatLoss.CSA2012.Basements

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>
    ''' What a slab and a basement floor share: the area, the exposed perimeter, the radiant
    ''' heated portion and its temperature.
    ''' </summary>
    Public MustInherit Class FoundationFloor

#Region "Fields"
        Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
        Private m_ExposedLength As Measure(Of UnitLength) = UnitLength.Zero
        Private m_IsRadiantHeated As Boolean
        Private m_HeatedPortion As Double
        Private m_SlabTemperature As Measure(Of UnitTemperature)
        Private m_SurfaceTemperature As Measure(Of UnitTemperature)
        Private m_AdditionalRadiantPanelInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.RSI
        Private m_PanelDescription As String = ""
#End Region

        ''' <summary>Floor area.</summary>
        Public Property Area As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area = value
            End Set
        End Property

        ''' <summary>Length of the floor's edge along exterior walls.</summary>
        Public Property ExposedLength As Measure(Of UnitLength)
            Get
                Return m_ExposedLength
            End Get
            Set(value As Measure(Of UnitLength))
                m_ExposedLength = value
            End Set
        End Property

        ''' <summary>True where tubing heats part of the floor.</summary>
        Public Property IsRadiantHeated As Boolean
            Get
                Return m_IsRadiantHeated
            End Get
            Set(value As Boolean)
                m_IsRadiantHeated = value
            End Set
        End Property

        ''' <summary>Heated fraction of the floor (0 to 1).</summary>
        Public Property HeatedPortion As Double
            Get
                Return m_HeatedPortion
            End Get
            Set(value As Double)
                m_HeatedPortion = value
            End Set
        End Property

        ''' <summary>Temperature of the heated slab.</summary>
        Public Property SlabTemperature As Measure(Of UnitTemperature)
            Get
                Return m_SlabTemperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_SlabTemperature = value
            End Set
        End Property

        ''' <summary>Surface temperature of the heated floor.</summary>
        Public Property SurfaceTemperature As Measure(Of UnitTemperature)
            Get
                Return m_SurfaceTemperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_SurfaceTemperature = value
            End Set
        End Property

        ''' <summary>Insulation the radiant panel adds below its tubing.</summary>
        Public Property AdditionalRadiantPanelInsulation As Measure(Of UnitRValue)
            Get
                Return m_AdditionalRadiantPanelInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_AdditionalRadiantPanelInsulation = value
            End Set
        End Property

        ''' <summary>Name of the radiant panel.</summary>
        Public Property PanelDescription As String
            Get
                Return m_PanelDescription
            End Get
            Set(value As String)
                m_PanelDescription = value
            End Set
        End Property

        ''' <summary>Heated fraction, 0 where the floor is not radiant heated, clamped to 0..1.</summary>
        Friend ReadOnly Property EffectiveHeatedPortion As Double
            Get
                If Not m_IsRadiantHeated Then Return 0
                If Double.IsNaN(m_HeatedPortion) OrElse Double.IsInfinity(m_HeatedPortion) Then Return 1
                Return Math.Max(0, Math.Min(1, m_HeatedPortion))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A slab on grade. Its loss is the edge loss F · P · ΔT, shared between the heated part (at
    ''' the slab temperature) and the rest (at room temperature), against the outdoor design temperature.
    ''' </summary>
    Public Class SlabFloor
        Inherits FoundationFloor

        Private m_SlabSettings As CSAFoundationSettings
        Private m_TotalPerimeter As Measure(Of UnitLength) = UnitLength.Zero
        Private m_NonHeatedLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_HeatedPanelBackLoss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>Insulation of the slab.</summary>
        Public Property SlabSettings As CSAFoundationSettings
            Get
                Return m_SlabSettings
            End Get
            Set(value As CSAFoundationSettings)
                m_SlabSettings = value
            End Set
        End Property

        ''' <summary>Whole perimeter of the slab.</summary>
        Public Property TotalPerimeter As Measure(Of UnitLength)
            Get
                Return m_TotalPerimeter
            End Get
            Set(value As Measure(Of UnitLength))
                m_TotalPerimeter = value
            End Set
        End Property

        ''' <summary>Loss of the part with no tubing.</summary>
        Public Property NonHeatedLoss As Measure(Of UnitPower)
            Get
                Return m_NonHeatedLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_NonHeatedLoss = value
            End Set
        End Property

        ''' <summary>Downward and edge loss of the heated part.</summary>
        Public Property HeatedPanelBackLoss As Measure(Of UnitPower)
            Get
                Return m_HeatedPanelBackLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_HeatedPanelBackLoss = value
            End Set
        End Property

        ''' <summary>Both parts.</summary>
        Public ReadOnly Property TotalLoss As Measure(Of UnitPower)
            Get
                Return SI.Power(SI.W(m_NonHeatedLoss) + SI.W(m_HeatedPanelBackLoss))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A basement: its walls below (and just above) grade and its floor on the ground. The below
    ''' grade losses follow the ASHRAE ground heat flow paths against the mean soil temperature.
    ''' </summary>
    Public Class BasementFloor
        Inherits FoundationFloor

        Private m_Settings As CSAFoundationSettings
        Private m_TotalHeight As Measure(Of UnitLength) = UnitLength.Zero
        Private m_DepthBelowGrade As Measure(Of UnitLength) = UnitLength.Zero
        Private m_WallLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_NonHeatedFloorLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_HeatedFloorBackloss As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>Insulation of the basement wall and floor.</summary>
        Public Property Settings As CSAFoundationSettings
            Get
                Return m_Settings
            End Get
            Set(value As CSAFoundationSettings)
                m_Settings = value
            End Set
        End Property

        ''' <summary>The basement floor's whole perimeter, exposed or not (for the reports).</summary>
        Public Property TotalPerimeter As Measure(Of UnitLength) = UnitLength.Zero

        ''' <summary>Height of the basement wall, floor to top.</summary>
        Public Property TotalHeight As Measure(Of UnitLength)
            Get
                Return m_TotalHeight
            End Get
            Set(value As Measure(Of UnitLength))
                m_TotalHeight = value
            End Set
        End Property

        ''' <summary>Depth of the floor below grade.</summary>
        Public Property DepthBelowGrade As Measure(Of UnitLength)
            Get
                Return m_DepthBelowGrade
            End Get
            Set(value As Measure(Of UnitLength))
                m_DepthBelowGrade = value
            End Set
        End Property

        ''' <summary>Loss through the basement walls, below and above grade.</summary>
        Public Property WallLoss As Measure(Of UnitPower)
            Get
                Return m_WallLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_WallLoss = value
            End Set
        End Property

        ''' <summary>Floor loss of the part with no tubing.</summary>
        Public Property NonHeatedFloorLoss As Measure(Of UnitPower)
            Get
                Return m_NonHeatedFloorLoss
            End Get
            Set(value As Measure(Of UnitPower))
                m_NonHeatedFloorLoss = value
            End Set
        End Property

        ''' <summary>Floor loss of the heated part.</summary>
        Public Property HeatedFloorBackloss As Measure(Of UnitPower)
            Get
                Return m_HeatedFloorBackloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_HeatedFloorBackloss = value
            End Set
        End Property
        ''' <summary>Walls and floor, both parts.</summary>
        Public ReadOnly Property TotalHeatLoss As Measure(Of UnitPower)
            Get
                Return SI.Power(SI.W(m_WallLoss) + SI.W(m_NonHeatedFloorLoss) + SI.W(m_HeatedFloorBackloss))
            End Get
        End Property
    End Class
End Namespace
