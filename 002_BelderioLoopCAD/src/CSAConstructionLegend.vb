' Places the CSA construction legend inside a report. Each time the detail section formats, it
' builds the legend subreport from the stored project document, and it collapses the section when
' the legend is empty.
Imports Belderio.CAD.Document

Imports Belderio.EnumHelper

Partial Public Class CSAConstructionLegend

    Private m_ProjectSummary As Belderio.CAD.Document.CADDocument

    Public Sub New(ByVal project As Belderio.CAD.Document.CADDocument)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_ProjectSummary = project

    End Sub

    Private Sub Details_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Details.Format

        Dim constructionlegendReport As CSAConstructionLegendSubReport = New CSAConstructionLegendSubReport(Me.m_ProjectSummary)
        ' An empty legend has its heights zeroed as well as being hidden, so it leaves no blank
        ' gap on the page.
        If constructionlegendReport.HideReport() = True Then
            ConstructionLegendLabel.Height = 0
            ConstructionLegendLabel.Visible = False
            CSAConstructionLegendSubreport.Height = 0
            CSAConstructionLegendSubreport.Visible = False
            Details.Height = 0
            Details.Visible = False
        Else
            CSAConstructionLegendSubreport.Report = constructionlegendReport
        End If

    End Sub

End Class
