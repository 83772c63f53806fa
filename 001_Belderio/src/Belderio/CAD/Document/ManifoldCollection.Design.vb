Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The design totals of a list of manifolds, and connecting drawn circuits to them.
    Partial Public Class ManifoldCollection

        ''' <summary>
        ''' Connects to each manifold the circuits of its drawing that have no manifold and both
        ''' ends on the manifold's point, numbering them after the manifold's circuits. Loose pieces
        ''' that meet end to end from the manifold's point back to it (leaders and the circuit they
        ''' lead to) are first joined into one circuit (see JoinPieces).
        ''' </summary>
        Public Sub CreateCircuits()
            For Each m In Me
                If m.ParentDrawing Is Nothing OrElse m.Point Is Nothing Then Continue For
                JoinPieces(m)
                Dim number = m.Circuits.Select(Function(c) c.Number).DefaultIfEmpty(0).Max()
                For Each c In m.ParentDrawing.Entities.OfType(Of Circuit)().ToList()
                    If c.Manifold IsNot Nothing OrElse c.Polyline Is Nothing OrElse c.Polyline.Points.Count < 2 Then Continue For
                    If Not c.Polyline.StartPoint.IsEqualTo(m.Point) OrElse Not c.Polyline.EndPoint.IsEqualTo(m.Point) Then Continue For
                    c.OpenForWrite()
                    c.Manifold = m
                    number += 1
                    c.Number = number
                Next
            Next
        End Sub

        ''' <summary>
        ''' Joins the loose circuits of the manifold's drawing that run end to end from its point
        ''' back to it into one: the longest piece takes the whole path and keeps its properties,
        ''' the others are deleted. Pieces that do not get back to the manifold are left alone.
        ''' </summary>
        Private Shared Sub JoinPieces(ByVal m As Manifold)
            Dim loose = m.ParentDrawing.Entities.OfType(Of Circuit)().Where(Function(c) c.Manifold Is Nothing AndAlso c.Polyline IsNot Nothing AndAlso c.Polyline.Points.Count > 1).ToList()
            For Each start In loose.Where(Function(c) c.Polyline.StartPoint.IsEqualTo(m.Point) Xor c.Polyline.EndPoint.IsEqualTo(m.Point)).ToList()
                If Not loose.Contains(start) Then Continue For
                Dim chain As New List(Of Circuit) From {start}
                Dim pts = If(start.Polyline.StartPoint.IsEqualTo(m.Point), start.Polyline, start.Polyline.ReversePoints()).Points.ToList()
                Do
                    Dim p = pts.Last()
                    Dim nextPiece = loose.FirstOrDefault(Function(c) Not chain.Contains(c) AndAlso (c.Polyline.StartPoint.IsEqualTo(p) OrElse c.Polyline.EndPoint.IsEqualTo(p)))
                    If nextPiece Is Nothing Then Exit Do
                    chain.Add(nextPiece)
                    pts.AddRange(If(nextPiece.Polyline.StartPoint.IsEqualTo(p), nextPiece.Polyline, nextPiece.Polyline.ReversePoints()).Points.Skip(1))
                Loop Until pts.Last().IsEqualTo(m.Point)
                If chain.Count < 2 OrElse Not pts.Last().IsEqualTo(m.Point) Then Continue For
                Dim keep = chain.OrderByDescending(Function(c) c.Polyline.Length).First()
                keep.OpenForWrite()
                keep.Polyline = New Geometry.Polyline(pts.Select(Function(p) p.Clone()))
                For Each c In chain
                    loose.Remove(c)
                    If c IsNot keep Then c.Delete()
                Next
            Next
        End Sub

        ''' <summary>The required heating supply temperatures of the manifolds that serve circuits or carry a load (those without have none that means anything).</summary>
        Private Function HeatingRequiredTemps() As List(Of Measure(Of UnitTemperature))
            Return Me.Where(Function(m) m.Heating_SupplyTempRequired IsNot Nothing AndAlso
                                (m.NumberOfCircuits > 0 OrElse (m.Heating_TotalLoad IsNot Nothing AndAlso m.Heating_TotalLoad.RawValue > 0))).
                      Select(Function(m) m.Heating_SupplyTempRequired).ToList()
        End Function

        ''' <summary>The lowest required heating supply temperature of the manifolds, or Nothing when none is worked out.</summary>
        Public ReadOnly Property Heating_LowestRequiredTemp As Measure(Of UnitTemperature)
            Get
                Dim temps = HeatingRequiredTemps()
                If temps.Count = 0 Then Return Nothing
                Return temps.Aggregate(Function(a, b) Measure(Of UnitTemperature).Min(a, b))
            End Get
        End Property

        ''' <summary>The highest required heating supply temperature of the manifolds, or Nothing when none is worked out.</summary>
        Public ReadOnly Property Heating_HighestRequiredTemp As Measure(Of UnitTemperature)
            Get
                Dim temps = HeatingRequiredTemps()
                If temps.Count = 0 Then Return Nothing
                Return temps.Aggregate(Function(a, b) Measure(Of UnitTemperature).Max(a, b))
            End Get
        End Property

        ''' <summary>The spread of the required heating supply temperatures: highest less lowest (zero when none is worked out).</summary>
        Public ReadOnly Property Heating_TemperatureRange As Measure(Of UnitTemperatureDiff)
            Get
                Dim high = Heating_HighestRequiredTemp
                If high Is Nothing Then Return UnitTemperatureDiff.Zero
                Return New Measure(Of UnitTemperatureDiff)(high.ConvertTo(UnitTemperature.Fahernheit) - Heating_LowestRequiredTemp.ConvertTo(UnitTemperature.Fahernheit), UnitTemperatureDiff.Fahernheit)
            End Get
        End Property

        ''' <summary>The largest heating temperature drop of the manifolds, or Nothing when none is known.</summary>
        Public ReadOnly Property Heating_MaxTempDrop As Measure(Of UnitTemperatureDiff)
            Get
                Dim result As Measure(Of UnitTemperatureDiff) = Nothing
                For Each m In Me
                    Dim d = m.Heating_MaxDeltaT
                    If d IsNot Nothing AndAlso (result Is Nothing OrElse d > result) Then result = d
                Next
                Return result
            End Get
        End Property

        ''' <summary>The largest head loss a manifold's pump must overcome (circuit, body and supply and return); zero for no manifolds.</summary>
        Public ReadOnly Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each m In Me
                    result = Measure(Of UnitPressure).Max(result, m.MaxHeadloss)
                Next
                Return result
            End Get
        End Property

        ''' <summary>How many actuators the manifolds have together.</summary>
        Public ReadOnly Property TotalNumberOfActuators As Integer
            Get
                Return Me.Sum(Function(m) m.TotalNumberOfActuators)
            End Get
        End Property

        ''' <summary>The manifolds' names, each once, joined by commas.</summary>
        Public ReadOnly Property ListText As String
            Get
                Return String.Join(", ", Me.Select(Function(m) m.Name).Distinct())
            End Get
        End Property

    End Class

End Namespace
