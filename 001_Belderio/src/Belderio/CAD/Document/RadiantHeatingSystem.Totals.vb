Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The totals of the radiant system the reports and checks read: the heat and cooling other
    ' means must give, the snow melt load, and whether the circuits map onto stock coils.
    Partial Public Class RadiantHeatingSystem

        <NonSerialized()> Private m_IsStockMappingOK As Boolean

        ''' <summary>True when the last check found every circuit fits a stock coil of its tube.</summary>
        Public Property IsStockMappingOK As Boolean
            Get
                Return m_IsStockMappingOK
            End Get
            Set(value As Boolean)
                m_IsStockMappingOK = value
            End Set
        End Property

        ''' <summary>The supplemental heat the radiant heated rooms need, added together.</summary>
        Public ReadOnly Property RadiantSupplementalRequired As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each r In m_Document.AllRooms
                    If r.IsRadiantHeating AndAlso r.SupplementalHeat IsNot Nothing AndAlso r.SupplementalHeat > UnitPower.Zero Then total = total + r.SupplementalHeat
                Next
                Return total
            End Get
        End Property

        ''' <summary>The supplemental cooling the radiant cooled rooms need, added together.</summary>
        Public ReadOnly Property RadiantCoolingSupplementalRequired As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each r In m_Document.AllRooms
                    If r.IsRadiantCooling AndAlso r.Cooling_Supplemental IsNot Nothing AndAlso r.Cooling_Supplemental > UnitPower.Zero Then total = total + r.Cooling_Supplemental
                Next
                Return total
            End Get
        End Property

        ''' <summary>The snow melt load of the heated snow melt areas, without their back losses.</summary>
        Public ReadOnly Property TotalNetSnowMeltLoad As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each s In m_Document.AllSnowMeltAreas
                    If s.IsHeated AndAlso s.SnowMeltLoad IsNot Nothing Then total = total + s.SnowMeltLoad
                Next
                Return total
            End Get
        End Property

    End Class

End Namespace
