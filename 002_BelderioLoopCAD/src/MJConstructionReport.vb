' Lays out a Manual J construction report: the collection of construction summaries becomes the
' report's data source, and each time the detail section is formatted it titles the section with
' the next summary's type and embeds a table subreport listing that summary's constructions. A
' shared index, advanced once per detail pass, ties each pass to its summary, so the passes must
' follow collection order. The group header forces a page break when it would start too low on the
' page.
Imports Belderio.HeatLoss.ManualJ

Public Class MJConstructionReport

#Region "    Constructor"

    Public Sub New(ByVal building As JBuilding, ByVal constructions As System.Collections.ObjectModel.Collection(Of MJConstructionSummaryCollection), ByVal bool As Boolean)

        ' This call is required by the ActiveReports Designer.
        InitializeReport()

        ' Add any initialization after the InitializeReport() call.
        Me.m_jbuilding = building
        Me.m_constructions = constructions

        Me.DataSource = Me.m_constructions
        ' Chooses between a U-value and an R-value column in every construction table built later.
        Me.ShowUValue = bool

    End Sub
#End Region

#Region "  Properties"

    Public Property ShowUValue As Boolean = False

#End Region

#Region "   Member Data"

    Private m_jbuilding As JBuilding
    ''' <summary>
    ''' Position of the summary the next detail pass will render; it starts at zero and is only ever
    ''' increased.
    ''' </summary>
    Private m_index As Integer
    Private m_constructions As System.Collections.ObjectModel.Collection(Of MJConstructionSummaryCollection)
    ''' <summary>
    ''' Margin subtracted from the page height before comparing the group header position; with a
    ''' page height of 11, a header at Y 9.5 exceeds 9.0 and is pushed to a new page.
    ''' </summary>
    Const DESIGNTEMPINDENT As Double = 2.0R

#End Region

#Region "   Report Events"

    Private Sub Detail1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format

        ' With an empty collection no indexing is attempted and the detail section stays blank.
        If Me.m_constructions.Count > 0 Then

            Me.lblConstructionType.Text = m_constructions(m_index).Type
            Me.ConstructionSubReport.Report = GetConstructionTableReport().GenerateReport()

            ' Advancing only after the subreport is built from the same index keeps the title and
            ' the table pointing at one summary.
            Me.m_index += 1

        End If

    End Sub

    Private Function GetConstructionTableReport() As Belderio.Reports.TableReport

        Try

            Dim table As Belderio.Reports.TableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.TableReport)

            With table
                .DataSource = Me.m_constructions(m_index).Constructions
                .AddColumn("Code", 1.5, "Code")
                .AddColumn("Description", 4.0, "Description")
                If ShowUValue Then
                    .AddColumn("U-Value", 0.5, "UValue", DataDynamics.ActiveReports.TextAlignment.Right)
                Else
                    .AddColumn("R-Value", 0.5, "RValue", DataDynamics.ActiveReports.TextAlignment.Right)
                End If

                .AddColumn("Area", 0.5, "Area", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Heating", 1.0, "Heating", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Cooling", 1.0, "Cooling", DataDynamics.ActiveReports.TextAlignment.Right)
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0.0
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold)
                .DefaultCellFont = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)

            End With

            Return table

        Catch

            ' Any failure while building the table yields Nothing instead of propagating out of
            ' the report event.
            Return Nothing

        End Try

    End Function

    Private Sub GroupHeader1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader1.Format

        'always start the type title on top of new page
        Try

            If Me.GroupHeader1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - DESIGNTEMPINDENT Then

                Me.GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.Before

            Else

                Me.GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.None

            End If

        Catch

            ' If the position or page height cannot be read, the header flows on without a break.
            Me.GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.None

        End Try

    End Sub

#End Region

End Class
