' Edits a manifold row's supply/return tubing: the user picks a tube family, then a tube type
' within that family, or lets the type be auto-sized. Init must run first. It stores the row,
' fills both combo boxes and picks a starting type. After that, the event handlers write the
' user's choices back to the stored row. Changing the family or turning auto-size on asks the
' radiant calculations for a sized type and records it through TubeTypeChanged.
Imports Belderio.Radiant
Imports Belderio.CAD.Application
Imports Belderio.UI
Imports Belderio.Units

Public Class SRTubingDropDownControl

    Public Sub Init(man As ManifoldGridViewRow)

        Dim tubeTypes = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(man.ManifoldSettings)
        _manifold = man

        TubeFamilyComboBoxEx.DataSource = tubeTypes.TubeFamilies
        TubeFamilyComboBoxEx.ValueMember = "ID"
        TubeFamilyComboBoxEx.DisplayMember = "Name"

        Dim tempType As TubeType
        ' Picks the starting type in this order: the row's current type, then the first type of
        ' the document's default supply/return family, then the first entry of the list. The last
        ' two cases also write the choice into the row's SR settings.
        If tubeTypes.Contains(man.SR_TubeTypeID) Then
            tempType = tubeTypes(man.SR_TubeTypeID)
            TubeFamilyComboBoxEx.SelectedItem = tempType.TubeTypeFamily
        ElseIf tubeTypes.Query(App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults.SRTubeFamilyID).Count > 0 Then
            tempType = tubeTypes.Query(App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults.SRTubeFamilyID)(0)
            man.ManifoldSRSettings.TubeTypeID = tempType.ID
            TubeFamilyComboBoxEx.SelectedItem = tempType.TubeTypeFamily
        Else
            tempType = tubeTypes(0)
            man.ManifoldSRSettings.TubeTypeID = tempType.ID
            TubeFamilyComboBoxEx.SelectedItem = tempType.TubeTypeFamily
        End If
        ' The type list holds only types of the chosen family, so tempType, which belongs to that
        ' family, can be selected in it.
        Dim familyTubeTypes = tubeTypes.Query(tempType.TubeTypeFamily.ID)
        TubeTypeComboBoxEx.DataSource = familyTubeTypes
        TubeTypeComboBoxEx.ValueMember = "ID"
        TubeTypeComboBoxEx.DisplayMember = "Text"
        TubeTypeComboBoxEx.SelectedItem = tempType
        TubeFamilyComboBoxEx.Enabled = True
        AutoSizeCheckBoxX.Enabled = True

        ' Drawing-only documents hide auto-size and leave manual type selection open. Otherwise
        ' the type box is locked while the row is auto-sized.
        If App.AW.CurrentDocument.DesignSettings.DrawingOnly Then
            AutoSizeCheckBoxX.Visible = False
            TubeTypeComboBoxEx.Enabled = True
        Else
            AutoSizeCheckBoxX.Visible = True
            If _manifold.SR_IsAutoSized Then
                AutoSizeCheckBoxX.Checked = True
                TubeTypeComboBoxEx.Enabled = False
            Else
                AutoSizeCheckBoxX.Checked = False
                TubeTypeComboBoxEx.Enabled = True
            End If
        End If
        ' This runs after the settings above so that it overrides them: pipe-network supply/return
        ' rows have all three inputs locked.
        If _manifold.SR_IsPipeNetworkSR Then
            AutoSizeCheckBoxX.Enabled = False
            TubeFamilyComboBoxEx.Enabled = False
            TubeTypeComboBoxEx.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Set only by Init. Every handler dereferences it, so Init must run before the user can
    ''' interact with the control.
    ''' </summary>
    Private _manifold As ManifoldGridViewRow

    Private Sub TubeFamilyComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TubeFamilyComboBoxEx.SelectionChangeCommitted
        TubeFamilyChanged(CType(TubeFamilyComboBoxEx.SelectedItem, TubeFamily))
    End Sub

    Private Sub TubeTypeComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TubeTypeComboBoxEx.SelectionChangeCommitted
        ' Choosing a type by hand switches the row's auto-sizing off. The checkbox itself is not
        ' changed here.
        _manifold.SR_IsAutoSized = False
        TubeTypeChanged(CType(TubeTypeComboBoxEx.SelectedItem, TubeType))
    End Sub

    Private Sub TubeFamilyChanged(tubeFamily As TubeFamily)
        Dim tubeTypes = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(_manifold.ManifoldSettings)
        Dim familyTubeTypes = tubeTypes.Query(tubeFamily.ID)
        TubeTypeComboBoxEx.DataSource = familyTubeTypes
        TubeTypeComboBoxEx.ValueMember = "ID"
        TubeTypeComboBoxEx.DisplayMember = "Text"

        ' The new family's type is chosen by the auto-sizing calculation from the row's total
        ' flow, even when auto-size is off, rather than by list position.
        Dim firstMember = LoopCADAddOnBase.RadiantCalculations.AutoSizeSupplyReturnTubingWithFittingsCheck(_manifold.ManifoldSettings, App.AW.CurrentDocument.RadiantDesignDefaults.AutoPipeSizingSettings, App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults, tubeFamily.ID, _manifold.TotalFlow, App.AW.CurrentDocument.RadiantDesignDefaults.OEMProjectSettings)
        TubeTypeComboBoxEx.SelectedItem = firstMember
        TubeTypeChanged(firstMember)
    End Sub

    Private Sub TubeTypeChanged(tubeType As TubeType)

        ' Every handler path records the chosen type on the row through this method.
        _manifold.SR_TubeTypeID = tubeType.ID
    End Sub

    Private Sub AutoSizeCheckBoxX_CheckedChanged(sender As Object, e As DevComponents.DotNetBar.Controls.CheckBoxXChangeEventArgs) Handles AutoSizeCheckBoxX.CheckedChangedEx
        ' Changes made by code, such as setting Checked in Init, are ignored, so only the user's
        ' clicks change the row's auto-size flag.
        If e.EventSource <> DevComponents.DotNetBar.eEventSource.Code Then
            _manifold.SR_IsAutoSized = AutoSizeCheckBoxX.Checked
            If _manifold.SR_IsAutoSized Then
                TubeTypeComboBoxEx.Enabled = False
            Else
                TubeTypeComboBoxEx.Enabled = True
            End If
            ' Turning auto-size on re-sizes at once within the selected family. Turning it off
            ' keeps the current type.
            If _manifold.SR_IsAutoSized Then
                Dim selectedFamily = CType(TubeFamilyComboBoxEx.SelectedItem, TubeFamily)
                Dim selectedTubeType = LoopCADAddOnBase.RadiantCalculations.AutoSizeSupplyReturnTubingWithFittingsCheck(_manifold.ManifoldSettings, App.AW.CurrentDocument.RadiantDesignDefaults.AutoPipeSizingSettings, App.AW.CurrentDocument.RadiantDesignDefaults.SupplyReturnDefaults, selectedFamily.ID, _manifold.TotalFlow, App.AW.CurrentDocument.RadiantDesignDefaults.OEMProjectSettings)
                TubeTypeComboBoxEx.SelectedItem = selectedTubeType
                TubeTypeChanged(selectedTubeType)
            End If
        End If

    End Sub


    Public Event ControlHidden(sender As Object, e As GridDropDownControlEventArgs)
    Private Sub SRTubingDropDownControl_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged

        ' Raised only when the control becomes hidden, not when it is shown.
        If Not Me.Visible Then
            RaiseEvent ControlHidden(Me, New GridDropDownControlEventArgs())
        End If
    End Sub
End Class
