' Builds the "Zones" schedule table for a floorplan drawing: a header row followed by one row per
' zone. Columns come either from a stored field list or from a default set. The selectable columns
' are found by reflection over ZonePropertyView's public properties. They are filtered by their
' Category and Browsable attributes and by the document's drawing-only, heating and cooling
' settings. Each cell is read from a ZonePropertyView wrapping the zone by late-bound property
' name, and header units are inferred from keywords in the field ID.
Imports Belderio.CAD.Document, Belderio.CAD.Document.Building, Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application

Public Class ZoneTableBuilder
    Inherits TableBuilderBase

#Region "Properties and Methods"
    ''' <summary>
    ''' Shared, so the table type can be identified without an instance; TableID returns the same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property ID As String
        Get
            Return "ZONES"
        End Get
    End Property

    Public Overrides ReadOnly Property TableID As String
        Get
            Return ID
        End Get
    End Property

    Public Overrides ReadOnly Property IsAvailable As Boolean
        Get
            ' False when no document is open, and also for snow-melt projects.
            Return If(App.AW.CurrentDocument IsNot Nothing,
                            Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject, False)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The defaults are Name, Area and number of circuits, with TotalLoad added only when the
    ''' document is not drawing-only.
    ''' </summary>
    Public Overrides Function SetUpDefaultFields(drawing As CADDrawing) As TableFieldCollection
        Dim fields As New TableFieldCollection
        fields.Add("Name", "Name", "Zone")
        fields.Add("Area", "Area", "Zone")
        fields.Add("NumCircuits", "# Circuits", "Zone")

        If Not drawing.Document.DesignSettings.DrawingOnly Then
            fields.Add("TotalLoad", "Total Load", "Radiant Heating")
        End If
        Return fields
    End Function

    Public Overrides ReadOnly Property OptionalFields As TableFieldCollection
        Get
            Dim fields As New TableFieldCollection

            ' Each access to this property rescans the properties by reflection and builds a new
            ' collection.
            Dim props As Reflection.PropertyInfo() = GetType(PropertyViews.ZonePropertyView).GetProperties()
            Dim propsView As New PropertyViews.ZonePropertyView
            For Each propinfo As Reflection.PropertyInfo In props
                Dim categoryname As String = GetPropertyCategory(propinfo)
                ' A property is skipped if it is in the Label category or named Color, or if it is
                ' marked non-browsable. It is also skipped in drawing-only mode unless its
                ' category is Zone, and when it belongs to a heating or cooling category that the
                ' document has turned off.
                Dim bShouldNotAdd As Boolean = "Label" = categoryname OrElse
                    "Color" = propinfo.Name OrElse
                    Not GetPropertyBrowsable(propinfo) OrElse
                    (App.AW.CurrentDocument.DesignSettings.DrawingOnly And categoryname <> "Zone") OrElse
                    (Not App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled And categoryname = "Radiant Cooling") OrElse
                    (Not App.AW.CurrentDocument.RadiantDesignDefaults.IsHeatingEnabled And categoryname = "Radiant Heating")
                If bShouldNotAdd Then
                    Continue For
                End If
                ' IDs are stored upper-cased. GenerateTable compares upper-cased IDs against them,
                ' and CallByName in GetPropertyValue matches names case-insensitively.
                fields.Add(propinfo.Name.ToUpper(), GetPropertyDisplayName(propinfo), categoryname)
            Next
            PostProcessFieldNames(fields)
            Return fields
        End Get
    End Property

    Public Overrides Function GenerateTable(drawing As CADDrawing, configData As TableConfigData) As Table
        Dim t As New Table
        t.Title = "Zones"
        t.Style = drawing.Document.DefaultTableStyle.clone()
        Dim fields As TableFieldCollection = Nothing
        If configData IsNot Nothing Then
            If configData.Fields <> String.Empty Then
                ' A stored field string is parsed against the optional list. A missing or empty
                ' string, or one that yields no fields, falls back to the defaults.
                fields = OptionalFields.GetListFromString(configData.Fields)
                If fields.Count = 0 Then fields = Nothing
            End If
        End If
        If fields Is Nothing Then fields = SetUpDefaultFields(drawing)
        Dim optionals As New TableFieldCollection
        ' Only fields whose upper-cased ID is among the current optional fields are kept. A stored
        ' Radiant Heating column is dropped once heating is disabled, for example.
        For Each field As TableField In fields
            If OptionalFields.Contains(field.ID.ToUpper) Then
                optionals.Add(field)
            End If
        Next
        ' CType requires a FloorplanDrawing; any other CADDrawing throws InvalidCastException
        ' here.
        PopulateTable(CType(drawing, FloorplanDrawing), t, optionals)
        Return t
    End Function

    Private Sub PopulateTable(floorplanDrawing As FloorplanDrawing, table As Table,
                              fields As TableFieldCollection)
        Dim zones As CAD.Document.ZoneCollection = floorplanDrawing.Zones
        ' Data rows follow zone-number order. The extra row in the table size is the header at row
        ' 0.
        zones.SortByNumber()
        table.SetTableSize(zones.Count + 1, fields.Count)
        Dim i As Integer
        For Each fld As TableField In fields
            Dim head As String = fld.Name
            Dim unitsymbol As String = GetPropertyCommonUnits(fld)
            ' Every header is forced onto two lines. "Total Load" with a heat-loss unit becomes
            ' "Total Load" over "[unit]". A name with no unit gets a blank second line unless it
            ' already contains a break.
            If unitsymbol <> String.Empty Then
                head = head & vbNewLine & "[" & unitsymbol & "]"
            Else
                ' A literal backslash-n in a display name becomes a real line break.
                head = head.Replace("\n", vbNewLine)
                If Not head.Contains(vbNewLine) Then
                    head = head & vbNewLine & " "
                End If
            End If
            table.Cell(0, i).Text = head
            i += 1
        Next

        Dim m As Integer = 1
        For Each zone As CAD.Document.Zone In zones
            Dim props As New PropertyViews.ZonePropertyView(zone)
            ' Each row records its zone's ID, so the row can be traced back to the zone.
            table.RowObjectID(m) = zone.ID
            Dim n As Integer = 0

            For Each field As TableField In fields
                table.Cell(m, n).Text = GetPropertyValue(props, field).ToString
                n += 1
            Next
            m += 1
        Next
    End Sub

    Private Function GetPropertyCommonUnits(tableField As TableField) As String
        ' The first matching keyword wins, so order matters. An ID containing both LOAD and UNIT,
        ' such as "UNITLOADAREA", gets the unit-heat-loss symbol rather than the area symbol. FLOW
        ' is tested before TEMP, so an ID containing both gets the flow unit.
        If tableField.ID.ToUpper().Contains("FLOW") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("TEMP") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Unit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("LOAD") And Not tableField.ID.ToUpper().Contains("UNIT") Then
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("SUPPLEMENTAL") And Not tableField.ID.ToUpper().Contains("UNIT") Then
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("BACKLOSS") And Not tableField.ID.ToUpper().Contains("UNIT") Then
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("LOAD") And tableField.ID.ToUpper().Contains("UNIT") Then
            Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.DisplayUnit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("AREA") Then
            Return App.AW.MeasureDisplayTemplates.AreaTemplate.DisplayUnit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("LENGTH") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("SPACING") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("HEADLOSS") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("FLOORCOVER") Then
            ' FLOORCOVER gives "RSI" for metric and "R" for imperial, and an empty string for any
            ' other unit system.
            Select Case App.AW.CurrentDocument.DesignUnits.UnitSystem
                Case Units.UnitSystem.Metric
                    Return "RSI"
                Case Units.UnitSystem.Imperial
                    Return "R"
            End Select
            Return String.Empty
        ElseIf tableField.ID.ToUpper().Contains("VELOCITY") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate.Unit.Symbol
        ElseIf tableField.ID.ToUpper().Contains("DELTAT") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.Unit.Symbol
        End If
        Return String.Empty
    End Function


    ''' <summary>
    ''' Joins distinct room names with ", ". count includes repeated rooms, so with rooms A to E all
    ''' distinct the break comes after the comma before E, when count is 4.
    ''' </summary>
    Private Function GetRoomNamesFromZone(zone As CAD.Document.Zone) As String
        Dim rooms As New List(Of Room)
        Dim roomnames As String = ""
        Dim count As Integer = 0
        For Each room As Room In zone.Rooms
            If Not rooms.Contains(room) Then
                If roomnames <> String.Empty Then
                    roomnames &= ", "
                    If count Mod 4 = 0 Then roomnames &= vbCrLf
                End If
                roomnames = roomnames & room.Name
                rooms.Add(room)
            End If
            count += 1
        Next
        Return roomnames
    End Function

