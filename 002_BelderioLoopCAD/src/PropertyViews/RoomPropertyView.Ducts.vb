Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units

Namespace PropertyViews

    Partial Public Class RoomPropertyView

        ''' <summary>
        ''' The room's sensible heating load as text: the Manual J zone load's winter sensible load
        ''' under Manual J (blank without one), the room's heat loss otherwise.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property HeatingLoad() As String
            Get
                Dim loss As Measure(Of UnitPower) = room.HeatLoss
                If room.Document.DesignSettings.HeatlossMethodID = ManualJHeatloss.MethodID Then
                    If room.JZoneLoad Is Nothing Then Return String.Empty
                    loss = room.JZoneLoad.Winter.TotalSensibleLoad
                End If
                Return App.AW.MeasureInputTemplates.HeatLossTemplate.ValueText(loss)
            End Get
        End Property

        ''' <summary>The heating air flow the room calls for, as text ("-" when it has none): the estimated heating CFM.</summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property HeatingMass() As String
            Get
                Return EstHeatingCFM
            End Get
        End Property

        ''' <summary>The cooling air flow the room calls for, as text ("-" when it has none): the estimated cooling CFM.</summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property CoolingMass() As String
            Get
                Return EstCoolingCFM
            End Get
        End Property

    End Class

End Namespace
