' Opens the quick design manifold properties dialog. When its result converts to True, it marks
' the current document and its quotation dirty, reruns the quick design radiant calculations on
' the current document and redraws the view.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class ShowSSManifoldPropertiesCommand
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
            Return "Properties..."
        End Get
    End Property
#End Region

#Region "Methods"
    Public Overrides Sub Execute()
        Using dlg As New SSManifoldPropertiesDialog
            If CBool(dlg.ShowDialog(_quickDesignManifold, _document)) Then
                UpdateDesignSSSupply(True)
            End If
        End Using
    End Sub

    Private Sub UpdateDesignSSSupply(ByVal isDirty As Boolean)

        ' Works on App.AW.CurrentDocument rather than the stored _document, and does nothing
        ' unless that is a LoopCAD document.
        If App.AW.CurrentDocument IsNot Nothing Then
            If App.AW.CurrentDocument.DocumentType = DocumentType.LoopCAD Then
                Dim rc As New QuickDesignRadiantCalcs
                ' The only caller passes True, so both dirty flags are always set before
                ' recalculating.
                If isDirty Then
                    App.AW.CurrentDocument.IsDirty = True
                    App.ApplicationWorkspace().CurrentDocument.Quotation().IsDirty = True

                End If
                rc.UpdateRadiantCalcs(App.AW.CurrentDocument)
                App.AW.MainForm.CurrentView.RefreshView()
            End If
        End If
    End Sub
#End Region

End Class
