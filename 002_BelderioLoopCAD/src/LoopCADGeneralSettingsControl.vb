Partial Public Class LoopCADGeneralSettingsControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Overrides Sub ApplyProperties()
        MyBase.ApplyProperties()
    End Sub

    Public Overrides Sub UpdateProperties()
        MyBase.UpdateProperties()

        ' Runs after the base refresh, so the panel stays hidden every time.
        Me.DesignTasksPanel.Visible = False
    End Sub

End Class
