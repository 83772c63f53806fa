' Builds a table of manifold connection tags for a floorplan drawing. GenerateTable decides the
' columns, then collects the distinct manifolds its circuits use and hands them to ManifoldTable.
' The columns come from the config's field string, or from SetUpDefaultFields when that yields
' nothing, and are then filtered against OptionalFields. ManifoldTable writes one header row, with
' a unit line added through GetFieldUnitText, and then one row per manifold sorted by name. For
' each cell it draws a tag graphic or uses the text from GetFieldValue.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application.App
Imports Belderio.CAD.Geometry

''' <summary>
''' Generates a table containing the info about the supply/return manifold connections
''' </summary>
Public Class ManifoldConnectionTable : Inherits TableBuilderBase
    Public Shared ReadOnly Property ID As String = "MANIFOLDCONNECTIONS"

    Public Overrides ReadOnly Property TableID As String
        Get
            Return ManifoldConnectionTable.ID
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Manifold Connection Tags"
        End Get
    End Property


    ''' <summary>
    ''' Works out the columns and the manifolds, then passes both to ManifoldTable. A config whose
    ''' field string parses to zero fields is treated like having no config, so the defaults are
    ''' used.
    ''' </summary>
    Public Overrides Function GenerateTable(drawing As CADDrawing, configData As TableConfigData) As Table
        Dim resultTable As New Table()
        resultTable.Title = "Manifold Connection Tags"
        resultTable.Style = drawing.Document.DefaultTableStyle.clone
        Dim optionalFieldList As TableFieldCollection = Nothing
        If configData IsNot Nothing AndAlso configData.Fields <> String.Empty Then
            optionalFieldList = OptionalFields.GetListFromString(configData.Fields)
            If optionalFieldList.Count = 0 Then optionalFieldList = Nothing
        End If
        If optionalFieldList Is Nothing Then optionalFieldList = Me.SetUpDefaultFields(drawing)
        Dim tempList As New TableFieldCollection
        ' Keeps only fields whose upper-cased ID is among the fields OptionalFields offers, so IDs
        ' the table cannot fill are dropped.
        For Each field As TableField In optionalFieldList
            If Me.OptionalFields.Contains(field.ID.ToUpper) Then tempList.Add(field)
        Next

        'Assumes we are working with the CircuitBoard on a floorplan
        Dim manifoldCol As New ManifoldCollection
        ' The drawing must be a FloorplanDrawing, because this implicit narrowing conversion
        ' throws at runtime for any other drawing type.
        Dim fpd As FloorplanDrawing = drawing
        Dim drawingManifoldCol As ManifoldCollection = drawing.Document.RadiantHeatingSystem.Manifolds
        ' Only circuits that are both manifold-connected and on a virtual manifold count. Each
        ' manifold ID is added once, even when several circuits share it. An ID missing from the
        ' document's manifold collection is skipped silently.
        For Each c As Circuit In fpd.Circuits
            If c.IsManifoldConnected AndAlso c.IsVirtualManifold Then
                If Not manifoldCol.Contains(c.ManifoldID.Value) Then
                    If drawingManifoldCol.Contains(c.ManifoldID.Value) Then
                        manifoldCol.Add(drawingManifoldCol(c.ManifoldID.Value))
                    End If
                End If
            End If
        Next

        ManifoldTable(manifoldCol, resultTable, tempList)

        Return resultTable
    End Function

    ''' <summary>
    ''' Picks a unit symbol by keyword in the upper-cased field ID, and the first matching case
    ''' wins. For example, "UNITLOAD" fails FLOW and TEMP, skips the plain LOAD case because it
    ''' contains UNIT, and returns the unit heat loss symbol. TAG, MANIFOLD and FLOORPLAN match no
    ''' keyword, so they get an empty string.
    ''' </summary>
    Private Function GetFieldUnitText(ByVal field As TableField) As String
        Select Case True
            Case True = field.ID.ToUpper.Contains("FLOW")
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("TEMP")
                Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("LOAD") And Not field.ID.ToUpper.Contains("UNIT")
                Return AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("LOAD") And field.ID.ToUpper.Contains("UNIT")
                Return AW.MeasureDisplayTemplates.UnitHeatLossTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("AREA")
                Return AW.MeasureDisplayTemplates.AreaTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("LENGTH")
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("SPACING")
                Return LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("HEADLOSS")
                Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("FLOORCOVER")
                Return LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("VELOCITY")
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("DELTAT")
                Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.Unit.Symbol
            Case Else
                Return String.Empty
        End Select
    End Function


    ''' <summary>
    ''' Sorts the manifolds in place by name. The table gets one more row than the number of
    ''' manifolds, because row 0 holds the headers.
    ''' </summary>
    Private Sub ManifoldTable(ByVal manifolds As ManifoldCollection, ByVal targetTable As Table, ByVal tableFields As TableFieldCollection)
        manifolds.SortByName()
        targetTable.SetTableSize(manifolds.Count + 1, tableFields.Count)
        Dim col As Integer
        For Each field As TableField In tableFields
            Dim displayName As String = field.Name
            Dim unitText As String = GetFieldUnitText(field)
            ' A unit becomes a second header line in brackets, for example "Flow" followed by
            ' "[gpm]" on the next line.
            If unitText <> String.Empty Then
                displayName &= vbNewLine & "[" & unitText & "]"
            End If
            targetTable.Cell(0, col).Text = displayName
            col += 1
        Next
        Dim r As Integer = 1
        For Each manifoldItem As Manifold In manifolds
            Dim manifoldPV As New LoopCAD.PropertyViews.ManifoldPropertyView(manifoldItem)
            targetTable.SetRowSource(r, manifoldItem)
            Dim c As Integer = 0
            For Each field As TableField In tableFields
                ' The TAG column gets the drawn manifold tag graphic placed at the origin, plus
                ' the number as text. The ID comparison here is case-sensitive, unlike
                ' GetFieldValue.
                If field.ID = "TAG" Then
                    targetTable.Cell(r, c).Entities = Circuit.DrawManifoldTag(PointG.Origin, manifoldItem.Number).Scale(1.0)
                    targetTable.Cell(r, c).EntitiesRefSize = 3
                    targetTable.Cell(r, c).Text = manifoldItem.Number.ToString
                Else
                    ' Every other column takes its text from GetFieldValue, which yields an empty
                    ' string for unknown IDs.
                    targetTable.Cell(r, c).Text = GetFieldValue(manifoldItem, field).ToString
                End If
                c += 1
            Next
            r += 1
        Next
    End Sub


    ''' <summary>
    ''' Default columns used when the config gives none. The floorplan column's header reads
    ''' "Location" here, while OptionalFields names it "Floorplan".
    ''' </summary>
    Public Overrides Function SetUpDefaultFields(ByVal drawing As CADDrawing) As TableFieldCollection
        SetUpDefaultFields = New TableFieldCollection
        SetUpDefaultFields.Add("TAG", "Tag", String.Empty)
        SetUpDefaultFields.Add("Manifold", "Manifold", String.Empty)
        SetUpDefaultFields.Add("FLOORPLAN", "Location", String.Empty)
    End Function

    ''' <summary>
    ''' Matches on the upper-cased ID, so "Manifold" and "MANIFOLD" both return the name.
    ''' </summary>
    Private Function GetFieldValue(manifoldItem As Manifold, ByVal field As TableField) As Object
        Select Case field.ID.ToUpper
            Case "TAG"
                Return manifoldItem.Number
            Case "MANIFOLD"
                Return manifoldItem.Name
            Case "FLOORPLAN"
                Return manifoldItem.Floorplan.Name
            Case Else
                Return String.Empty
        End Select
    End Function


    ''' <summary>
    ''' Builds a new collection on every read, so the filter loop in GenerateTable rebuilds it once
    ''' for each field.
    ''' </summary>
    Public Overrides ReadOnly Property OptionalFields() As TableFieldCollection
        Get
            Dim fields As New TableFieldCollection

            fields.Add("TAG", "Tag", String.Empty)
            fields.Add("Manifold", "Manifold", String.Empty)
            fields.Add("FLOORPLAN", "Floorplan", String.Empty)

            PostProcessFieldNames(fields)

            Return fields

        End Get
    End Property

    ''' <summary>
    ''' Manifold fields get no category suffix on their display names.
    ''' </summary>
    Protected Overrides Function GetDisplayNameSuffixForCategory(ByVal category As String) As String
        Return String.Empty
    End Function

End Class
