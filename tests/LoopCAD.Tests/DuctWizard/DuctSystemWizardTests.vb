' Drives the duct system wizard against a new workspace document: once for a new system taken
' through its three pages to Finish, and once for an existing system opened straight on the
' details page. NewDocument loads an add-on whose input templates the wizard reads, then makes
' sure the document has a floorplan, because the wizard's result is expected to carry the first
' floorplan's ID. Each test shows the wizard before navigating and disposes it through Using.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.DuctSystems
Imports Belderio.LoopCAD
Imports Belderio.Units
Imports Belderio.Units.Templates
Imports LoopCAD.Tests.LoopCAD

Namespace DuctWizard

    ''' <summary>
    ''' Tests in the Workspace collection share the one ApplicationWorkspaceClass.Instance, and
    ''' xUnit runs a collection's tests one at a time.
    ''' </summary>
    <Collection("Workspace")>
    Public Class DuctSystemWizardTests

        Private Shared Function NewDocument() As CADDocument
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New WizardAddOn)
            Dim doc = aw.NewDocument()
            ' A floorplan is made only when the new document has none, so Floorplans(0) always
            ' exists for the first test's ID check.
            If doc.Floorplans.Count = 0 Then doc.Floorplans.CreateFloorplan("Main")
            Return doc
        End Function

        <Fact>
        Public Sub A_new_system_goes_through_the_three_pages_and_Finish_closes_with_OK()
            Dim doc = NewDocument()
            Using wizard As New DuctSystemWizard(doc.Floorplans, doc.DesignSettings.ManualJ.DuctSystems)
                wizard.Show()
                wizard.DuctSystemWizardControl.NavigateNext()
                ' The attic value is entered on the second page, between the two NavigateNext
                ' calls that lead to the details page.
                wizard.AtticSupplyDoubleInput.Value = 40
                wizard.DuctSystemWizardControl.NavigateNext()
                Assert.Same(wizard.WizardPageStep3Details, wizard.DuctSystemWizardControl.SelectedPage)
                ' Finish is found by its caption among all nested controls and clicked, so the
                ' wizard's own finish handling sets DialogResult.
                Dim finish = AllControls(wizard.DuctSystemWizardControl).OfType(Of Button).First(Function(b) b.Text = "Finish")
                finish.PerformClick()
                Assert.Equal(DialogResult.OK, wizard.DialogResult)
                Assert.Equal(40.0, wizard.DuctSystemGeneratedByWizard.DuctSettings.SupplyDuctPercents.AtticPercent)
                Assert.Equal(doc.Floorplans(0).ID, wizard.DuctSystemGeneratedByWizard.PrimaryFloorplanID.Value)
            End Using
        End Sub

        <Fact>
        Public Sub Opening_the_details_page_keeps_entered_areas_and_turning_auto_calculation_on_clears_them()
            Dim doc = NewDocument()
            Dim system As New MJDuctSystem
            system.PrimaryFloorplanID = doc.Floorplans(0).ID
            ' The override flag is set together with the area; the test expects the details page
            ' to show auto calculation unchecked for it.
            system.DuctSettings.IsSupplyAreaOverridden = True
            system.DuctSettings.SupplyArea = 120.0 * UnitArea.Feet2
            Using wizard As New DuctSystemWizard(doc.Floorplans, doc.DesignSettings.ManualJ.DuctSystems, system)
                wizard.Show()
                wizard.DuctSystemWizardControl.SelectedPage = wizard.WizardPageStep3Details
                Assert.False(wizard.CheckBoxAutoCalcSRArea.Checked)
                Assert.Equal(120.0, wizard.DuctSystemGeneratedByWizard.DuctSettings.SupplyArea.ConvertTo(UnitArea.Feet2), 6)
                ' Checking auto calculation clears the stored area to Nothing and disables the
                ' manual area box.
                wizard.CheckBoxAutoCalcSRArea.Checked = True
                Assert.Null(wizard.DuctSystemGeneratedByWizard.DuctSettings.SupplyArea)
                Assert.False(wizard.DuctAreaSupplyMeasureInputTextBox.Enabled)
            End Using
        End Sub

        ''' <summary>The shell's test add-on with the program's own input templates, which the wizard reads.</summary>
        Private Class WizardAddOn
            Inherits Application.TestAddOn
            Implements IApplicationAddOn

            ''' <summary>
            ''' Shadows hides the base member of the same name, while Implements makes calls through
            ''' IApplicationAddOn return the program's LoopCADInputTemplates.
            ''' </summary>
            Public Shadows Function CreateInputTemplates(displayTemplates As UnitTemplates) As InputTemplates Implements IApplicationAddOn.CreateInputTemplates
                Return New LoopCADInputTemplates(displayTemplates)
            End Function
        End Class

    End Class

End Namespace
