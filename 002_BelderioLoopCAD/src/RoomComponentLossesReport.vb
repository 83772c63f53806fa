' Builds a component heat-loss table for either a Room or a QuickDesignArea and shows it in
' ComponentLossesSubReport when the detail section formats. Each constructor stores its argument
' and sets the other field to Nothing. The Format handler uses room_ when it is set and otherwise
' falls back to quickDesignArea_. Both builders return Nothing for an unheated area, and the
' handler then collapses the section. Both builders produce the same columns from different
' summary lists.
Imports Belderio.CAD.Document.DrawingEntities
Public Class RoomComponentLossesReport
    ''' <summary>
    ''' Clearing quickDesignArea_ leaves room_ as the only source, so Format takes the room path.
    ''' </summary>
    Public Sub New(ByVal currentRoom As Room)
        Me.InitializeComponent()

        Me.room_ = currentRoom
        Me.quickDesignArea_ = Nothing
    End Sub
    ''' <summary>
    ''' room_ is cleared, so Format falls through to the quick design area branch.
    ''' </summary>
    Public Sub New(ByVal currentRoom As Belderio.CAD.Document.QuickDesignArea)
        Me.InitializeComponent()

        Me.room_ = Nothing
        Me.quickDesignArea_ = currentRoom
    End Sub

    ''' <summary>
    ''' A non-null room_ wins; the quick design area is only consulted when room_ is Nothing.
    ''' </summary>
    Private Sub RoomComponentLossesDetails_Format(sender As Object, e As EventArgs) Handles RoomComponentLossesDetails.Format
        Dim table As Reports.TableReport = Nothing
        If Not Me.room_ Is Nothing Then
            table = Me.GetRoomReportFromTable(Me.room_)
        Else
            table = Me.GetQuickDesignAreaReportFromTable(Me.quickDesignArea_)
        End If

        If Not table Is Nothing Then
            ' The width is set before GenerateReport so the generated table is sized to the
            ' subreport it fills.
            table.AutoSizeWidth = Me.ComponentLossesSubReport.Width
            Me.ComponentLossesSubReport.Report = table.GenerateReport()
            ' Label2 is made visible only when a table exists.
            Me.Label2.Visible = True
        Else
            ' Zero height as well as hiding keeps an unheated area from leaving an empty gap in
            ' the printed report.
            Me.RoomComponentLossesDetails.Height = 0.0F
            Me.RoomComponentLossesDetails.Visible = False
        End If
    End Sub

    Private Function GetRoomReportFromTable(room As Belderio.CAD.Document.DrawingEntities.Room) As Reports.TableReport
        ' An unheated room yields Nothing, which Format treats as the signal to hide the section.
        If room.IsHeated Then
            Dim report As Reports.TableReport = ReportFunctions.FormatTableReport(New Reports.TableReport())

            With report
                ' Columns are later looked up by their first argument, as Columns("Component")
                ' does, so that text must match exactly.
                .DataSource = ReportFunctions.GetRoomComponentSummaryList(room)
                .AddColumn("Component", "Name", DataDynamics.ActiveReports.TextAlignment.Left)
                ' Component is the one variable-width column and is capped at 1.5F.
                .VariableWidthColumn = .Columns("Component")
                .Columns("Component").MaximumColumnWidth = 1.5F
                .AddColumn("Length", "Length", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Width/Height", "WidthHeight", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Area", "Area", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Construction", "ConstructionCode", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Rv", "RV", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Heat Loss", "Heatloss", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Unit Loss", "UnitHeatloss", DataDynamics.ActiveReports.TextAlignment.Right)

                ' Sets the 0.1F floor for column widths.
                .MinimumColumnWidth = 0.1F
            End With

            Return report
        Else
            Return Nothing
        End If
    End Function

    Private Function GetQuickDesignAreaReportFromTable(quickDesignArea As Belderio.CAD.Document.QuickDesignArea) As Reports.TableReport
        ' This mirrors GetRoomReportFromTable column for column, so any column change must be made
        ' in both builders to keep room and quick design area reports alike.
        If quickDesignArea.IsHeated Then
            Dim report As Reports.TableReport = ReportFunctions.FormatTableReport(New Reports.TableReport())

            With report
                .DataSource = ReportFunctions.GetQuickDesignAreaComponentSummaryList(quickDesignArea)
                .AddColumn("Component", "Name", DataDynamics.ActiveReports.TextAlignment.Left)
                .VariableWidthColumn = .Columns("Component")
                .Columns("Component").MaximumColumnWidth = 1.5F
                .AddColumn("Length", "Length", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Width/Height", "WidthHeight", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Area", "Area", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Construction", "ConstructionCode", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Rv", "RV", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Heat Loss", "Heatloss", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Unit Loss", "UnitHeatloss", DataDynamics.ActiveReports.TextAlignment.Right)

                .MinimumColumnWidth = 0.1F
            End With

            Return report
        Else
            Return Nothing
        End If

    End Function

    Private room_ As Belderio.CAD.Document.DrawingEntities.Room
    ''' <summary>
    ''' Holds a value only when the QuickDesignArea constructor was used.
    ''' </summary>
    Private quickDesignArea_ As Belderio.CAD.Document.QuickDesignArea
End Class
