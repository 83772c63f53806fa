' Provides a WinForms user control that edits the default settings of one radiant panel: its
' construction, floor covering, insulation R-value, tubing type, spacing, design delta T, circuit
' target length and warning limit, and fixed or variable delta T mode. Init receives the panel and
' binds the input boxes to its properties. RefreshAttachmentMethods then fills the tubing list
' from the construction's attachment method and binds spacing, and a 3D thumbnail of the
' construction is rendered. Event handlers write user choices back to the panel and raise
' SettingsChanged. Choosing a new construction through the dialog triggers, in order, a tube
' refresh, a target length recalculation and a new thumbnail, while the Show properties toggle
' individual rows.
Imports Belderio.Radiant
Imports Belderio.CAD.Rendering
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.PanelConstructionDialog

''' <summary>
''' Every handler, RefreshAttachmentMethods and UpdateTargetLengths dereference radiantPanel, which
''' only Init assigns, so Init has to run before the user can interact with the control.
''' </summary>
Public Class DefaultPanelSettingsControl

#Region " Private Variables "

    ''' <summary>
    ''' Panel whose properties the input boxes bind to; edits are written to this object directly
    ''' rather than to a copy held by the control.
    ''' </summary>
    Private radiantPanel As Radiant.RadiantPanel

    ''' <summary>
    ''' Entities from the latest thumbnail render, kept after UpdateThumbnailPicture has rotated
    ''' them in place and drawn them.
    ''' </summary>
    Private entityList3D As EntityList3D

    ''' <summary>
    ''' Structure type given to Init; it chooses which subset of panel structures the construction
    ''' dialog lists, and SnowMelt or Generic force the dialog's Standard cooling mode.
    ''' </summary>
    Private panelType As FloorplanStructureType

    ''' <summary>
    ''' Backing flags for ShowMaxLengthRow, ShowTargetLengthRow and ShowEnforceFixedDeltaRow;
    ''' DisableNonWizardFields hides the same controls without changing these flags.
    ''' </summary>
    Private ShowMaxLength As Boolean = True

    Private ShowTargetLength As Boolean = True

    Private ShowDeltaT As Boolean = True

    ''' <summary>
    ''' Backing flags for Show3DPicture and Show3DPictureBorder; the border flag is applied again
    ''' after every thumbnail render.
    ''' </summary>
    Private _showPanelScreenshot As Boolean = False

    Private _showPanelScreenshotBorder As Boolean = False

    Private ShowPanelCoveringRow As Boolean = False

    ''' <summary>
    ''' The shows the insulation row.
    ''' </summary>
    ''' <remarks></remarks>
    Private _ShowInsulationRow As Boolean = False

    ''' <summary>
    ''' Defines what construction list to use when launching the panel construction dialog (Standard / Snow Melt / Outdoor)
    ''' </summary>
    Private _panelDialogCoolingMode As PanelConstructionDialog. _
        PanelDialogCoolingMode = PanelConstructionDialog.PanelDialogCoolingMode.Standard
    ''' <summary>
    ''' Read only by RefreshAttachmentMethods: when true and the panel has tubing in joists, the
    ''' spacing box is disabled and shows In-Joist instead of a bound value.
    ''' </summary>
    Private _lockSpacingForInJoistPanels As Boolean = False

    ''' <summary>
    ''' Category given to Init; it picks the category's default tube in RefreshTubeTypes and selects
    ''' the recommended circuit lengths in UpdateTargetLengths.
    ''' </summary>
    Private projectCategoryEnum As ProjectCategoryEnum

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Set this before Init, or before a construction change, because it is only consulted when
    ''' RefreshAttachmentMethods runs.
    ''' </summary>
    Public Property LockSpacingForInJoistPanels() As Boolean
        Get
            Return _lockSpacingForInJoistPanels
        End Get
        Set(ByVal Value As Boolean)
            _lockSpacingForInJoistPanels = Value
        End Set
    End Property

    ''' <summary>
    ''' Raised after each edit handled here, and also when Init selects a tube programmatically,
    ''' because TubingListCombo_SelectedValueChanged fires for that too.
    ''' </summary>
    Public Event SettingsChanged As EventHandler(Of EventArgs)

#Region " Layout Parameters "

    ''' <summary>
    ''' Gets or sets a value that indicates whether user could modify or if the field is instead locked (auto-generated, defaults to false if unspecified)
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Column Settings")>
    <System.ComponentModel.DefaultValue(False)>
        Public Property UserCustomFieldWidth() As Boolean = False

    ''' <summary>
    ''' Gets or sets the label width
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(0)>
    <System.ComponentModel.Category("Column Settings")>
    Public Property CustomFieldColumnWidth() As Integer
        Get
            Return _CustomFieldColumnWidth
        End Get
        Set(ByVal Value As Integer)
            ' Zero is ignored, so the stored width and the column's size type stay as they were.
            ' For example, setting 120 makes column 0 an absolute 120 pixels wide and the getter
            ' then returns 120; a later 0 leaves both unchanged.
            If Value <> 0 Then
                _CustomFieldColumnWidth = Value
                Me.TableLayoutPanel1.ColumnStyles(0).SizeType = SizeType.Absolute
                Me.TableLayoutPanel1.ColumnStyles(0).Width = Value
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Initializes the projectType and panelSettings objects being edited by the UserControl
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Init(ByVal panelSettings As Radiant.RadiantPanel, ByVal panelType As FloorplanStructureType, ByVal isManualHeatlossProject As Boolean, category As ProjectCategoryEnum)

        ' The tooltip is created on demand so the SetToolTip calls below have a target.
        If ToolTip1 Is Nothing Then
            ToolTip1 = New ToolTip
        End If

        ' The covering box edits the panel's DefaultFloorCovering, is limited to floor
        ' constructions, and gets its current text as its tooltip.
        CoveringInputTextBox.BindValue(panelSettings, "DefaultFloorCovering", CAD.Application.App.AW.MeasureInputTemplates.InsulationInputTemplate)
        CoveringInputTextBox.StructureType = Heatloss.StructureConstructionTypes.Floor
        ToolTip1.SetToolTip(CoveringInputTextBox, CoveringInputTextBox.Text)

        ' Stored here because the construction dialog receives it later.
        IsManualHeatLossProject = isManualHeatlossProject
        projectCategoryEnum = category

        ' radiantPanel is assigned before the tubing list is filled, because selecting a tube
        ' below fires TubingListCombo_SelectedValueChanged, which writes radiantPanel.TubeTypeID.
        Me.radiantPanel = panelSettings
        Me.panelType = panelType

        DefaultPanelTextBox.Text = radiantPanel.PanelStructure.Name
        ToolTip1.SetToolTip(DefaultPanelTextBox, DefaultPanelTextBox.Text)

        ' The attachment method is looked up by the construction's attachment method key, and its
        ' compatible tube types limit the tubing list.
        Dim am As Radiant.AttachmentMethod = _
            LoopCADAddOnBase.RadiantProvider.AttachmentMethods(radiantPanel.PanelStructure.AttachmentMethod)

        'Limit tubing options by attachment method
        Me.TubingListCombo.Items.Clear()
        For Each tubetype As Radiant.TubeType In am.CompatibleTubeTypes
            Me.TubingListCombo.Items.Add(tubetype)
        Next

        Me.TubingListCombo.DisplayMember = "Text" 'tube type Class has text member defined
        Me.TubingListCombo.ValueMember = "ID"

        ' The panel's current tube is kept if the attachment method lists its ID. Otherwise the
        ' method's default tube is selected, and the change handler then writes that tube's ID to
        ' the panel.
        If am.CompatibleTubeTypes.Contains(radiantPanel.TubeTypeID) Then
            Me.TubingListCombo.SelectedItem = am.CompatibleTubeTypes(radiantPanel.TubeTypeID)
        Else
            Me.TubingListCombo.SelectedItem = am.DefaultTubeType
        End If

        Dim spacingInputTemplate As Units.MeasureInputTemplate(Of Units.UnitLength)

        ' In imperial units the spacing template is cloned and given the format 0.#, so a spacing
        ' of 9 shows as 9 and 7.5 as 7.5. The format is set on the object Clone returns, not on
        ' am.IMPSpacingInputTemplate itself. SI units use the attachment method's template as it
        ' is.
        If CAD.Application.App.ApplicationWorkspace.UnitSettings.UnitSystem = Units.UnitSystem.IMP Then

            spacingInputTemplate = am.IMPSpacingInputTemplate
            spacingInputTemplate = CType(spacingInputTemplate.Clone, Units.MeasureInputTemplate(Of Units.UnitLength))
            spacingInputTemplate.MeasureTemplate.FormatString = "0.#"
        Else
            spacingInputTemplate = am.SISpacingInputTemplate
        End If

        ' RefreshAttachmentMethods, called at the end of Init, either rebinds this box the same
        ' way or disables it for in-joist panels.
        SpacingInputBox.BindValue(radiantPanel, "DefaultSpacing", spacingInputTemplate)

        DesignDeltaTCombo.BindValue(radiantPanel, "Heating_DeltaT", LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate)

        'max length
        CircuitLengthTextBox.BindValue(radiantPanel, "TargetLength", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
        ' Target length and warning limit share the circuit length template; UpdateTargetLengths
        ' rebinds both after recomputing them.
        CircuitWarningLimitTextBox.BindValue(radiantPanel, "CircuitWarningLimit", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)

        'DELTA T for BALANCING
        Select Case (radiantPanel.DeltaTMode)
            ' Only the two known modes set the checkbox; any other mode leaves it in its designer
            ' state. When this changes Checked, DeltaTModeCheckbox_CheckedChanged fires, writes
            ' the same mode back and raises SettingsChanged.
            Case Radiant.CircuitDeltaTMode.UseFixedDeltaT
                DeltaTModeCheckbox.Checked = True
            Case Radiant.CircuitDeltaTMode.UseVariableDeltaT
                DeltaTModeCheckbox.Checked = False
        End Select

        ' Edit panel insulation - but only if it's not a read-only layer.
        ' In cases where insulation & covering are bound to a building construction layer (e.g. crawlspace floor) it will be disabled here

        Dim l As Heatloss.BuildingLayer
        Dim rvtemplate As Units.MeasureInputTemplate(Of Units.UnitRValue)

        ' With a joist layer, an Insulation layer inside it is edited with the suspended
        ' insulation template. Without a joist layer, or if no such layer is found, the
        ' construction's primary insulation layer is edited with a template that allows zero.
        If Not radiantPanel.PanelStructure.PanelAssembly.JoistLayer Is Nothing Then
            l = radiantPanel.PanelStructure.PanelAssembly.JoistLayer.InsideLayer.Layers.FindLayerByName("Insulation")
            rvtemplate = LoopCADAddOnBase.MeasureInputTemplates.SuspendedInsulationInputTemplate
            If l Is Nothing Then
                l = radiantPanel.PanelStructure.PrimaryInsulationLayer
                rvtemplate = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplateAllowZero
            End If
        Else
            l = radiantPanel.PanelStructure.PrimaryInsulationLayer
            rvtemplate = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplateAllowZero
        End If

        ' The insulation row appears only when a layer was found, that layer allows editing, and
        ' ShowPanelInsulationRow is on. Read-only layers keep the row hidden and unbound.
        If l Is Nothing = False Then
            If l.AllowEdit = True Then
                Me.InsulationLabelX.Visible = _ShowInsulationRow
                Me.InsulationMeasureInputTextBox.Visible = _ShowInsulationRow
                Me.InsulationMeasureInputTextBox.BindValue(l, "Rv", rvtemplate)
            Else
                Me.InsulationLabelX.Visible = False
                Me.InsulationMeasureInputTextBox.Visible = False
            End If
        Else
            Me.InsulationLabelX.Visible = False
            Me.InsulationMeasureInputTextBox.Visible = False
        End If

        ' Refills the tubing list, keeping the selection made above when it is compatible, and
        ' then either binds the spacing box or locks it as In-Joist depending on
        ' LockSpacingForInJoistPanels.
        RefreshAttachmentMethods()

        ' called from init method
        UpdateThumbnailPicture()

    End Sub

    ''' <summary>
    ''' Use this method when configuring the control to exclude fields that are not needed for estimating / quick estimate mode.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DisableNonWizardFields()
        ' Hides the delta T checkbox, the target length and warning limit boxes and their labels
        ' directly. The Show*Row backing flags keep their values, so their getters still report
        ' these rows as shown.
        Me.DeltaTModeCheckbox.Visible = False
        Me.LabelX1.Visible = False
        Me.CircuitWarningLimitTextBox.Visible = False
        Me.LabelX12.Visible = False
        Me.CircuitLengthTextBox.Visible = False
    End Sub

    ''' <summary>
    ''' Whether the control is part of a Manual Heatloss project.
    ''' </summary>
    ''' <returns></returns>
    Public Property IsManualHeatLossProject As Boolean


    ''' <summary>
    ''' Gets or sets a value that indicates whether the insulation row will be present on the UI
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Show / Hide Rows")>
    <System.ComponentModel.DefaultValue(False)>
          Public Property ShowPanelInsulationRow() As Boolean
        Get
            Return _ShowInsulationRow
        End Get
        Set(ByVal Value As Boolean)
            ' Shows or hides the label and the insulation box together; Init may hide them again
            ' when the layer is missing or read-only.
            _ShowInsulationRow = Value
            Me.InsulationLabelX.Visible = _ShowInsulationRow
            Me.InsulationMeasureInputTextBox.Visible = _ShowInsulationRow
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value that indicates whether the Max Length row will be present on the UI
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Show / Hide Rows")>
   <System.ComponentModel.DefaultValue(True)>
    Public Property ShowMaxLengthRow() As Boolean
        Get
            Return ShowMaxLength
        End Get
        Set(ByVal Value As Boolean)
            ' Toggles the warning limit box together with its label.
            ShowMaxLength = Value
            Me.CircuitWarningLimitTextBox.Visible = ShowMaxLength
            Me.LabelX1.Visible = ShowMaxLength
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value that indicates whether the Target Length row will be present on the UI
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Show / Hide Rows")>
   <System.ComponentModel.DefaultValue(True)>
    Public Property ShowTargetLengthRow() As Boolean
        Get
            Return ShowTargetLength
        End Get
        Set(ByVal Value As Boolean)
            ' Toggles the target length box together with its label.
            ShowTargetLength = Value
            Me.CircuitLengthTextBox.Visible = ShowTargetLength
            Me.LabelX12.Visible = ShowTargetLength
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value that indicates whether the 'Enforce Fixed Delta T check box will be present on the UI
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Show / Hide Rows")>
    <System.ComponentModel.DefaultValue(True)>
   Public Property ShowEnforceFixedDeltaRow() As Boolean
        Get
            Return ShowDeltaT
        End Get
        Set(ByVal Value As Boolean)
            ' Hiding the fixed delta T row also hides its help link and Panel1.
            ShowDeltaT = Value
            Me.DeltaTModeCheckbox.Visible = ShowDeltaT
            Me.DeltaTHelpLink.Visible = ShowDeltaT
            Me.Panel1.Visible = ShowDeltaT
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value that indicates whether the 3D Picture row will be present on the UI
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Show / Hide Rows")>
    <System.ComponentModel.DefaultValue(False)>
      Public Property Show3DPicture() As Boolean
        Get
            Return _showPanelScreenshot
        End Get
        Set(ByVal value As Boolean)
            ' Only toggles visibility. UpdateThumbnailPicture also hides the picture when
            ' rendering fails, and it does not show the picture again when a later render
            ' succeeds.
            _showPanelScreenshot = value
            Me.PictureBox1.Visible = _showPanelScreenshot
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value that indicates whether the 3D Picture border will be present on the UI
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Show / Hide Rows")>
  <System.ComponentModel.DefaultValue(False)>
  Public Property Show3DPictureBorder() As Boolean
        Get
            Return _showPanelScreenshotBorder
        End Get
        Set(ByVal value As Boolean)
            _showPanelScreenshotBorder = value
            ' The same rule UpdateThumbnailPicture applies after each render.
            Me.PictureBox1.BorderStyle = If(_showPanelScreenshotBorder, BorderStyle.FixedSingle, BorderStyle.None)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value that indicates whether the covering row will be present on the UI
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Show / Hide Rows")>
  <System.ComponentModel.DefaultValue(True)>
    Public Property ShowCoveringRow() As Boolean
        Get
            Return ShowPanelCoveringRow
        End Get
        Set(ByVal Value As Boolean)
            ' Shows or hides the covering label and input box together.
            ShowPanelCoveringRow = Value
            Me.CoveringLabelX.Visible = Value
            CoveringInputTextBox.Visible = Value
        End Set
    End Property


    Public Property PanelDialogCoolingMode() As PanelConstructionDialog.PanelDialogCoolingMode
        Set(ByVal Value As PanelConstructionDialog.PanelDialogCoolingMode)
            ' The construction dialog handler overwrites this field with Standard for the SnowMelt
            ' and Generic panel types. After the dialog has opened, the getter can therefore
            ' return Standard even if another mode was set.
            _panelDialogCoolingMode = Value
        End Set
        Get
            Return _panelDialogCoolingMode
        End Get
    End Property

    ''' <summary>
    ''' Renders the panel's construction assembly into a 180 by 120 image, turned by Math.PI radians
    ''' (half a turn) about the Z axis, and puts it in PictureBox1. Any exception while rendering
    ''' hides the picture box. In both cases the border is then set from the border flag.
    ''' </summary>
    Private Sub UpdateThumbnailPicture()
        Try
            Dim gen As New ConstructionRenderer
            entityList3D = gen.Render(radiantPanel.PanelStructure.PanelAssembly)

            entityList3D.ApplyTransform(CAD.Rendering.Entities3D.MatrixTransform.RotationZMatrix(Math.PI))

            Dim bmp As Image = CAD.EyeshotBitmapRenderer3D.RenderToImage(entityList3D, 180, 120, String.Empty)

            Me.PictureBox1.Image = bmp
            'resizing since the parent layout panel likes to resize this picturebox 
            Me.PictureBox1.Size = New Size(180, 110)

        Catch ex As Exception
            Me.PictureBox1.Visible = False
        End Try

        If Me._showPanelScreenshotBorder = True Then
            Me.PictureBox1.BorderStyle = BorderStyle.FixedSingle
        Else
            Me.PictureBox1.BorderStyle = BorderStyle.None
        End If
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Selects the attachment method's default tube for the project category, replacing whatever
    ''' tube was selected; the selection change handler then stores that tube's ID on the panel.
    ''' Called only after a construction change to a different name.
    ''' </summary>
    Private Sub RefreshTubeTypes()
        '
        ' populate list with available tubes - will enable
        '
        Dim attachment_method As Radiant.AttachmentMethod = _
            LoopCADAddOnBase.RadiantProvider.AttachmentMethods(radiantPanel.PanelStructure.AttachmentMethod)

        ' get the best default tube 
        Me.TubingListCombo.SelectedItem = _
            attachment_method.GetDefaultTubeType(projectCategoryEnum)

    End Sub

    ''' <summary>
    ''' Rebuilds the tubing list for the current construction's attachment method and then applies
    ''' either the spacing binding or the in-joist lock.
    ''' </summary>
    Private Sub RefreshAttachmentMethods()

        Dim attachment_method As Radiant.AttachmentMethod = _
            LoopCADAddOnBase.RadiantProvider.AttachmentMethods(radiantPanel.PanelStructure.AttachmentMethod)

        ' The selection is read before Items.Clear, which resets the combo's selection. It is
        ' selected again afterwards if the new attachment method still lists its ID; otherwise the
        ' method's default tube replaces it.
        Dim tt As Radiant.TubeType = _
            CType(Me.TubingListCombo.SelectedItem, Radiant.TubeType)

        ' populate list with available tubes - will enable
        ' Tubing list is dynamically filtered for the selected attachment method and/or category
        Me.TubingListCombo.Items.Clear()

        For Each tubetype As Radiant.TubeType In attachment_method.CompatibleTubeTypes
            Me.TubingListCombo.Items.Add(tubetype)

        Next

        If Not tt Is Nothing Then
            If attachment_method.CompatibleTubeTypes.Contains(tt.ID) = False Then
                Me.TubingListCombo.SelectedItem =
                attachment_method.DefaultTubeType
            Else
                Me.TubingListCombo.SelectedItem = tt
            End If
        Else
            Me.TubingListCombo.SelectedItem =
              attachment_method.DefaultTubeType
        End If

        'enable default spacing if tubing in joist
        If radiantPanel.IsTubingInJoists And LockSpacingForInJoistPanels Then
            ' Spacing is locked only when the panel has tubing in joists and
            ' LockSpacingForInJoistPanels is set. Otherwise the box is enabled and rebound, which
            ' also undoes an earlier In-Joist lock.
            Me.SpacingInputBox.Enabled = False
            Me.SpacingInputBox.DisableAndSetText("In-Joist")
        Else
            Me.SpacingInputBox.Enabled = True
            ' The imperial binding uses a cloned template with the format 0.#, as Init does.
            If CAD.Application.App.ApplicationWorkspace.UnitSettings.UnitSystem = Units.UnitSystem.IMP Then
                Dim rdr_template As Units.MeasureInputTemplate(Of Units.UnitLength) = _
                    CType(attachment_method.IMPSpacingInputTemplate.Clone, Units.MeasureInputTemplate(Of Units.UnitLength))
                rdr_template.MeasureTemplate.FormatString = "0.#"
                SpacingInputBox.BindValue(radiantPanel, "DefaultSpacing", rdr_template)
            Else
                SpacingInputBox.BindValue(radiantPanel, "DefaultSpacing", attachment_method.SISpacingInputTemplate)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces the panel's target length and warning limit with the provider's recommended values
    ''' for the construction, the tube found by TubeTypeID, and the given category, overwriting
    ''' values typed earlier. The recommendation is requested once for each value, and the boxes are
    ''' then rebound so they show the new numbers.
    ''' </summary>
    Public Sub UpdateTargetLengths(ByVal category As ProjectCategoryEnum)
        Dim tt As TubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(radiantPanel.TubeTypeID)

        radiantPanel.TargetLength = LoopCADAddOnBase.RadiantProvider.MaxRecommendedCircuitLength(radiantPanel.PanelStructure, _
            tt, category).TargetLength

        radiantPanel.CircuitWarningLimit = LoopCADAddOnBase.RadiantProvider.MaxRecommendedCircuitLength(radiantPanel.PanelStructure, _
            tt, category).MaxLength

        CircuitLengthTextBox.BindValue(radiantPanel, "TargetLength", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
        CircuitWarningLimitTextBox.BindValue(radiantPanel, "CircuitWarningLimit", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)

    End Sub


    ''' <summary>
    ''' Opens the construction dialog over a list filtered by panel type. AboveGrade and SnowMelt
    ''' each get their own subset, SlabOnGrade and BasementSlab share the slab filter, and every
    ''' other type sees all structures.
    ''' </summary>
    Private Sub DefaultPanelTextBox_ButtonCustomClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DefaultPanelTextBox.ButtonCustomClick

        Using selectPanelDialog = New PanelConstructionDialog
            'application dropdown/filter
            Dim pStructures As Belderio.Radiant.PanelStructureCollection

            Select Case panelType
                Case FloorplanStructureType.AboveGrade
                    pStructures = LoopCADAddOnBase.RadiantProvider.PanelStructures.FilterAboveGrade

                Case FloorplanStructureType.SlabOnGrade, FloorplanStructureType.BasementSlab
                    pStructures = LoopCADAddOnBase.RadiantProvider.PanelStructures.FilterSlab

                Case FloorplanStructureType.SnowMelt
                    pStructures = LoopCADAddOnBase.RadiantProvider.PanelStructures.FilterSnowMelt

                Case Else
                    pStructures = LoopCADAddOnBase.RadiantProvider.PanelStructures
            End Select

            ' The original name and structure are captured before the dialog so the code after it
            ' can tell whether the construction changed and whether the old one had tubing in
            ' joists.
            Dim originalName As String = radiantPanel.PanelStructure.Name
            Dim originalStructure As RadiantPanelStructure = radiantPanel.PanelStructure
            ' Forces Standard mode for these two types, and the field keeps that value for later
            ' calls.
            If panelType = FloorplanStructureType.SnowMelt Or panelType = FloorplanStructureType.Generic Then
                _panelDialogCoolingMode = PanelConstructionDialog.PanelDialogCoolingMode.Standard
            End If
            Dim selectedResult As PanelConstructionDialog.PanelConstructionDialogResult = _
                selectPanelDialog.ShowPanelDialog(Me,
                pStructures,
                    radiantPanel.PanelStructure,
                    radiantPanel.DefaultSpacing,
                    Me.IsManualHeatLossProject,
                    _panelDialogCoolingMode)


            ' Any result other than OK leaves the panel, the controls and the thumbnail unchanged.
            If selectedResult.DialogResult = Windows.Forms.DialogResult.OK Then

                    radiantPanel.PanelStructure = selectedResult.SelectedPanel
                    DefaultPanelTextBox.Text = selectedResult.SelectedPanel.Name

                    ' Spacing is recalculated only when the new construction has no tubing in
                    ' joists and its name differs from the old one, so picking the same
                    ' construction again keeps the current spacing.
                    If Not radiantPanel.PanelStructure.IsTubingInJoists Then
                        If originalName <> selectedResult.SelectedPanel.Name Then

                            'spacing
                            Try
                                ' If any call in this block throws, the rest of the spacing update
                                ' is skipped and the handler continues with the refresh steps
                                ' below.
                                Dim am As AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(radiantPanel.PanelStructure.AttachmentMethod)

                                ' Spacing goes back to the construction default when the
                                ' attachment method demands a reset on selection, or when the
                                ' previous construction had tubing in joists.
                                If am.ForceSpacingResetOnSelection Or originalStructure.IsTubingInJoists Then
                                    am.GetCurrentSpacingInputTemplate(CAD.Application.App.AW.UnitSettings.UnitSystem)
                                    radiantPanel.DefaultSpacing = radiantPanel.PanelStructure.DefaultSpacing

                                    ' This imperial binding has no 0.# format.
                                    ' RefreshAttachmentMethods below rebinds with the formatted
                                    ' clone unless spacing is locked.
                                    If CAD.Application.App.ApplicationWorkspace.UnitSettings.UnitSystem = Units.UnitSystem.IMP Then
                                        SpacingInputBox.BindValue(radiantPanel, "DefaultSpacing", am.IMPSpacingInputTemplate)
                                    Else
                                        SpacingInputBox.BindValue(radiantPanel, "DefaultSpacing", am.SISpacingInputTemplate)
                                    End If


                                Else

                                    ' Otherwise the selected panel's own tubing layer spacing is
                                    ' kept if the attachment method accepts it, and the
                                    ' construction default is used if it does not.
                                    If am.IsSpacingValid(selectedResult.SelectedPanel.TubingLayer.Spacing) Then
                                        radiantPanel.DefaultSpacing = selectedResult.SelectedPanel.TubingLayer.Spacing
                                    Else
                                        radiantPanel.DefaultSpacing = radiantPanel.PanelStructure.DefaultSpacing
                                    End If
                                    If CAD.Application.App.ApplicationWorkspace.UnitSettings.UnitSystem = Units.UnitSystem.IMP Then
                                        SpacingInputBox.BindValue(radiantPanel, "DefaultSpacing", am.IMPSpacingInputTemplate)
                                    Else
                                        SpacingInputBox.BindValue(radiantPanel, "DefaultSpacing", am.SISpacingInputTemplate)
                                    End If
                                End If

                            Catch
                            End Try
                        End If

                    End If

                    ToolTip1.SetToolTip(DefaultPanelTextBox, DefaultPanelTextBox.Text)

                    ' Order matters here. RefreshAttachmentMethods refills the tubes for the new
                    ' attachment method, and on a real change RefreshTubeTypes then picks the
                    ' category default. Its selection handler updates TubeTypeID before
                    ' UpdateTargetLengths reads it.
                    RefreshAttachmentMethods()
                    If originalName <> selectedResult.SelectedPanel.Name Then
                        Me.RefreshTubeTypes()
                    End If

                    UpdateTargetLengths(projectCategoryEnum)

                    ' Raised once for the whole construction change, although tube selection
                    ' changes above may already have raised it.
                    RaiseEvent SettingsChanged(Me, New EventArgs)

                    'update picture box
                    UpdateThumbnailPicture()

                End If

            End Using
    End Sub

    Private Sub TubingListCombo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TubingListCombo.SelectedValueChanged
        ' Fires for programmatic selections too, in Init, RefreshAttachmentMethods and
        ' RefreshTubeTypes, and stores the tube's ID. A Nothing selection leaves TubeTypeID
        ' unchanged but still raises SettingsChanged.
        Dim tt As TubeType = CType(Me.TubingListCombo.SelectedItem, TubeType)
        If Not tt Is Nothing Then
            radiantPanel.TubeTypeID = tt.ID
        End If
        RaiseEvent SettingsChanged(Me, New EventArgs)
    End Sub


    Private Sub CoveringInputTextBox_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles CoveringInputTextBox.ButtonClick
        ' The sender is cast to the construction input box type, so this handler works only for
        ' that kind of control.
        Dim t As Heatloss.UI.BuildingConstructionInputTextBox = CType(sender, Heatloss.UI.BuildingConstructionInputTextBox)

        ' Use the appropiate Heatloss Method
        Dim hm As IHeatlossMethod = LoopCADAddOnBase.HeatlossMethods(True)(CAD.Application.App.AW.CurrentDocument.DesignSettings.HeatlossMethodID)
        ' The construction selector is given the selection controls of the heat loss method chosen
        ' in the current document's design settings. SettingsChanged is raised afterwards whether
        ' or not a construction was picked.
        t.SelectConstruction( _
            Me, _
            CAD.Application.App.AW.MeasureDisplayTemplates, _
            hm.ConstructionSelectionControls, _
            CAD.Application.App.AW.MainAddOn.SettingsPath)

        RaiseEvent SettingsChanged(Me, New EventArgs)

    End Sub

    Private Sub lnkHelpDeltaT_Click(sender As Object, e As EventArgs) Handles DeltaTHelpLink.Click
        ' The topic path is resolved inside the help provider's namespace.
        Dim pagename As String = "/RadiantHeating/Hydronics/Temperature_Drop_Settings_RH.htm"
        Help.ShowHelp(Me, Me.BelderioHelpProvider1.HelpNamespace, HelpNavigator.Topic, pagename)

    End Sub

    ''' <summary>
    ''' Writes the mode straight to the panel. Init's Select Case on DeltaTMode also triggers this
    ''' handler whenever it changes Checked.
    ''' </summary>
    Private Sub DeltaTModeCheckbox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DeltaTModeCheckbox.CheckedChanged
        ' not the cleanest way to change variable value, with respect to the implications elsewhere
        If Me.DeltaTModeCheckbox.Checked = True Then
            radiantPanel.DeltaTMode = CircuitDeltaTMode.UseFixedDeltaT
        Else
            radiantPanel.DeltaTMode = CircuitDeltaTMode.UseVariableDeltaT
        End If

        RaiseEvent SettingsChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Any key press in the construction box opens the selection dialog instead of editing the
    ''' text, so the name can change only through the dialog.
    ''' </summary>
    Private Sub DefaultPanelTextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DefaultPanelTextBox.KeyPress
        DefaultPanelTextBox_ButtonCustomClick(sender, New EventArgs)

    End Sub

