<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSASummarySheetTableReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It may be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSASummarySheetTableReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.CSASheetTableImage = New DataDynamics.ActiveReports.Picture
        CType(Me.CSASheetTableImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.CSASheetTableImage})
        Me.Detail1.Height = 7.23125!
        Me.Detail1.Name = "Detail1"
        '
        'CSASheetTableImage
        '
        Me.CSASheetTableImage.Height = 7.2!
        Me.CSASheetTableImage.HyperLink = Nothing
        Me.CSASheetTableImage.ImageData = Nothing
        Me.CSASheetTableImage.Left = 0.0!
        Me.CSASheetTableImage.Name = "CSASheetTableImage"
        Me.CSASheetTableImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Stretch
        Me.CSASheetTableImage.Top = 0.0!
        Me.CSASheetTableImage.Width = 7.45!
        '
        'ActiveReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; f" & _
                        "ont-weight: normal; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style" & _
                        ": italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.CSASheetTableImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents CSASheetTableImage As DataDynamics.ActiveReports.Picture
End Class
