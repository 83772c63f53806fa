Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    Partial Public Class ManifoldCollection

        ''' <summary>
        ''' True when the manifolds' circuits serve both a room heated but not cooled by radiant and
        ''' a room cooled but not heated (one supply cannot serve both at once).
        ''' </summary>
        Public ReadOnly Property HasMixedHeatingAndCooling As Boolean
            Get
                Dim heatingOnly As Boolean, coolingOnly As Boolean
                For Each m As Manifold In Me
                    For Each c As Circuit In m.Circuits
                        For Each r As Room In c.RoomsServed
                            If r.IsRadiantHeating AndAlso Not r.IsRadiantCooling Then heatingOnly = True
                            If r.IsRadiantCooling AndAlso Not r.IsRadiantHeating Then coolingOnly = True
                        Next
                    Next
                Next
                Return heatingOnly AndAlso coolingOnly
            End Get
        End Property

    End Class

    Partial Public Class WaterTempSupplyCollection

        ''' <summary>The largest head loss any of the supplies' pumps must overcome (zero before the design).</summary>
        Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each s In Me
                    If s.MaxHeadloss IsNot Nothing AndAlso s.MaxHeadloss > result Then result = s.MaxHeadloss
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document

    Partial Public Class WaterTemperatureSupply

        ''' <summary>The cooling the supply delivers: the sum of its manifolds' worked-out cooling loads.</summary>
        Public ReadOnly Property Cooling_TotalPower As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each m In Manifolds
                    If m.Cooling_TotalLoad IsNot Nothing Then total = total + m.Cooling_TotalLoad
                Next
                Return total
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Manifold

        ''' <summary>The manifold's supply and return connector on the supply side (the first of its connectors).</summary>
        Public ReadOnly Property SRConnector1 As Connector
            Get
                Return Connectors(0)
            End Get
        End Property

        ''' <summary>The manifold's supply and return connector on the return side (the second of its connectors).</summary>
        Public ReadOnly Property SRConnector2 As Connector
            Get
                Return Connectors(1)
            End Get
        End Property

    End Class

End Namespace
