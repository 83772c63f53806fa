' Builds the baseline CSA validation test report from the heat-loss library, renders it to HTML
' and shows it in a form titled CSA Validation Report.
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units


Public Class TestCSAValidationCommand
    Inherits CommandBase


    Public Sub New()

    End Sub

    ''' <summary>Command name</summary>
    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Run CSA Validation Tests - Library"
        End Get
    End Property

    Public Overrides Sub Execute()

        Dim html As String
        Dim report As ReportGroup


        html = String.Empty

        report = CSAValidationTests.BaselineTestReport()

        html = HTMLReportRenderer.Render(report)


        ' The Using block disposes the form once ShowHTML returns.
        Using f As New HTMLForm
            f.ShowHTML(html, "CSA Validation Report")
        End Using


    End Sub


End Class
