' Restores the design delta T of each manifold in floorplan documents, and offers a check for
' whether any manifold has a custom value. Execute makes its changes in a transaction and commits
' it without events. It then marks the document and its quotation dirty and asks for a design
' update and a view refresh itself. Heatloss and QuickDesign documents go through the same
' transaction and follow-up steps but change no manifolds.
Imports Belderio.CAD
Imports Belderio.CAD.Application

Public Class ResetManifoldDeltaTCommand
    Inherits CommandBase

    Public Overrides Function CanExecute() As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Execute()
        If Not App.AW.CurrentDocument Is Nothing Then
            App.AW.BeginTransaction("Reset Manifold Settings")
            Select Case App.AW.CurrentDocument.DocumentType()
                Case Document.DocumentType.Floorplan
                    For Each fpd In App.AW.CurrentDocument.Floorplans
                        For Each man In fpd.Manifolds
                            man.OpenForWrite()
                            man.ResetDesignDeltaT()
                        Next
                    Next
                Case Document.DocumentType.Heatloss
                Case Document.DocumentType.QuickDesign
            End Select
            App.ApplicationWorkspace.CurrentDocument.CommitTransactionNoEvents()
            ' Because the commit above raises no events, the dirty flags, the design update and
            ' the view refresh are triggered here directly.
            App.AW.CurrentDocument.IsDirty = True
            App.AW.CurrentDocument.Quotation.IsDirty = True
            App.AW.UpdateDocumentDesign()
            App.AW.MainForm.CurrentView.RefreshView()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Manifold DeltaT"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets any manifolds with custom DeltaT setting back to the project default."
        End Get
    End Property

    ''' <summary>
    ''' Returns True at the first floorplan manifold that has a custom heating design delta T; any
    ''' other document type, or no open document, gives False.
    ''' </summary>
    Public Shared Function DoCustomizationsExist() As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            Select Case App.AW.CurrentDocument.DocumentType
                Case Document.DocumentType.Floorplan
                    For Each fpd In App.AW.CurrentDocument.Floorplans
                        For Each man In fpd.Manifolds
                            If man.Heating_HasCustomDesignDeltaT Then
                                Return True
                            End If
                        Next
                    Next
            End Select
            Return False
        Else
            Return False
        End If
    End Function

End Class
