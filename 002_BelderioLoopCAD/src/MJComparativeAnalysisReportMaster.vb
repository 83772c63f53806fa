' Master report for the comparative analysis. It sets its title and subtitle. On detail format, it
' builds the comparative analysis and equipment selection subreports from JBuilding, which must be
' set before the report formats. The group footer shows a warnings subreport when the building
' carries flags. The group header is hidden.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.ManualJ

Partial Public Class MJComparativeAnalysisReport

    Public Sub New()
        InitializeComponent()
        MyBase.ReportTitle = "MJ8 Comparative Analysis"
        MyBase.ReportSubTitle = "Manual J8 Load Calculation"

    End Sub

    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format

        MJ8ComparativeAnalysisSubReport.Report = New MJComparativeAnalysisTableReport(JBuilding)
        MJ8EquipmentSelectionDataSubReport.Report = New MJ8EquipmentSelectionDataTableReport(JBuilding)

    End Sub

    Private Sub GroupFooter1_Format(sender As Object, e As EventArgs) Handles GroupFooter1.Format

        ' Height is zeroed as well as visibility turned off, so the hidden section leaves no blank
        ' space.
        Me.GroupHeader1.Height = 0
        Me.GroupHeader1.Visible = False

        If _JBuilding.Flags.Count > 0 Then
            Me.GroupFooter1.Visible = True
            WarningsSubReport.Report = New WarningsFooterPortrait(_JBuilding)
        Else
            Me.GroupFooter1.Height = 0
            Me.GroupFooter1.Visible = False
        End If

    End Sub

    Private _JBuilding As JBuilding
    Public Property JBuilding As JBuilding
        Get
            Return _JBuilding
        End Get
        Set(value As JBuilding)
            _JBuilding = value
        End Set
    End Property

End Class
