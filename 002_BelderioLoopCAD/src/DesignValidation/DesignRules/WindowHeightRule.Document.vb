' Part of the window-height rule: across every floor plan of a document that is not drawing-only,
' warns for each window set higher above the floor than its wall's average height.
Option Strict Off
Option Explicit On
Imports Belderio.Units
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.LoopCAD.DesignValidation.DesignErrors
Imports Belderio.LoopCAD.DesignValidation

Namespace DesignValidation.DesignRules

    Partial Public Class WindowHeightRule

        Public Overridable Function Validate(document As CADDocument) As DesignErrorCollection

            Dim errors As New DesignErrorCollection
            ' FindControlIssues runs on every call, even for drawing-only documents, before any
            ' window is inspected.
            LoopCADAddOnBase.RadiantCalculations.FindControlIssues()
            If Not document.DesignSettings.DrawingOnly Then
                For Each fp In document.Floorplans
                    For Each opening As WallOpening In fp.WallOpenings
                        If TypeOf opening Is Window AndAlso opening.HeightAboveFloor > opening.ParentWall.AverageHeight Then
                            Dim cpError As New WindowHeightWarning(Me, CType(opening, Window))
                            errors.Add(cpError)
                        End If
                    Next
                Next
            End If

            Return errors

        End Function

    End Class

End Namespace
