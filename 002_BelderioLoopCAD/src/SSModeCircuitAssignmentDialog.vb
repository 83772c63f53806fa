' Shows the quick circuits of one manifold location in a grid and lets the user rebuild that
' location's sub-manifold assignment. Init must run before the form is shown. It keeps the
' caller's manifold list, full circuit collection and project, fills the location combo, builds
' the columns and binds the grid to the circuits filtered for the selected location. Changing the
' location rebinds the grid from the same stored collection. The clear link resets and reassigns
' circuits using a per-manifold limit taken from the project's settings. OK and Cancel only set
' DialogResult and hide the form.
Imports Belderio.CAD.Document
Imports Belderio.Library
Imports Belderio.Radiant
Imports System.ComponentModel
Public Class SSModeCircuitAssignmentDialog

    ''' <summary>
    ''' List of Manifold Locations in current project
    ''' </summary>
    ''' <remarks></remarks>
    Private manifoldList As List(Of String)
    ''' <summary>
    ''' All Quick Circuits by Manifold Location
    ''' </summary>
    ''' <remarks></remarks>
    Private quickCircuits As QuickCircuitsCollection
    ''' <summary>
    ''' The host project
    ''' </summary>
    ''' <remarks></remarks>
    Private currentProject As CADDocument

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Precondition: manifolds is not Nothing, because Count is read on it directly. It is only
    ''' read here, never modified. If it is empty, the combo stays empty and CStr of the empty
    ''' selection gives Nothing, which VB's = treats as equal to an empty string, so only circuits
    ''' with an empty location ID are listed.
    ''' </summary>
    Public Sub Init(ByRef manifolds As List(Of String), ByVal allQuickCircuits As QuickCircuitsCollection, ByVal currentManifoldLocation As String, ByVal project As CADDocument)
        'Initialize manifold list
        manifoldList = manifolds
        Dim distinctSortedManifolds As New List(Of String)
        currentProject = project
        'Initialize quick circuits
        quickCircuits = allQuickCircuits
        If manifoldList.Count > 0 Then
            'make a fresh copy of the manifold list
            'so the one we passed to this form is not re-ordered. 
            'It is maintained outside this form, in the calling method, and is used in QD assignment dialog.
            For Each s As String In manifoldList
                ' Linear Contains keeps the first occurrence of each location, so {"B","A","B"}
                ' becomes {"B","A"} and then sorts to {"A","B"}.
                If Not distinctSortedManifolds.Contains(s) Then
                    distinctSortedManifolds.Add(s)
                End If
            Next
            'sort the manifolds in alpha numeric order.
            SortAlphaNum.SortByAlphaNum(distinctSortedManifolds)
            'Populate Manifold Location combo
            For Each s As String In distinctSortedManifolds
                ManifoldsComboBoxEx.Items.Add(s)
            Next
            'Set selected item to current manifold location
            'If it isn't set, then set it to first item in the list
            If Not String.IsNullOrEmpty(currentManifoldLocation) Then
                ManifoldsComboBoxEx.SelectedItem = currentManifoldLocation
            Else
                ' Falls back to the first entry of the caller's unsorted list, not the first
                ' sorted combo item. With {"B","A"} the selection is "B", even though "A" is
                ' listed first.
                ManifoldsComboBoxEx.SelectedItem = manifoldList(0)
            End If
        End If
        'Initialize Grid
        SetupGrid()

        Dim circuits As QuickCircuitsCollection = GetQuickCircuitsByManifold(CStr(ManifoldsComboBoxEx.SelectedItem))
        circuits.SortByManifold()
        Grid.DataSource = circuits
        'Default return result is cancel
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Returns a new collection holding only exact matches of ManifoldLocationID, and an empty
    ''' collection rather than Nothing when no circuit matches. quickCircuits must already be set by
    ''' Init.
    ''' </summary>
    Private Function GetQuickCircuitsByManifold(ByVal manifoldLocationID As String) As QuickCircuitsCollection
        Dim col As New QuickCircuitsCollection
        For Each qc As QuickCircuit In quickCircuits
            If qc.ManifoldLocationID = manifoldLocationID Then
                col.Add(qc)
            End If
        Next
        If col.Count > 0 Then
            col.SortByManifold()
        End If
        Return col
    End Function

    ''' <summary>
    ''' Clearing first means a repeated call does not duplicate columns. With AutoGenerateColumns
    ''' off, only the eight columns below appear, each bound by DataPropertyName to a QuickCircuit
    ''' property. EditOnEnter puts a cell into edit mode as soon as it gets focus.
    ''' </summary>
    Private Sub SetupGrid()
        Grid.Columns.Clear()
        'set it to false
        Grid.AutoGenerateColumns = False
        Grid.EditMode = DataGridViewEditMode.EditOnEnter

        Dim col As DataGridViewTextBoxColumn
        col = New DataGridViewTextBoxColumn
        col.HeaderText = "Circuit"
        col.DataPropertyName = "Name"
        col.Width = 60
        col.Visible = True
        ' Freezing the circuit name keeps it visible while the wider measure columns scroll.
        col.Frozen = True
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.ReadOnly = True
        Grid.Columns.Add(col)

        col = New DataGridViewTextBoxColumn
        col.HeaderText = "Room"
        col.DataPropertyName = "RoomName"
        col.Width = 80
        col.Visible = True
        col.Frozen = False
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.ReadOnly = True
        col.FillWeight = 100
        col.MinimumWidth = 60
        Grid.Columns.Add(col)

        ' Each measure column is built from a template in LoopCADAddOnBase.MeasureInputTemplates
        ' matching its quantity: area, spacing, length, flow or pressure.
        Dim mdvcol1 As New Belderio.UI.MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
        With mdvcol1
            ' Unlike the spacing, flow and head loss columns, this one does not set ReadOnly, so
            ' circuit area stays editable.
            .HeaderText = "Circuit Area"
            .DataPropertyName = "TotalArea"
            .Width = 200
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(mdvcol1)

        Dim mdvcol2 As New Belderio.UI.MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
        With mdvcol2
            .HeaderText = "Average Spacing"
            .DataPropertyName = "AverageSpacing"
            .Width = 100
            .Visible = True
            .Frozen = False
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(mdvcol2)

        Dim mdvcol3 As New Belderio.UI.MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
        With mdvcol3
            ' Total Length does not set ReadOnly either, so it is editable.
            .HeaderText = "Total Length"
            .DataPropertyName = "TotalLength"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(mdvcol3)

        Dim mdvcol4 As New Belderio.UI.MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
        With mdvcol4
            .HeaderText = "Flowrate"
            .DataPropertyName = "Flow"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
            .ReadOnly = True
        End With
        Grid.Columns.Add(mdvcol4)

        Dim mdvcol5 As New Belderio.UI.MeasureDataViewColumn(LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
        With mdvcol5
            .HeaderText = "Head Loss"
            .DataPropertyName = "HeadLoss"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
            .ReadOnly = True
        End With
        Grid.Columns.Add(mdvcol5)

        Dim mdvcol6 As New DataGridViewTextBoxColumn
        With mdvcol6
            ' Sub-Manifold is a plain text column left editable and bound to DisplayManifoldID.
            .HeaderText = "Sub-Manifold"
            .DataPropertyName = "DisplayManifoldID"
            .Width = 100
            .Visible = True
            .Frozen = False
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .FillWeight = 100
            .MinimumWidth = 60
        End With
        Grid.Columns.Add(mdvcol6)
    End Sub

    ''' <summary>
    ''' Gives read-only cells a gray background, so the editable columns (area, length,
    ''' sub-manifold) stand out.
    ''' </summary>
    Private Sub Grid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles Grid.CellFormatting
        ' Any exception while resolving the column, row or cell is swallowed, and the cell keeps
        ' its default style.
        Try
            Dim col As DataGridViewColumn = Grid.Columns(e.ColumnIndex)
            Dim row As DataGridViewRow = Grid.Rows(e.RowIndex)
            Dim cell As DataGridViewCell = row.Cells(e.ColumnIndex)
            If cell.ReadOnly Then
                ' Opaque light gray: alpha 255, with each colour channel at 230.
                e.CellStyle.BackColor = Color.FromArgb(255, 230, 230, 230)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh filtered collection for the committed location. The grid never holds circuits
    ''' from more than one location at a time.
    ''' </summary>
    Private Sub ComboBoxEx1_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManifoldsComboBoxEx.SelectionChangeCommitted
        Grid.DataSource = GetQuickCircuitsByManifold(CStr(ManifoldsComboBoxEx.SelectedItem))
        Grid.Refresh()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ' Hidden, not disposed, so the same instance and its state remain after the dialog
        ' returns.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub ClearSubManifoldsLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSubManifoldsLinkLabel.Click
        'Based on the currently selected manifold location id
        Dim allCircuits As QuickCircuitsCollection = CType(Grid.DataSource, QuickCircuitsCollection)
        Dim settings As ManifoldSettings
        ' Snow-melt projects take their manifold type and limits from the snow-melt defaults
        ' instead of the standard manifold defaults.
        If currentProject.RadiantDesignDefaults.IsSnowMeltProject = True Then
            settings = currentProject.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings
        Else
            settings = currentProject.RadiantDesignDefaults.DefaultManifoldSettings
        End If
        ' The manifold type, project and settings determine how many circuits one manifold may
        ' hold, and that limit drives the reassignment below.
        Dim MaxCircuits As Integer = LoopCADAddOnBase.Instance().GetMaxCircuitsPerManifold(settings.TypeID, currentProject, settings)
        ' Custom IDs are cleared before assignment, so every circuit in the location is
        ' redistributed, not only those without a custom sub-manifold.
        allCircuits.ClearCustomManifoldIDs()
        QuickDesignRadiantCalcs.AssignCircuitsToManifolds(allCircuits, CStr(ManifoldsComboBoxEx.SelectedItem), MaxCircuits)
        allCircuits.SortByManifold()
        ' Rebinds from quickCircuits so the grid shows the new DisplayManifoldID values in sorted
        ' order.
        Grid.DataSource = GetQuickCircuitsByManifold(CStr(ManifoldsComboBoxEx.SelectedItem))
        Grid.Refresh()


    End Sub
End Class
