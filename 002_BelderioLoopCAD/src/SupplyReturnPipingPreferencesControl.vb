''' <summary>
''' A WinForms user control that edits a SupplyReturnDefaults object in place. Init stores the
''' object, and Initialize then binds the tube-family combo box and, when the provider has straight
''' lengths, the straight-lengths checkbox. When fitting fields are shown and fittings exist,
''' Initialize also builds one label-and-combo row for each fitting group that has more than one
''' family. Every combo selection writes straight back into the shared defaults object and calls
''' UpdateCustomSRSettings, which shows the reset link only while customizations exist.
''' ShowFittingTypePreferenceFields must be set before Init, because only Initialize reads it.
''' </summary>
Public Class SupplyReturnPipingPreferencesControl
    ''' <summary>
    ''' Shared with the caller: the bindings and handlers all write into this same object, and Init
    ''' must set it before anything else reads it.
    ''' </summary>
    Private m_supplyReturnDefaults As CAD.Document.SupplyReturn.SupplyReturnDefaults
    ''' <summary>
    ''' Changing this after Init has no effect until Init runs again.
    ''' </summary>
    Private m_showFittingTypePreferenceFields As Boolean = True
    ''' <summary>
    ''' GROUPNAME is replaced by the group's Text, so a group named "PEX" gets the label "PEX
    ''' Tubing:".
    ''' </summary>
    Private Const FITTING_GROUP_GROUP_LABEL_TEMPLATE As String = "GROUPNAME Tubing:"


    Public Event ResetSRSettings(e As EventArgs)

    ''' <summary>
    ''' Lets column 0 of both panels size itself to its labels.
    ''' </summary>
    Public Sub Init(ByRef supplyReturnDefaults As CAD.Document.SupplyReturn.SupplyReturnDefaults)
        Me.m_supplyReturnDefaults = supplyReturnDefaults
        Initialize()
        SRTableLayoutPanel.ColumnStyles(0).SizeType = SizeType.AutoSize
        SRTableLayoutPanel.PerformLayout()
        TableLayoutPanel1.ColumnStyles(0).SizeType = SizeType.AutoSize
        TableLayoutPanel1.PerformLayout()
    End Sub

    ''' <summary>
    ''' Calls the auto-size overload first and then overrides it, so both panels get the same fixed
    ''' first-column width and their labels line up.
    ''' </summary>
    Public Sub Init(ByRef supplyReturnDefaults As CAD.Document.SupplyReturn.SupplyReturnDefaults, firstColumnWidth As Single)
        Init(supplyReturnDefaults)
        SRTableLayoutPanel.ColumnStyles(0).SizeType = SizeType.Absolute
        SRTableLayoutPanel.ColumnStyles(0).Width = firstColumnWidth
        SRTableLayoutPanel.PerformLayout()
        TableLayoutPanel1.ColumnStyles(0).SizeType = SizeType.Absolute
        TableLayoutPanel1.ColumnStyles(0).Width = firstColumnWidth
        TableLayoutPanel1.PerformLayout()

    End Sub


    Private Sub Initialize()
        Dim headerText As String = String.Empty

        ' Clearing controls and row styles lets Init run again without stacking duplicate fitting
        ' rows.
        SRTableLayoutPanel.Controls.Clear()
        SRTableLayoutPanel.RowStyles.Clear()

        Dim tubeTypes As Radiant.TubeTypeCollection = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypesAll
        TubeFamilyComboBoxEx.DataSource = tubeTypes.TubeFamilies()
        TubeFamilyComboBoxEx.ValueMember = "ID"
        TubeFamilyComboBoxEx.DisplayMember = "Name"
        ' An empty ID falls back to the first family, so the provider must supply at least one
        ' family or Item(0) fails.
        If m_supplyReturnDefaults.SRTubeFamilyID = String.Empty Then
            m_supplyReturnDefaults.SRTubeFamilyID = tubeTypes.TubeFamilies().Item(0).ID
        End If

        TubeFamilyComboBoxEx.SelectedValue = m_supplyReturnDefaults.SRTubeFamilyID


        ' WinForms rejects a second binding to the same "Checked" property, so old bindings are
        ' cleared before a repeated Init.
        IncludeStraightLengthsCheckBoxX.DataBindings.Clear()
        If LoopCADAddOnBase.RadiantProvider.ComponentsData.HasStraightLengths Then
            IncludeStraightLengthsCheckBoxX.Visible = True
            IncludeStraightLengthsCheckBoxX.DataBindings.Add("Checked", m_supplyReturnDefaults, "IncludeStraightLengths")
        Else
            IncludeStraightLengthsCheckBoxX.Visible = False
        End If


        If ShowFittingTypePreferenceFields AndAlso LoopCADAddOnBase.RadiantProvider.ComponentsData.HasSupplyReturnFittings Then
            Dim fittingGroups As Radiant.SupplyReturn.FittingGroup.FittingGroupCollection = tubeTypes.TubeFamilies().FittingGroups
            Dim rowIndex As Integer = 0
            Dim nextTabIndex As Integer
            Dim preferencesCtrl As DevComponents.DotNetBar.LabelX

            ' Row 0 holds the bold header, which spans both columns.
            SRTableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            SRTableLayoutPanel.RowStyles(0).SizeType = SizeType.AutoSize
            headerText = "Default Fitting Settings at Manifold"
            preferencesCtrl = New DevComponents.DotNetBar.LabelX()
            preferencesCtrl.AutoSize = True
            preferencesCtrl.TextAlignment = StringAlignment.Far
            preferencesCtrl.Anchor = AnchorStyles.Left
            preferencesCtrl.Text = headerText
            preferencesCtrl.Font = New Drawing.Font(preferencesCtrl.Font, FontStyle.Bold)
            SRTableLayoutPanel.Controls.Add(preferencesCtrl, 0, 0)
            SRTableLayoutPanel.SetColumnSpan(preferencesCtrl, 2)

            ' Fitting combos follow the checkbox in tab order, one index each.
            nextTabIndex = IncludeStraightLengthsCheckBoxX.TabIndex + 1
            rowIndex = 1
            For Each fittingGroup As Radiant.SupplyReturn.FittingGroup In fittingGroups
                ' A group with no saved preference gets the add-on's default entry, so the
                ' SelectedValue lookup below and the change handler always find one.
                If Not m_supplyReturnDefaults.SRFittingFamilyPrefs.Contains(fittingGroup.ID) Then
                    m_supplyReturnDefaults.SRFittingFamilyPrefs.Add(LoopCADAddOnBase.Instance().GetSupplyReturnDefaults().SRFittingFamilyPrefs(fittingGroup.ID))
                End If


                ' A group with only one family gets no row because there is nothing to choose, but
                ' it still keeps its preference entry.
                If LoopCADAddOnBase.RadiantProvider.ComponentsData.FittingFamiliesForGroup(fittingGroup.ID).Count > 1 Then
                    SRTableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.AutoSize))
                    SRTableLayoutPanel.RowStyles(rowIndex).SizeType = SizeType.AutoSize
                    headerText = FITTING_GROUP_GROUP_LABEL_TEMPLATE.Replace("GROUPNAME", fittingGroup.Text)
                    preferencesCtrl = New DevComponents.DotNetBar.LabelX()
                    preferencesCtrl.AutoSize = True
                    preferencesCtrl.TextAlignment = StringAlignment.Far
                    preferencesCtrl.Anchor = AnchorStyles.Right
                    preferencesCtrl.Text = headerText
                    SRTableLayoutPanel.Controls.Add(preferencesCtrl, 0, rowIndex)


                    Dim cbox As DevComponents.DotNetBar.Controls.ComboBoxEx
                    cbox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
                    SRTableLayoutPanel.Controls.Add(cbox, 1, rowIndex)

                    cbox.DrawMode = DrawMode.OwnerDrawFixed
                    cbox.DropDownStyle = ComboBoxStyle.DropDownList
                    cbox.FormattingEnabled = True
                    cbox.ItemHeight = 14
                    cbox.Size = New Size(358, 20)
                    ' This value is replaced by nextTabIndex once the data source is set.
                    cbox.TabIndex = 85
                    cbox.Width = 358

                    cbox.DataSource = LoopCADAddOnBase.RadiantProvider.ComponentsData.FittingFamiliesForGroup(fittingGroup.ID)
                    ' Key values are matched against the stored FittingFamilyID when SelectedValue
                    ' is assigned.
                    cbox.ValueMember = "Key"
                    cbox.DisplayMember = "Text"
                    cbox.TabIndex = nextTabIndex
                    cbox.SelectedValue = m_supplyReturnDefaults.SRFittingFamilyPrefs(fittingGroup.ID).FittingFamilyID
                    ' The group ID in Tag tells the shared handler which preference to update.
                    cbox.Tag = fittingGroup.ID
                    ' SelectionChangeCommitted fires only on user picks, not when SelectedValue is
                    ' set in code, so building the rows changes nothing.
                    AddHandler cbox.SelectionChangeCommitted, AddressOf PreferencesControl_FittingFamilyIDChanged

                    nextTabIndex += 1
                    rowIndex += 1
                End If
            Next

            ' A trailing fixed 20-pixel spacer row; at this point rowIndex points just past the
            ' last fitting row.
            SRTableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.Absolute))
            SRTableLayoutPanel.RowStyles(rowIndex).SizeType = SizeType.Absolute
            SRTableLayoutPanel.RowStyles(rowIndex).Height = 20
            ' If rowIndex is still 1, no group had a choice to offer. For example, two groups with
            ' one family each leave only the header, so the whole panel is hidden.
            If rowIndex <= 1 Then
                SRTableLayoutPanel.Visible = False
            End If
        End If
        ' Runs last so the link reflects any defaults filled in above.
        UpdateCustomSRSettings()
    End Sub

    Private Sub PreferencesControl_FittingFamilyIDChanged(sender As Object, e As EventArgs)
        Dim cbox As DevComponents.DotNetBar.Controls.ComboBoxEx
        cbox = sender
        ' Tag holds the fitting group ID set in Initialize, and the entry exists because
        ' Initialize added any missing ones.
        m_supplyReturnDefaults.SRFittingFamilyPrefs(cbox.Tag).FittingFamilyID = cbox.SelectedValue
        UpdateCustomSRSettings()
    End Sub

    Private Sub PreferencesControl_SRFamilyIDChanged(sender As Object, e As EventArgs) Handles TubeFamilyComboBoxEx.SelectionChangeCommitted
        Dim cbox As DevComponents.DotNetBar.Controls.ComboBoxEx
        cbox = CType(sender, DevComponents.DotNetBar.Controls.ComboBoxEx)
        ' Tube family changes write straight into the shared defaults; no rebuild of the fitting
        ' rows happens here.
        m_supplyReturnDefaults.SRTubeFamilyID = cbox.SelectedValue
        UpdateCustomSRSettings()
    End Sub

    Private Sub ResetSRLinkLabel_LinkClicked(sender As Object, e As EventArgs) Handles ResetSRLinkLabel.LinkClicked
        ' The control does not reset anything itself; the host must handle ResetSRSettings and
        ' call Init again to refresh the fields.
        RaiseEvent ResetSRSettings(New EventArgs)
    End Sub

    Private Sub UpdateCustomSRSettings()
        ' The reset link is shown only while the defaults differ from what
        ' ResetSupplyReturnCommand treats as standard.
        If ResetSupplyReturnCommand.DoCustomizationsExist(m_supplyReturnDefaults) Then
            ResetSRLinkLabel.Visible = True
        Else
            ResetSRLinkLabel.Visible = False
        End If
    End Sub
    Property ShowFittingTypePreferenceFields As Boolean
        Get
            Return m_showFittingTypePreferenceFields
        End Get
        Set
            m_showFittingTypePreferenceFields = Value
        End Set
    End Property

    Public Property FieldLabelWidth As Integer

    Private Sub SupplyReturnPipingPreferencesControl_Load(sender As Object, e As EventArgs)

    End Sub
End Class
