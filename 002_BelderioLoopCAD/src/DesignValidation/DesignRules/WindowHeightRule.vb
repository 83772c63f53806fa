' Adds one warning for a window placed higher above the floor than its wall is tall.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities

Namespace DesignValidation.DesignRules
    Partial Public Class WindowHeightRule

        Public Overridable Function Validate(windowToCheck As Window) As DesignErrorCollection
            Dim ec As New DesignErrorCollection

            ' Strictly greater: a window at exactly the wall's height passes.
            If windowToCheck.HeightAboveFloor > windowToCheck.Wall.Height Then
                Dim df As New DesignErrors.WindowHeightWarning(Me, windowToCheck)
                ec.Add(df)
            End If

            Return ec
        End Function

    End Class

End Namespace
