''' <summary>
''' Builds a sub-report that shows foundation heat-loss summaries as a table, followed by a legend.
''' The constructor stores the building and the summary collection. When the detail section is
''' formatted, it first decides whether to start a new page and then generates the table from the
''' collection. When the group footer is formatted, it attaches a legend built from the same
''' collection. Both the table and the legend are skipped when the collection is empty.
''' </summary>
Public Class CSAFoundationsSubReport

	Public Sub New(building As Belderio.HeatLoss.CSA2012.CSABuilding, foundations As CSAFoundationSummaryCollection)

		Me.InitializeReport()
		mcsaBuildingValue = building
		mcsafoundationsummarycollection = foundations

	End Sub

	Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
		Try
			' A page break is forced when the section would start within PageBottomMargin of the
			' page height.
			If Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - PageBottomMargin Then
				Detail1.NewPage = DataDynamics.ActiveReports.NewPage.Before
			Else
				Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
			End If
		Catch
			Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
		End Try

		' With an empty collection the sub-report keeps no table.
		If mcsafoundationsummarycollection.Count > 0 Then
			FoundationSubReport.Report = FoundationReport().GenerateReport
		End If

	End Sub

    Private Function FoundationReport() As Belderio.Reports.TableReport
		Try
            Dim foundationReportValue = ReportFunctions.FormatTableReport(New Belderio.Reports.TableReport)

            With foundationReportValue
                .DataSource = mcsafoundationsummarycollection
                ' Each column binds by name to a property of the collection's items.
                .AddColumn("ID", 0.3F, "CodeItem", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Code", 0.8F, "CSACode", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Description", 2.2F, "ConstructionType", DataDynamics.ActiveReports.TextAlignment.Left)
                .AddColumn("Area", 0.7F, "AreaString", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Heat Loss", 1.0F, "HeatlossString", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Options", 3.5F, "Options", DataDynamics.ActiveReports.TextAlignment.Left)

                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0.0F

                ' The narrow ID column absorbs width changes but never shrinks below 0.1.
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1F

                .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold)
                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
            End With

			Return foundationReportValue

		Catch
			Throw
		End Try

	End Function

	Private Sub ItemFooter_Format(sender As Object, e As EventArgs) Handles GroupFooter1.Format

		If mcsafoundationsummarycollection.Count > 0 Then
			FoundationLegendSubReport.Report = New CSAConstructionLegendSubReport(mcsafoundationsummarycollection)
		End If

	End Sub

	Private mcsaBuildingValue As Belderio.HeatLoss.CSA2012.CSABuilding
	Private mcsafoundationsummarycollection As CSAFoundationSummaryCollection
	''' <summary>
	''' Subtracted from the page height in Detail1_Format to set the page-break threshold.
	''' </summary>
	Private Const PageBottomMargin As Double = 2
End Class
