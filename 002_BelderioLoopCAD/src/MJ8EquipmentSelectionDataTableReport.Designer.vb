Partial Class MJ8EquipmentSelectionDataTableReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

    Private WithEvents FormJ1TableImage As DataDynamics.ActiveReports.Picture

    'NOTE: The following procedure is required by the report designer
    '

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJ8EquipmentSelectionDataTableReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.FormJ1TableImage = New DataDynamics.ActiveReports.Picture()
        CType(Me.FormJ1TableImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.FormJ1TableImage})
        Me.Detail1.Height = 7.23125!
        Me.Detail1.Name = "Detail1"
        '
        'FormJ1TableImage
        '
        Me.FormJ1TableImage.Height = 7.2!
        Me.FormJ1TableImage.HyperLink = Nothing
        Me.FormJ1TableImage.ImageData = Nothing
        Me.FormJ1TableImage.Left = 0!
        Me.FormJ1TableImage.Name = "FormJ1TableImage"
        Me.FormJ1TableImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Stretch
        Me.FormJ1TableImage.Top = 0!
        Me.FormJ1TableImage.Width = 7.45!
        '
        'MJ8EquipmentSelectionDataTableReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-wei" &
            "ght: normal; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-styl" &
            "e: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.FormJ1TableImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
