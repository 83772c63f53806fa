' In radiant quick-design documents, returns one error as soon as any radiant-heated room has no
' quick-design manifold; other documents, and those where every such room has one, yield an empty
' collection.
Option Strict Off
Option Explicit On
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.DesignValidation.DesignErrors

Namespace DesignValidation.DesignRules

    Public Class QDNoManifoldsRule

        Public Function Validate(ByVal document As CADDocument) As DesignErrorCollection

            Dim errors As New DesignErrorCollection

            If document.RadiantQuickDesign Then
                For Each docRoom As Room In document.AllRooms()
                    If docRoom.HeatingType = HeatingType.Radiant Then
                        If docRoom.QuickDesignManifold Is Nothing Then
                            Dim cpError As New QDNoManifoldsError(Me)
                            errors.Add(cpError)
                            ' Returning here stops at the first offending room, so the error
                            ' appears once however many rooms lack a manifold.
                            Return errors
                        End If
                    End If
                Next
            End If

            Return errors
        End Function

    End Class

End Namespace
