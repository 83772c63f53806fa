Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' A supply of water at one temperature (a mixing point of the heat source): the manifolds fed
    ''' by it, and the temperatures it supplies for heating and for cooling.
    ''' </summary>
    <Serializable()>
    Public Class WaterTemperatureSupply

#Region "Fields"
        Private m_ID As Guid = Guid.NewGuid()
        Private m_Name As String = ""
        Private m_Document As CADDocument
        Private m_IsHeatingEnabled As Boolean = True
        Private m_IsCoolingEnabled As Boolean
        Private m_Heating_Temperature As Double = 120
        Private m_Cooling_Temperature As Double = 60
        Private m_IsUserHeatingTemp As Boolean
        Private m_IsUserCoolingTemp As Boolean
        Private m_Fluid As Radiant.Fluid
        Private m_IsSnowMelt As Boolean

        ''' <summary>A fluid set for this supply instead of the project's default, or Nothing.</summary>
        Public Property FluidOverride As Radiant.Fluid

        ''' <summary>The pump chosen for the supply (its model ID), or empty.</summary>
        Public Property PumpModelID As String = ""

        ''' <summary>The mixing valve chosen for the supply (its ID), or empty.</summary>
        Public Property ValveID As String = ""

        ''' <summary>The heat exchanger chosen for the supply (its ID), or empty.</summary>
        Public Property HeatExchangerID As String = ""
        Private m_ControlSchemeSettings As New Radiant.WaterTempControlSchemeSettings

        ''' <summary>How the supply controls its water temperature.</summary>
        Public Property ControlSchemeSettings As Radiant.WaterTempControlSchemeSettings
            Get
                Return m_ControlSchemeSettings
            End Get
            Set(value As Radiant.WaterTempControlSchemeSettings)
                m_ControlSchemeSettings = value
            End Set
        End Property
#End Region

        ''' <summary>Makes an unnamed supply.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes a named supply.</summary>
        Public Sub New(ByVal name As String)
            m_Name = name
        End Sub

