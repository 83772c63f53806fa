' Opens the quick design manifold dialog at its supply/return piping entry point. When its result
' converts to True, it marks the current document and its quotation dirty, reruns the quick design
' radiant calculations and redraws the view.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class ShowSSSupplyReturnPropertiesCommand
    Inherits CommandBase

#Region "Constructors"
    Public Sub New(ByVal manifold As QuickDesignManifold, ByVal project As CADDocument)
        _quickDesignManifold = manifold
        _document = project
    End Sub
#End Region

#Region "Properties"
    Private _quickDesignManifold As QuickDesignManifold
    Private _document As CADDocument

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Supply/Return Piping..."
        End Get
    End Property
#End Region

#Region "Methods"
    Public Overrides Sub Execute()
        Using dlg As New SSManifoldPropertiesDialog
            If CBool(dlg.ShowDialogSupplyReturn(_quickDesignManifold, _document)) Then
                UpdateDesignSSSupply(True)
            End If
        End Using
    End Sub

    Private Sub UpdateDesignSSSupply(ByVal isDirty As Boolean)

        ' Uses App.AW.CurrentDocument, not the stored _document, and skips everything unless that
        ' is a LoopCAD document.
        If App.AW.CurrentDocument IsNot Nothing Then
            If App.AW.CurrentDocument.DocumentType = DocumentType.LoopCAD Then
                Dim rc As New QuickDesignRadiantCalcs
                If isDirty Then
                    App.AW.CurrentDocument.IsDirty = True
                    App.ApplicationWorkspace().CurrentDocument.Quotation().IsDirty = True

                End If
                ' Runs after the dirty flags are set and before the redraw.
                rc.UpdateRadiantCalcs(App.AW.CurrentDocument)
                App.AW.MainForm.CurrentView.RefreshView()
            End If
        End If
    End Sub
#End Region

End Class
