' Builds a manifold schedule table for a floorplan drawing. GenerateTable takes the requested or
' default fields, keeps those offered by OptionalFields, and passes them to PopulateTable, which
' writes one header row and one row per manifold. Selectable fields come from reflection over
' ManifoldPropertyView's public properties, filtered by category and the current document's
' settings. Each cell is read from a property view by late-bound property name, and footnoted
' fields get superscript numbers that the footer repeats.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.LoopCAD.PropertyViews

Public Class ManifoldTableBuilder
    Inherits TableBuilderBase

    ''' <summary>
    ''' Shared so the table can be identified without an instance; TableID returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property ID As String
        Get
            Return "MANIFOLDTABLE"
        End Get
    End Property
    Public Overrides ReadOnly Property TableID As String
        Get
            Return ID
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Manifolds"
        End Get
    End Property

    ''' <summary>
    ''' Fields come from configData.Fields only when it is non-empty and parses to at least one
    ''' field; otherwise, including a Nothing configData, the defaults are used. Each field is then
    ''' kept only if its uppercased ID is in OptionalFields, so defaults such as "Name" match the
    ''' uppercased IDs built there.
    ''' </summary>
    Public Overrides Function GenerateTable(drawing As CADDrawing, configData As TableConfigData) As Table
        Dim t As New Table

        'Setup Table Title
        t.Title = "Manifolds"

        'Setup Table Style
        t.Style = drawing.Document.DefaultTableStyle.clone

        'Get fields to add to table
        Dim tfs As TableFieldCollection = Nothing
        If configData IsNot Nothing AndAlso configData.Fields <> String.Empty Then
            tfs = OptionalFields.GetListFromString(configData.Fields)
            If tfs.Count = 0 Then tfs = Nothing
        End If
        If tfs Is Nothing Then tfs = Me.SetUpDefaultFields(drawing)

        Dim validFields As New TableFieldCollection
        ' OptionalFields rebuilds its collection by reflection on every access, so this repeats
        ' that work once per field.
        For Each tf In tfs
            If OptionalFields.Contains(tf.ID.ToUpper) Then validFields.Add(tf)
        Next

        PopulateTable(drawing, t, validFields)

        Return t
    End Function

    ''' <summary>
    ''' Both flags are always True, so each branch is taken when its Contains test on the uppercased
    ''' ID is true, and the first match wins. For example "SUPPLYTEMP" yields the water temperature
    ''' unit and "TOTALLOAD" the heat-loss display unit. IDs with no keyword get an empty string.
    ''' </summary>
    Private Function GetTableHeaderSuffix(tableField As Belderio.CAD.Application.TableField) As String

        Dim msUserWorkspace As Boolean = True
        Dim msPureDwg As Boolean = True

        If msPureDwg = tableField.ID.ToUpper.Contains("FLOW") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.Unit.Symbol
        ElseIf msUserWorkspace = tableField.ID.ToUpper.Contains("TEMP") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.Unit.Symbol
        ElseIf msUserWorkspace = (tableField.ID.ToUpper.Contains("LOAD") And Not tableField.ID.ToUpper.Contains("UNIT")) Then
            Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.DisplayUnit.Symbol
        ElseIf msUserWorkspace = (tableField.ID.ToUpper.Contains("LOAD") And tableField.ID.ToUpper.Contains("UNIT")) Then
            Return App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate.DisplayUnit.Symbol
        ElseIf msUserWorkspace = tableField.ID.ToUpper.Contains("AREA") Then
            Return App.AW.MeasureDisplayTemplates.AreaTemplate.DisplayUnit.Symbol
        ElseIf msUserWorkspace = tableField.ID.ToUpper.Contains("LENGTH") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol
        ElseIf msUserWorkspace = tableField.ID.ToUpper.Contains("SPACING") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
        ElseIf msUserWorkspace = tableField.ID.ToUpper.Contains("HEADLOSS") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.Unit.Symbol
        ElseIf msUserWorkspace = tableField.ID.ToUpper.Contains("FLOORCOVER") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate.Unit.Symbol
        ElseIf msUserWorkspace = tableField.ID.ToUpper.Contains("VELOCITY") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate.Unit.Symbol
        ElseIf msUserWorkspace = tableField.ID.ToUpper.Contains("DELTAT") Then
            Return LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.Unit.Symbol
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Row 0 holds headers and rows 1 to Count hold manifolds, with columns in tfs order.
    ''' </summary>
    Private Sub PopulateTable(floorplanDrawing As FloorplanDrawing, t As Table, tfs As TableFieldCollection)

        Dim manifolds As ManifoldCollection = floorplanDrawing.Manifolds
        ' Sorting first makes the rows follow manifold name order.
        manifolds.SortByName()

        ' Set up table size
        t.SetTableSize(manifolds.Count + 1, tfs.Count)


        Dim footnoteIdx As Integer = 1
        Dim headerIdx As Integer = 0
        For Each tf In tfs
            Dim fieldName As String = tf.Name
            If tf.Footnote <> String.Empty Then
                ' Only footnoted fields use up a number: with fields A, B and C where B and C have
                ' footnotes, the headers read B¹ and C².
                fieldName &= Unicode.SuperscriptNumber(footnoteIdx)
                footnoteIdx += 1
            End If
            Dim suffixStr As String = GetTableHeaderSuffix(tf)
            ' Every header gets a second line, either a bracketed unit or a blank, so all headers
            ' have the same height.
            If suffixStr <> String.Empty Then fieldName &= vbCrLf & "[" & suffixStr & "]" Else fieldName &= vbCrLf & " "

            t.Cell(0, headerIdx).Text = fieldName
            headerIdx += 1
        Next

        ' Populate rows
        Dim rowIndex As Integer = 1

        For Each manifold In manifolds
            Dim ppv = New ManifoldPropertyView(manifold)
            t.SetRowSource(rowIndex, manifold)

            Dim colIndex As Integer = 0
            For Each tf In tfs
                ' GetManifoldProperty returns an empty string for unreadable properties, so each
                ' cell still gets text.
                t.Cell(rowIndex, colIndex).Text = GetManifoldProperty(ppv, tf).ToString
                colIndex += 1
            Next

            rowIndex += 1
        Next

        ' Restarting at 1 and walking tfs in the header loop's order makes the footer numbers
        ' match the header superscripts, e.g. lines for ¹ and ² separated by CRLF.
        footnoteIdx = 1
        For Each tf In tfs
            If tf.Footnote <> String.Empty Then
                If t.FooterText <> String.Empty Then t.FooterText &= vbCrLf
                t.FooterText &= Unicode.SuperscriptNumber(footnoteIdx) & " " & tf.Footnote
                footnoteIdx += 1
            End If
        Next

        ' Footer text is two thirds of the default size, e.g. 12 becomes 8.
        t.Style.FooterStyle.FontSize = t.Style.DefaultStyle.FontSize * 2.0 / 3.0
        t.Style.FooterStyle.Alignment = ContentAlignment.MiddleLeft
    End Sub

    ''' <summary>
    ''' The four Radiant Heating fields are added only when the document is not drawing-only.
    ''' </summary>
    Public Overrides Function SetUpDefaultFields(drawing As CADDrawing) As TableFieldCollection
        Dim tfs As New TableFieldCollection

        tfs.Add("Name", "Name", "Manifold")
        tfs.Add("ManifoldType", "ManifoldType", "Manifold")
        tfs.Add("NumCircuits", "NumCircuits", "Manifold")
        tfs.Add("TubingSizes", "TubingSizes", "Manifold")
        If Not drawing.Document.DesignSettings.DrawingOnly Then
            tfs.Add("SupplyTemp", "SupplyTemp", "Radiant Heating")
            tfs.Add("TotalFlow", "TotalFlow", "Radiant Heating")
            tfs.Add("HeadLoss", "HeadLoss", "Radiant Heating")
            tfs.Add("TotalLoad", "TotalLoad", "Radiant Heating")
        End If

        Return tfs
    End Function

    ''' <summary>
    ''' tf.ID is used as the property name on the view, and VB late binding matches names
    ''' case-insensitively, so uppercased IDs still resolve. Any exception, such as an unknown
    ''' property or a Nothing value, gives an empty string.
    ''' </summary>
    Private Function GetManifoldProperty(manifoldPropertyView As ManifoldPropertyView, tf As Belderio.CAD.Application.TableField) As Object

        Dim fieldName = tf.ID.ToUpper

        Dim retStr As String

        Try
            retStr = CallByName(manifoldPropertyView, tf.ID, CallType.Get).ToString
        Catch
            retStr = String.Empty
        End Try

        Return retStr


    End Function

    ''' <summary>
    ''' Uses the first DisplayNameAttribute found, inherited ones included, otherwise the property
    ''' name.
    ''' </summary>
    Private Function GetManifoldPropDisplayName(propertyInfo As PropertyInfo) As String
        Dim attributes() = propertyInfo.GetCustomAttributes(True)

        For Each attrBase As Attribute In attributes
            If TypeOf attrBase Is DisplayNameAttribute Then
                Dim attr As DisplayNameAttribute = attrBase
                Return attr.DisplayName
            End If
        Next

        Return propertyInfo.Name
    End Function

    ''' <summary>
    ''' A property with no CategoryAttribute gets an empty category, which passes every filter in
    ''' OptionalFields.
    ''' </summary>
    Private Function GetManifoldPropCategory(propertyInfo As PropertyInfo) As String
        Dim attributes() = propertyInfo.GetCustomAttributes(True)

        For Each attrBase As Attribute In attributes
            If TypeOf attrBase Is CategoryAttribute Then
                Dim attr As CategoryAttribute = attrBase
                Return attr.Category
            End If
        Next

        Return String.Empty

    End Function

    ''' <summary>
    ''' Property names are uppercased to form the IDs. The filters read App.AW.CurrentDocument, so
    ''' the result depends on whichever document is current.
    ''' </summary>
    Public Overrides ReadOnly Property OptionalFields As TableFieldCollection
        Get
            Dim tfs As New TableFieldCollection

            Dim propList = GetType(ManifoldPropertyView).GetProperties

            ' Create a ManifoldProperty object to act as the source in the table's
            ' ICadDataRowProvider (should not need to be done here; handled elsewhere)
            Dim TestManifold = New Manifold
            ' Create Property Views for each object
            Dim TestManifoldPPV = New ManifoldPropertyView(TestManifold)

            ' For now, just enumerate all available properties
            For Each pi In propList
                Dim cat = GetManifoldPropCategory(pi)
                Dim footnote = GetPropFootnote(pi)
                ' Always True, so each test below skips the property exactly when its condition
                ' holds.
                Dim skipItem As Boolean = True

                If True = (cat = "Label") Then Continue For ' Don't include labels for now
                If skipItem = (pi.Name = "Color") Then Continue For
                ' Design fields are hidden for drawing-only documents, and cooling or heating
                ' fields when that mode is disabled.
                If skipItem = (App.AW.CurrentDocument.DesignSettings.DrawingOnly And cat = "Design") Then Continue For
                If skipItem = (Not App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled And cat = "Radiant Cooling") Then Continue For
                If skipItem = (Not App.AW.CurrentDocument.RadiantDesignDefaults.IsHeatingEnabled And cat = "Radiant Heating") Then Continue For
                tfs.Add(pi.Name.ToUpper, GetManifoldPropDisplayName(pi), cat, footnote)
            Next

            PostProcessFieldNames(tfs)

            Return tfs

        End Get
    End Property

    ''' <summary>
    ''' Maps the two radiant categories to short markers and any other category to an empty string.
    ''' </summary>
    Protected Overrides Function GetDisplayNameSuffixForCategory(category As String) As String
        Dim str As String = String.Empty
        Select Case category
            Case "Radiant Cooling" : str = " (C)"
            Case "Radiant Heating" : str = " (H)"
        End Select
        Return str
    End Function

End Class
