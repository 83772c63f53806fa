<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MJWorksheetTableReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeReport()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJWorksheetTableReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.HTMLTableImage = New DataDynamics.ActiveReports.Picture()
        CType(Me.HTMLTableImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.HTMLTableImage})
        Me.Detail1.Height = 7.2!
        Me.Detail1.Name = "Detail1"
        '
        'HTMLTableImage
        '
        Me.HTMLTableImage.Height = 7.2!
        Me.HTMLTableImage.ImageData = Nothing
        Me.HTMLTableImage.Left = 0!
        Me.HTMLTableImage.Name = "HTMLTableImage"
        Me.HTMLTableImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Stretch
        Me.HTMLTableImage.Top = 0!
        Me.HTMLTableImage.Width = 7.45!
        '
        'MJWorksheetTableReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.Detail1)
        CType(Me.HTMLTableImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents HTMLTableImage As DataDynamics.ActiveReports.Picture


End Class
