' Lays out one report section per construction type. The report's data source is the collection
' passed to the constructor. Each detail band labels the next entry and fills a subreport with a
' table of that entry's constructions. A shared index advances once per band, so bands must format
' in collection order.
Imports System.Collections.ObjectModel
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Reports
Imports Belderio.Units
Imports DataDynamics.ActiveReports

Public Class CSAConstructionReport

    Private CSABuilding As CSABuilding

    Private ConstructionSummaries As Collection(Of CSAConstructionSummaryCollection)
    ''' <summary>
    ''' Position of the summary that the next detail band shows; the table builder reads it, so it
    ''' may only advance after the table is built.
    ''' </summary>
    Private constructionIndex As Integer = 0

    Private Const columSpacing As Double = 2

    Public Sub New(ByVal building As CSABuilding, ByVal constructions As Collection(Of CSAConstructionSummaryCollection))
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.CSABuilding = building
        Me.ConstructionSummaries = constructions
        Me.DataSource = Me.ConstructionSummaries
    End Sub

    ''' <summary>
    ''' The table is built before the index is incremented because BuildConstructionSummaryTable
    ''' reads the current entry; with an empty collection nothing is set.
    ''' </summary>
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        If Me.ConstructionSummaries.Count > 0 Then
            Me.lblConstructionType.Text = Me.ConstructionSummaries(Me.constructionIndex).Type
            Me.ConstructionSubReport.Report = BuildConstructionSummaryTable.GenerateReport
            Me.constructionIndex += 1
        End If

    End Sub

    Private Function BuildConstructionSummaryTable() As Belderio.Reports.TableReport

        Try
            Dim report As Belderio.Reports.TableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.TableReport)
            With report
                .DataSource = Me.ConstructionSummaries(Me.constructionIndex).Constructions
                .AddColumn("Description", 5.5F, "Description", TextAlignment.Left)
                .AddColumn("R-Value", 0.5F, "RValue", TextAlignment.Right)
                .AddColumn("Area", 0.5F, "Area", TextAlignment.Right)
                .AddColumn("Heating", 1.0F, "Heating", TextAlignment.Right)
                ' The cooling column appears only when the building has a sensible heat gain above
                ' zero, so the fixed widths total 7.5 without it and 8.5 with it.
                If Me.CSABuilding.HeatGain.TotalSensible > UnitPower.Zero Then .AddColumn("Cooling", 1.0F, "Cooling", TextAlignment.Right)
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0
                .VariableWidthColumn = .Columns(0) ' The first column be variable width
                .MinimumColumnWidth = 0.1F
                .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold)
                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
            End With
            Return report
        Catch ex As Exception
            Return Nothing
        End Try


    End Function

    Private Sub GroupHeader1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader1.Format
        Try
            ' Breaks to a new page when the header starts within 2 of the page bottom: with a page
            ' height of 11, a header at 9.5 breaks (9.5 > 9) and one at 8.5 stays; any error keeps
            ' it on the current page.
            If Me.GroupHeader1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - 2 Then
                Me.GroupHeader1.NewPage = NewPage.Before

            Else
                Me.GroupHeader1.NewPage = NewPage.None
            End If
        Catch
            Me.GroupHeader1.NewPage = NewPage.None

        End Try
    End Sub
End Class
