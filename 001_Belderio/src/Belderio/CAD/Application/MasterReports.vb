Imports Belderio.CAD.Document
Imports DataDynamics.ActiveReports

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The frame every printed report of a project shares: a page header with the report's title
    ''' and subtitle and the project's name and number, and a page footer with the legend, the
    ''' disclaimer, the product that made it and the page number. Reports built on it add their own
    ''' sections in between.
    ''' </summary>
    Public MustInherit Class MasterReportBase
        Inherits ActiveReport

#Region "Fields"
        Private m_Project As CADDocument
        Private m_PageNumber As Integer
        Friend WithEvents PageHeader As PageHeader
        Friend WithEvents PageFooter As PageFooter
        Protected Friend TitleLabel As Label
        Protected Friend SubTitleLabel As Label
        Protected Friend ProjectLabel As Label
        Protected Friend LegendLabel As Label
        Protected Friend DisclaimerLabel As Label
        Public PageFooterLabel As Label
#End Region

        ''' <summary>A report of the current document, paperWidth inches wide.</summary>
        Protected Sub New(ByVal paperWidth As Single, ByVal paperHeight As Single, ByVal orientation As DataDynamics.ActiveReports.Document.PageOrientation)
            Me.New(App.AW.CurrentDocument, paperWidth, paperHeight, orientation)
        End Sub

        ''' <summary>A report of project, paperWidth inches wide.</summary>
        Protected Sub New(ByVal project As CADDocument, ByVal paperWidth As Single, ByVal paperHeight As Single, ByVal orientation As DataDynamics.ActiveReports.Document.PageOrientation)
            m_Project = project
            PageSettings.PaperWidth = paperWidth
            PageSettings.PaperHeight = paperHeight
            PageSettings.Orientation = orientation
            PageSettings.Margins.Left = 0.5
            PageSettings.Margins.Right = 0.5
            PageSettings.Margins.Top = 0.5
            PageSettings.Margins.Bottom = 0.5
            PrintWidth = paperWidth - 1.0F

            PageHeader = New PageHeader With {.Name = "PageHeader", .Height = 0.75!}
            TitleLabel = NewLabel("TitleLabel", 0, 0, PrintWidth, 0.3!, "font-size: 14pt; font-weight: bold")
            SubTitleLabel = NewLabel("SubTitleLabel", 0, 0.3!, PrintWidth, 0.2!, "font-size: 10pt")
            ProjectLabel = NewLabel("ProjectLabel", 0, 0.5!, PrintWidth, 0.2!, "font-size: 9pt")
            PageHeader.Controls.AddRange(New ARControl() {TitleLabel, SubTitleLabel, ProjectLabel})

            PageFooter = New PageFooter With {.Name = "PageFooter", .Height = 0.6!}
            LegendLabel = NewLabel("LegendLabel", 0, 0, PrintWidth, 0.2!, "font-size: 7pt")
            DisclaimerLabel = NewLabel("DisclaimerLabel", 0, 0.2!, PrintWidth, 0.2!, "font-size: 6pt")
            PageFooterLabel = NewLabel("PageFooterLabel", 0, 0.4!, PrintWidth, 0.2!, "font-size: 7pt")
            PageFooter.Controls.AddRange(New ARControl() {LegendLabel, DisclaimerLabel, PageFooterLabel})

            Sections.Add(PageHeader)
            Sections.Add(PageFooter)
        End Sub

        Private Shared Function NewLabel(ByVal name As String, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single, ByVal style As String) As Label
            Dim result As New Label
            result.Name = name
            result.Left = left
            result.Top = top
            result.Width = width
            result.Height = height
            result.Style = style
            Return result
        End Function

#Region "Properties"
        ''' <summary>The project the report is about.</summary>
        Public Property Project As CADDocument
            Get
                Return m_Project
            End Get
            Set(ByVal value As CADDocument)
                m_Project = value
            End Set
        End Property

        ''' <summary>The title at the top of each page.</summary>
        Public Property ReportTitle As String = ""
        ''' <summary>The line under the title.</summary>
        Public Property ReportSubTitle As String = ""
        ''' <summary>Notes explaining the report's marks, at the bottom of each page.</summary>
        Public Property Legend As String = ""
        ''' <summary>The disclaimer at the bottom of each page.</summary>
        Public Property Disclaimer As String = ""
        ''' <summary>The disclaimer that applies to all the program's reports, printed after Disclaimer.</summary>
        Public Property GeneralDisclaimer As String = ""
        ''' <summary>A note printed at the start of each page's footer line, before the product that made the report.</summary>
        Public Property AdditionalFooter As String = ""
        ''' <summary>False when the report's body is left blank while the program runs on an evaluation licence.</summary>
        Public Property ShowWhenInTrialMode As Boolean = True
        ''' <summary>The version of the price list the report's prices come from, printed on the footer line when set.</summary>
        Public Property PricingVersion As String = ""

        ''' <summary>The page being laid out, from 1.</summary>
        Public ReadOnly Property PageNumber As Integer
            Get
                Return m_PageNumber
            End Get
        End Property
