' Edits the flex duct sag and compression defaults held in a FlexDuctSettings object. Initialize
' picks the compressed or uncompressed scheme list from the saved scheme. It then binds the combo
' box's SelectedValue and the integer input's Value to the settings. Toggling the check box swaps
' the combo's list, shows or hides the percentage input and resets the scheme. Initialize must run
' before any toggle, because the handler writes to currentSettings.
Imports Belderio.Duct.ManualD.FlexibleDucting

Namespace ManualD.Fittings.Defaults
Public Class FlexDuctDefaultsControl


    Private uncompressedSchemes As FlexDuctSagCompressionSchemeList = FlexDuctSagCompressionLists.GetFlexDuctUncompressedValues()
    Private compressedSchemes As FlexDuctSagCompressionSchemeList = FlexDuctSagCompressionLists.GetFlexDuctCompressedValues()
    Private currentSettings As FlexDuctSettings
    Private isInitializing As Boolean

    Sub New()
        InitializeComponent()
        ' Items show their Name and yield their SchemeType, which is the value bound to
        ' SagCompressionScheme.
        Me.SagStyleComboBoxEx.DisplayMember = "Name"
        Me.SagStyleComboBoxEx.ValueMember = "SchemeType"
        FlexDuctCompressionIntegerInput.Increment = 10
    End Sub

    Sub Initialize(ByVal isolatedDefaults As FlexDuctSettings)
        ' Assigned first. Setting the check box below can raise CheckedChanged, whose handler
        ' is skipped while initializing so that the saved scheme is kept.
        currentSettings = isolatedDefaults

        isInitializing = True
        Try
            ' Checked only when the compressed list holds the saved scheme; any other scheme
            ' leaves the uncompressed list in use.
            Me.IsCompressedCheckBoxX1.Checked = Me.compressedSchemes.GetByEnum(isolatedDefaults.SagCompressionScheme) IsNot Nothing
        Finally
            isInitializing = False
        End Try
        SetFlexDuctSagCompressionSourceList()

        ' Clearing first lets Initialize run again without a second Value binding, which WinForms
        ' rejects.
        Me.FlexDuctCompressionIntegerInput.DataBindings.Clear()
        Me.FlexDuctCompressionIntegerInput.DataBindings.Add("Value", isolatedDefaults, "CompressionPercent")

        SetCompressionInputVisibility()
    End Sub

    Private Sub SetCompressionInputVisibility()
        FlexDuctCompressionIntegerInput.Visible = IsCompressedCheckBoxX1.Checked
        Me.FlexDuctCompressionLabelX.Visible = IsCompressedCheckBoxX1.Checked
    End Sub

    Private Function GetCurrentSagCompressionDatasource() As Object
        If IsCompressedCheckBoxX1.Checked Then Return compressedSchemes
        Return uncompressedSchemes
    End Function


    Private Sub SetFlexDuctSagCompressionSourceList()
        ' The source is swapped before rebinding, so SelectedValue is matched against the new
        ' list.
        SagStyleComboBoxEx.DataSource = GetCurrentSagCompressionDatasource()
        SagStyleComboBoxEx.DataBindings.Clear()
        SagStyleComboBoxEx.DataBindings.Add("SelectedValue", currentSettings, "SagCompressionScheme")
    End Sub


    Private Sub IsCompressedCheckBoxX1_CheckedChanged(ByVal sender As DevComponents.DotNetBar.Controls.CheckBoxX, ByVal e As System.EventArgs) Handles IsCompressedCheckBoxX1.CheckedChanged
        If isInitializing Then Return

        SetFlexDuctSagCompressionSourceList()
        Me.SetCompressionInputVisibility()
        ' The old scheme belongs to the other list, so the first entry is picked and written back
        ' explicitly.
        Me.SagStyleComboBoxEx.SelectedIndex = 0
        currentSettings.SagCompressionScheme = Me.SagStyleComboBoxEx.SelectedValue

    End Sub
End Class
End Namespace
