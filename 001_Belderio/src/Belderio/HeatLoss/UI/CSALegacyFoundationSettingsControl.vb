' Builds a control with a Basement group and a Slab on grade group, each a two-column table of
' labels and editors, that edits copies of the CSABasement and CSASlab passed to Initialize.
' Initialize must run first: it takes the copies, fills both configuration combos from
' CSABasementTable's lists, binds the R value boxes to the copies and asks the host, through the
' two visibility events, whether each reset link is shown. Combo selections write straight into
' the copies, which the host reads back through CSABasementSettings and CSASlabSettings. Clicking
' a reset link raises an event for the host and then asks about link visibility again.
Imports System.ComponentModel
Imports Belderio.Units
Imports Belderio.UI
Imports Belderio.HeatLoss.CSA

Namespace Belderio.Heatloss.UI
    ''' <summary>
    ''' Edits copies of the CSA F280-M90 basement and slab foundations: each one's configuration
    ''' (its table) and insulation, with links that offer to make them the default.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class CSALegacyFoundationSettingsControl
        Inherits UserControl

        ''' <summary>Asks the host whether the basement reset link is to be shown.</summary>
        Public Event IsResetBasementsLinkVisible(e As CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs)
        ''' <summary>Asks the host whether the slab reset link is to be shown.</summary>
        Public Event IsResetSlabsLinkVisible(e As CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs)
        ''' <summary>Raised when the basement reset link is clicked.</summary>
        Public Event ResetBasementSettingsLinkClicked(e As LinkLabelLinkClickedEventArgs)
        ''' <summary>Raised when the slab reset link is clicked.</summary>
        Public Event ResetSlabSettingsLinkClicked(e As LinkLabelLinkClickedEventArgs)

#Region "Fields"
        ''' <summary>
        ''' Set only by Initialize and Nothing before it, which is why the combo handlers check it
        ''' before writing a selected table.
        ''' </summary>
        Private m_Basement As CSABasement
        Private m_Slab As CSASlab
        Private m_BasementGroup As GroupBox
        Private m_SlabGroup As GroupBox
        ''' <summary>
        ''' Declared WithEvents so the Handles clauses below receive the combos' and links' events.
        ''' </summary>
        Private WithEvents m_BasementTable As ComboBox
        Private WithEvents m_SlabTable As ComboBox
        Private m_WallInsulation As MeasureInputTextBox
        Private m_FloorInsulation As MeasureInputTextBox
        Private m_SlabInsulation As MeasureInputTextBox
        Private WithEvents m_ResetBasement As LinkLabel
        Private WithEvents m_ResetSlab As LinkLabel