#End Region

#Region "Page header and footer"
        ''' <summary>The height in inches of a line of the footer's texts (7 pt and less).</summary>
        Private Const FooterLineHeight As Single = 0.13!

        Private Sub MasterReportBase_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart
            m_PageNumber = 0
            ' A label does not grow, so the footer's texts stand one under the other, each as high as
            ' its lines, and the footer as high as they are.
            Dim top As Single = 0
            For Each pair In {(LegendLabel, Legend), (DisclaimerLabel, Disclaimer & GeneralDisclaimer), (PageFooterLabel, AdditionalFooter & " ")}
                pair.Item1.Top = top
                pair.Item1.Height = If(String.IsNullOrEmpty(pair.Item2), 0, pair.Item2.Split({vbCrLf, vbLf}, StringSplitOptions.None).Length * FooterLineHeight)
                top += pair.Item1.Height
            Next
            PageFooter.Height = Math.Max(top, 0.2!)
            If Not ShowWhenInTrialMode AndAlso App.AW.Info.IsTrial Then
                For Each s As Section In Sections
                    If s IsNot PageHeader AndAlso s IsNot PageFooter Then s.Visible = False
                Next
            End If
        End Sub

        Private Sub PageHeader_Format(ByVal sender As Object, ByVal e As EventArgs) Handles PageHeader.Format
            m_PageNumber += 1
            TitleLabel.Text = ReportTitle
            SubTitleLabel.Text = ReportSubTitle
            SubTitleLabel.Visible = Not String.IsNullOrEmpty(ReportSubTitle)
            If m_Project IsNot Nothing Then
                Dim parts = {m_Project.Header.Name, m_Project.Header.Number}.Where(Function(s) Not String.IsNullOrEmpty(s))
                ProjectLabel.Text = String.Join(" - ", parts)
            Else
                ProjectLabel.Text = ""
            End If
        End Sub

        Private Sub PageFooter_Format(ByVal sender As Object, ByVal e As EventArgs) Handles PageFooter.Format
            LegendLabel.Text = Legend
            DisclaimerLabel.Text = String.Join(" ", {Disclaimer, GeneralDisclaimer}.Where(Function(d) Not String.IsNullOrEmpty(d)))
            Dim madeWith As String = ""
            If App.AW.MainAddOn IsNot Nothing Then madeWith = App.AW.MainAddOn.Info.CreatedUsingText
            If Not String.IsNullOrEmpty(PricingVersion) Then madeWith &= "    Pricing version " & PricingVersion
            PageFooterLabel.Text = (AdditionalFooter & "    " & madeWith & "    " & Date.Today.ToShortDateString() & "    Page " & m_PageNumber).Trim()
        End Sub
#End Region

    End Class

    ''' <summary>A project report on US letter paper, upright.</summary>
    Public Class MasterReportPortrait
        Inherits MasterReportBase

        Public Sub New()
            MyBase.New(8.5!, 11.0!, DataDynamics.ActiveReports.Document.PageOrientation.Portrait)
        End Sub

        Public Sub New(ByVal project As CADDocument)
            MyBase.New(project, 8.5!, 11.0!, DataDynamics.ActiveReports.Document.PageOrientation.Portrait)
        End Sub
    End Class

    ''' <summary>A project report on US letter paper, turned sideways.</summary>
    Public Class MasterReportLandscape
        Inherits MasterReportBase

        Public Sub New()
            MyBase.New(11.0!, 8.5!, DataDynamics.ActiveReports.Document.PageOrientation.Landscape)
        End Sub

        Public Sub New(ByVal project As CADDocument)
            MyBase.New(project, 11.0!, 8.5!, DataDynamics.ActiveReports.Document.PageOrientation.Landscape)
        End Sub
    End Class

End Namespace
