Imports Belderio.Heatloss.UI

Partial Public Class CSASummarySheetTableReport

    Private _csabuilding As HeatLoss.CSA2012.CSABuilding
    Private _csaSummarySheetFieldInfo As HeatLoss.CSASummarySheetFieldInfo

    Public Sub New(ByVal building As HeatLoss.CSA2012.CSABuilding, ByVal fieldInfo As HeatLoss.CSASummarySheetFieldInfo)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _csabuilding = building
        _csaSummarySheetFieldInfo = fieldInfo

    End Sub

    Public Shared Function GenerateHTML(ByVal building As HeatLoss.CSA2012.CSABuilding, ByVal fieldInfo As HeatLoss.CSASummarySheetFieldInfo) As String
        Return CSASummaryReport.BuiltText(building, fieldInfo)
    End Function

    ''' <summary>
    ''' The HTML is rebuilt and captured every time the detail section is formatted.
    ''' </summary>
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format

        DisplayHtml(GenerateHTML(_csabuilding, _csaSummarySheetFieldInfo))

    End Sub

    ''' <summary>
    ''' Displays a table of HTML text on the detail section of the report.
    ''' </summary>
    Private Sub DisplayHtml(ByVal html As String)

        ' Any failure in building or capturing the image leaves the picture empty instead of
        ' stopping the report.
        Try

            Dim cap As HtmlCapture = New HtmlCapture()

            CSASheetTableImage.PictureAlignment = DataDynamics.ActiveReports.PictureAlignment.TopLeft
            ' Zoom replaces the designer's Stretch, so the 980 by 850 capture keeps its
            ' proportions inside the 7.45 by 7.2 inch picture.
            CSASheetTableImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Zoom
            CSASheetTableImage.Image = cap.Create(html, New Size(980, 850))

        Catch ex As Exception

        End Try


    End Sub

End Class
