' Builds a three-column heat loss summary for a floorplan: a label column, a total load column and
' a unit load column, with one row per chosen loss component. FillHeatlossTable gets the
' floorplan's heat loss summary once and then calls the two formatting functions for each field.
' GetTotalHeatloss reads values by field ID, partly through late binding, and GetUnitLoss maps the
' same IDs to per-unit properties. The field IDs in OptionalFields are therefore the shared key
' that both lookups depend on.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DrawingEntities.FloorplanEntities
Imports Belderio.HeatLoss
Imports Belderio.Units

Public Class FloorplanHeatlossTableBuilder
    Inherits TableBuilderBase
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The default set is all fourteen optional fields, in the same order as OptionalFields.
    ''' </summary>
    Public Overrides Function SetUpDefaultFields(drawing As CADDrawing) As TableFieldCollection
        Dim table = New TableFieldCollection
        For Each value In OptionalFields
            table.Add(value)
        Next
        Return table
    End Function

    ''' <summary>
    ''' Name and Area are added by ID alone. The loss IDs are upper case, because GetUnitLoss
    ''' matches them case-sensitively and GetTotalHeatloss uses them as property names on
    ''' HeatlossSummary.
    ''' </summary>
    Public Overrides ReadOnly Property OptionalFields As TableFieldCollection
        Get
            Dim table = New TableFieldCollection
            table.Add("Name")
            table.Add("Area")
            table.Add("TOTALFLOORLOAD", "Floor", String.Empty)
            table.Add("WALLLOSS", "Walls", String.Empty)
            table.Add("WINDOWLOSS", "Windows", String.Empty)
            table.Add("DOORLOSS", "Doors", String.Empty)
            table.Add("CEILINGLOSS", "Ceiling", String.Empty)
            table.Add("SKYLIGHTLOSS", "Skylights", String.Empty)
            table.Add("INFILTRATIONLOSS", "Infiltration", String.Empty)
            table.Add("ADDITIONALLOSS", "Other", String.Empty)
            table.Add("MANUALLOSS", "User Specified", String.Empty)
            table.Add("TOTALHEATLOSS", "Total Heat Loss", String.Empty)
            table.Add("RECOVEREDPANELLOSS", "Recovered Panel Loss", String.Empty)
            table.Add("NETHEATLOSS", "Net Heat Loss", String.Empty)
            Return table
        End Get
    End Property
    Public Overrides Function GenerateTable(drawing As CADDrawing, configData As TableConfigData) As Table
        Dim table = New Table With {.Title = "Floorplan Heat Loss", .Style = drawing.Document.DefaultTableStyle.clone}
        FillHeatlossTable(CType(drawing, FloorplanDrawing), table, configData)
        Return table
    End Function
    ''' <summary>
    ''' Fields are taken only from the config's Fields string, with no default fallback, so
    ''' tableConfigData must not be null. For example, a config listing WALLLOSS and NETHEATLOSS
    ''' gives a 3 by 3 grid: a header row and then the Walls and Net Heat Loss rows.
    ''' </summary>
    Private Sub FillHeatlossTable(floorplanDrawing As FloorplanDrawing, table As Table, tableConfigData As TableConfigData)

        Dim hs = floorplanDrawing.GetHeatlossSummary
        Dim tableFields As TableFieldCollection = OptionalFields.GetListFromString(tableConfigData.Fields)
        table.SetTableSize(tableFields.Count + 1, 3)
        table(0, 0).Text = ""
        table(0, 1).Text = "Load"
        table(0, 2).Text = "Unit Load"
        Dim rowIndex = 1
        For Each tableField In tableFields
            table(rowIndex, 0).Text = tableField.Name
            table(rowIndex, 1).Text = GetTotalHeatloss(tableField.ID, hs)
            table(rowIndex, 2).Text = GetUnitLoss(tableField.ID, hs)
            rowIndex += 1
        Next
    End Sub

    ''' <summary>
    ''' Name is returned raw, Area uses the area template, and NETHEATLOSS is mapped to TotalLoad.
    ''' Every other ID is read as a same-named property cast to a power measure. Any failure, such
    ''' as an unknown property or a value that is not a power measure, shows "?" instead of an
    ''' error.
    ''' </summary>
    Private Function GetTotalHeatloss(propertyName As String, hs As HeatlossSummary) As String
        Try
            Select Case propertyName.ToUpper
                Case "NAME"
                    Return hs.Name
                Case "AREA"
                    Return App.AW.MeasureDisplayTemplates.AreaTemplate.ValueText(hs.Area)
                Case "NETHEATLOSS"
                    Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(hs.TotalLoad)
                Case Else
                    Dim meas As Measure(Of UnitPower) = CType(CallByName(hs, propertyName, CallType.Get), Measure(Of UnitPower))
                    Return App.AW.MeasureDisplayTemplates.HeatlossTemplate.ValueText(meas)
            End Select
        Catch
            Return "?"
        End Try
    End Function

    ''' <summary>
    ''' The match is case-sensitive and uses the upper-case IDs. Name, Area and any unlisted ID give
    ''' an empty unit load cell. NETHEATLOSS reads TotalUnitLoad and MANUALLOSS reads UnitLoss, so
    ''' neither follows the pattern of the other IDs.
    ''' </summary>
    Private Function GetUnitLoss(propertyName As String, hs As HeatlossSummary) As String
        Dim unitLossTemplate = App.AW.MeasureDisplayTemplates.UnitHeatLossTemplate
        Select Case propertyName
            Case "WALLLOSS"
                Return unitLossTemplate.Format(hs.WallLossUnit)
            Case "RECOVEREDPANELLOSS"
                Return unitLossTemplate.Format(hs.RecoveredPanelLossUnit)
            Case "INFILTRATIONLOSS"
                Return unitLossTemplate.Format(hs.InfiltrationLossUnit)
            Case "TOTALHEATLOSS"
                Return unitLossTemplate.Format(hs.TotalHeatlossUnit)
            Case "SKYLIGHTLOSS"
                Return unitLossTemplate.Format(hs.SkylightLossUnit)
            Case "ADDITIONALLOSS"
                Return unitLossTemplate.Format(hs.AdditionalLossUnit)
            Case "DOORLOSS"
                Return unitLossTemplate.Format(hs.DoorLossUnit)
            Case "WINDOWLOSS"
                Return unitLossTemplate.Format(hs.WindowLossUnit)
            Case "TOTALFLOORLOAD"
                Return unitLossTemplate.Format(hs.TotalFloorLoadUnit)
            Case "NETHEATLOSS"
                Return unitLossTemplate.Format(hs.TotalUnitLoad)
            Case "CEILINGLOSS"
                Return unitLossTemplate.Format(hs.CeilingLossUnit)
            Case "MANUALLOSS"
                Return unitLossTemplate.Format(hs.UnitLoss)
            Case Else
                Return String.Empty
        End Select
    End Function
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Heat Loss"
        End Get
    End Property
    ''' <summary>
    ''' TableID returns this shared key, so the builder can be identified without an instance.
    ''' </summary>
    Public Shared ReadOnly Property ID As String
        Get
            Return "FLOORPLANHEATLOSS"
        End Get
    End Property
    Public Overrides ReadOnly Property TableID As String
        Get
            Return FloorplanHeatlossTableBuilder.ID
        End Get
    End Property
    ''' <summary>
    ''' This builder's fields have empty categories, so no category tag is ever added.
    ''' </summary>
    Protected Overrides Function GetDisplayNameSuffixForCategory(category As String) As String
        Return String.Empty
    End Function
End Class
