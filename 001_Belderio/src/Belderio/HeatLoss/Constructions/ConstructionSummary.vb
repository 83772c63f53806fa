Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>A construction that lets sun through: glazing.</summary>
    Public Interface IGlazingConstruction
        ''' <summary>Solar heat gain coefficient (0 to 1).</summary>
        ReadOnly Property SHGC As Double
        ''' <summary>True where it carries what a cooling load needs.</summary>
        ReadOnly Property HasCoolingData As Boolean
    End Interface

    ''' <summary>
    ''' Glazing: a construction known by its overall R value and solar heat gain coefficient.
    ''' </summary>
    Public Class BuildingGlazingConstruction
        Inherits BuildingConstruction
        Implements IGlazingConstruction

        ''' <summary>Solar heat gain coefficient.</summary>
        Private ReadOnly Property GlazingSHGC As Double Implements IGlazingConstruction.SHGC
            Get
                Return SHGC
            End Get
        End Property

        Private ReadOnly Property GlazingHasCoolingData As Boolean Implements IGlazingConstruction.HasCoolingData
            Get
                Return HasCoolingData
            End Get
        End Property

        Public Sub New()
        End Sub

        ''' <summary>Glazing with this name, R value and SHGC.</summary>
        Public Sub New(name As String, rv As Measure(Of UnitRValue), shgc As Double)
            MyBase.New(name, rv)
            Me.SHGC = shgc
        End Sub
    End Class

    ''' <summary>The glazing of a window (as distinct from a skylight's).</summary>
    Public Class WindowConstruction
        Inherits BuildingGlazingConstruction

        Public Sub New()
        End Sub

        ''' <summary>Window glazing with this name, R value and SHGC.</summary>
        Public Sub New(name As String, rv As Measure(Of UnitRValue), shgc As Double)
            MyBase.New(name, rv, shgc)
        End Sub
    End Class

    ''' <summary>
    ''' One construction's share of a set of surfaces: the area built with it and the loss and
    ''' gain through that area.
    ''' </summary>
    Public Class BuildingConstructionSummary
        Private m_Construction As IBuildingConstruction
        Private m_Area As Measure(Of UnitArea) = UnitArea.Zero
        Private m_HeatLoss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_HeatGain As Measure(Of UnitPower) = UnitPower.Zero

        Public Sub New(construction As IBuildingConstruction)
            m_Construction = construction
        End Sub

        ''' <summary>The construction.</summary>
        Public ReadOnly Property Construction As IBuildingConstruction
            Get
                Return m_Construction
            End Get
        End Property

        ''' <summary>Area built with it.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return m_Area
            End Get
        End Property

        ''' <summary>Heat loss through that area.</summary>
        Public ReadOnly Property HeatLoss As Measure(Of UnitPower)
            Get
                Return m_HeatLoss
            End Get
        End Property

        ''' <summary>Heat gain through that area.</summary>
        Public ReadOnly Property HeatGain As Measure(Of UnitPower)
            Get
                Return m_HeatGain
            End Get
        End Property

        ''' <summary>Adds a surface's area, loss and gain.</summary>
        Public Sub Add(area As Measure(Of UnitArea), heatLoss As Measure(Of UnitPower), heatGain As Measure(Of UnitPower))
            m_Area = (SI.M2(m_Area) + SI.M2(area)) * UnitArea.Meters2
            m_HeatLoss = SI.Power(SI.W(m_HeatLoss) + SI.W(heatLoss))
            m_HeatGain = SI.Power(SI.W(m_HeatGain) + SI.W(heatGain))
        End Sub
    End Class

    ''' <summary>
    ''' One glazing construction's share facing one way.
    ''' </summary>
    Public Class BuildingGlazingConstructionSummary
        Inherits BuildingConstructionSummary

        Private ReadOnly m_Exposure As Object

        Public Sub New(construction As IBuildingConstruction, exposure As Object)
            MyBase.New(construction)
            m_Exposure = exposure
        End Sub

        ''' <summary>The way the glazing faces.</summary>
        Public ReadOnly Property Exposure As Object
            Get
                Return m_Exposure
            End Get
        End Property
    End Class
End Namespace
