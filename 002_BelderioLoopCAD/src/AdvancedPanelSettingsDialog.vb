' A modal dialog lets the user pick a slab material, starting from the caller's current material
' and optionally resetting to a panel default. The constructor shows the starting material and
' presets the result to Cancel. The custom button opens a material selection dialog, and the reset
' link restores the default. Each change replaces the working material and refreshes the text box
' and tooltip. The caller reads SelectedMaterial after closing and checks DialogResult.
Imports Belderio.HeatLoss

Public Class AdvancedPanelSettingsDialog
    Private mCurrentMaterial As BuildingMaterial
    Private mDefaultMaterial As BuildingMaterial
    Public Sub New(ByVal currentMaterial As BuildingMaterial, ByVal panelDefaultMaterial As BuildingMaterial)
        InitializeComponent()
        mCurrentMaterial = currentMaterial
        mDefaultMaterial = panelDefaultMaterial

        Me.SlabMaterialTextBoxX.Text = mCurrentMaterial.Name
        Me.ToolTip1.SetToolTip(SlabMaterialTextBoxX, mCurrentMaterial.Name)
        ' The reset link appears only when a default exists, so its handler never runs with
        ' mDefaultMaterial set to Nothing.
        If panelDefaultMaterial Is Nothing = False Then
            ResetDefaultLinkLabel.Visible = True
        Else
            ResetDefaultLinkLabel.Visible = False
        End If

        ' Presetting Cancel means closing the form any way other than OK reports Cancel.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub SlabMaterial_ButtonCustomClick(sender As Object, e As System.EventArgs) Handles SlabMaterialTextBoxX.ButtonCustomClick
        Using MaterialDialog As New Belderio.Heatloss.UI.SlabMaterialSelectionDialog
            MaterialDialog.Initialize(ASHRAE.BuildingMaterials.BuildingMaterialsCollections.ASHRAESlabUnitThicknessMaterials, LoopCADAddOnBase.MeasureInputTemplates.SlabThermalConductivityTemplate, mCurrentMaterial)
            MaterialDialog.ShowDialog(Me)
            ' Only an OK result replaces the working material; otherwise the earlier choice and
            ' its display stay as they were.
            If MaterialDialog.DialogResult = DialogResult.OK Then
                mCurrentMaterial = MaterialDialog.SelectedMaterial.Clone
                Me.SlabMaterialTextBoxX.Text = mCurrentMaterial.Name
                Me.ToolTip1.SetToolTip(SlabMaterialTextBoxX, mCurrentMaterial.Name)

            End If
        End Using
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub ResetDefaultLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ResetDefaultLinkLabel.LinkClicked
        mCurrentMaterial = mDefaultMaterial.Clone
        Me.SlabMaterialTextBoxX.Text = mCurrentMaterial.Name
        Me.ToolTip1.SetToolTip(SlabMaterialTextBoxX, mCurrentMaterial.Name)
    End Sub

    ''' <summary>
    ''' Returns the working material whatever the dialog result, so callers must check DialogResult
    ''' to tell OK from Cancel.
    ''' </summary>
    Public ReadOnly Property SelectedMaterial As BuildingMaterial
        Get
            Return mCurrentMaterial
        End Get
    End Property

    Private Sub DialogInfoLabelX_Click(sender As Object, e As System.EventArgs) Handles DialogInfoLabelX.Click

    End Sub
End Class
