' Builds a table of the snow melt areas on a floorplan drawing. GenerateTable resolves the columns
' from the config or the defaults and filters them against OptionalFields, which finds its fields
' by reflection over the public properties of the snow melt property view. SnowMeltAreaTable wraps
' each area in a property view and sorts the views. It then writes headers with footnote
' superscripts and units, fills each cell by reading a property by name through GetFieldValue, and
' finally writes the footnotes into the footer. The header loop and the footer loop each number
' footnotes by walking the same field order, so their superscripts line up.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application.App
Imports Belderio.CAD.Geometry
Imports Belderio.Library

Public Class SnowMeltAreaTableBuilder
    Inherits TableBuilderBase

    Public Shared ReadOnly Property ID As String = "SNOWMELTTABLE"

    Public Overrides ReadOnly Property TableID As String
        Get
            Return SnowMeltAreaTableBuilder.ID
        End Get
    End Property


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Snow Melt"
        End Get
    End Property


    ''' <summary>
    ''' The builder is offered only when a current document exists and that document is flagged as a
    ''' snow melt project.
    ''' </summary>
    Public Overrides ReadOnly Property IsAvailable() As Boolean
        Get
            If AW.CurrentDocument IsNot Nothing Then
                Return AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject
            End If
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Passes the config's sort column on, or an empty string when there is no config, in which
    ''' case rows are sorted by Name. The CType conversion throws if the drawing is not a
    ''' FloorplanDrawing.
    ''' </summary>
    Public Overrides Function GenerateTable(drawing As CADDrawing, config As TableConfigData) As Table
        Dim resultTable As New Table()
        resultTable.Title = "Snow Melt"
        resultTable.Style = drawing.Document.DefaultTableStyle.clone
        Dim optionalFieldList As TableFieldCollection = Nothing
        If config IsNot Nothing AndAlso config.Fields <> String.Empty Then
            optionalFieldList = OptionalFields.GetListFromString(config.Fields)
            If optionalFieldList.Count = 0 Then optionalFieldList = Nothing
        End If
        If optionalFieldList Is Nothing Then optionalFieldList = Me.SetUpDefaultFields(drawing)
        Dim tempList As New TableFieldCollection
        For Each field As TableField In optionalFieldList
            If Me.OptionalFields.Contains(field.ID.ToUpper) Then tempList.Add(field)
        Next
        Dim sortColumnID As String = If(config IsNot Nothing, config.SortColumnID, String.Empty)
        SnowMeltAreaTable(CType(drawing, FloorplanDrawing), resultTable, tempList, sortColumnID)
        Return resultTable
    End Function


    ''' <summary>
    ''' Default columns. TotalLoad is left out when the design settings mark the document as
    ''' drawing-only.
    ''' </summary>
    Public Overrides Function SetUpDefaultFields(ByVal drawing As CADDrawing) As TableFieldCollection
        SetUpDefaultFields = New TableFieldCollection

        SetUpDefaultFields.Add("Name", "Name", "General")
        SetUpDefaultFields.Add("Area", "Area", "General")

        SetUpDefaultFields.Add("Circuits", "Circuits", "Snow Melt Properties")
        If Not drawing.Document.DesignSettings.DrawingOnly Then
            SetUpDefaultFields.Add("TotalLoad", "TotalLoad", "Snow Melt Properties")
        End If
    End Function

    ''' <summary>
    ''' Picks a unit symbol by keyword in the upper-cased field ID, and the first matching case
    ''' wins, so order matters. For example, "TOTALLOAD" hits the plain LOAD case and gets the heat
    ''' loss symbol. An ID containing both AREA and LOAD gets the area symbol, because AREA is
    ''' tested first.
    ''' </summary>
    Private Function GetFieldUnitText(ByVal field As TableField) As String

        Select Case True
            Case True = field.ID.ToUpper.Contains("AREA")
                Return AW.MeasureDisplayTemplates.AreaTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("LOAD") And Not field.ID.ToUpper.Contains("UNIT")
                Return AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("LOAD") And field.ID.ToUpper.Contains("UNIT")
                Return AW.MeasureDisplayTemplates.UnitHeatLossTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("BACKLOSS") And Not field.ID.ToUpper.Contains("UNIT")
                Return AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("BACKLOSS") And field.ID.ToUpper.Contains("UNIT")
                Return AW.MeasureDisplayTemplates.UnitHeatLossTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("TEMP")
                Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("CFM")
                ' When the CFM unit symbol is "CFM" in any case, no bracketed unit line is added.
                ' Any other symbol is returned and shown.
                Dim unitStr As String = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.Symbol
                If unitStr.ToUpper = "CFM" Then
                    Return String.Empty
                Else
                    Return unitStr
                End If
            Case True = field.ID.ToUpper.Contains("FLOW")
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("HEATLOSS") And Not field.ID.ToUpper.Contains("UNIT")
                Return AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("HEATLOSS") And field.ID.ToUpper.Contains("UNIT")
                Return AW.MeasureDisplayTemplates.UnitHeatLossTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("VOLUME")
                Return AW.MeasureDisplayTemplates.VolumeTemplate.DisplayUnit.Symbol
            Case True = field.ID.ToUpper.Contains("LENGTH")
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("PERIMETER")
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("SPACING")
                Return LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("HEADLOSS")
                Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("VELOCITY")
                Return LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("DELTAT")
                Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.Unit.Symbol
            Case True = field.ID.ToUpper.Contains("DEPTH")
                Return LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.Unit.Symbol
            Case Else
                Return String.Empty
        End Select
    End Function


    ''' <summary>
    ''' Wraps every area in a property view, so that both sorting and cell values work on view
    ''' properties.
    ''' </summary>
    Private Sub SnowMeltAreaTable(ByVal floorplan As FloorplanDrawing, ByVal targetTable As Table, ByVal tableFields As TableFieldCollection, ByVal defaultSort As String)
        Dim snowMeltAreaCol As SnowMeltAreaCollection = floorplan.SnowMeltAreas
        Dim watConPVList As New List(Of LoopCAD.PropertyViews.SnowMeltPropertyView)
        For Each meltArea As SnowMeltArea In snowMeltAreaCol
            Dim areaPV As New LoopCAD.PropertyViews.SnowMeltPropertyView(meltArea)
            watConPVList.Add(areaPV)
        Next


        ' Sorts by the configured column only when that column is actually shown; otherwise it
        ' sorts by Name. VB's And evaluates both sides here.
        If defaultSort <> String.Empty And tableFields.Contains(defaultSort) Then
            SortAlphaNum.SortByAlphaNum(Of LoopCAD.PropertyViews.SnowMeltPropertyView)(watConPVList, defaultSort)
        Else
            SortAlphaNum.SortByAlphaNum(Of LoopCAD.PropertyViews.SnowMeltPropertyView)(watConPVList, "Name")
        End If

        targetTable.SetTableSize(snowMeltAreaCol.Count + 1, tableFields.Count)
        ' Footnote counter for header superscripts. For example, with fields Name, Area with a
        ' footnote and TotalLoad with a footnote, Area gets superscript 1 and TotalLoad gets
        ' superscript 2.
        Dim footerCount As Integer = 1
        Dim colIndex As Integer
        For Each field As TableField In tableFields
            Dim displayName As String = field.Name
            If field.Footnote <> String.Empty Then
                displayName &= Unicode.SuperscriptNumber(footerCount)
                footerCount += 1
            End If
            Dim unitText As String = GetFieldUnitText(field)
            If unitText <> String.Empty Then
                displayName &= vbNewLine & "[" & unitText & "]"
            Else
                displayName = displayName.Replace("\n", vbNewLine)
                If Not displayName.Contains(vbNewLine) Then
                    displayName &= vbNewLine & " "
                End If
            End If
            targetTable.Cell(0, colIndex).Text = displayName

            colIndex += 1
        Next
        Dim r As Integer = 1
        For Each snowMeltPV As LoopCAD.PropertyViews.SnowMeltPropertyView In watConPVList
            ' Ties each row to its area's ID.
            targetTable.RowObjectID(r) = snowMeltPV.ID
            Dim c As Integer = 0
            For Each field As TableField In tableFields
                targetTable.Cell(r, c).Text = GetFieldValue(snowMeltPV, field).ToString
                ' Only the Name column is left-aligned; the other cells keep the style's
                ' alignment.
                If field.ID.ToUpper = "NAME" Then
                    targetTable.Cell(r, c).TableCellStyle.Alignment = System.Drawing.ContentAlignment.MiddleLeft
                End If
                c += 1
            Next
            r += 1
        Next

        ' Restarts numbering and walks the fields in the same order as the header loop, so each
        ' footer entry's superscript matches its column header.
        footerCount = 1
        For Each field As TableField In tableFields
            If field.Footnote <> String.Empty Then
                ' Adds a line break only between footer entries, so there is no leading blank
                ' line.
                If targetTable.FooterText <> String.Empty Then
                    targetTable.FooterText &= vbNewLine
                End If
                targetTable.FooterText &= Unicode.SuperscriptNumber(footerCount) & " " & field.Footnote
                footerCount += 1
            End If
        Next

        ' The footer font is two-thirds of the default size, for example 12 gives 8.
        targetTable.Style.FooterStyle.FontSize = targetTable.Style.DefaultStyle.FontSize * 2 / 3
        targetTable.Style.FooterStyle.Alignment = System.Drawing.ContentAlignment.MiddleLeft

    End Sub

    ''' <summary>
    ''' CallByName reads the view property named by the field ID through VB late binding, which
    ''' ignores case, so the upper-cased IDs from OptionalFields still resolve. Any failure, such as
    ''' an unknown name, yields an empty string.
    ''' </summary>
    Private Function GetFieldValue(ByVal snowMeltPV As LoopCAD.PropertyViews.SnowMeltPropertyView, ByVal field As TableField) As Object
        Dim fieldIDUpper As String = field.ID.ToUpper

        Try
            Return CallByName(snowMeltPV, field.ID, CallType.Get).ToString
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function


    ''' <summary>
    ''' Offers one field per property of the snow melt property view, using the upper-cased property
    ''' name as the ID and taking the display name, category and footnote from the property. The
    ''' collection is rebuilt on every read.
    ''' </summary>
    Public Overrides ReadOnly Property OptionalFields() As TableFieldCollection
        Get
            Dim fields As New TableFieldCollection

            Dim pi() As Reflection.PropertyInfo = GetType(LoopCAD.PropertyViews.SnowMeltPropertyView).GetProperties
            Dim em As New SnowMeltArea
            Dim pv As New LoopCAD.PropertyViews.SnowMeltPropertyView(em)

            For Each p As Reflection.PropertyInfo In pi
                Dim category As String = GetPropCategoryName(p)
                Dim footnote As String = GetPropFootnote(p)
                Dim forceAdd As Boolean = True
                ' Skips properties in the Label category and properties that are not browsable.
                ' Because forceAdd is always True, this comparison keeps only browsable
                ' properties.
                If "Label" = category Then Continue For
                If forceAdd <> IsPropBrowseable(p) Then Continue For
                ' In a drawing-only document, only the General and Snow Melt Properties categories
                ' are kept.
                If forceAdd = App.AW.CurrentDocument.DesignSettings.DrawingOnly And category <> "General" And category <> "Snow Melt Properties" Then Continue For

                fields.Add(p.Name.ToUpper, GetPropDisplayName(p), category, footnote)
            Next
            PostProcessFieldNames(fields)

            Return fields
        End Get
    End Property

    ''' <summary>
    ''' Snow melt fields get no category suffix on their display names.
    ''' </summary>
    Protected Overrides Function GetDisplayNameSuffixForCategory(ByVal category As String) As String
        Return String.Empty
    End Function
End Class
