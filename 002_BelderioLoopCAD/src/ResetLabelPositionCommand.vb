' Clears custom label placement on entities across all floorplans of the current document, inside
' one transaction named "Reset Labels". Execute repeats the CanExecute test, so nothing happens
' unless a floorplan document is open.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class ResetLabelPositionCommand
    Inherits CommandBase

    Public Overrides Function CanExecute() As Boolean
        ' AndAlso short-circuits, so DocumentType is never read when no document is open.
        If Not (App.AW.CurrentDocument Is Nothing) AndAlso App.AW.CurrentDocument.DocumentType = DocumentType.Floorplan Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Sub Execute()
        If CanExecute() Then
            App.AW.BeginTransaction("Reset Labels")
            ResetLabels()
            App.AW.CommitTransaction()
        End If
    End Sub


    Private Sub ResetLabels()
        For Each fpd In App.AW.CurrentDocument.Floorplans
            For Each entity As Document.DrawingEntities.CADEntity In fpd.Entities
                ' Only labels with a custom location are opened for write; their leader lines are
                ' switched off as well.
                If Not entity.Label Is Nothing AndAlso entity.Label.CustomLocation Then
                    entity.OpenForWrite()
                    entity.Label.CustomLocation = False
                    entity.Label.ShowLeaderLines = False
                End If
            Next
        Next
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Label Positions"
        End Get
    End Property
End Class
