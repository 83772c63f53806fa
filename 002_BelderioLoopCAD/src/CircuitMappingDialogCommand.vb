' Opens the coil schedule dialog for the current radiant or template document. Execute first
' brings the radiant design up to date and builds a materials project from the document. It then
' starts from a copy of the document's saved stock mapping, or from an empty one when none is
' saved or the saved one fails validation. On OK, the dialog's preferences and mapping are cloned
' back into the document. Then either the open materials list step is refreshed, or the quotation
' is invalidated and the document is marked as needing a save.
Imports DevComponents.DotNetBar
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Quotation
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials

Public Class CircuitMappingDialogCommand
    Implements Belderio.CAD.Application.ICommand

    ''' <summary>
    ''' These members are Private, so they are reachable only through ICommand.
    ''' </summary>
    Private ReadOnly Property LargeImage As System.Drawing.Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property SmallImage As System.Drawing.Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Text As String Implements ICommand.Text
        Get
            Return "Coil Schedule"
        End Get
    End Property

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        ' Available only when a document is open and it is either a radiant design or a template.
        If App.AW.CurrentDocument IsNot Nothing AndAlso (App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Radiant Or App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Template) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private ReadOnly Property ToolTipText As String Implements ICommand.ToolTipText
        Get
            Return "Show Coil Schedule Dialog"
        End Get
    End Property

    Private ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get
            Return eShortcut.None
        End Get
    End Property

    Public Sub Execute() Implements ICommand.Execute

        ' Using disposes the dialog on every exit from Execute, including an exception.
        Using coilMappingForm As New CircuitMappingDialog

        If Not App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid Then
            ' An invalid design is rebuilt fully before the materials are listed, so the schedule
            ' reflects the current layout.
            App.AW.UpdateDesignFull()
            If App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Template Then
            End If
        End If

        Dim materialsList As MaterialsListProject
        materialsList = Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)

        Dim coilMappingSolution As New StockMapping
        ' The saved mapping is cloned, so edits in the dialog do not reach the document unless OK
        ' is pressed.
        If Not App.AW.CurrentDocument.Quotation.StockMappingResult Is Nothing Then
            coilMappingSolution = App.AW.CurrentDocument.Quotation.StockMappingResult.Clone()
        End If

        ' Any exception from validation discards the saved mapping and starts again from an empty
        ' StockMapping.
        Try
            Materials.StockCutter.ValidateMappingSolution(materialsList, coilMappingSolution)
        Catch
            coilMappingSolution = New StockMapping
        End Try

        Dim tubetypes As New TubeTypeCollection
        tubetypes.Add(LoopCADAddOnBase.RadiantProvider.TubeTypes)

        If coilMappingForm.ShowDialog(materialsList, coilMappingSolution, tubetypes, LoopCADAddOnBase.RadiantProvider.ComponentsData.TubeCoils, True) = DialogResult.OK Then
            'Save Coil mapping preferences for the document
            'Save Materials List preferences for document

            App.AW.CurrentDocument.RadiantDesignDefaults.CoilMappingSettings = coilMappingForm.CoilMappingPreferences.Clone
            App.AW.CurrentDocument.RadiantDesignDefaults.MaterialsSettings = coilMappingForm.MaterialsPreferences.Clone

            ' Both branches store a clone of the result; a materials list step that is on screen
            ' is refreshed directly, otherwise the quotation is invalidated and the document is
            ' flagged for saving.
            If TypeOf App.AW.CurrentView Is MaterialsListStep Then
                App.AW.CurrentDocument.Quotation.StockMappingResult = coilMappingForm.CoilMappingResults.CoilMappingSolution.Clone
                Dim projectMaterials As MaterialsListStep = CType(App.AW.CurrentView, Global.Belderio.CAD.Application.MaterialsListStep)
                projectMaterials.RefreshMaterials()
            Else
                App.AW.CurrentDocument.Quotation.StockMappingResult = coilMappingForm.CoilMappingResults.CoilMappingSolution.Clone
                App.AW.CurrentDocument.Quotation.Invalidate()
                App.AW.CurrentDocument.InvalidateSave()
            End If


        End If

        End Using

    End Sub

End Class
