' Prints one section per glazing group: each section shows the group's type as a heading and a
' table subreport listing that group's glazings. The constructor binds the group collection as the
' report's data source. Detail1_Format then reads the group at _glazingIndex, builds its table
' through CreateGlazingTable and advances the index, so the index must stay in step with the
' detail passes. GroupHeader1_Format decides separately whether the header starts a new page.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Reports
Imports Belderio.Units

Partial Public Class CSAGlazingReport
  Inherits DataDynamics.ActiveReports.ActiveReport


#Region "Fields"
  Private _building As CSABuilding

  ''' <summary>
  ''' Position in _glazingGroups of the group the next detail pass prints; only Detail1_Format
  ''' advances it and nothing in this class resets it.
  ''' </summary>
  Private _glazingIndex As Integer
  Private _glazingGroups As System.Collections.ObjectModel.Collection(Of CSAGlazingSummaryCollection)
  ''' <summary>
  ''' Distance from the page height, in the units GetCurrentPageHeight returns, inside which the
  ''' group header is pushed to a new page.
  ''' </summary>
  Private Const PageBreakMargin As Double = 2.0

#End Region

#Region "Constructors"
  Public Sub New(ByVal building As CSABuilding, ByVal glazings As System.Collections.ObjectModel.Collection(Of CSAGlazingSummaryCollection))
    Me.InitializeComponent()
    Me._building = building
    Me._glazingGroups = glazings

    Me.DataSource = Me._glazingGroups
  End Sub
#End Region


#Region "Methods"

  Private Sub Detail1_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail1.Format
    ' With an empty collection, indexing at 0 would fail, so the label and subreport keep their
    ' designed contents.
    If Me._glazingGroups.Count > 0 Then
      Me.lblGlazingType.Text = Me._glazingGroups(Me._glazingIndex).Type
      ' The table is built before the increment because CreateGlazingTable reads the group at the
      ' current index.
      Me.GlazingSubReport.Report = Me.CreateGlazingTable.GenerateReport
      Me._glazingIndex += 1
    End If
  End Sub

  Private Function CreateGlazingTable() As Belderio.Reports.TableReport
    Try
      Dim tableReport1 As TableReport = ReportFunctions.FormatTableReport(New TableReport)
      With tableReport1

        .DataSource = Me._glazingGroups(Me._glazingIndex).Glazings

        .AddColumn("Description", 4.4!, "Description", DataDynamics.ActiveReports.TextAlignment.Left)
        .AddColumn("Exposure", 0.6!, "Exposure", DataDynamics.ActiveReports.TextAlignment.Right)
        .AddColumn("R-Value", 0.5!, "RValue", DataDynamics.ActiveReports.TextAlignment.Right)
        .AddColumn("SHGC", 0.5!, "SHGC", DataDynamics.ActiveReports.TextAlignment.Right)
        .AddColumn("Area", 0.5!, "Area", DataDynamics.ActiveReports.TextAlignment.Right)
        .AddColumn("Heating", 1.0!, "Heating", DataDynamics.ActiveReports.TextAlignment.Right)
        ' A Cooling column is added only when the building's total sensible heat gain is above
        ' zero; otherwise the table has six columns.
        If Me._building.HeatGain.TotalSensible > UnitPower.Zero Then .AddColumn("Cooling", 1.0!, "Cooling", DataDynamics.ActiveReports.TextAlignment.Right)
        .ShowHeader = True
        .ShowFooter = False
        .HorizontalPadding = 0.0!
        ' The Description column is the variable-width one, so it absorbs any width left over from
        ' the fixed columns.
        .VariableWidthColumn = .Columns(0)
        .MinimumColumnWidth = 0.1!
        .DefaultHeaderFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Bold)
        .DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)

      End With
      Return tableReport1
    Catch
      Throw
    End Try

  End Function

#End Region

  Private Sub GroupHeader1_Format(sender As Object, e As EventArgs) Handles GroupHeader1.Format
    Try
      ' Starts a new page when the header would begin within PageBreakMargin of the page height,
      ' keeping it off the page bottom.
      If Me.GroupHeader1.CurrentLocation.Y > Belderio.Reports.ReportFunctions.GetCurrentPageHeight(Me) - PageBreakMargin Then
        Me.GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.Before
      Else
        Me.GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.None
      End If
    Catch
      Me.GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.None
    End Try
  End Sub


End Class
