' Holds an editable copy of four document-level settings taken from a CADDocument: units, document
' type, drawing-only and radiant quick design. SubmitChanges writes those values back. HasChanges
' detects edits by building a fresh snapshot of a document and comparing the two field by field.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration
Imports Belderio.Quotation.Extensions
Imports Belderio.Units

Namespace PropertyControls

Public Class DesignSettingsPageSettings

    Public Property Units As UnitOptions
    Public Property Doctype As DocumentType
    Public Property ProjectIsDrawingOnly As Boolean
    Public Property ProjectIsQuickDesign As Boolean

    Private _project As CADDocument

    Public Sub New(project As CADDocument)
        Units = project.DesignUnits
        Doctype = project.DocumentType
        ProjectIsDrawingOnly = project.DesignSettings.DrawingOnly
        ProjectIsQuickDesign = project.RadiantQuickDesign
        _project = project
    End Sub

    Public Function SubmitChanges() As CADDocument
        ' Writes into the same document object that was passed to the constructor and returns it.
        Return SubmitChanges(_project)
    End Function

    Public Function SubmitChanges(project As CADDocument) As CADDocument
        project.DesignUnits = Units
        project.DocumentType = Doctype
        project.DesignSettings.DrawingOnly = ProjectIsDrawingOnly
        project.RadiantQuickDesign = ProjectIsQuickDesign
        Return project
    End Function

    Public Function HasChanges(settings As DesignSettingsPageSettings) As Boolean
        Dim changed = False
        ' Units are compared by ID. All four fields are checked, and any single difference makes
        ' the result True.
        If Units.ID <> settings.Units.ID Then changed = True
        If Doctype <> settings.Doctype Then changed = True
        If ProjectIsDrawingOnly <> settings.ProjectIsDrawingOnly Then changed = True
        If ProjectIsQuickDesign <> settings.ProjectIsQuickDesign Then changed = True

        Return changed
    End Function

    Public Function HasChanges(project As CADDocument) As Boolean
        ' Takes a new snapshot of the document's current values. HasChanges() therefore reports
        ' whether this instance's edited values differ from what the stored project now holds.
        Return HasChanges(New DesignSettingsPageSettings(project))
    End Function

    Public Function HasChanges() As Boolean
        Return HasChanges(_project)
    End Function

End Class
End Namespace
