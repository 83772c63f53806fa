' Warns when a manifold's settings forbid actuators yet it counts at least one; in every other
' case an empty collection comes back.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.LoopCAD.DesignValidation.DesignErrors

Namespace DesignValidation.DesignRules

    Public Class ActuatorsNotAllowedRule

        Public Overridable Function Validate(manifold As Manifold) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            ' And does not short-circuit, so TotalNumberOfActuators is read even when actuators
            ' are allowed.
            If (manifold.ManifoldSettings.CanHaveActuators = False And manifold.TotalNumberOfActuators > 0) Then
                Dim cpError As New ActuatorsNotAllowedWarning(Me, manifold)
                errors.Add(cpError)
            End If

            Return errors
        End Function

    End Class


End Namespace
