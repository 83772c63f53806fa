' Hosts AirGrillDefaultControl on a form, initialises it with defaults whose grille layouts are
' set, and checks that the combo boxes show those layouts. It also checks that a new selection is
' written straight into the same defaults object, with no separate apply step.
Imports Belderio.Duct
Imports Belderio.LoopCAD.ManualD.Fittings.Defaults

Namespace LoopCAD

    ''' <summary>The grilles tab shows the given defaults' layouts and writes the user's choice back to them.</summary>
    Public Class AirGrillDefaultControlTests

        <Fact>
        Public Sub Initialize_ShowsTheLayoutsAndAChoiceIsWrittenBack()
            Using form As New Form, control As New AirGrillDefaultControl
                form.Controls.Add(control)
                ' Creating the control's handles lets the combo boxes bind their lists, so
                ' SelectedValue can be read.
                form.CreateControl()
                Dim defaults As New GeneralDuctDefaults
                defaults.AirGrills.SupplyGrillLayout = AirGrillDefaults.SupplyGrillLayoutType.Center
                defaults.AirGrills.ReturnGrillLayout = AirGrillDefaults.ReturnGrillLayoutType.ByRoom

                control.Initialize(defaults)
                Assert.Equal(AirGrillDefaults.SupplyGrillLayoutType.Center, CType(control.SupplyLayoutComboBox.SelectedValue, AirGrillDefaults.SupplyGrillLayoutType))
                Assert.Equal(AirGrillDefaults.ReturnGrillLayoutType.ByRoom, CType(control.ReturnLayoutComboBox.SelectedValue, AirGrillDefaults.ReturnGrillLayoutType))

                ' As the assertions below expect, index 0 of the supply list is None and index 1
                ' of the return list is ByZone.
                control.SupplyLayoutComboBox.SelectedIndex = 0
                control.ReturnLayoutComboBox.SelectedIndex = 1
                Assert.Equal(AirGrillDefaults.SupplyGrillLayoutType.None, defaults.AirGrills.SupplyGrillLayout)
                Assert.Equal(AirGrillDefaults.ReturnGrillLayoutType.ByZone, defaults.AirGrills.ReturnGrillLayout)
            End Using
        End Sub

    End Class

End Namespace
