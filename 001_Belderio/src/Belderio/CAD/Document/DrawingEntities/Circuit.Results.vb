Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' What the radiant calculations store on a circuit, the mean water temperatures that follow
    ' from them, and how the circuit's spacing is shown.
    Partial Public Class Circuit

#Region "Result fields"
        Private m_Heating_TotalRequiredPower As Measure(Of UnitPower) = UnitPower.Zero
        Private m_Cooling_TotalRequiredPower As Measure(Of UnitPower) = UnitPower.Zero
        Private m_ShowSpacing As Boolean
        Private m_DisplayDesignSpacing1 As Measure(Of UnitLength)
        Private m_DisplayDesignSpacing2 As Measure(Of UnitLength)
        Private m_Heating_ToutSet As Boolean
        Private m_Cooling_ToutSet As Boolean
#End Region

#Region "Results"
        ''' <summary>The heat the circuit must give in heating, as the calculations last set it.</summary>
        Public Property Heating_TotalRequiredPower As Measure(Of UnitPower)
            Get
                Return m_Heating_TotalRequiredPower
            End Get
            Set(value As Measure(Of UnitPower))
                m_Heating_TotalRequiredPower = value
            End Set
        End Property

        ''' <summary>The heat the circuit must take away in cooling, as the calculations last set it.</summary>
        Public Property Cooling_TotalRequiredPower As Measure(Of UnitPower)
            Get
                Return m_Cooling_TotalRequiredPower
            End Get
            Set(value As Measure(Of UnitPower))
                m_Cooling_TotalRequiredPower = value
            End Set
        End Property

        ''' <summary>The mean water temperature in heating: the mean of supply and Heating_Tout; Nothing without a supply.</summary>
        Public ReadOnly Property Heating_ActualAverageTemperature As Measure(Of UnitTemperature)
            Get
                If Heating_SupplyTemperature Is Nothing Then Return Nothing
                Return Heating_SupplyTemperature - Heating_ActualDeltaT / 2
            End Get
        End Property

        ''' <summary>The mean water temperature in cooling: the mean of supply and Cooling_Tout; Nothing without a supply.</summary>
        Public ReadOnly Property Cooling_ActualAverageTemperature As Measure(Of UnitTemperature)
            Get
                If Cooling_SupplyTemperature Is Nothing Then Return Nothing
                Return Cooling_SupplyTemperature + Cooling_ActualDeltaT / 2
            End Get
        End Property

        ''' <summary>
        ''' The head loss from the supply through the circuit and back: the circuit's own plus its
        ''' manifold's body and supply and return piping; Nothing while the circuit's head loss is unknown.
        ''' </summary>
        Public ReadOnly Property HeadlossToSupply As Measure(Of UnitPressure)
            Get
                If Headloss Is Nothing Then Return Nothing
                Dim total As Measure(Of UnitPressure) = Headloss
                If m_Manifold Is Nothing Then Return total
                If m_Manifold.BodyHeadloss IsNot Nothing Then total = total + m_Manifold.BodyHeadloss
                If m_Manifold.SupplyReturnInfo IsNot Nothing Then total = total + m_Manifold.SupplyReturnInfo.TotalHeadloss
                Return total
            End Get
        End Property

        ''' <summary>
        ''' Marks the project's radiant design as not valid: the circuit's results can not be used
        ''' (for example its water would leave below freezing).
        ''' </summary>
        Public Sub InvalidateCalcs()
            If Document IsNot Nothing Then Document.RadiantHeatingSystem.InvalidateRadiantDesign()
        End Sub
#End Region

#Region "Spacing shown"
        ''' <summary>Whether the circuit's labels and lists show the design spacings the user gave rather than the average spacing.</summary>
        Public Property ShowSpacing As Boolean
            Get
                Return m_ShowSpacing
            End Get
            Set(value As Boolean)
                m_ShowSpacing = value
            End Set
        End Property

        ''' <summary>The first design spacing shown for the circuit, or Nothing.</summary>
        Public Property DisplayDesignSpacing1 As Measure(Of UnitLength)
            Get
                Return m_DisplayDesignSpacing1
            End Get
            Set(value As Measure(Of UnitLength))
                m_DisplayDesignSpacing1 = value
            End Set
        End Property

        ''' <summary>The second design spacing shown for the circuit (a circuit laid at two spacings), or Nothing.</summary>
        Public Property DisplayDesignSpacing2 As Measure(Of UnitLength)
            Get
                Return m_DisplayDesignSpacing2
            End Get
            Set(value As Measure(Of UnitLength))
                m_DisplayDesignSpacing2 = value
            End Set
        End Property
#End Region

    End Class

End Namespace
