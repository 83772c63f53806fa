Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.Radiant
Imports Belderio.Radiant.ISO11855
Imports Belderio.Units

''' <summary>
''' Lets the user pick a radiant panel construction from a list of structures: each shows its
''' category, description, attachment, default spacing and the R-values above and below the tubing
''' (in manual heat loss projects the panel insulation the manual method uses), and the panel's
''' heating KH value at the spacing in use; in heating and cooling mode also its cooling KH value.
''' </summary>
Public Class PanelConstructionDialog
    Inherits Form

#Region "Types"
    ''' <summary>Which outputs the dialog shows: heating only, or heating and cooling.</summary>
    Public Enum PanelDialogCoolingMode
        Standard = 0
        HeatCool = 1
    End Enum

    ''' <summary>How the dialog closed and the structure picked (Nothing when cancelled).</summary>
    Public Class PanelConstructionDialogResult
        ''' <summary>OK when a structure was picked.</summary>
        Public Property DialogResult As DialogResult
        ''' <summary>The structure picked.</summary>
        Public Property SelectedPanel As RadiantPanelStructure
    End Class
#End Region

#Region "Fields"
    Private ReadOnly m_List As New ListBox
    Private ReadOnly m_Details As New TextBox
    Private ReadOnly m_OK As New Button
    Private ReadOnly m_Cancel As New Button
    Private m_Spacing As Measure(Of UnitLength)
    Private m_IsManualHeatloss As Boolean
    Private m_Mode As PanelDialogCoolingMode
#End Region

#Region "Construction"
    ''' <summary>Makes the dialog: the list on the left, the details of the selected structure on the right.</summary>
    Public Sub New()
        Me.Text = "Select Panel Construction"
        Me.Size = New Size(760, 480)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False
        m_List.Dock = DockStyle.Left
        m_List.Width = 320
        m_List.DisplayMember = "Name"
        m_Details.Dock = DockStyle.Fill
        m_Details.Multiline = True
        m_Details.ReadOnly = True
        m_Details.ScrollBars = ScrollBars.Vertical
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        m_Cancel.Text = "Cancel"
        m_Cancel.DialogResult = DialogResult.Cancel
        m_OK.Text = "OK"
        m_OK.DialogResult = DialogResult.OK
        buttons.Controls.Add(m_Cancel)
        buttons.Controls.Add(m_OK)
        Me.Controls.Add(m_Details)
        Me.Controls.Add(m_List)
        Me.Controls.Add(buttons)
        Me.AcceptButton = m_OK
        Me.CancelButton = m_Cancel
        AddHandler m_List.SelectedIndexChanged, AddressOf List_SelectedIndexChanged
        AddHandler m_List.DoubleClick, Sub() If m_List.SelectedItem IsNot Nothing Then Me.DialogResult = DialogResult.OK
    End Sub
#End Region

#Region "Showing"
    ''' <summary>
    ''' Shows structures (by category, then name) with current selected, and returns how the
    ''' dialog closed and the structure picked.
    ''' </summary>
    Public Function ShowPanelDialog(owner As IWin32Window, structures As PanelStructureCollection, current As RadiantPanelStructure,
                                    spacing As Measure(Of UnitLength), isManualHeatloss As Boolean, coolingMode As PanelDialogCoolingMode) As PanelConstructionDialogResult
        m_Spacing = spacing
        m_IsManualHeatloss = isManualHeatloss
        m_Mode = coolingMode
        m_List.Items.Clear()
        For Each p In structures.OrderBy(Function(s) s.Category).ThenBy(Function(s) s.Name)
            m_List.Items.Add(p)
            If current IsNot Nothing AndAlso p.ID = current.ID Then m_List.SelectedItem = p
        Next
        If m_List.SelectedItem Is Nothing AndAlso m_List.Items.Count > 0 Then m_List.SelectedIndex = 0

        Dim result As New PanelConstructionDialogResult
        result.DialogResult = Me.ShowDialog(owner)
        If result.DialogResult = DialogResult.OK Then result.SelectedPanel = TryCast(m_List.SelectedItem, RadiantPanelStructure)
        If result.SelectedPanel Is Nothing Then result.DialogResult = DialogResult.Cancel
        Return result
    End Function

    Private Sub List_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim panel = TryCast(m_List.SelectedItem, RadiantPanelStructure)
        m_OK.Enabled = panel IsNot Nothing
        m_Details.Text = If(panel Is Nothing, String.Empty, DetailsText(panel, m_Spacing, m_IsManualHeatloss, m_Mode))
    End Sub

    ''' <summary>
    ''' The details of panel: category, description, attachment, default spacing, the R-value
    ''' above the tubing and below it (in a manual heat loss project, the panel insulation instead),
    ''' and the KH values at spacing (the panel's default spacing when none is given) with the first
    ''' tube the panel takes; cooling only in heating and cooling mode.
    ''' </summary>
    Friend Shared Function DetailsText(panel As RadiantPanelStructure, spacing As Measure(Of UnitLength), isManualHeatloss As Boolean, mode As PanelDialogCoolingMode) As String
        Dim lines As New List(Of String)
        lines.Add(panel.Name)
        If panel.Category <> "" Then lines.Add("Category: " & panel.Category)
        If panel.Description <> "" AndAlso panel.Description <> panel.Name Then lines.Add(panel.Description)
        If panel.AttachmentMethod <> "" Then lines.Add("Attachment: " & panel.AttachmentMethod)
        Dim useSpacing = If(spacing, panel.DefaultSpacing)
        If useSpacing IsNot Nothing Then lines.Add("Tube spacing: " & useSpacing.ToString(UnitLength.Inches, "0.#") & " in")
        lines.Add("R above tubing: " & panel.RvAboveTubingLayer.ToString(UnitRValue.R, "0.00"))
        If isManualHeatloss Then
            lines.Add("Panel insulation: " & panel.ManualModePanelInsulation.ToString(UnitRValue.R, "0.00"))
        Else
            lines.Add("R below tubing: " & panel.RvBelowTubingLayer.ToString(UnitRValue.R, "0.00"))
        End If

        Dim tube = FirstTubeFor(panel)
        If tube IsNot Nothing AndAlso useSpacing IsNot Nothing AndAlso panel.TubingLayer IsNot Nothing Then
            Dim calc As New FloorCalculations
            Dim noCovering As Measure(Of UnitRValue) = 0 * UnitRValue.R
            lines.Add("KH heating (" & tube.ShortText & "): " & calc.KH_Heating(panel, tube, useSpacing, noCovering).ToString(UnitUValue.USI, "0.00") & " W/m²·K")
            If mode = PanelDialogCoolingMode.HeatCool Then
                lines.Add("KH cooling (" & tube.ShortText & "): " & calc.KH_Cooling(panel, tube, useSpacing, noCovering).ToString(UnitUValue.USI, "0.00") & " W/m²·K")
            End If
        End If
        Return String.Join(vbCrLf, lines)
    End Function

    ''' <summary>The first of the provider's tubes panel takes; Nothing without a provider.</summary>
    Private Shared Function FirstTubeFor(panel As RadiantPanelStructure) As TubeType
        Dim provider = LoopCADAddOnBase.RadiantProvider
        If provider Is Nothing Then Return Nothing
        For Each tube As TubeType In provider.TubeTypes
            If panel.CompatibleWithAllTubeTypes OrElse panel.CompatibleTubeTypeIDs.Contains(tube.ID) Then Return tube
        Next
        Return Nothing
    End Function
