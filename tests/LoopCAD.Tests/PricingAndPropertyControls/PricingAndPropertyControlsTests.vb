Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests
Imports LoopCAD.Tests.LoopCAD

Namespace PricingAndPropertyControls

    ''' <summary>The Materials List's pricing line and product details, the manifold's properties dialog's size, the Snow Melt Area tab's units.</summary>
    <Collection("Workspace")>
    Public Class PricingAndPropertyControlsTests

        ''' <summary>Refresh Materials and a line selected: the pricing line words the prices' date as the start page does; the details pane shows the line's part number and description.</summary>
        <Fact>
        Public Sub The_materials_list_words_the_prices_date_and_details_the_selected_line()
            RadiantRun.RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim materialsStep = form.Views.OfType(Of MaterialsListStep)().Single()
                    Assert.True(form.ShowView(materialsStep))
                    form.Show()
                    materialsStep.RefreshMaterialsButtonItem.RaiseClick()
                    Assert.Equal(MainMenuPricingUpdateControl.PricingText(), materialsStep.PricingTextLabel.Text)
                    materialsStep.MaterialsGridView.CurrentCell = materialsStep.MaterialsGridView.Rows(1).Cells(0)
                    Dim line = materialsStep.ShownItems(1)
                    Assert.Equal(line.PartNumber, materialsStep.CompPartnum.Text)
                    Assert.Equal(line.Description, materialsStep.CompDescription.Text)
                End Sub)
        End Sub

        ''' <summary>Edit > Properties... on the manifold: its control is shown at no less than its own size.</summary>
        <Fact>
        Public Sub The_manifolds_properties_dialog_opens_as_large_as_its_control()
            RadiantRun.RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Click(form.Views.OfType(Of CircuitStep)().Single(Function(v) v.GetType() Is GetType(CircuitStep)), 245, -5)
                    Assert.IsType(Of Manifold)(Assert.Single(App.AW.SelectedEntities))
                    Dim own = New ManifoldQuickDesignControl().Size
                    WhenShown(Of EntityPropertiesDialog)(
                        Sub() form.PropertiesMenuItem.RaiseClick(),
                        Sub(dialog)
                            Dim shown = AllControls(dialog).OfType(Of ManifoldQuickDesignControl)().Single().Size
                            Assert.True(shown.Width >= own.Width AndAlso shown.Height >= own.Height, shown.ToString() & " < " & own.ToString())
                        End Sub)
                End Sub, connect:=False)
        End Sub

        ''' <summary>The Snow Melt Area tab shows the area and unit load with their units; a unit load typed there is the area's.</summary>
        <Fact>
        Public Sub The_snow_melt_area_tab_shows_its_values_with_units_and_takes_a_typed_unit_load()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Assert.True(form.NewDocument())
                    Using control As New SnowMeltPropertyControl
                        Dim area As New SnowMeltArea
                        control.Initialize(area)
                        Dim view = DirectCast(control.GeneralTabPage.Controls(0), PropertyGrid).SelectedObject
                        Dim shown = TypeDescriptor.GetProperties(view)
                        shown("UnitLoad").SetValue(view, "120 Btu/h·ft²")
                        Assert.True(area.IsUserUnitLoad)
                        Assert.Equal("120.0 Btu/h·ft²", shown("UnitLoad").GetValue(view))
                        Assert.Equal("0 ft²", shown("Area").GetValue(view))
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