#End Region

        ''' <summary>
        ''' Builds the layout once; nothing is shown or bound until Initialize. Both reset links
        ''' start hidden, and only UpdateLinks can show them.
        ''' </summary>
        Public Sub New()
            AutoSize = True
            m_BasementTable = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300}
            m_SlabTable = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300}
            m_WallInsulation = New MeasureInputTextBox
            m_FloorInsulation = New MeasureInputTextBox
            m_SlabInsulation = New MeasureInputTextBox
            m_ResetBasement = New LinkLabel With {.Text = "Make these the default basement settings", .AutoSize = True, .Visible = False}
            m_ResetSlab = New LinkLabel With {.Text = "Make these the default slab settings", .AutoSize = True, .Visible = False}
            ' The empty last label gives the reset link its own row in the field column, below the
            ' editors.
            m_BasementGroup = Group("Basement", {"Configuration:", "Wall insulation:", "Under-floor insulation:", ""}, {m_BasementTable, m_WallInsulation, m_FloorInsulation, m_ResetBasement})
            m_SlabGroup = Group("Slab on grade", {"Configuration:", "Insulation:", ""}, {m_SlabTable, m_SlabInsulation, m_ResetSlab})
            Dim flow As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True, .WrapContents = False, .Dock = DockStyle.Fill}
            flow.Controls.Add(m_BasementGroup)
            flow.Controls.Add(m_SlabGroup)
            Controls.Add(flow)
        End Sub

        ''' <summary>
        ''' Puts labels(i) in column 0 and fields(i) in column 1 of row i, so fields needs at least
        ''' as many entries as labels; the basement group gets four rows and the slab group three.
        ''' </summary>
        Private Shared Function Group(title As String, labels As String(), fields As Control()) As GroupBox
            Dim table As New TableLayoutPanel With {.ColumnCount = 2, .RowCount = labels.Length, .AutoSize = True, .Dock = DockStyle.Fill}
            For i = 0 To labels.Length - 1
                table.Controls.Add(New Label With {.Text = labels(i), .AutoSize = True}, 0, i)
                table.Controls.Add(fields(i), 1, i)
            Next
            Dim g As New GroupBox With {.Text = title, .AutoSize = True}
            g.Controls.Add(table)
            Return g
        End Function

        ''' <summary>The basement as edited.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property CSABasementSettings As CSABasement
            Get
                Return m_Basement
            End Get
        End Property

        ''' <summary>The slab as edited.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property CSASlabSettings As CSASlab
            Get
                Return m_Slab
            End Get
        End Property

        ''' <summary>
        ''' Shows copies of the slab and the basement for editing, R values through
        ''' <paramref name="insulationTemplate"/>; either part can be hidden.
        ''' </summary>
        Public Sub Initialize(slab As CSASlab, basement As CSABasement, insulationTemplate As IMeasureInputTemplate, showSlab As Boolean, showBasement As Boolean)
            ' A Nothing argument gives a new default object; otherwise the editors and combos
            ' write to the object Clone returns rather than to the argument.
            m_Slab = If(slab Is Nothing, New CSASlab, slab.Clone)
            m_Basement = If(basement Is Nothing, New CSABasement, basement.Clone)
            ' The copies must exist before Fill: selecting an item there raises
            ' SelectedIndexChanged, whose handler writes that table back into the copy. When the
            ' copy's table matches no listed name, Fill selects the first table and that one is
            ' written into the copy.
            Fill(m_BasementTable, CSABasementTable.BasementTables, m_Basement.BasementTable)
            Fill(m_SlabTable, CSABasementTable.SlabTables, m_Slab.SlabTable)
            ' Binding is by property name, so these strings must match the property names on
            ' CSABasement and CSASlab.
            m_WallInsulation.BindValue(m_Basement, "WallInsulation", insulationTemplate)
            m_FloorInsulation.BindValue(m_Basement, "FloorInsulation", insulationTemplate)
            m_SlabInsulation.BindValue(m_Slab, "Insulation", insulationTemplate)
            m_BasementGroup.Visible = showBasement
            m_SlabGroup.Visible = showSlab
            ' Runs after the copies are set up, so a host handler deciding visibility can already
            ' read CSABasementSettings and CSASlabSettings.
            UpdateLinks()
        End Sub

        ''' <summary>
        ''' Matches current by TableName, not by reference, so a table object from elsewhere still
        ''' selects its listed entry. With no match, or with current Nothing, the first entry is
        ''' chosen; an empty list leaves nothing selected.
        ''' </summary>
        Private Shared Sub Fill(combo As ComboBox, tables As List(Of CSABasementTable), current As CSABasementTable)
            combo.Items.Clear()
            For Each t In tables
                combo.Items.Add(t)
                If current IsNot Nothing AndAlso t.TableName = current.TableName Then combo.SelectedItem = t
            Next
            If combo.SelectedIndex < 0 AndAlso combo.Items.Count > 0 Then combo.SelectedIndex = 0
        End Sub

        ''' <summary>
        ''' Each question uses fresh event args, and the link's visibility is whatever Visible holds
        ''' after the handlers run; with no handler attached it keeps the args' default.
        ''' </summary>
        Private Sub UpdateLinks()
            Dim b As New CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs
            RaiseEvent IsResetBasementsLinkVisible(b)
            m_ResetBasement.Visible = b.Visible
            Dim s As New CSA2012.CSA2012FoundationSettingsControl.ResetLinkVisibleEventArgs
            RaiseEvent IsResetSlabsLinkVisible(s)
            m_ResetSlab.Visible = s.Visible
        End Sub

        ''' <summary>
        ''' Skips events raised before Initialize and the moment when no item is selected, so the
        ''' copy never receives Nothing as its table.
        ''' </summary>
        Private Sub m_BasementTable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles m_BasementTable.SelectedIndexChanged
            If m_Basement IsNot Nothing AndAlso m_BasementTable.SelectedItem IsNot Nothing Then m_Basement.BasementTable = CType(m_BasementTable.SelectedItem, CSABasementTable)
        End Sub

        Private Sub m_SlabTable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles m_SlabTable.SelectedIndexChanged
            If m_Slab IsNot Nothing AndAlso m_SlabTable.SelectedItem IsNot Nothing Then m_Slab.SlabTable = CType(m_SlabTable.SelectedItem, CSABasementTable)
        End Sub

        ''' <summary>
        ''' The host handles the reset first; asking again afterwards lets it hide the link once
        ''' these settings have become the default.
        ''' </summary>
        Private Sub m_ResetBasement_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles m_ResetBasement.LinkClicked
            RaiseEvent ResetBasementSettingsLinkClicked(e)
            UpdateLinks()
        End Sub

        Private Sub m_ResetSlab_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles m_ResetSlab.LinkClicked
            RaiseEvent ResetSlabSettingsLinkClicked(e)
            UpdateLinks()
        End Sub
    End Class
End Namespace
