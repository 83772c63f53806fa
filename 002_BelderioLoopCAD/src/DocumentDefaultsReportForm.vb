Imports System.Reflection
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Units

''' <summary>
''' Lists the open document's defaults, read only: for each group of defaults (design settings,
''' radiant design, constructions, ducts, plumbing, infiltration) each setting's name and value.
''' </summary>
Public Class DocumentDefaultsReportForm
    Inherits Form

    ''' <summary>One listed setting: its group, name and value text.</summary>
    Public Class DefaultsRow
        ''' <summary>The group of defaults the setting belongs to.</summary>
        Public Property Section As String
        ''' <summary>The setting's name.</summary>
        Public Property Name As String
        ''' <summary>The setting's value as text.</summary>
        Public Property Value As String
    End Class

    Private ReadOnly m_List As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HeaderStyle = ColumnHeaderStyle.Nonclickable}

#Region "Constructors"
    ''' <summary>The report of the workspace's current document (empty when none is open).</summary>
    Public Sub New()
        Me.New(App.AW.CurrentDocument)
    End Sub

    ''' <summary>The report of document's defaults.</summary>
    Public Sub New(ByVal document As CADDocument)
        Text = "Document Defaults"
        ClientSize = New Size(640, 560)
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        m_List.Columns.Add("Setting", 260)
        m_List.Columns.Add("Value", 340)
        Dim groups As New Dictionary(Of String, ListViewGroup)
        For Each row In GetRows(document)
            If Not groups.ContainsKey(row.Section) Then
                groups(row.Section) = New ListViewGroup(row.Section)
                m_List.Groups.Add(groups(row.Section))
            End If
            m_List.Items.Add(New ListViewItem(New String() {row.Name, row.Value}, groups(row.Section)))
        Next
        Controls.Add(m_List)
    End Sub
#End Region

#Region "Rows"
    ''' <summary>
    ''' The settings of document's groups of defaults, in group order, each group's settings by
    ''' name: those whose value is text, a number, a yes/no, a choice, a date or a measure.
    ''' No rows for no document.
    ''' </summary>
    Public Shared Function GetRows(ByVal document As CADDocument) As List(Of DefaultsRow)
        Dim rows As New List(Of DefaultsRow)
        If document Is Nothing Then Return rows
        Dim sections As New List(Of KeyValuePair(Of String, Object)) From {
            New KeyValuePair(Of String, Object)("Design Settings", document.DesignSettings),
            New KeyValuePair(Of String, Object)("Radiant Design", document.RadiantDesignDefaults),
            New KeyValuePair(Of String, Object)("Constructions", document.ConstructionDefaults),
            New KeyValuePair(Of String, Object)("Ducts", document.DuctDefaults),
            New KeyValuePair(Of String, Object)("Plumbing", document.PlumbingDefaults),
            New KeyValuePair(Of String, Object)("Infiltration", document.InfiltrationSettings)}
        For Each s In sections
            If s.Value Is Nothing Then Continue For
            Dim props = s.Value.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance).
                Where(Function(p) p.CanRead AndAlso p.GetIndexParameters().Length = 0 AndAlso IsListed(p.PropertyType)).
                OrderBy(Function(p) p.Name)
            For Each p In props
                Dim value As Object
                Try
                    value = p.GetValue(s.Value, Nothing)
                Catch
                    Continue For
                End Try
                rows.Add(New DefaultsRow With {.Section = s.Key, .Name = p.Name, .Value = ValueText(value, p.Name)})
            Next
        Next
        Return rows
    End Function

    ' True for the kinds of value the report lists.
    Private Shared Function IsListed(ByVal t As Type) As Boolean
        Dim u = If(Nullable.GetUnderlyingType(t), t)
        Return u Is GetType(String) OrElse u.IsPrimitive OrElse u.IsEnum OrElse u Is GetType(Decimal) OrElse u Is GetType(Date) OrElse GetType(MeasureBase).IsAssignableFrom(u)
    End Function

    ' A value as the report writes it: enums by their description, yes/no, measures in the
    ' program's units, empty for none.
    Private Shared Function ValueText(ByVal value As Object, ByVal name As String) As String
        If value Is Nothing Then Return String.Empty
        Dim template = If(TypeOf value Is MeasureBase, TemplateFor(value.GetType(), name), Nothing)
        If template IsNot Nothing Then Return template.ValueUnitsText(value)
        If TypeOf value Is [Enum] Then Return Belderio.EnumHelper.EnumHelper.GetDescription(DirectCast(value, [Enum]))
        If TypeOf value Is Boolean Then Return If(CBool(value), "Yes", "No")
        Return value.ToString()
    End Function
#End Region

End Class
