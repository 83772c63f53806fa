' Builds a schedule table of a floorplan's conditioned rooms, with one row per room and one column
' per selected field. GenerateTable takes the field list from the saved configuration string, or
' from SetUpDefaultFields when there is none. It keeps only fields that OptionalFields currently
' offers, then hands off to CreateRoomsTable to fill the header, rows and footer. OptionalFields
' finds candidate columns by reflecting over RoomPropertyView properties and their attributes,
' gated by the current document's design settings. Cell text is read back by late-bound property
' access using each field ID, so IDs and RoomPropertyView property names must line up.
Imports Belderio.Library
Imports Belderio.LoopCAD.PropertyViews
Imports Belderio.CAD.Application
Imports Avabstracts = Belderio.CAD.Application
Imports Avobjects = Belderio.CAD.Document
Imports Avdrawing = Belderio.CAD.Document.DrawingEntities

Public Class RoomsTableBuilder
    Inherits Avabstracts.TableBuilderBase

    ''' <summary>
    ''' Shared so the table type can be identified without an instance; TableID returns the same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property ID() As String
        Get
            Return "ROOMTABLE"
        End Get
    End Property
    Public Overrides ReadOnly Property TableID() As String
        Get
            Return ID
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Rooms"
        End Get
    End Property
    ''' <summary>
    ''' The rooms table is offered only when a document is open and the project is not a snow melt
    ''' project.
    ''' </summary>
    Public Overrides ReadOnly Property IsAvailable() As Boolean
        Get
            If App.AW.CurrentDocument Is Nothing Then
                Return False
            End If
            Return Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject
        End Get
    End Property

    Public Overrides Function GenerateTable(ByVal drawing As Belderio.CAD.Document.CADDrawing, ByVal configData As Avdrawing.TableConfigData) As Avdrawing.Table
        Dim t As New Avdrawing.Table
        t.Title = "Rooms"
        t.Style = drawing.Document.DefaultTableStyle.clone
        Dim tableFields As Avabstracts.TableFieldCollection = Nothing
        ' A saved field string is used only when a configuration exists and its Fields text is
        ' non-empty; a string that parses to zero fields is treated the same as no configuration.
        If tableFields Is Nothing AndAlso Not configData Is Nothing AndAlso configData.Fields <> String.Empty Then
            tableFields = OptionalFields.GetListFromString(configData.Fields)
            If tableFields.Count = 0 Then
                tableFields = Nothing
            End If
        End If
        If tableFields Is Nothing Then
            tableFields = SetUpDefaultFields(drawing)
        End If
        'remove scheduled optional fields that do not relate to the current drawing

        Dim s As New Avabstracts.TableFieldCollection
        ' Comparison is on the upper-cased ID because OptionalFields stores its IDs upper-cased,
        ' so default fields such as "Name" still pass. Fields not offered by the current design
        ' settings are dropped here.
        For Each tf As Avabstracts.TableField In tableFields
            If OptionalFields.Contains(tf.ID.ToUpper) Then
                s.Add(tf)
            End If
        Next
        ' With no configuration the sort ID is empty, which makes CreateRoomsTable sort by Name.
        Dim sortColumnID As String = If(configData Is Nothing, String.Empty, configData.SortColumnID)
        ' CType throws InvalidCastException if the drawing is not a FloorplanDrawing.
        CreateRoomsTable(CType(drawing, Avobjects.FloorplanDrawing), t, s, sortColumnID)  'sortField = id of the column required for sorting
        Return t
    End Function

    Public Overrides Function SetUpDefaultFields(drawing As Belderio.CAD.Document.CADDrawing) As Belderio.CAD.Application.TableFieldCollection
        Dim tableFields As New Belderio.CAD.Application.TableFieldCollection
        tableFields.Add("Name", "Name", "General")
        tableFields.Add("Area", "Area", "General")
        tableFields.Add("Zone", "Zone", "General")
        ' TotalLoad is added only outside drawing-only mode, matching OptionalFields, which in
        ' drawing-only mode keeps only General and Radiant categories.
        If Not drawing.Document.DesignSettings.DrawingOnly Then
            tableFields.Add("TotalLoad", "TotalLoad", "Floor Heating")
        End If
        Return tableFields
    End Function

    ''' <summary>
    ''' The first matching keyword in the field ID decides the header unit, so order matters. For
    ''' example, "TotalLoad" contains LOAD but not UNIT, so it gets the heat loss display unit,
    ''' while an ID containing both HEATLOSS and UNIT gets the unit heat loss symbol. Display
    ''' templates come from the application and input templates from the add-on base.
    ''' </summary>
    Private Function GetUnitSymbolFromTableField(ByVal tf As Avabstracts.TableField) As String
        Dim unitSymbol As String

        Select Case True
            ' When the blower template's symbol is plain "CFM", nothing is assigned. VB compares
            ' Nothing as equal to an empty string, so such a header gets no bracketed unit.
            Case tf.ID.ToUpper.Contains("CFM")
                Dim s As String = LoopCADAddOnBase.MeasureInputTemplates.BlowerCFMInputTemplate.Unit.Symbol
                If s.ToUpper <> "CFM" Then
                    unitSymbol = s
                End If
            Case Else
                Select Case True
                    Case tf.ID.ToUpper.Contains("FLOW")
                        unitSymbol = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol
                    Case tf.ID.ToUpper.Contains("TEMP")
                        unitSymbol = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Unit.Symbol
                    Case tf.ID.ToUpper.Contains("LOAD") And Not tf.ID.ToUpper.Contains("UNIT")
                        unitSymbol = App.AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
                    Case tf.ID.ToUpper.Contains("LOAD") And tf.ID.ToUpper.Contains("UNIT")
                        unitSymbol = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.DisplayUnit.Symbol
                    Case tf.ID.ToUpper.Contains("HEATLOSS") And Not tf.ID.ToUpper.Contains("UNIT")
                        unitSymbol = App.AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
                    Case tf.ID.ToUpper.Contains("HEATLOSS") And tf.ID.ToUpper.Contains("UNIT")
                        unitSymbol = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.DisplayUnit.Symbol
                    Case tf.ID.ToUpper.Contains("AREA")
                        unitSymbol = App.AW.MeasureDisplayTemplates.AreaTemplate.DisplayUnit.Symbol
                    Case tf.ID.ToUpper.Contains("VOLUME")
                        unitSymbol = App.AW.MeasureDisplayTemplates.VolumeTemplate.DisplayUnit.Symbol
                    Case tf.ID.ToUpper.Contains("LENGTH")
                        unitSymbol = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol
                    Case tf.ID.ToUpper.Contains("SPACING")
                        unitSymbol = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
                    Case tf.ID.ToUpper.Contains("HEADLOSS")
                        unitSymbol = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol
                    Case tf.ID.ToUpper.Contains("FLOORCOVERRV")
                        ' Only the American Engineering and SI systems yield a symbol, "R" and
                        ' "RSI" respectively; any other unit system leaves the symbol unassigned
                        ' and therefore treated as empty.
                        Select Case App.AW.CurrentDocument.DesignUnits.UnitSystem
                            Case Units.UnitSystem.AmericanEngineering
                                unitSymbol = "R"
                            Case Units.UnitSystem.SI
                                unitSymbol = "RSI"
                        End Select
                    Case tf.ID.ToUpper.Contains("VELOCITY")
                        unitSymbol = LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate.Unit.Symbol
                    Case tf.ID.ToUpper.Contains("DELTAT")
                        unitSymbol = LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.Unit.Symbol
                    Case tf.ID.ToUpper.Contains("DEPTH")
                        unitSymbol = LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.Unit.Symbol
                    Case Else
                        unitSymbol = String.Empty
                End Select
        End Select

        Return unitSymbol

    End Function

    ''' <summary>
    ''' Row 0 holds the headers and rows 1 to n hold the conditioned rooms. A footer lists the
    ''' footnotes of any annotated columns.
    ''' </summary>
    Private Sub CreateRoomsTable(ByVal floorplanDrawing As Avobjects.FloorplanDrawing, ByVal t As Avdrawing.Table, ByVal tableFields As Avabstracts.TableFieldCollection, ByVal sortField As String)
        Dim conditionedRooms As Avobjects.Building.RoomCollection = floorplanDrawing.Rooms.ConditionedRooms
        conditionedRooms.SortByName()
        Dim roomViewList As New List(Of RoomPropertyView)
        Dim tf As Avabstracts.TableField
        For Each roomEntity As Avdrawing.Room In conditionedRooms
            roomViewList.Add(New RoomPropertyView(roomEntity))
        Next

        ' The requested sort column is honoured only when it is one of the table's columns;
        ' otherwise rooms are ordered by Name with the alphanumeric sort.
        If sortField <> String.Empty And tableFields.Contains(sortField) Then
            SortAlphaNum.SortByAlphaNum(roomViewList, sortField)
        Else
            SortAlphaNum.SortByAlphaNum(roomViewList, "Name")
        End If

        ' One extra row is reserved for the header.
        t.SetTableSize(conditionedRooms.Count + 1, tableFields.Count)
        Dim c As Integer = 0
        ' Footnoted columns are numbered 1, 2, 3 in column order. For fields A (no note), B (note)
        ' and C (note), B gets superscript 1 and C gets superscript 2. The footer loop restarts
        ' the same count, so the numbers match.
        Dim ts As Integer = 1
        For Each tf In tableFields
            Dim title As String = tf.Name
            If tf.Footnote <> String.Empty Then
                title &= Library.Unicode.SuperscriptNumber(ts)
                ts += 1
            End If
            Dim unitSymbol As String = GetUnitSymbolFromTableField(tf)
            ' With a unit, the header becomes the name plus a second line such as "[unit]".
            ' Without one, literal "\n" sequences in the name become line breaks, and a
            ' single-line title is padded with a blank second line so every header spans at least
            ' two lines.
            If unitSymbol <> String.Empty Then
                title &= vbCrLf & "[" & unitSymbol & "]"
            Else
                title = title.Replace("\n", vbCrLf)
                If Not title.Contains(vbCrLf) Then title &= vbCrLf & " "
            End If
            t.Cell(0, c).Text = title
            c += 1
        Next

        Dim r As Integer = 1
        For Each room As RoomPropertyView In roomViewList
            ' Tags each row with the room's ID so the row can be traced back to its room.
            t.RowObjectID(r) = room.ID
            c = 0
            For Each tf In tableFields
                t.Cell(r, c).Text = GetValueFromRoomEntity(room, tf).ToString
                ' Only the Name column is left-aligned; other cells keep the table style's default
                ' alignment.
                If tf.ID.ToUpper = "NAME" Then
                    t.Cell(r, c).TableCellStyle.Alignment = Drawing.ContentAlignment.MiddleLeft
                End If
                c += 1
            Next
            r += 1
        Next

        ts = 1
        For Each tf In tableFields
            If tf.Footnote <> String.Empty Then
                ' A line break is inserted before every footnote except the first.
                If t.FooterText <> String.Empty Then
                    t.FooterText &= vbCrLf
                End If
                t.FooterText &= Library.Unicode.SuperscriptNumber(ts) & " " & tf.Footnote
                ts += 1
            End If
        Next
        ' The footer font is two-thirds of the default size, for example 12 becomes 8.
        t.Style.FooterStyle.FontSize = t.Style.DefaultStyle.FontSize * 2 / 3
        t.Style.FooterStyle.Alignment = Drawing.ContentAlignment.MiddleLeft

    End Sub

    ''' <summary>
    ''' Reads the property named by the field ID through VB late binding, which matches names
    ''' case-insensitively, so upper-cased IDs still resolve. Any failure yields an empty cell,
    ''' including a missing property or a property returning Nothing, whose ToString throws.
    ''' </summary>
    Private Function GetValueFromRoomEntity(ByVal roomPropertyView As RoomPropertyView, ByVal tableField As Avabstracts.TableField) As Object
        Dim s = tableField.ID.ToUpper
        Dim v As Object
        Try
            v = CallByName(roomPropertyView, tableField.ID, CallType.Get).ToString
        Catch
            v = String.Empty
        End Try
        Return v
    End Function

    ''' <summary>
    ''' The first DisplayNameAttribute found supplies the caption; without one, the raw property
    ''' name is used.
    ''' </summary>
    Private Function GetDisplayNameFromPropertyInfo(ByVal propertyInfo As System.Reflection.PropertyInfo) As String
        For Each attribute As Attribute In propertyInfo.GetCustomAttributes(True)
            If TypeOf attribute Is System.ComponentModel.DisplayNameAttribute Then
                Dim descAt As System.ComponentModel.DisplayNameAttribute = CType(attribute, System.ComponentModel.DisplayNameAttribute)
                Return descAt.DisplayName
            End If
        Next
        Return propertyInfo.Name
    End Function

    ''' <summary>
    ''' A property without a CategoryAttribute gets an empty category, which passes the category
    ''' filters in OptionalFields unless drawing-only mode is on.
    ''' </summary>
    Private Function GetCategoryFromPropertyInfo(ByVal propertyInfo As System.Reflection.PropertyInfo) As String
        For Each attribute As Attribute In propertyInfo.GetCustomAttributes(True)
            If TypeOf attribute Is System.ComponentModel.CategoryAttribute Then
                Dim categoryAt As System.ComponentModel.CategoryAttribute = CType(attribute, System.ComponentModel.CategoryAttribute)
                Return categoryAt.Category
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' A missing BrowsableAttribute counts as browsable.
    ''' </summary>
    Private Function GetBrowsabilityFromPropertyInfo(ByVal propertyInfo As System.Reflection.PropertyInfo) As Boolean
        For Each attribute As Attribute In propertyInfo.GetCustomAttributes(True)
            If TypeOf attribute Is System.ComponentModel.BrowsableAttribute Then
                Dim browseAt As System.ComponentModel.BrowsableAttribute = CType(attribute, System.ComponentModel.BrowsableAttribute)
                Return browseAt.Browsable
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Rebuilt on every access, and it reads the current document's settings rather than a
    ''' particular drawing. Properties are skipped when their category is Label, when they are not
    ''' browsable, when drawing-only mode excludes them, or when their category's feature is off.
    ''' Floor Cooling, Floor Heating and HVAC Cooling each depend on their own document setting. IDs
    ''' are stored upper-cased.
    ''' </summary>
    Public Overrides ReadOnly Property OptionalFields() As Avabstracts.TableFieldCollection
        Get
            Dim tableFields As New Avabstracts.TableFieldCollection
            Dim t As Type = GetType(RoomPropertyView)
            Dim props() As System.Reflection.PropertyInfo = t.GetProperties
            Dim defaultEntity As New Avdrawing.Room
            Dim room As New RoomPropertyView(defaultEntity)
            For Each pi As System.Reflection.PropertyInfo In props
                Dim category As String = GetCategoryFromPropertyInfo(pi)
                Dim footNote As String = GetPropFootnote(pi)
                Dim conditionForPass As Boolean = True
                'General and Radiant categories are included when the drawing is drawing only
                If category = "Label" Then
                    Continue For
                ElseIf GetBrowsabilityFromPropertyInfo(pi) <> conditionForPass Then
                    Continue For
                ElseIf (conditionForPass = (App.AW.CurrentDocument.DesignSettings.DrawingOnly And (category <> "General" And category <> "Radiant"))) Then
                    Continue For
                ElseIf conditionForPass = (Not App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled And category = "Floor Cooling") Then
                    Continue For
                ElseIf conditionForPass = (Not App.AW.CurrentDocument.RadiantDesignDefaults.IsHeatingEnabled And category = "Floor Heating") Then
                    Continue For
                ElseIf conditionForPass = (Not App.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad And category = "HVAC Cooling") Then
                    Continue For
                End If
                tableFields.Add(pi.Name.ToUpper, GetDisplayNameFromPropertyInfo(pi), category, footNote)
            Next
            PostProcessFieldNames(tableFields)
            Return tableFields
        End Get
    End Property

    ''' <summary>
    ''' Cooling and heating fields get " (C)" and " (H)" respectively; every other category gets no
    ''' suffix.
    ''' </summary>
    Protected Overrides Function GetDisplayNameSuffixForCategory(category As String) As String
        Dim suffix As String = String.Empty
        Select Case category
            Case "Floor Cooling"
                suffix = " (C)"
            Case "Floor Heating"
                suffix = " (H)"
        End Select
        Return suffix
    End Function
End Class
