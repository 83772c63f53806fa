' Builds the circuit schedule table and the list of circuit columns a user can pick for it, along
' with their unit captions. GenerateTable picks the configured or default fields and keeps only
' those that OptionalFields offers. FillCircuitTable then writes a header row and one row per
' connected circuit. Cell values are read by name from a CircuitPropertyView through late binding,
' so each field ID must match a property name on that view. OptionalFields is rebuilt by
' reflection on every access and reads the current document's settings, so the columns offered
' follow those settings.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.PropertyViews
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.Radiant
Imports Belderio.CAD.Rendering
Imports Belderio.Units
Imports Belderio.CAD.Application.App
Imports Belderio.LoopCAD.LoopCADAddOnBase

Public Class CircuitTable
    Inherits TableBuilderBase
    Public Sub New()
    End Sub
    Public Shared ReadOnly Property ID As String
        Get
            Return "CIRCUITTABLE"
        End Get
    End Property
    Public Overrides ReadOnly Property TableID As String
        Get
            Return CircuitTable.ID
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Circuits"
        End Get
    End Property
    ''' <summary>
    ''' Configured fields are used when present; a null config, an empty Fields string, or a string
    ''' that parses to no fields falls back to SetUpDefaultFields. The drawing is passed on as a
    ''' FloorplanDrawing.
    ''' </summary>
    Public Overrides Function GenerateTable(drawing As CADDrawing, configData As TableConfigData) As Table
        Dim table = New Table With {.Title = "Circuit Information", .Style = drawing.Document.DefaultTableStyle.clone}
        Dim tableFields As TableFieldCollection = Nothing
        If configData IsNot Nothing AndAlso configData.Fields <> String.Empty Then
            tableFields = OptionalFields.GetListFromString(configData.Fields)
            If tableFields.Count = 0 Then tableFields = Nothing
        End If
        If tableFields Is Nothing Then
            tableFields = SetUpDefaultFields(drawing)
        End If
        ' Any field whose upper-cased ID is not reported by OptionalFields is dropped here, so
        ' stored columns that the current document settings hide never reach the table.
        Dim optionalList = New TableFieldCollection
        For Each item In tableFields
            If OptionalFields.Contains(item.ID.ToUpper) Then
                optionalList.Add(item)
            End If
        Next
        FillCircuitTable(drawing, table, optionalList)
        Return table
    End Function
    ''' <summary>
    ''' Design-only drawings get four appearance and circuit columns; otherwise flow rate, head loss
    ''' and total load are added, for seven in all.
    ''' </summary>
    Public Overrides Function SetUpDefaultFields(drawing As CADDrawing) As TableFieldCollection
        Dim tableFields = New TableFieldCollection
        tableFields.Add("Number", "Number", "Appearance")
        tableFields.Add("Length", "Length", "Circuit")
        tableFields.Add("TubeSize", "Size", "Circuit")
        tableFields.Add("Manifold", "Manifold", "Circuit")
        If drawing.Document.DesignSettings.DrawingOnly = False Then
            tableFields.Add("FlowRate", "FlowRate", "Heating")
            tableFields.Add("HeadLoss", "HeadLoss", "Heating")
            tableFields.Add("TotalLoad", "TotalLoad", "Heating")

        End If
        Return tableFields
    End Function

    ''' <summary>
    ''' Replaces the whole grid with a single cell holding a notice, so any earlier sizing is
    ''' discarded.
    ''' </summary>
    Private Sub FillNoCircuitTable(table As Table)
        table.SetTableSize(1, 1)
        table(0, 0).Text = "Circuits Table Is Not Available In Quick Design Mode."
    End Sub
    ''' <summary>
    ''' Row 0 holds the headers and rows 1 to n hold circuits in number order. For example, 3
    ''' connected circuits and 5 fields give a 4 by 5 table. In quick design mode only the notice is
    ''' shown, although the sorting has already run.
    ''' </summary>
    Private Sub FillCircuitTable(floorplanDrawing As FloorplanDrawing, table As Table, tableFields As TableFieldCollection)
        Dim circuits = floorplanDrawing.Circuits.ConnectedCircuits
        circuits.SortByNumber()
        If floorplanDrawing.Document.RadiantQuickDesign Then
            FillNoCircuitTable(table)
            Exit Sub
        End If
        table.SetTableSize(circuits.Count + 1, tableFields.Count)
        Dim colIndex = 0
        For Each tableField In tableFields
            Dim title As String = tableField.Name
            ' Each header has two lines: the field name, then the unit in brackets. A blank second
            ' line is used when there is no unit, so all headers have the same height.
            Dim suffixString = GetDisplayNameSuffix(tableField)
            If suffixString <> String.Empty Then
                title &= vbNewLine & "[ " & suffixString & " ]"
            Else
                title &= vbNewLine & " "
            End If
            table(0, colIndex).Text = title
            colIndex += 1
        Next
        Dim rowIndex = 1
        For Each circuit In circuits

            Dim pv As New CircuitPropertyView(circuit)

            ' Ties the row to its circuit's ID so the row can be traced back to the circuit.
            table.SetRowObjectID(rowIndex, circuit.ID)
            colIndex = 0
            For Each tableField In tableFields
                ' The color column draws a swatch instead of text: a brush and a pen in the
                ' circuit color, then a filled rectangle shape. If any step throws, the cell keeps
                ' empty text and whatever entities were added before the failure.
                If tableField.ID.ToUpper = "COLOR" Then
                    table(rowIndex, colIndex).Text = String.Empty
                    table(rowIndex, colIndex).Entities = New EntityList2D
                    Try
                        table(rowIndex, colIndex).Entities.Add(New CADBrushStyle(circuit.Color))
                        table(rowIndex, colIndex).Entities.Add(New CADPenStyle(circuit.Color, 1))
                        table(rowIndex, colIndex).Entities.AddRange(Shapes2D.FilledRectangle)
                    Catch

                    End Try
                Else
                    table(rowIndex, colIndex).Text = GetTextValue(pv, tableField).ToString
                End If
                colIndex += 1
            Next


            rowIndex += 1
        Next
    End Sub


    ''' <summary>
    ''' The checks run in order and the first substring match wins. For example, "FLOWRATE" matches
    ''' FLOW and gets the circuit flow unit, while "TOTALLOAD" contains LOAD without UNIT and gets
    ''' the heat loss display unit. Both constants are True, so each branch simply tests whether its
    ''' condition holds. Floor cover uses an R or RSI label chosen by the document's unit system
    ''' rather than a template symbol.
    ''' </summary>
    Private Function GetDisplayNameSuffix(tableField As TableField) As String
        Dim suffixString As String
        Const tvalue As Boolean = True
        Const fvalue As Boolean = True
        If tvalue = tableField.ID.ToUpper.Contains("FLOW") Then
            suffixString = MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol
        ElseIf tvalue = tableField.ID.ToUpper.Contains("TEMP") Then
            suffixString = MeasureInputTemplates.WaterTemperatureTemplate.Unit.Symbol
        ElseIf fvalue = (tableField.ID.ToUpper.Contains("LOAD") And (tableField.ID.ToUpper.Contains("UNIT") = False)) Then
            suffixString = App.AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
        ElseIf fvalue = (tableField.ID.ToUpper.Contains("LOAD") And (tableField.ID.ToUpper.Contains("UNIT") = True)) Then
            suffixString = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.DisplayUnit.Symbol
        ElseIf fvalue = tableField.ID.ToUpper.Contains("AREA") Then
            suffixString = App.AW.MeasureDisplayTemplates.AreaTemplate.DisplayUnit.Symbol
        ElseIf fvalue = tableField.ID.ToUpper.Contains("LENGTH") Then
            suffixString = MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol
        ElseIf fvalue = tableField.ID.ToUpper.Contains("SPACING") Then
            suffixString = MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
        ElseIf fvalue = tableField.ID.ToUpper.Contains("HEADLOSS") Then
            suffixString = MeasureInputTemplates.PressureTemplate.Unit.Symbol
        ElseIf fvalue = tableField.ID.ToUpper.Contains("FLOORCOVER") Then
            Select Case App.AW.CurrentDocument.DesignUnits.UnitSystem
                Case UnitSystem.Imperial
                    suffixString = "R"
                Case UnitSystem.SI
                    suffixString = "RSI"
            End Select
        ElseIf fvalue = tableField.ID.ToUpper.Contains("VELOCITY") Then
            suffixString = MeasureInputTemplates.CircuitVelocityTemplate.Unit.Symbol
        ElseIf fvalue = tableField.ID.ToUpper.Contains("DELTAT") Then
            suffixString = MeasureInputTemplates.DesignDeltaTUnitTemplate.Unit.Symbol
        Else
            suffixString = String.Empty
        End If
        Return suffixString
    End Function
    ''' <summary>
    ''' Reads the property named by the field ID from the property view. ACTUATOR is turned into Yes
    ''' or No. Any failure, such as a missing property or a value of Nothing, gives an empty cell
    ''' rather than an error.
    ''' </summary>
    Private Function GetTextValue(pv As CircuitPropertyView, tableField As TableField) As Object
        Select Case tableField.ID.ToUpper
            Case Else
                Try
                    Select Case tableField.ID
                        Case "ACTUATOR"
                            If CBool(CallByName(pv, tableField.ID, CallType.Get)) Then
                                Return "Yes"
                            Else
                                Return "No"
                            End If
                        Case Else

                            Return CallByName(pv, tableField.ID, CallType.Get).ToString
                    End Select

                Catch
                    Return String.Empty
                End Try

        End Select
    End Function
    ''' <summary>
    ''' Reflects over the public properties of CircuitPropertyView and keeps each one that is
    ''' browsable and not in the Label category. Design properties are left out for drawing-only
    ''' documents, and Radiant Cooling or Heating properties are left out when that mode is
    ''' disabled. IDs are stored upper-cased, and that is the form GetTextValue passes to
    ''' CallByName.
    ''' </summary>
    Public Overrides ReadOnly Property OptionalFields As TableFieldCollection
        Get
            Dim _fields As New TableFieldCollection
            Dim props = GetType(CircuitPropertyView).GetProperties
            Dim c = New Circuit
            Dim pv = New CircuitPropertyView(c)
            Const tvalue As Boolean = True
            For Each prop In props
                Dim categoryName = GetPropCategoryName(prop)
                If (categoryName <> "Label") AndAlso
                    (tvalue <> (Not IsPropBrowseable(prop))) AndAlso
                    (tvalue <> (App.AW.CurrentDocument.DesignSettings.DrawingOnly And (categoryName = "Design"))) AndAlso
                    (tvalue <> (App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled = False And (categoryName = "Radiant Cooling"))) AndAlso
                    (tvalue <> (App.AW.CurrentDocument.RadiantDesignDefaults.IsHeatingEnabled = False And (categoryName = "Heating"))) Then
                    Dim propName As String = GetPropDisplayName(prop)
                    _fields.Add(prop.Name.ToUpper, propName, categoryName)
                End If
            Next
            PostProcessFieldNames(_fields)
            Return _fields
        End Get
    End Property

    ''' <summary>
    ''' Radiant Cooling fields are tagged " (C)" and Heating fields " (H)"; every other category
    ''' gets no tag.
    ''' </summary>
    Protected Overrides Function GetDisplayNameSuffixForCategory(category As String) As String
        Dim suffix As String = String.Empty
        Select Case category
            Case "Radiant Cooling"
                suffix = " (C)"
            Case "Heating"
                suffix = " (H)"
        End Select
        Return suffix
    End Function
End Class