#Region "Interface Implementation"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Zones"
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Any failure in the late-bound getter, including a Nothing value whose ToString throws,
    ''' yields an empty string instead of an exception. Successful values are returned as strings.
    ''' </summary>
    Private Function GetPropertyValue(props As PropertyViews.ZonePropertyView, tableField As TableField) As Object
        tableField.ID.ToUpper()
        Dim propValue As Object

        Try
            propValue = CallByName(props, tableField.ID, CallType.Get).ToString

        Catch
            propValue = String.Empty
        End Try
        Return propValue

    End Function

    Private Function GetPropertyDisplayName(p As Reflection.PropertyInfo) As String
        ' GetCustomAttributes(True) includes inherited attributes. The first DisplayNameAttribute
        ' found wins, and the property name is the fallback.
        For Each attribute As Attribute In p.GetCustomAttributes(True)
            If TypeOf attribute Is ComponentModel.DisplayNameAttribute Then
                Dim attr As ComponentModel.DisplayNameAttribute = TryCast(attribute, ComponentModel.DisplayNameAttribute)
                If Not attr Is Nothing Then
                    Return attr.DisplayName
                End If
            End If
        Next
        Return p.Name
    End Function
    ''' <summary>
    ''' Properties with no CategoryAttribute get an empty category, so drawing-only mode excludes
    ''' them because the empty category is not "Zone".
    ''' </summary>
    Private Function GetPropertyCategory(p As Reflection.PropertyInfo) As String
        For Each attribute As Attribute In p.GetCustomAttributes(True)
            If TypeOf attribute Is ComponentModel.CategoryAttribute Then
                Dim attr As ComponentModel.CategoryAttribute = TryCast(attribute, ComponentModel.CategoryAttribute)
                If Not attr Is Nothing Then
                    Return attr.Category
                End If
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' A property with no BrowsableAttribute counts as browsable and stays eligible as a column.
    ''' </summary>
    Private Function GetPropertyBrowsable(p As Reflection.PropertyInfo) As Boolean
        For Each attribute As Attribute In p.GetCustomAttributes(True)
            If TypeOf attribute Is ComponentModel.BrowsableAttribute Then

                Dim attr As ComponentModel.BrowsableAttribute = TryCast(attribute, ComponentModel.BrowsableAttribute)
                If Not attr Is Nothing Then
                    Return attr.Browsable
                End If
            End If
        Next
        Return True 'Browsable by default
    End Function

    ''' <summary>
    ''' Only the two radiant categories get a suffix, " (C)" for cooling and " (H)" for heating;
    ''' every other category returns an empty string.
    ''' </summary>
    Protected Overrides Function GetDisplayNameSuffixForCategory(category As String) As String
        Dim suffix As String = String.Empty
        Select Case category
            Case "Radiant Cooling"
                suffix = " (C)"
            Case "Radiant Heating"
                suffix = " (H)"
        End Select
        Return suffix
    End Function

End Class
