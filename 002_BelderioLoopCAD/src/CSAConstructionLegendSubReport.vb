' Renders one construction legend row per detail pass, reading items from a list built from either
' a project document or a foundation summary collection. The constructors record the row controls'
' designer heights before any row is formatted. ReportStart resets a row cursor, and each
' Details_Format reads the item at that cursor and then advances it. An empty list or a missing
' item collapses the row, and later rows restore the saved heights.
Imports Belderio.CAD.Document
Imports Belderio.EnumHelper
Imports System.Drawing.Text

Partial Public Class CSAConstructionLegendSubReport

    Private m_ProjectSummary As Belderio.CAD.Document.CADDocument
    ''' <summary>
    ''' Row cursor into DataSource; it must be zero at ReportStart so the first detail pass reads
    ''' item 0.
    ''' </summary>
    Private m_count As Integer

    ' Designer heights of the row controls, put back on rows that follow a collapsed row.
    Private m_pictureHeight As Single
    Private m_constructioncodeHeight As Single
    Private m_descriptionHeight As Single
    Private m_optionsHeight As Single

    Public Sub New(ByVal project As Belderio.CAD.Document.CADDocument)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SaveDesignHeights()
        m_ProjectSummary = project
        Me.DataSource = GetCSAConstructionLegendSummaryList(m_ProjectSummary)

    End Sub

    Public Sub New(ByVal foundations As CSAFoundationSummaryCollection)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SaveDesignHeights()
        Me.DataSource = GetCSAConstructionLegendSummaryList(foundations)

    End Sub

    ''' <summary>
    ''' Must run before any Details_Format, because collapsing a row sets these heights to 0 and the
    ''' designer values would then be lost.
    ''' </summary>
    Private Sub SaveDesignHeights()
        m_pictureHeight = Me.picture.Height
        m_constructioncodeHeight = Me.constructioncode.Height
        m_descriptionHeight = Me.description.Height
        m_optionsHeight = Me.options.Height
    End Sub

    Public Function HideReport() As Boolean
        If Me.DataSource.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub CSAConstructionLegendSubReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        m_count = 0
    End Sub

    Private Sub Details_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Details.Format

        ' OrElse keeps the index lookup from running when the list is empty.
        If Me.DataSource.Count <= 0 OrElse Me.DataSource(m_count) Is Nothing Then
            With Me

                .picture.Height = 0
                .constructioncode.Height = 0
                .description.Height = 0
                .options.Height = 0

                .picture.Visible = False
                .constructioncode.Visible = False
                .description.Visible = False
                .options.Visible = False

            End With

        Else

            Dim s As Belderio.LoopCAD.CSAConstructionCodeItem
            s = DirectCast((Me.DataSource.Item(m_count)), Belderio.LoopCAD.CSAConstructionCodeItem)

            With Me

                ' Restores heights that an earlier collapsed row may have set to 0.
                .picture.Height = m_pictureHeight
                .constructioncode.Height = m_constructioncodeHeight
                .description.Height = m_descriptionHeight
                .options.Height = m_optionsHeight

                .picture.Visible = True
                .constructioncode.Visible = True
                .description.Visible = True
                .options.Visible = True

                .picture.Image = s.Picture

                .constructioncode.Text = s.ConstructionCode
                ' The CSA code and the description go on separate lines, joined by a carriage
                ' return and line feed.
                .description.Text = s.CSACode & Chr(13) & Chr(10) & s.Description
                .options.Text = s.Options

            End With
        End If

        ' Advances on collapsed rows too, so the cursor stays in step with the detail passes.
        m_count += 1
    End Sub

End Class
