Imports Belderio.CAD.Document

''' <summary>
''' Edits a copy of an area's circuit layout settings (spacing, number of circuits, pattern,
''' offsets ...). The area keeps its settings; on OK the caller takes NewSettings.
''' </summary>
Public Class CircuitLayoutSettingsDialog
    Inherits Form

#Region "Fields"
    Private m_NewSettings As CircuitLayoutSettings
    Private ReadOnly m_Grid As New PropertyGrid With {.Font = TwoTabPropertyControl.GridFont}
    Private ReadOnly m_OkButton As New Button
    Private ReadOnly m_CancelButton As New Button
#End Region

    Public Sub New()
        Me.Text = "Circuit Settings"
        Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 440)
        Me.ShowInTaskbar = False

        m_Grid.Dock = DockStyle.Fill
        m_Grid.ToolbarVisible = False
        m_Grid.PropertySort = PropertySort.Alphabetical

        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        m_CancelButton.Text = "Cancel"
        m_CancelButton.DialogResult = DialogResult.Cancel
        m_OkButton.Text = "OK"
        m_OkButton.DialogResult = DialogResult.OK
        buttons.Controls.Add(m_CancelButton)
        buttons.Controls.Add(m_OkButton)

        Me.Controls.Add(m_Grid)
        Me.Controls.Add(buttons)
        Me.AcceptButton = m_OkButton
        Me.CancelButton = m_CancelButton
    End Sub

    ''' <summary>The settings as edited (a copy; Nothing before the dialog is shown).</summary>
    Public ReadOnly Property NewSettings As CircuitLayoutSettings
        Get
            Return m_NewSettings
        End Get
    End Property

    ''' <summary>Shows the settings of the area for editing; the area's name is in the title.</summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal settings As CircuitLayoutSettings, ByVal area As ICircuitLayoutArea) As DialogResult
        m_NewSettings = If(settings IsNot Nothing, settings.Clone(), New CircuitLayoutSettings)
        Dim named = TryCast(area, CADObjectBase)
        If named IsNot Nothing AndAlso Not String.IsNullOrEmpty(named.Name) Then Me.Text = "Circuit Settings - " & named.Name
        ' Lengths are shown and typed in the program's units, as in the radiant calculator.
        m_Grid.SelectedObject = Dialogs.RadiantPanelCalculator.MeasureTextProvider.ShowAsText(m_NewSettings)
        Return MyBase.ShowDialog(owner)
    End Function

End Class
