Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.Units
Imports Belderio.Units.Templates

''' <summary>
''' The settings of one floorplan (level) on the floorplans settings tab and in the floorplan
''' properties dialog: its name, kind of level, wall height and thickness and how the back losses of
''' its radiant panels count; the level below and the space above are shown as the building stacks
''' them. The controls are those of FloorplanSettingsControlx's designer. Edits stay in the control
''' until ApplyChanges writes them to the floorplan.
''' </summary>
Friend Class FloorplanSettingsControl2
    Inherits FloorplanSettingsControlx

#Region "Fields"
    Private m_Floorplan As FloorplanDrawing
    Private m_IsChanged As Boolean
    Private m_Loading As Boolean
    Private m_IsPropertyDialogMode As Boolean
#End Region

#Region "Events"
    ''' <summary>Raised when the edits of every floorplan on the tab should be applied.</summary>
    Public Event ApplyAllFloorplans As EventHandler
    ''' <summary>Raised when the floorplans on the tab should be read again (one was deleted).</summary>
    Public Event RefreshFloorplans As EventHandler
    ''' <summary>Raised when the edits should be applied and the floorplans read again (the kind of level changed).</summary>
    Public Event ApplyAndRefresh As EventHandler
#End Region

#Region "Properties"
    ''' <summary>In the properties dialog the floorplan cannot be deleted from here.</summary>
    Public Property IsPropertyDialogMode As Boolean
        Get
            Return m_IsPropertyDialogMode
        End Get
        Set(value As Boolean)
            m_IsPropertyDialogMode = value
            DeleteLabel.Visible = Not value
        End Set
    End Property

    ''' <summary>True when a value was edited since Init or the last ApplyChanges.</summary>
    Public ReadOnly Property IsChanged As Boolean
        Get
            Return m_IsChanged
        End Get
    End Property
#End Region

