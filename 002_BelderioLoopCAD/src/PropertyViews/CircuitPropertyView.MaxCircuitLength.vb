Imports System.ComponentModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace PropertyViews

  ''' <summary>The length limit the maximum circuit length rule checks a circuit against.</summary>
  Partial Public Class CircuitPropertyView

    ''' <summary>
    ''' The longest the circuit may be: the smallest circuit warning limit of the radiant panels of
    ''' the rooms it serves; without one, the tube type's maximum length.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property MaxCircuitLength As Measure(Of UnitLength)
      Get
        Dim limit As Measure(Of UnitLength) = Nothing
        For Each rm As Room In circuit.RoomsServed.OfType(Of Room)()
          If rm.FloorHeatingPanel Is Nothing OrElse rm.FloorHeatingPanel.RadiantPanel Is Nothing Then Continue For
          Dim l = rm.FloorHeatingPanel.RadiantPanel.CircuitWarningLimit
          If l IsNot Nothing AndAlso (limit Is Nothing OrElse l < limit) Then limit = l
        Next
        If limit Is Nothing Then limit = RadiantProvider.SafeGetTubeType(circuit.TubeTypeID).MaxLength
        Return limit
      End Get
    End Property

  End Class

End Namespace
