' Builds a report with one section per manifold, each showing a circuit table subreport. A
' constructor collects the manifolds, either from the document's whole heating system or from one
' water temperature supply, sorts them by name and binds that list as the data source. Each detail
' Format takes the next manifold by a counter that is reset at report start, writes its heading
' and builds its table. Columns depend on snow-melt status, whether calculations are shown and
' valve turn info. With no manifolds, the detail and group header sections collapse to zero height
' and are hidden.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Partial Public Class TubingCircuitDetailsReport
    Private Const AreaColumnMaxWidth As Double = 2.0
    Protected ReadOnly Property Project As CAD.Document.CADDocument
        Get
            Return Me._document
        End Get
    End Property
    Private _document As CADDocument
    ''' <summary>
    ''' Serves as the report's data source, so there is one detail pass per entry, and it is also
    ''' read by position in the detail Format handler.
    ''' </summary>
    Private listOfManifolds As List(Of Manifold)
    ''' <summary>
    ''' Position in listOfManifolds of the manifold the next detail pass renders.
    ''' </summary>
    Private manifoldIndex As Integer
    ''' <summary>
    ''' True only for the supply constructor, which switches the heading to show supply temperature,
    ''' type and circuit count.
    ''' </summary>
    Private _WaterTempSupply As Boolean = False
    Public Sub New(project As CAD.Document.CADDocument)
        MyBase.New()

        'This call is required by the ActiveReports Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me._document = project

        Me.listOfManifolds = New List(Of Manifold)
        For Each manifoldItem In Me._document.RadiantHeatingSystem.Manifolds
            Me.listOfManifolds.Add(manifoldItem)
        Next
        ' Sorted before binding so the printed order and the index-based lookup in the Format
        ' handler refer to the same sequence.
        Library.SortAlphaNum.SortByAlphaNum(Me.listOfManifolds, "Name")
        Me.DataSource = Me.listOfManifolds
    End Sub
    Public Sub New(project As CAD.Document.CADDocument, ByVal WaterTempSupply As WaterTemperatureSupply)
        MyBase.New()

        'This call is required by the ActiveReports Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me._document = project
        ' A report for a single supply shows no title.
        Me.TitleLabel.Visible = False
        _WaterTempSupply = True
        Me.listOfManifolds = New List(Of Manifold)
        For Each manifoldItem In WaterTempSupply.Manifolds
            Me.listOfManifolds.Add(manifoldItem)
        Next
        Library.SortAlphaNum.SortByAlphaNum(Me.listOfManifolds, "Name")
        Me.DataSource = Me.listOfManifolds
    End Sub
    Private ReadOnly Property ShowCalculations As Boolean
        Get
            Return Not Me._document.DesignSettings.DrawingOnly
        End Get
    End Property

    Private Sub TubingCircuitDetailsReport_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Restarting at zero lets the report run again from the first manifold.
        Me.manifoldIndex = 0
    End Sub
    Private Sub ManifoldCircuitDetails_Format(sender As Object, e As EventArgs) Handles ManifoldCircuitDetails.Format
        ' The same guard as the group header handler, so both sections hide together when there is
        ' nothing to show.
        If Me.Project.RadiantHeatingSystem.Manifolds.Count > 0 And Me.listOfManifolds.Count > 0 Then
            Dim currentManifold = Me.listOfManifolds(Me.manifoldIndex)
            Dim watertemp As String
            If _WaterTempSupply Then
                watertemp = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(currentManifold.Heating_SupplyTemperature)
                Dim ManifoldType As String = currentManifold.ManifoldSettings.TypeName
                ' Drawing-only mode leaves the supply temperature out of the heading.
                If Not _document.DesignSettings.DrawingOnly Then
                    Me.ManifoldLabel.Text = currentManifold.Name & " ( " & watertemp & ", " & currentManifold.ManifoldSettings.TypeName & ", " & currentManifold.NumberOfCircuits.ToString & " Circuits )"
                Else
                    Me.ManifoldLabel.Text = currentManifold.Name & " ( " & currentManifold.ManifoldSettings.TypeName & ", " & currentManifold.NumberOfCircuits.ToString & " Circuits )"
                End If
            Else
                Me.ManifoldLabel.Text = currentManifold.Name
            End If

            Dim tableReport = Me.GetSubReportTable(currentManifold)
            ' The subreport width drives both the table's auto-sizing and the heading label, so
            ' the two line up.
            tableReport.AutoSizeWidth = ManifoldCircuitDetailsSubReport.Width
            Me.ManifoldLabel.Width = Me.ManifoldCircuitDetailsSubReport.Width
            ManifoldCircuitDetailsSubReport.Report = tableReport.GenerateReport
            ' Advanced only after rendering, so each detail pass reads the next list entry in
            ' order.
            manifoldIndex += 1
        Else
            ' Zero height as well as hidden, so the empty section takes no page space.
            Me.ManifoldCircuitDetails.Height = 0
            ManifoldCircuitDetails.Visible = False
        End If

    End Sub
    Private Function GetSubReportTable(ByVal targetManifold As Manifold) As Reports.TableReport

        Dim tableReport = ReportFunctions.FormatTableReport(New Reports.TableReport())
        With tableReport
            .DataSource = ReportFunctions.GetCircuitSummaryList(targetManifold)
            ' Header texts double as keys for the later Columns(...) lookups, so each lookup must
            ' match its header text exactly.
            .AddColumn("Circuit", "CircuitNumberText", DataDynamics.ActiveReports.TextAlignment.Left)
            If targetManifold.IsSnowMelt Then
                .AddColumn("Areas Served", "ServedRoomsText", DataDynamics.ActiveReports.TextAlignment.Left)
                .Columns("Areas Served").MaximumColumnWidth = 1.5
            Else
                .AddColumn("Rooms Served", "ServedRoomsText", DataDynamics.ActiveReports.TextAlignment.Left)
                .Columns("Rooms Served").MaximumColumnWidth = 1.5
            End If
            ' vbNewLine breaks these headers over two lines.
            .AddColumn("Total" & vbNewLine & "Length", "TotalLengthText", DataDynamics.ActiveReports.TextAlignment.Right)
            .AddColumn("Tube" & vbNewLine & "Spacing", "SpacingLabel", DataDynamics.ActiveReports.TextAlignment.Right)
            .AddColumn("Area" & vbNewLine & "Covered", "AreaCoveredText", DataDynamics.ActiveReports.TextAlignment.Right)
            .AddColumn("Tubing", "TubingText", DataDynamics.ActiveReports.TextAlignment.Right)
            .Columns("Tubing").MaximumColumnWidth = 1.5
            ' Flow, head loss, temperature drop and load appear only outside drawing-only mode.
            If ShowCalculations Then
                .AddColumn("Flowrate", "FlowrateText", DataDynamics.ActiveReports.TextAlignment.Right)
                ' ChrW(185) is a superscript one that ties this header to the footnote set below.
                .AddColumn("Head" & vbNewLine & "Loss" & ChrW(185), "HeadLossText", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Temp" & vbNewLine & "Drop", "FullTempDropText", DataDynamics.ActiveReports.TextAlignment.Right)
                If targetManifold.IsSnowMelt Then
                    .AddColumn("Load", "TotalLoadText", DataDynamics.ActiveReports.TextAlignment.Right)
                Else
                    .AddColumn("Load", "TotalLoadText", DataDynamics.ActiveReports.TextAlignment.Right)
                End If
            End If
            ' Snow-melt manifolds get no actuator column.
            If Not targetManifold.IsSnowMelt Then
                .AddColumn("Actuator", "HasActuatorText", DataDynamics.ActiveReports.TextAlignment.Right)
            End If
            ' The valve setting column appears only when the circuits carry valve turn info.
            If targetManifold.Circuits.HasValveTurnInfo Then
                .AddColumn("Valve" & vbNewLine & "Setting", "ValveSetting", DataDynamics.ActiveReports.TextAlignment.Right)
            End If
            .MinimumColumnWidth = 0.1

        End With
        ' The footnote is added only when the head loss column it refers to exists.
        If ShowCalculations Then
            tableReport.Footnote = "(1) Head loss for circuit tubing only"
        End If
        Return tableReport
    End Function

    Private Sub TubingCircuitDetailsGroupHeader_Format(sender As Object, e As EventArgs) Handles TubingCircuitDetailsGroupHeader.Format
        If Not (Me.Project.RadiantHeatingSystem.Manifolds.Count > 0 And Me.listOfManifolds.Count > 0) Then
            Me.TubingCircuitDetailsGroupHeader.Height = 0
            TubingCircuitDetailsGroupHeader.Visible = False
        End If
    End Sub
End Class