#Region "Reading"
    ''' <summary>Shows the settings of drawing (a floorplan); edits start unchanged.</summary>
    Public Sub Init(drawing As CADDrawing)
        m_Floorplan = TryCast(drawing, FloorplanDrawing)
        RefreshUI()
    End Sub

    ''' <summary>Reads the floorplan's settings into the controls again, dropping unapplied edits.</summary>
    Public Sub RefreshUI()
        If m_Floorplan Is Nothing Then Return
        m_Loading = True
        Try
            Dim templates = TryCast(App.AW.MeasureInputTemplates, InputTemplates)
            If templates IsNot Nothing Then
                WallHeightInputBox.Template = templates.CeilingHeightInputTemplate
                WallThicknessInputBox.Template = templates.GenericLengthTemplate
            End If
            NameLabel.Text = m_Floorplan.FloorplanLetter & " - " & m_Floorplan.Name
            NameTextBox.Text = m_Floorplan.Name

            FloorplanTypeComboBox.Items.Clear()
            For Each kind In StructureTypes()
                FloorplanTypeComboBox.Items.Add(New StructureTypeItem(kind))
            Next
            FloorplanTypeComboBox.SelectedIndex = StructureTypes().IndexOf(m_Floorplan.StructureType)

            WallHeightInputBox.Value = m_Floorplan.Settings.WallHeight
            WallThicknessInputBox.Value = m_Floorplan.Settings.WallThickness

            BacklossModeCombo.Items.Clear()
            For Each mode As BackLossMode In [Enum].GetValues(GetType(BackLossMode))
                BacklossModeCombo.Items.Add(mode)
            Next
            BacklossModeCombo.SelectedItem = m_Floorplan.BacklossMode
            IncludeBackLossesCheckBox.Checked = m_Floorplan.BacklossMode <> BackLossMode.None
            IncludeBacklossCheckbox2.Checked = IncludeBackLossesCheckBox.Checked

            SpaceBelowCombo.Items.Clear()
            SpaceBelowCombo.Items.Add(If(m_Floorplan.FloorplanBelow Is Nothing, "None", m_Floorplan.FloorplanBelow.Name))
            SpaceBelowCombo.SelectedIndex = 0
            SpaceBelowCombo.Enabled = False
            SpaceAboveCombo.SelectedIndex = If(m_Floorplan.FloorplanAbove Is Nothing, 1, 0)
            SpaceAboveCombo.Enabled = False
            ShowRowsForKind(m_Floorplan.StructureType)
        Finally
            m_Loading = False
        End Try
        m_IsChanged = False
    End Sub

    ''' <summary>The kinds of level, each once (Crawl is another name of CrawlSpace).</summary>
    Private Shared Function StructureTypes() As List(Of FloorplanStructureType)
        Return [Enum].GetValues(GetType(FloorplanStructureType)).Cast(Of FloorplanStructureType)().Distinct().ToList()
    End Function

    ''' <summary>
    ''' A snow melt plan has no walls and no building back losses; the crawl space wall height,
    ''' depth below grade, joist spacing, covering and heating type rows have no floorplan value to
    ''' show and stay hidden.
    ''' </summary>
    Private Sub ShowRowsForKind(kind As FloorplanStructureType)
        Dim isSnowMelt As Boolean = (kind = FloorplanStructureType.Snow_Melt)
        For Each c As Control In {WallHeightLabel, WallHeightInputBox, WallthicknessLabel, WallThicknessInputBox,
                                  IncludeBackLossesCheckBox, IncludeBacklossCheckbox2, BacklossModeCombo, LabelX4,
                                  SpaceBelowLabelX, SpaceBelowCombo, SpaceAboveLabelX, SpaceAboveCombo}
            c.Visible = Not isSnowMelt
        Next
        For Each c As Control In {BelowWallHeightLabelX, BelowWallHeightInputBox, DepthBelowGradeLabelX, DepthBelowGradeMeasureInputTextBox,
                                  JoistSpacingLabelX, JoistSpacingMeasureInputComboBox, LabelX5, CoveringInputTextBox,
                                  HeatingTypeLabel, HeatingTypeCombo}
            c.Visible = False
        Next
    End Sub

    ''' <summary>A kind of level shown in words.</summary>
    Private Class StructureTypeItem
        Public ReadOnly Kind As FloorplanStructureType
        Public Sub New(kind As FloorplanStructureType)
            Me.Kind = kind
        End Sub
        Public Overrides Function ToString() As String
            Return System.Text.RegularExpressions.Regex.Replace(Kind.ToString().Replace("_", " "), "(?<=[a-z])(?=[A-Z])", " ")
        End Function
    End Class
#End Region

#Region "Editing"
    Private Sub Edited(sender As Object, e As EventArgs) Handles NameTextBox.TextChanged, WallHeightInputBox.ValueChanged,
            WallThicknessInputBox.ValueChanged, BacklossModeCombo.SelectedIndexChanged
        If Not m_Loading Then m_IsChanged = True
    End Sub

    ''' <summary>The two back loss check boxes are one setting: off is no back loss, on is worked out.</summary>
    Private Sub BacklossCheck_Changed(sender As Object, e As EventArgs) Handles IncludeBackLossesCheckBox.CheckedChanged, IncludeBacklossCheckbox2.CheckedChanged
        If m_Loading Then Return
        Dim include As Boolean = CType(sender, DevComponents.DotNetBar.Controls.CheckBoxX).Checked
        m_Loading = True
        IncludeBackLossesCheckBox.Checked = include
        IncludeBacklossCheckbox2.Checked = include
        If Not include Then
            BacklossModeCombo.SelectedItem = BackLossMode.None
        ElseIf BacklossModeCombo.SelectedItem Is Nothing OrElse CType(BacklossModeCombo.SelectedItem, BackLossMode) = BackLossMode.None Then
            BacklossModeCombo.SelectedItem = BackLossMode.Auto
        End If
        m_Loading = False
        m_IsChanged = True
    End Sub

    ''' <summary>Another kind of level shows other rows, so the tab applies the edits and reads the floorplans again.</summary>
    Private Sub FloorplanTypeComboBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles FloorplanTypeComboBox.SelectionChangeCommitted
        If m_Loading Then Return
        m_IsChanged = True
        If IsPropertyDialogMode Then
            ShowRowsForKind(CType(FloorplanTypeComboBox.SelectedItem, StructureTypeItem).Kind)
        Else
            RaiseEvent ApplyAndRefresh(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the floorplan from the project, as one undo step, after the user agrees; a project
    ''' keeps at least one floorplan.
    ''' </summary>
    Private Sub DeleteLabel_MarkupLinkClick(sender As Object, e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles DeleteLabel.MarkupLinkClick
        Dim doc = App.AW.CurrentDocument
        If m_Floorplan Is Nothing OrElse doc Is Nothing Then Return
        If doc.Floorplans.Count <= 1 Then
            MessageBox.Show("A project keeps at least one floorplan.", "Delete Floorplan", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If MessageBox.Show("Delete floorplan " & m_Floorplan.Name & " and everything drawn on it?", "Delete Floorplan",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Return
        RaiseEvent ApplyAllFloorplans(Me, EventArgs.Empty)
        App.AW.BeginTransaction("Delete Floorplan")
        doc.Floorplans.Remove(m_Floorplan)
        App.AW.CommitTransaction()
        RaiseEvent RefreshFloorplans(Me, EventArgs.Empty)
    End Sub
#End Region

#Region "Applying"
    ''' <summary>
    ''' Writes the edits to the floorplan (an empty name keeps the old one; a wall value that is
    ''' not a length is not written); nothing when nothing changed.
    ''' </summary>
    Public Sub ApplyChanges()
        If m_Floorplan Is Nothing OrElse Not m_IsChanged Then Return
        m_Floorplan.OpenForWrite()
        If NameTextBox.Text.Trim() <> "" Then m_Floorplan.Name = NameTextBox.Text.Trim()
        Dim kind = TryCast(FloorplanTypeComboBox.SelectedItem, StructureTypeItem)
        If kind IsNot Nothing Then m_Floorplan.StructureType = kind.Kind
        Dim height = TryCast(WallHeightInputBox.Value, Measure(Of UnitLength))
        If height IsNot Nothing Then m_Floorplan.Settings.WallHeight = height
        Dim thickness = TryCast(WallThicknessInputBox.Value, Measure(Of UnitLength))
        If thickness IsNot Nothing Then m_Floorplan.Settings.WallThickness = thickness
        If BacklossModeCombo.SelectedItem IsNot Nothing Then m_Floorplan.BacklossMode = CType(BacklossModeCombo.SelectedItem, BackLossMode)
        m_IsChanged = False
        NameLabel.Text = m_Floorplan.FloorplanLetter & " - " & m_Floorplan.Name
    End Sub
#End Region

End Class