#End Region

#Region "Constructors"
    ''' <summary>
    ''' InitializeComponent has to run first because the following lines use designer-created
    ''' controls. The insulation row starts hidden because its flag defaults to False.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' set defaults
        Me.InsulationLabelX.Visible = _ShowInsulationRow
        Me.InsulationMeasureInputTextBox.Visible = _ShowInsulationRow
        ' Makes the help provider show a topic for this control when help is requested.
        Me.BelderioHelpProvider1.SetHelpNavigator(Me, HelpNavigator.Topic)
        Me.BelderioHelpProvider1.SetShowHelp(Me, True)

    End Sub

#End Region

    ''' <summary>
    ''' Fires only on user selection, unlike SelectedValueChanged, so a user's tube choice also
    ''' recomputes the target length and warning limit. TubeTypeID is written here before
    ''' UpdateTargetLengths, so the recalculation uses the new tube whichever event runs first.
    ''' </summary>
    Private Sub TubingListCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles TubingListCombo.SelectionChangeCommitted
        Dim tt As TubeType = CType(Me.TubingListCombo.SelectedItem, TubeType)
        If Not tt Is Nothing Then
            radiantPanel.TubeTypeID = tt.ID
            UpdateTargetLengths(projectCategoryEnum)
        End If
        RaiseEvent SettingsChanged(Me, New EventArgs)

    End Sub

    ''' <summary>
    ''' The spacing value itself reaches the panel through the box's binding; this handler only
    ''' notifies listeners.
    ''' </summary>
    Private Sub SpacingInputBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles SpacingInputBox.SelectionChangeCommitted
        RaiseEvent SettingsChanged(Me, New EventArgs)

    End Sub

    ''' <summary>
    ''' Backing field for CustomFieldColumnWidth; Visual Basic names are case-insensitive, so the
    ''' property's _CustomFieldColumnWidth is this field. A value of 0 means no custom width has
    ''' been set.
    ''' </summary>
    Private _customFieldColumnWidth As Integer = 0
End Class
