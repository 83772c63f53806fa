Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' The outdoor air part of a room's or building's load: sensible and latent heat of the air
    ''' leaking or brought in, with its flow and air change rate.
    ''' </summary>
    Public Class InfiltrationHeatLoss

#Region "Fields"
        Private m_SensibleHeatloss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_LatentHeatloss As Measure(Of UnitPower) = UnitPower.Zero
        Private m_InfiltrationFlowRate As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        Private m_AirChanges As Double
#End Region

        ''' <summary>Sensible heat of the outdoor air.</summary>
        Public Property SensibleHeatloss As Measure(Of UnitPower)
            Get
                Return m_SensibleHeatloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_SensibleHeatloss = value
            End Set
        End Property

        ''' <summary>Latent heat of the outdoor air.</summary>
        Public Property LatentHeatloss As Measure(Of UnitPower)
            Get
                Return m_LatentHeatloss
            End Get
            Set(value As Measure(Of UnitPower))
                m_LatentHeatloss = value
            End Set
        End Property

        ''' <summary>Outdoor air flow.</summary>
        Public Property InfiltrationFlowRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_InfiltrationFlowRate
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_InfiltrationFlowRate = value
            End Set
        End Property

        ''' <summary>Air changes per hour the flow stands for.</summary>
        Public Property AirChanges As Double
            Get
                Return m_AirChanges
            End Get
            Set(value As Double)
                m_AirChanges = value
            End Set
        End Property

        ''' <summary>Sensible plus latent.</summary>
        Public ReadOnly Property TotalHeatloss As Measure(Of UnitPower)
            Get
                Return SI.Power(SI.W(m_SensibleHeatloss) + SI.W(m_LatentHeatloss))
            End Get
        End Property

        ''' <summary>Sets every value back to zero.</summary>
        Public Sub Clear()
            m_SensibleHeatloss = UnitPower.Zero
            m_LatentHeatloss = UnitPower.Zero
            m_InfiltrationFlowRate = UnitVolumetricFlowRate.Zero
            m_AirChanges = 0
        End Sub
    End Class
End Namespace
