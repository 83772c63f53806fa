' Builds the per-room load breakdown table that appears inside a detail section. The constructor
' stores the building, the room, the column widths and the font size. Each time Detail1 is
' formatted, those values become a TableReport, which is assigned to HeatingLoadSubReport. The
' rows come from CSAReportsData.GetCSARoomLoadSummaryList. A Heat Gain column is added only when
' the building's total sensible heat gain is above zero.
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.Reports
Imports Belderio.Heatloss
Partial Public Class CSARoomLoadBreakdownSubReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Dim csabuildingreport As CSABuilding
    Dim csaroom As Room
    ''' <summary>
    ''' Holds the widths of the Name, Heat Loss and Heat Gain columns, in that order. It needs at
    ''' least two entries, and a third when the building has sensible heat gain.
    ''' </summary>
    Dim PageColumnSize() As Single
    Dim tableFontSize As Single
    Const sidemargin As Double = 2.0

    Public Sub New(building As CSABuilding, room As Room, columnsize() As Single, fontsize As Single)
        MyBase.New()
        Me.InitializeComponent()
        csabuildingreport = building
        csaroom = room
        Me.PageColumnSize = columnsize
        Me.tableFontSize = fontsize
    End Sub
    Private Sub PageHeader1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Try
        Catch
            Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try
        Me.HeatingLoadSubReport.Report = GenerateLoadBreakdownReport(csabuildingreport, csaroom).GenerateReport()

    End Sub


    Private Function GenerateLoadBreakdownReport(ByVal csabuilding As Belderio.HeatLoss.CSA2012.CSABuilding, ByVal room As Belderio.HeatLoss.CSA2012.Room) As TableReport

        Dim rep As New Belderio.Reports.TableReport()
        rep = ReportFunctions.FormatTableReport(rep)

        With rep
            .DataSource = CSAReportsData.GetCSARoomLoadSummaryList(csabuilding, room)
            .AddColumn("Name", PageColumnSize(0), "Name", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Heat Loss", PageColumnSize(1), "HeatLoss", DataDynamics.ActiveReports.TextAlignment.Right)
            ' The test uses the building stored by the constructor. With zero or negative total
            ' sensible gain, the table keeps only the Name and Heat Loss columns.
            If csabuildingreport.HeatGain.TotalSensible > Units.UnitPower.Zero Then
                .AddColumn("Heat Gain", PageColumnSize(2), "HeatGain", DataDynamics.ActiveReports.TextAlignment.Right)
            End If
            .ShowHeader = True
            .ShowFooter = False
            .HorizontalPadding = 0.0F
            ' The Name column absorbs whatever width the fixed-size numeric columns leave over.
            .VariableWidthColumn = .Columns(0)
            .MinimumColumnWidth = 0.1
            .DefaultHeaderFont = New System.Drawing.Font("Arial", tableFontSize, System.Drawing.FontStyle.Bold)
            .DefaultCellFont = New System.Drawing.Font("Arial", tableFontSize, System.Drawing.FontStyle.Regular)
        End With
        Return (rep)
    End Function
End Class
