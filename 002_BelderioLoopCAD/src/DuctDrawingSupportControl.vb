''' <summary>
''' The tool window of the pipe and duct drawing operation: whether the next run is drawn as
''' flexible piping (a spline through the picked points) or straight. SettingChanged is raised
''' when the choice changes.
''' </summary>
Public Class DuctDrawingSupportControl
    Inherits UserControl

#Region "Fields"
    Private WithEvents m_FlexCheckBox As New CheckBox With {.Text = "Draw flexible piping", .AutoSize = True, .Dock = DockStyle.Top}
#End Region

#Region "Events"
    ''' <summary>Raised when a drawing setting changed.</summary>
    Public Event SettingChanged As EventHandler
#End Region

    Public Sub New()
        Controls.Add(m_FlexCheckBox)
        AutoSize = True
    End Sub

    ''' <summary>True when runs are drawn as flexible piping.</summary>
    Public Property DrawFlexPiping As Boolean
        Get
            Return m_FlexCheckBox.Checked
        End Get
        Set(value As Boolean)
            m_FlexCheckBox.Checked = value
        End Set
    End Property

    Private Sub m_FlexCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles m_FlexCheckBox.CheckedChanged
        RaiseEvent SettingChanged(Me, EventArgs.Empty)
    End Sub

End Class
