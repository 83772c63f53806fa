Imports Belderio.HeatLoss.ManualJ.Fenestration

Namespace Belderio.CAD.Document.DrawingEntities

    ' The way an outside wall faces, drawing up (+Y) being north.
    Partial Public Class Wall

        ''' <summary>
        ''' The compass way the wall's outside face looks (drawing up is north): the outward normal of the
        ''' exposed line (the outside on its right), taken to the nearest of the eight directions. A wall
        ''' with rooms on both sides or none faces the way its line's right side does.
        ''' </summary>
        Public ReadOnly Property Exposure As Exposure
            Get
                Dim v = ExposedVector
                If v Is Nothing OrElse v.Length = 0 Then v = m_Vector
                If v Is Nothing OrElse v.Length = 0 Then Return Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure.N
                ' Right-hand normal (dy, -dx); its bearing clockwise from north (+Y).
                Dim bearing = Math.Atan2(v.DeltaY, -v.DeltaX) * 180 / Math.PI
                If bearing < 0 Then bearing += 360
                Return CType(CInt(Math.Floor((bearing + 22.5) / 45)) Mod 8, Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure)
            End Get
        End Property

    End Class

End Namespace
