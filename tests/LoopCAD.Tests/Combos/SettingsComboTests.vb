' Checks two lists of the project settings step against the data they draw on. The first builds a
' drop-down list filled with the add-on's fluid types, binds its selection to the document's
' default heating fluid and reads back what it shows. The second checks that every return fitting
' default, for round and rectangular ducts, is among the standard fittings that the exhaust filter
' lists.
Imports Belderio.CAD.Document
Imports Belderio.Duct
Imports Belderio.Duct.ManualD.Fittings
Imports Belderio.Duct.ManualD.Fittings.Defaults
Imports Belderio.LoopCAD

Namespace Combos

    ''' <summary>Lists of the project settings step that showed nothing selected.</summary>
    <Collection("Workspace")>
    Public Class SettingsComboTests

        <Fact>
        Public Sub Fluid_list_bound_as_the_radiant_settings_bind_it_shows_the_projects_fluid()
            Dim doc As New CADDocument
            Using form As New Form, combo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                form.Controls.Add(combo)
                ' The combo sits on a form and is created before the binding is added, so the
                ' binding has a context and a handle through which it can set the selection.
                form.CreateControl()
                For Each fluid In New LoopCADAddOn().FluidTypeList
                    combo.Items.Add(fluid)
                Next
                ' With Name as the display member, combo.Text is the selected fluid's Name, which
                ' the last assertion reads.
                combo.DisplayMember = "Name"
                combo.DataBindings.Add("SelectedItem", doc.RadiantDesignDefaults, "DefaultHeatingFluid")
                ' Index 0 means the bound default fluid matched the first entry of FluidTypeList.
                Assert.Equal(0, combo.SelectedIndex)
                Assert.Equal("Water", combo.Text)
            End Using
        End Sub

        <Fact>
        Public Sub Return_defaults_are_among_the_fittings_the_return_lists_show()
            ' The defaults page lists the return fittings by the exhaust filter.
            For Each shape In {DuctShape.Round, DuctShape.Rectangular}
                Dim defaults As New FittingGroupDefaults(DuctFlowType.Return, shape)
                ' Return lists are filled by the exhaust filter, so each return default for the
                ' same shape must appear in this exhaust list.
                Dim listed = DuctFittingCollection.Standard.Filter(DuctFlowType.Exhaust, shape)
                For Each number In {defaults.AirHandler, defaults.Branch, defaults.Boot, defaults.Elbow, defaults.Takeoff}
                    Assert.Contains(listed, Function(f) f.FittingNumber = number)
                Next
                ' The exhaust list must hold no air-handler fitting that also applies to supply.
                Assert.DoesNotContain(listed, Function(f) f.Group = DuctFittingGroup.AirHandler AndAlso f.AppliesTo(DuctFlowType.Supply))
            Next
        End Sub

    End Class

End Namespace
