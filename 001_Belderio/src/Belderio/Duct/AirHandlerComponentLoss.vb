Imports Belderio.Units

Namespace Belderio.Duct

    ''' <summary>
    ''' The component pressure losses of an air handler's air path (ACCA Manual D): the pressure the
    ''' devices other than the ducts take from the blower's external static pressure. What is left,
    ''' the external static pressure less the total, is the pressure available to the ducts.
    ''' </summary>
    <Serializable()>
    Public Class AirHandlerComponentLoss

#Region "Fields"
        Private m_CoolingCoil As Double = 0.2
        Private m_Filter As Double = 0.1
        Private m_SupplyOutlet As Double = 0.03
        Private m_ReturnGrille As Double = 0.03
        Private m_BalancingDamper As Double = 0.03
        Private m_Other As Double
#End Region

#Region "Properties"
        ''' <summary>The loss across the cooling coil.</summary>
        Public Property CoolingCoil As Measure(Of UnitPressure)
            Get
                Return m_CoolingCoil * UnitPressure.IWC
            End Get
            Set(value As Measure(Of UnitPressure))
                m_CoolingCoil = ToIWC(value)
            End Set
        End Property

        ''' <summary>The loss across the filter.</summary>
        Public Property Filter As Measure(Of UnitPressure)
            Get
                Return m_Filter * UnitPressure.IWC
            End Get
            Set(value As Measure(Of UnitPressure))
                m_Filter = ToIWC(value)
            End Set
        End Property

        ''' <summary>The loss across a supply outlet.</summary>
        Public Property SupplyOutlet As Measure(Of UnitPressure)
            Get
                Return m_SupplyOutlet * UnitPressure.IWC
            End Get
            Set(value As Measure(Of UnitPressure))
                m_SupplyOutlet = ToIWC(value)
            End Set
        End Property

        ''' <summary>The loss across a return grille.</summary>
        Public Property ReturnGrille As Measure(Of UnitPressure)
            Get
                Return m_ReturnGrille * UnitPressure.IWC
            End Get
            Set(value As Measure(Of UnitPressure))
                m_ReturnGrille = ToIWC(value)
            End Set
        End Property

        ''' <summary>The loss across a balancing damper.</summary>
        Public Property BalancingDamper As Measure(Of UnitPressure)
            Get
                Return m_BalancingDamper * UnitPressure.IWC
            End Get
            Set(value As Measure(Of UnitPressure))
                m_BalancingDamper = ToIWC(value)
            End Set
        End Property

        ''' <summary>The loss across any other device (humidifier, electronic filter ...).</summary>
        Public Property Other As Measure(Of UnitPressure)
            Get
                Return m_Other * UnitPressure.IWC
            End Get
            Set(value As Measure(Of UnitPressure))
                m_Other = ToIWC(value)
            End Set
        End Property

        ''' <summary>The sum of the component losses.</summary>
        Public ReadOnly Property Total As Measure(Of UnitPressure)
            Get
                Return (m_CoolingCoil + m_Filter + m_SupplyOutlet + m_ReturnGrille + m_BalancingDamper + m_Other) * UnitPressure.IWC
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>The pressure left for the ducts: the external static pressure less the total loss.</summary>
        Public Function AvailableStaticPressure(ByVal esp As Measure(Of UnitPressure)) As Measure(Of UnitPressure)
            If esp Is Nothing Then esp = UnitPressure.Zero
            Return esp - Total
        End Function

        ''' <summary>A copy holding the same losses.</summary>
        Public Function Clone() As AirHandlerComponentLoss
            Return DirectCast(MemberwiseClone(), AirHandlerComponentLoss)
        End Function

        ''' <summary>True for another set with the same losses (so a selection shows one value).</summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o = TryCast(obj, AirHandlerComponentLoss)
            If o Is Nothing Then Return False
            Return m_CoolingCoil = o.m_CoolingCoil AndAlso m_Filter = o.m_Filter AndAlso m_SupplyOutlet = o.m_SupplyOutlet AndAlso
                m_ReturnGrille = o.m_ReturnGrille AndAlso m_BalancingDamper = o.m_BalancingDamper AndAlso m_Other = o.m_Other
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Total.RawValue.GetHashCode()
        End Function

        Private Shared Function ToIWC(ByVal value As Measure(Of UnitPressure)) As Double
            If value Is Nothing Then Return 0
            Return Math.Max(0, value.ConvertTo(UnitPressure.IWC))
        End Function
#End Region

    End Class

End Namespace
