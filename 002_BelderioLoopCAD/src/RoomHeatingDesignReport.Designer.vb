Imports System.ComponentModel
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class RoomHeatingDesignReport
    Inherits ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents FloorplanHeatingDetail As Detail
    Friend WithEvents RoomHeatingDesignGroupHeader As GroupHeader
    Friend WithEvents RoomHeatingDesignGroupFooter As GroupFooter
    Friend WithEvents FloorplanSubReport As SubReport
    Friend WithEvents FloorplanLabel As Label
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
#Region "ActiveReport Designer generated code"
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As Resources.ResourceManager = New Resources.ResourceManager(GetType(RoomHeatingDesignReport))
        Me.FloorplanHeatingDetail = New DataDynamics.ActiveReports.Detail()
        Me.FloorplanSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.FloorplanLabel = New DataDynamics.ActiveReports.Label()
        Me.RoomHeatingDesignGroupHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.RoomHeatingDesignGroupFooter = New DataDynamics.ActiveReports.GroupFooter()
        CType(Me.FloorplanLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'FloorplanHeatingDetail
        '
        Me.FloorplanHeatingDetail.ColumnSpacing = 0.0!
        Me.FloorplanHeatingDetail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.FloorplanSubReport, Me.FloorplanLabel})
        Me.FloorplanHeatingDetail.Height = 0.458333!
        Me.FloorplanHeatingDetail.KeepTogether = True
        Me.FloorplanHeatingDetail.Name = "FloorplanHeatingDetail"
        '
        'FloorplanSubReport
        '
        Me.FloorplanSubReport.CloseBorder = False
        Me.FloorplanSubReport.Height = 0.145!
        Me.FloorplanSubReport.Left = 0.5!
        Me.FloorplanSubReport.Name = "FloorplanSubReport"
        Me.FloorplanSubReport.Report = Nothing
        Me.FloorplanSubReport.ReportName = "SubReport1"
        Me.FloorplanSubReport.Top = 0.24!
        Me.FloorplanSubReport.Width = 9.4375!
        '
        'FloorplanLabel
        '
        Me.FloorplanLabel.Height = 0.1979167!
        Me.FloorplanLabel.HyperLink = Nothing
        Me.FloorplanLabel.Left = 0.0!
        Me.FloorplanLabel.Name = "FloorplanLabel"
        Me.FloorplanLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.FloorplanLabel.Text = "FloorplanLabel"
        Me.FloorplanLabel.Top = 0.0!
        Me.FloorplanLabel.Width = 1.0!
        '
        'RoomHeatingDesignGroupHeader
        '
        Me.RoomHeatingDesignGroupHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label1})
        Me.RoomHeatingDesignGroupHeader.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.FirstDetail
        Me.RoomHeatingDesignGroupHeader.Height = 0.25!
        Me.RoomHeatingDesignGroupHeader.Name = "RoomHeatingDesignGroupHeader"
        '
        'Label1
        '
        Me.Label1.Height = 0.25!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Room Heating Summary"
        Me.Label1.Top = 0.0!
        Me.Label1.Width = 4.625!
        '
        'RoomHeatingDesignGroupFooter
        '
        Me.RoomHeatingDesignGroupFooter.Height = 0.0!
        Me.RoomHeatingDesignGroupFooter.Name = "RoomHeatingDesignGroupFooter"
        '
        'RoomHeatingDesignReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.RoomHeatingDesignGroupHeader)
        Me.Sections.Add(Me.FloorplanHeatingDetail)
        Me.Sections.Add(Me.RoomHeatingDesignGroupFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
                    "nt-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali" &
                    "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.FloorplanLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region
End Class
