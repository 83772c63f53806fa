' Starts the desktop program and checks that the workflow steps shown follow the current
' document's kind. A new project shows the four drawn steps and hides the spreadsheet views. After
' the design settings page switches it to spreadsheet mode and the spreadsheet initializer runs,
' the two sets swap. Saving and reopening keeps the spreadsheet kind. The "Workspace" collection
' groups this test with others that share the workspace singleton, so xUnit does not run them in
' parallel.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD
Imports Belderio.LoopCAD.NewProject
Imports Belderio.LoopCAD.PropertyControls

Namespace DocumentTypes

    ''' <summary>
    ''' The steps ask for the project's kind under many names: a new drawn project shows the drawn
    ''' steps and not the spreadsheet ones, and a spreadsheet project (also once saved and opened)
    ''' the other way round.
    ''' </summary>
    <Collection("Workspace")>
    Public Class DocumentTypeStepTests

        <Fact>
        Public Sub A_drawn_project_shows_the_drawn_steps_and_a_spreadsheet_project_the_spreadsheet_ones()
            ' A unique name in the temp folder keeps runs from clashing; the Finally block removes
            ' the file even when an assertion fails.
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "doctype-" & Guid.NewGuid().ToString("N") & ".xml")
            Try
                ' Clears the shared workspace's document so one left over from an earlier test
                ' cannot affect the steps shown.
                ApplicationWorkspaceClass.Instance().CurrentDocument = Nothing
                WithStartedProgram(Of LoopCADDesktop)(
                    Sub(form, addOn)
                        Dim aw = ApplicationWorkspaceClass.Instance()
                        Assert.True(form.NewDocument())
                        Dim doc = aw.CurrentDocument
                        Dim views = form.Views.Cast(Of IViewInterface)().ToList()
                        ' Single fails the test if the form lacks one of these step types or has
                        ' two of it.
                        Dim drawn = {GetType(BuildingDataStepDataBound), GetType(DrawFloorplanStep), GetType(CircuitStep), GetType(CircuitGridStep)}.
                            Select(Function(t) views.Single(Function(v) v.GetType() Is t)).ToArray()
                        ' These views are new instances, not taken from the form, so their
                        ' visibility cannot come from the form's own set-up.
                        Dim spreadsheet As IViewInterface() = {New RadiantSpreadsheetView, New CircuitGridStepSS, New HeatlossSpreadsheetView}

                        Assert.All(drawn, Sub(v) Assert.True(v.IsVisible, v.Title))
                        Assert.All(spreadsheet, Sub(v) Assert.False(v.IsVisible, v.Title))

                        ' Spreadsheet mode as the wizard's design settings page gives it, then the
                        ' wizard's spreadsheet set-up.
                        Dim page As New DesignSettingsPageSettings(doc)
                        page.Doctype = DocumentType.DrawingModeEss
                        page.SubmitChanges()
                        Dim initializer As New SpreadsheetProjectInitializer
                        ' Besides the mode change, the spreadsheet set-up must leave exactly one
                        ' quick design area on the first floorplan.
                        initializer.InitalizeProject(doc)
                        Assert.Equal(1, doc.Floorplans(0).QuickDesignAreas.Count)

                        Assert.All(drawn, Sub(v) Assert.False(v.IsVisible, v.Title))
                        Assert.All(spreadsheet, Sub(v) Assert.True(v.IsVisible, v.Title))

                        doc.Save(file)
                        ' The reopened document replaces the current one, and it must report the
                        ' spreadsheet kind and keep the spreadsheet views visible.
                        aw.CurrentDocument = CADDocument.Open(file)
                        Assert.Equal(DocumentType.Spreadsheet, aw.CurrentDocument.DocumentType)
                        Assert.All(spreadsheet, Sub(v) Assert.True(v.IsVisible, v.Title))
                    End Sub)
            Finally
                If IO.File.Exists(file) Then IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