#End Region

End Class

''' <summary>
''' Opens the panel construction dialog for an area of a project: the structures offered are those
''' for the area's kind of level (slabs, floors above grade, snow melt, or all), the spacing is the
''' area's, and a manual heat loss project shows the panel insulation.
''' </summary>
Public Class PanelConstructionDialogController

#Region "Properties"
    ''' <summary>The area's tube spacing, shown with the KH values; Nothing for each panel's default.</summary>
    Public Property CurrentSpacing As Measure(Of UnitLength)

    ''' <summary>The structure picked; Nothing until the dialog closes with OK.</summary>
    Public Property SelectedPanelStructure As RadiantPanelStructure
#End Region

#Region "Showing"
    ''' <summary>Shows the dialog for an area of document on a level of kind structureType.</summary>
    Public Function ShowDialog(owner As IWin32Window, document As CADDocument, panelStructure As RadiantPanelStructure,
                               structureType As FloorplanStructureType, coolingMode As PanelConstructionDialog.PanelDialogCoolingMode) As DialogResult
        SelectedPanelStructure = Nothing
        Dim isManual As Boolean = document IsNot Nothing AndAlso document.DesignSettings.HeatlossMethodID = Belderio.HeatLoss.Manual.Manual.MethodID
        Using dialog As New PanelConstructionDialog
            Dim result = dialog.ShowPanelDialog(owner, StructuresFor(LoopCADAddOnBase.RadiantProvider.PanelStructures, structureType),
                                                panelStructure, CurrentSpacing, isManual, coolingMode)
            If result.DialogResult = DialogResult.OK Then SelectedPanelStructure = result.SelectedPanel
            Return result.DialogResult
        End Using
    End Function

    ''' <summary>
    ''' The structures for a level of kind structureType: slabs for slab levels, floors for levels
    ''' above grade, snow melt structures for snow melt, all of them otherwise.
    ''' </summary>
    Friend Shared Function StructuresFor(all As PanelStructureCollection, structureType As FloorplanStructureType) As PanelStructureCollection
        Select Case structureType
            Case FloorplanStructureType.AboveGrade
                Return all.FilterAboveGrade
            Case FloorplanStructureType.SlabOnGrade, FloorplanStructureType.BasementSlab
                Return all.FilterSlab
            Case FloorplanStructureType.SnowMelt
                Return all.FilterSnowMelt
            Case Else
                Return all
        End Select
    End Function
#End Region

End Class
