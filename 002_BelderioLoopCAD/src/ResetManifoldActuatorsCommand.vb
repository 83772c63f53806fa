' Runs an actuator reset on the circuits of one manifold, which is fixed at construction; a
' Nothing manifold makes Execute do nothing.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities


Public Class ResetManifoldActuatorsCommand
    Inherits CommandBase

    Private _manifold As Manifold
    Public Sub New(ByVal man As Manifold)
        _manifold = man
    End Sub

    Public Overrides Sub Execute()
        If Not _manifold Is Nothing Then
            _manifold.Circuits.ResetActuators()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Actuators"
        End Get
    End Property
End Class
