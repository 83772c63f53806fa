Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    Partial Public Class ManifoldCollection

        ''' <summary>
        ''' True when the manifolds serve a mixture of rooms: at least one room that is only
        ''' radiantly heated and one that is only radiantly cooled.
        ''' </summary>
        Public ReadOnly Property HasMixedHeatingAndCooling As Boolean
            Get
                Dim heatingOnly As Boolean = False
                Dim coolingOnly As Boolean = False
                For Each m As Manifold In Me
                    For Each r As Room In m.RoomsServed
                        If r.IsRadiantHeating And Not r.IsRadiantCooling Then heatingOnly = True
                        If r.IsRadiantCooling And Not r.IsRadiantHeating Then coolingOnly = True
                    Next
                Next
                Return heatingOnly And coolingOnly
            End Get
        End Property

    End Class

End Namespace
