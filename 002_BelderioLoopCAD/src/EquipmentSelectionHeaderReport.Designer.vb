<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EquipmentSelectionHeaderReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReports Designer will handle the methods and properties.

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "ActiveReports Designer generated code"

    'ActiveReports Designer will modify the contents of this method.
    'Do not manually modify the contents of this method.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeReport()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EquipmentSelectionHeaderReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.SubReport1 = New DataDynamics.ActiveReports.SubReport()
        Me.SubReport3 = New DataDynamics.ActiveReports.SubReport()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.SubReport1, Me.SubReport3})
        Me.Detail1.Height = 0.3541666!
        Me.Detail1.Name = "Detail1"
        '
        'SubReport1
        '
        Me.SubReport1.CloseBorder = False
        Me.SubReport1.Height = 0.16!
        Me.SubReport1.Left = 0.0!
        Me.SubReport1.Name = "SubReport1"
        Me.SubReport1.Report = Nothing
        Me.SubReport1.ReportName = "SubReport1"
        Me.SubReport1.Top = 0.0!
        Me.SubReport1.Width = 4.0625!
        '
        'SubReport3
        '
        Me.SubReport3.CloseBorder = False
        Me.SubReport3.Height = 0.16!
        Me.SubReport3.Left = 4.302!
        Me.SubReport3.Name = "SubReport3"
        Me.SubReport3.Report = Nothing
        Me.SubReport3.ReportName = "SubReport3"
        Me.SubReport3.Top = 0.0!
        Me.SubReport3.Width = 3.104!
        '
        'EquipmentSelectionHeaderReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-we" &
            "ight: normal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-s" &
            "tyle: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents SubReport1 As DataDynamics.ActiveReports.SubReport
    Private WithEvents SubReport3 As DataDynamics.ActiveReports.SubReport
End Class
