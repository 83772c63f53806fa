Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' A building source of a plumbing system (a water heater, the water service): a hydronic source
    ''' hung at a height above the floor, with the flow it delivers and the largest pressure lost on the
    ''' way from it to the end of any of its pipe runs.
    ''' </summary>
    <Serializable()>
    Public Class PlumbingHydronicSourceEntity
        Inherits HydronicSource

        Private m_FloorOffset As Double

        ''' <summary>Makes a source at the origin, to be placed.</summary>
        Public Sub New()
            MyBase.New()
            m_Name = "Building Source"
        End Sub

        ''' <summary>How high above the floor the source sits.</summary>
        Public Property FloorOffset As Measure(Of UnitLength)
            Get
                Return m_FloorOffset * UnitLength.Inches
            End Get
            Set(value As Measure(Of UnitLength))
                m_FloorOffset = If(value Is Nothing, 0, value.ConvertTo(UnitLength.Inches))
            End Set
        End Property

        ''' <summary>
        ''' The largest pressure lost from the source to the far end of a run: along each route of joined
        ''' pipes out from the source, the pipes' total head losses added up; the largest of these (zero
        ''' without pipes).
        ''' </summary>
        Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Dim pipes = AllPipes.ToList()
                Dim lossTo As New Dictionary(Of Pipe, Double)
                Dim open As New Queue(Of KeyValuePair(Of PointG, Double))
                open.Enqueue(New KeyValuePair(Of PointG, Double)(Point, 0))
                Dim best As Double = 0
                While open.Count > 0
                    Dim item = open.Dequeue()
                    For Each p In pipes
                        If lossTo.ContainsKey(p) Then Continue For
                        Dim atStart = p.Path.StartPoint.DistancePointToPoint(item.Key) <= Connector.Tolerance
                        If Not atStart AndAlso p.Path.EndPoint.DistancePointToPoint(item.Key) > Connector.Tolerance Then Continue For
                        Dim loss = item.Value + p.TotalHeadloss.ConvertTo(UnitPressure.Psi)
                        lossTo(p) = loss
                        best = Math.Max(best, loss)
                        open.Enqueue(New KeyValuePair(Of PointG, Double)(If(atStart, p.Path.EndPoint, p.Path.StartPoint), loss))
                    Next
                End While
                Return best * UnitPressure.Psi
            End Get
        End Property

    End Class

End Namespace
