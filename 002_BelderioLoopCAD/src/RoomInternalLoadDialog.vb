Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Edits one room's Manual J internal loads (occupants, plants and appliances) with the internal
''' loads control; OK writes them to the room, Cancel leaves the room as it was.
''' </summary>
Public Class RoomInternalLoadDialog
    Inherits Form

#Region "Fields"
    Private m_Room As Room
    Private ReadOnly m_LoadsControl As New MJInternalLoadsControl
    Private WithEvents m_OKButton As New Button
    Private ReadOnly m_CancelButton As New Button
#End Region

#Region "Constructors"
    ''' <summary>The dialog with the loads control over the OK and Cancel buttons.</summary>
    Public Sub New()
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        m_OKButton.Text = "OK"
        m_CancelButton.Text = "Cancel"
        m_CancelButton.DialogResult = DialogResult.Cancel
        buttons.Controls.Add(m_CancelButton)
        buttons.Controls.Add(m_OKButton)
        m_LoadsControl.Dock = DockStyle.Fill
        Controls.Add(m_LoadsControl)
        Controls.Add(buttons)
        AcceptButton = m_OKButton
        CancelButton = m_CancelButton
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(Math.Max(m_LoadsControl.Width, 300), m_LoadsControl.Height + buttons.Height)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>The room whose internal loads are edited; its loads show in the control when set.</summary>
    Public Property Room As Room
        Get
            Return m_Room
        End Get
        Set(value As Room)
            m_Room = value
            If value IsNot Nothing Then m_LoadsControl.ReadProperties(value.MJInternalLoads)
        End Set
    End Property
#End Region

#Region "Event handlers"
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_OKButton.Click
        If m_Room IsNot Nothing Then m_LoadsControl.ApplyProperties(m_Room.MJInternalLoads)
        DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
