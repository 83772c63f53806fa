''' <summary>
''' Prints one group per glazing summary collection, using that collection as the report's own data
''' source. Each time the detail section formats, it labels the section with the current
''' collection's type, builds a table sub-report from that collection's glazings, and then advances
''' a shared position counter. The counter is moved only there, so it must stay in step with the
''' rows the report walks. The table shows a U-value or an R-value column, depending on the flag
''' from the constructor or ShowUValue. Group headers move to a new page when they start within 2.5
''' of the page height.
''' </summary>
Public Class MJGlazingReport

#Region "Fields"
    Private _building As HeatLoss.ManualJ.JBuilding
    ''' <summary>
    ''' Index of the collection now printing; it starts at 0 and each detail format reads it and
    ''' then adds one.
    ''' </summary>
    Private _index As Integer
    Private _glazings As System.Collections.ObjectModel.Collection(Of MJGlazingSummaryCollection)
    Private _uValueFlag As Boolean = False
    Private Const _heightOfFooter As Double = 2.5

#End Region

#Region "Constructor"
    Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding, ByVal glazings As System.Collections.ObjectModel.Collection(Of MJGlazingSummaryCollection), ByVal uValue As Boolean)
        MyBase.New()

        InitializeComponent()

        _building = building
        _glazings = glazings
        Me.DataSource = _glazings
        _uValueFlag = uValue
    End Sub

#End Region

#Region "Methods"

    Public Property ShowUValue As Boolean
        Get
            Return _uValueFlag
        End Get
        Set(ByVal value As Boolean)
            _uValueFlag = value
        End Set
    End Property

    Private Sub Detail1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format
        If _glazings.Count > 0 Then
            lblGlazingType.Text = _glazings(_index).Type
            ' CreateGlazingReport reads _glazings(_index), so it must run before the increment
            ' below; the first detail uses item 0, the second item 1.
            GlazingSubReport.Report = CreateGlazingReport().GenerateReport()
            _index += 1
        End If
    End Sub

    Private Function CreateGlazingReport() As Reports.TableReport
        Try
            Dim GlazingTable As Reports.TableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.TableReport)
            With GlazingTable
                .DataSource = _glazings(_index).Glazings
                .AddColumn("Code", 1.5F, "Code", DataDynamics.ActiveReports.TextAlignment.Left)
                .AddColumn("Description", 2.9F, "Description", DataDynamics.ActiveReports.TextAlignment.Left)
                .AddColumn("Exposure", 0.6F, "Exposure", DataDynamics.ActiveReports.TextAlignment.Right)

                ' Only one of the two thermal columns is added, and both are 0.5 wide, so the
                ' total width stays at 8.5 either way.
                If Me.ShowUValue Then .AddColumn("U-Value", 0.5F, "UValue", DataDynamics.ActiveReports.TextAlignment.Right) Else _
                .AddColumn("R-Value", 0.5F, "RValue", DataDynamics.ActiveReports.TextAlignment.Right)

                .AddColumn("SHGC", 0.5F, "SHGC", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Area", 0.5F, "Area", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Heating", 1.0F, "Heating", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Cooling", 1.0F, "Cooling", DataDynamics.ActiveReports.TextAlignment.Right)

                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0.0
                ' The Code column is the one that takes up any width change.
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New System.Drawing.Font("Arial", 8, FontStyle.Bold)
                .DefaultCellFont = New System.Drawing.Font("Arial", 8, FontStyle.Regular)
            End With
            Return GlazingTable
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub GroupHeader1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupHeader1.Format
        Try
            ' If the page height were 11, a header at Y 9 is past 8.5 and starts a new page, while
            ' one at Y 8 stays.
            If GroupHeader1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - _heightOfFooter Then
                GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.Before
            Else
                GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.None
            End If
        Catch ex As Exception
            ' If the page height can't be read, the header stays where it is.
            GroupHeader1.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try
    End Sub

#End Region

End Class
