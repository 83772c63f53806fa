' Lays out a landscape report of a materials-list project's supply temperatures, with a manifold
' summary table in the header. The constructor sorts the project's water-temperature collection
' and binds it as the data source. Detail1_Format then handles one entry per pass, indexing the
' same collection with _currentIndex and advancing it. The header builds the supply subreport and
' a manifold table whose columns follow the drawing-only, heating/cooling, supply/return and
' fluid-type settings.
Imports Belderio.CAD.Document
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports DataDynamics.ActiveReports

Public Class MLSupplySummaryReport
    Inherits CAD.Application.MasterReportLandscape

    ''' <summary>
    ''' Only the other constructor sets materialsListProject and _TemperatureCollection, and both
    ''' Format handlers read them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal project As CADDocument, ByVal mlProj As MaterialsListProject)
        MyBase.New(project)

        materialsListProject = mlProj
        InitializeComponent()
        _Document = project
        _TemperatureCollection = materialsListProject.WaterTemperatures
        ' The sort runs before binding, so the order in which detail rows are bound matches the
        ' order Detail1_Format reads by index.
        _TemperatureCollection.Sort()
        Me.DataSource = _TemperatureCollection
    End Sub

#Region "Private Fields"

    Private _Document As CADDocument
    Private _TemperatureCollection As MLWaterTemperatureCollection
    ''' <summary>
    ''' Cursor into _TemperatureCollection, starting at 0. Detail1_Format reads it and adds 1, which
    ''' assumes detail sections format once each in data-source order.
    ''' </summary>
    Private _currentIndex As Integer
    Private materialsListProject As MaterialsListProject

#End Region

    Private Sub SupplyHeader_Format(sender As System.Object, e As System.EventArgs) Handles SupplyHeader.Format

        ' Both subreports get the supply subreport's width, so the supply table and the manifold
        ' table size to the same width.
        SupplySummarySubReport.Report = MLReportFunctions.CreateMLSupplyReport(materialsListProject, SupplySummarySubReport.Width)
        ManifoldSummarySubReport.Report = CreateManifoldSummaryReport(SupplySummarySubReport.Width)  'Add manifold summary report data to the report
        Dim supplementalNote As String
        'Load report notes
        Dim noteText As String = String.Empty
        lblSupplySummaryNotes.Text = noteText
        supplementalNote = ReportFunctions.ShowSupplementalWarningText(_Document)
        ' The warning label is shown only when the warning text is non-empty, and hidden
        ' otherwise.
        If supplementalNote <> String.Empty Then
            lblSupplemental.Visible = True
            lblSupplemental.Text = supplementalNote
        Else
            lblSupplemental.Visible = False
        End If
    End Sub

    Private ReadOnly Property ShowCalculations As Boolean
        Get
            ' False in drawing-only mode, which drops the flow-rate, temperature and head-loss
            ' columns from the manifold table.
            Return materialsListProject.Settings.DrawingOnly = False
        End Get
    End Property

    Private Function CreateManifoldSummaryReport(reportWidth As Double) As ActiveReport
        ' Decides whether the S/R length, S/R pipe and S/R head-loss columns are added, and which
        ' footnote text is used.
        Dim showSR = LoopCADAddOnBase.Instance.IsProjectSupplyReturnEnabled(_Document)

        Dim tableReport As Belderio.Reports.TableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.TableReport)
        With tableReport
            .DataSource = MLReportFunctions.GetMLRHManifoldSummary(materialsListProject)
            .AddColumn("Manifold Name", "Name", TextAlignment.Left)
            .AddColumn("Circuits", "NumberOfCircuits", TextAlignment.Right)
            If ShowCalculations Then
                .AddColumn("Flowrate", "TotalFlowrateText", TextAlignment.Right)
            End If
            If materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                .AddColumn("Fluid Type", "FluidType", TextAlignment.Right)
            End If

            'cooling
            If ShowCalculations Then
                ' Cooling is tested first: with cooling on, the combined H/C columns appear
                ' whether or not heating is also on. Heating alone gets the heating columns, and
                ' neither setting falls through to the cooling columns.
                If materialsListProject.Settings.IsRadiantCoolingEnabled Then
                    .AddColumn("Required" & vbCrLf & "Temp. (H/C)", "HeatCoolReqTempText", TextAlignment.Right)
                    .AddColumn("Supplied" & vbCrLf & "Temp. (H/C)", "HeatCoolSuppliedTempText", TextAlignment.Right)
                ElseIf materialsListProject.Settings.IsRadiantHeatingEnabled Then
                    .AddColumn("Required" & vbCrLf & "Temp.", "HeatingRequiredTempText", TextAlignment.Right)
                    .AddColumn("Supplied" & vbCrLf & "Temp.", "HeatingSuppliedTempText", TextAlignment.Right)
                Else
                    .AddColumn("Required" & vbCrLf & "Temp.", "CoolingRequiredTempText", TextAlignment.Right)
                    .AddColumn("Supplied" & vbCrLf & "Temp.", "CoolingSuppliedTempText", TextAlignment.Right)
                End If
            End If

            .AddColumn("Manifold Type", "ManifoldTypeText", TextAlignment.Right)

            If showSR Then
                .AddColumn("S/R" & vbCrLf & "Length¹", "SupplyReturnLengthText", TextAlignment.Right)
                .AddColumn("S/R" & vbCrLf & "Pipe", "SupplyReturnTubeTypeName", TextAlignment.Right)
                ' Columns are looked up by header text, so this key must match the AddColumn
                ' header exactly, including vbCrLf.
                .Columns("S/R" & vbCrLf & "Pipe").MaximumColumnWidth = 1
            End If

            If ShowCalculations Then
                .AddColumn("Manifold\nHead Loss", "ManifoldBodyLossText", TextAlignment.Right)
                .AddColumn("Circuit\nHead Loss", "CircuitHeadlossText", TextAlignment.Right)
            End If
            If ShowCalculations And showSR Then
                .AddColumn("S/R" & vbCrLf & "Head Loss", "SupplyReturnHeadlossText", TextAlignment.Right)
            End If
            If ShowCalculations Then
                .AddColumn("Total\nHead Loss²", "HeadlossTotalText", TextAlignment.Right)
            End If
            ' Manifold Name takes up the spare width but is capped at 3. Every other column is at
            ' least 0.1 wide.
            .VariableWidthColumn = .Columns("Manifold Name")
            .MinimumColumnWidth = 0.1
            .Columns("Manifold Name").MaximumColumnWidth = 3
            ' The Contains check keeps the lookup from running when the Fluid Type column was not
            ' added.
            If materialsListProject.WaterTemperatures.HasMultipleFluidTypes And .Columns.Contains("Fluid Type") Then
                .Columns("Fluid Type").MaximumColumnWidth = 0.8
            End If
            .Columns("Manifold Type").MaximumColumnWidth = 1.3

            If Not showSR Then
                ' Without S/R, note (2) is added to whatever footnote FormatTableReport left. With
                ' S/R, the footnote is replaced so it begins with note (1), which explains the ¹
                ' on the S/R Length header.
                .Footnote &= ", (2) Total Head loss includes manifold and circuit head loss."
            Else
                .Footnote = "(1) S/R Length = one way"
                .Footnote &= ", (2) Total Head loss includes manifold, circuits and supply/return piping if specified."
            End If
            .AutoSizeWidth = reportWidth
        End With
        Return tableReport.GenerateReport()
    End Function

    ''' <summary>
    ''' Builds the row label for one temperature entry. With both heating and cooling on, it reads
    ''' Name ( heating / cooling ), using the template's value-and-units text for each temperature.
    ''' With one of them on, only that temperature is shown, and with neither on, just the name. In
    ''' drawing-only mode the label is always just the name.
    ''' </summary>
    Private Sub Detail1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Dim tempObject = _TemperatureCollection(_currentIndex)

        If Not materialsListProject.Settings.DrawingOnly Then

            If tempObject.IsCoolingEnabled And tempObject.IsHeatingEnabled Then
                SupplyLabel.Text = tempObject.Name & " ( " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(tempObject.Heating_Temperature) & " / " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(tempObject.Cooling_Temperature) & " )"
            ElseIf tempObject.IsHeatingEnabled And Not tempObject.IsCoolingEnabled Then
                SupplyLabel.Text = tempObject.Name & " ( " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(tempObject.Heating_Temperature) & " )"
            ElseIf tempObject.IsCoolingEnabled And Not tempObject.IsHeatingEnabled Then
                SupplyLabel.Text = tempObject.Name & " ( " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(tempObject.Cooling_Temperature) & " )"
            Else
                SupplyLabel.Text = tempObject.Name
            End If

            'Add fluid type
            If materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                ' The fluid name is appended only when the project mixes fluid types.
                SupplyLabel.Text &= " " & tempObject.Fluid.Name
            End If
        Else
            SupplyLabel.Text = tempObject.Name
        End If
        ' Each row gets its own circuit-details subreport for this temperature entry.
        Dim myReport As New MLTubingCircuitDetailsReport(materialsListProject, tempObject)
        ManifoldReport.Report = myReport
        ' Without this step every row would show the first entry.
        _currentIndex += 1
    End Sub

End Class
