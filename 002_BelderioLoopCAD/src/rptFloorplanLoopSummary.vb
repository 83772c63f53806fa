' Builds an ActiveReports summary of a floorplan's circuits: one detail row per circuit attached
' to a manifold, and a header with project details and the connected tubing length per tube type.
' The ReportStart handler caches the connected circuits and builds the data source, and the header
' Format handler reads that cache. The constructor hides the loop columns for the HeatCAD edition
' or for radiant quick-design documents.
Imports System.Collections.Specialized
Imports DataDynamics.ActiveReports
Imports Belderio.CAD.Document.Settings
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.Units

Public Class rptFloorplanLoopSummary

    Private _floorplan As FloorplanDrawing
    Private _connectedCircuits As CircuitsCollection

    Public Sub New(ByVal floorplan As FloorplanDrawing)

        ' This call is required by the designer.
        InitializeComponent()

        ' Or does not short-circuit, so floorplan.Document is read even when the edition alone
        ' already decides the result.
        If LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD _
        Or floorplan.Document.RadiantQuickDesign Then HideColumns()
        _floorplan = floorplan
    End Sub

    Public Property Floorplan() As FloorplanDrawing
        Get
            Return _floorplan
        End Get
        Set(value As FloorplanDrawing)
            _floorplan = value
        End Set
    End Property


    ''' <summary>
    ''' fldTotal is hidden here too, so the header still fills its text but it does not show.
    ''' </summary>
    Private Sub HideColumns()

        lblLoopInformation.Visible = False
        lblLoopLength.Visible = False
        lblLoopNumber.Visible = False
        lblRoomsServed.Visible = False
        lblTotal.Visible = False
        lblSize.Visible = False
        fldLoopLength.Visible = False
        fldLoopNum.Visible = False
        fldSize.Visible = False
        fldTotal.Visible = False
        fldManifold.Visible = False
    End Sub
    Private Function GetDataSource() As List(Of CircuitRow)
        Dim circuits As New CircuitsCollection
        ' The new collection is replaced at once by the floorplan's own Circuits, so the sort
        ' below works on that collection.
        circuits = _floorplan.Circuits
        circuits.SortByNumber()

        Dim list As New List(Of CircuitRow)
        For Each item As Circuit In circuits
            ' Circuits with no manifold get no row; they show up only as the warning in the
            ' header.
            If item.Manifold IsNot Nothing Then
                list.Add(New CircuitRow(item))
            End If
        Next

        Return list

    End Function
    Private Sub reportHeader1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportHeader1.Format
        Dim info As DocumentFileHeader = _floorplan.Document.Header

        fldProjectNumber.Text = info.Number
        fldProjectName.Text = info.Name
        fldLocation.Text = info.Location

        fldDate.Text = info.DocumentDate.ToString("MMMM dd, yyyy")
        fldPreparedBy.Text = info.PreparedBy & vbCrLf & _floorplan.Document.Quotation.User.Company
        fldFloorPlanName.Text = _floorplan.Name

        lblIncomplete.Visible = False
        ' There are three outcomes: per-type totals (plus a warning if any circuit is
        ' unconnected), the warning alone, or "No Circuits" when the floorplan has no circuits.
        If _connectedCircuits.Count > 0 Then

            Dim tubeTypes As StringCollection = _connectedCircuits.UniqueTubeTypes()
            Dim txt As String = String.Empty
            For Each key As String In tubeTypes
                Dim tubeType As String
                ' Known keys show the provider's display text; unknown keys show as they are, and
                ' an empty key becomes "Unspecified type".
                If LoopCADAddOnBase.RadiantProvider.TubeTypes.Contains(key) Then
                    tubeType = LoopCADAddOnBase.RadiantProvider.TubeTypes(key).Text
                Else
                    tubeType = key
                    If tubeType = String.Empty Then tubeType = "Unspecified type"
                End If

                Dim length As Measure(Of UnitLength) = CType(_connectedCircuits.LengthByTubeType(key), Measure(Of UnitLength))
                ' The break goes only between entries, so two tube types give two lines with no
                ' trailing break.
                If txt.Length > 0 Then txt &= vbCrLf
                txt = txt & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(length) & "  -  " & tubeType
            Next
            If _floorplan.Circuits.UnConnectedCircuits.Count > 0 Then txt &= vbCrLf & vbCrLf & "Warning: Some circuits not connected to a manifold!"

            fldTotal.Text = txt

        ElseIf _floorplan.Circuits.UnConnectedCircuits.Count > 0 Then
            fldTotal.Text = "Warning: Some circuits not connected to a manifold!"
        Else
            fldTotal.Text = "No Circuits"
        End If
    End Sub

    Private Sub rptFloorplanLoopSummary_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' Filled here because the header Format handler reads this field and would fail if it were
        ' still Nothing.
        _connectedCircuits = _floorplan.Circuits.ConnectedCircuits
        Me.DataSource = GetDataSource()
    End Sub

End Class