#Region "Properties"
        ''' <summary>The identity of the supply.</summary>
        Public ReadOnly Property ID As Guid
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>The supply's name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The document the supply belongs to.</summary>
        Public Property Document As CADDocument
            Get
                Return m_Document
            End Get
            Set(value As CADDocument)
                m_Document = value
            End Set
        End Property

        ''' <summary>Whether the supply provides heating water.</summary>
        Public Property IsHeatingEnabled As Boolean
            Get
                Return m_IsHeatingEnabled
            End Get
            Set(value As Boolean)
                m_IsHeatingEnabled = value
            End Set
        End Property

        ''' <summary>Whether the supply provides cooling water.</summary>
        Public Property IsCoolingEnabled As Boolean
            Get
                Return m_IsCoolingEnabled
            End Get
            Set(value As Boolean)
                m_IsCoolingEnabled = value
            End Set
        End Property

        ''' <summary>The supply water temperature in heating: the one set (by the user or the design); once the design's is cleared, the highest its manifolds need.</summary>
        Public Property Heating_Temperature As Measure(Of UnitTemperature)
            Get
                If Not m_IsUserHeatingTemp AndAlso Not m_HeatingTempWorkedOut AndAlso CalculatedHeatingTemperature() IsNot Nothing Then Return CalculatedHeatingTemperature()
                Return New Measure(Of UnitTemperature)(m_Heating_Temperature, UnitTemperature.Fahernheit)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_Heating_Temperature = value.ConvertTo(UnitTemperature.Fahernheit)
                m_HeatingTempWorkedOut = True
            End Set
        End Property

        ''' <summary>The supply water temperature in cooling: the one set (by the user or the design); once the design's is cleared, the lowest its manifolds need.</summary>
        Public Property Cooling_Temperature As Measure(Of UnitTemperature)
            Get
                If Not m_IsUserCoolingTemp AndAlso Not m_CoolingTempWorkedOut AndAlso CalculatedCoolingTemperature() IsNot Nothing Then Return CalculatedCoolingTemperature()
                Return New Measure(Of UnitTemperature)(m_Cooling_Temperature, UnitTemperature.Fahernheit)
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_Cooling_Temperature = value.ConvertTo(UnitTemperature.Fahernheit)
                m_CoolingTempWorkedOut = True
            End Set
        End Property

        ''' <summary>True when the user set the heating temperature (the design does not change it).</summary>
        Public Property IsUserHeatingTemp As Boolean
            Get
                Return m_IsUserHeatingTemp
            End Get
            Set(value As Boolean)
                m_IsUserHeatingTemp = value
            End Set
        End Property

        ''' <summary>True when the user set the cooling temperature (the design does not change it).</summary>
        Public Property IsUserCoolingTemp As Boolean
            Get
                Return m_IsUserCoolingTemp
            End Get
            Set(value As Boolean)
                m_IsUserCoolingTemp = value
            End Set
        End Property

        ''' <summary>The supply's design mode when set, else the project's (heating with no project).</summary>
        Public Property PrimaryDesignMode As RadiantDesignMode
            Set(value As RadiantDesignMode)
                m_OwnPrimaryDesignMode = value
            End Set
            Get
                If m_OwnPrimaryDesignMode.HasValue Then Return m_OwnPrimaryDesignMode.Value
                If m_Document Is Nothing Then Return RadiantDesignMode.Heating
                Return m_Document.RadiantDesignDefaults.PrimaryDesignMode
            End Get
        End Property

        ''' <summary>True for a supply of snow melt manifolds, as every supply of a snow melt project is.</summary>
        Public Property IsSnowMelt As Boolean
            Get
                Return m_IsSnowMelt OrElse (m_Document IsNot Nothing AndAlso m_Document.RadiantDesignDefaults.IsSnowMeltProject)
            End Get
            Set(value As Boolean)
                m_IsSnowMelt = value
            End Set
        End Property

        ''' <summary>The fluid the supply delivers: its FluidOverride when one is set, else the one set, else the project's default snow melt or heating fluid (water with no project).</summary>
        Public Property Fluid As Radiant.Fluid
            Get
                If FluidOverride IsNot Nothing Then Return FluidOverride
                If m_Fluid IsNot Nothing OrElse m_Document Is Nothing Then Return If(m_Fluid, Radiant.Fluid.Water)
                Return If(IsSnowMelt, m_Document.RadiantDesignDefaults.DefaultSnowMeltFluid, m_Document.RadiantDesignDefaults.DefaultHeatingFluid)
            End Get
            Set(value As Radiant.Fluid)
                m_Fluid = value
            End Set
        End Property

        ''' <summary>The flow the supply delivers: the sum of its manifolds' flows.</summary>
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim total As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                For Each m In Manifolds
                    total = total + m.FlowRate
                Next
                Return total
            End Get
        End Property

        ''' <summary>Records the supply's state in the document's open transaction before a change.</summary>
        Public Sub OpenForWrite()
            If m_Document IsNot Nothing Then m_Document.UndoManager.PushObjectToUndoStack(Me)
        End Sub

        ''' <summary>The manifolds of the document fed by this supply.</summary>
        Public ReadOnly Property Manifolds As ManifoldCollection
            Get
                Dim result As New ManifoldCollection
                If m_Document Is Nothing Then Return result
                For Each m In m_Document.ManifoldsAll
                    If m.WaterTemperatureSupply Is Me Then result.Add(m)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The circuits of the manifolds fed by this supply.</summary>
        Public ReadOnly Property Circuits As CircuitsCollection
            Get
                Return Manifolds.Circuits
            End Get
        End Property
#End Region

        ''' <summary>The supply's name.</summary>
        Public Overrides Function ToString() As String
            Return m_Name
        End Function

    End Class

End Namespace
