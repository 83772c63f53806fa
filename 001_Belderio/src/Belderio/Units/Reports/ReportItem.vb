Namespace Belderio.Units

    ''' <summary>
    ''' One row of a settings or summary list: a name, its value (text or number) and the units
    ''' text shown after the value.
    ''' </summary>
    Public Class ReportItem

#Region "Fields"
        Private ReadOnly m_Name As String
        Private ReadOnly m_Value As Object
        Private ReadOnly m_Suffix As String
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A row showing name, value and suffix.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal value As Object, ByVal suffix As String)
            m_Name = name
            m_Value = value
            m_Suffix = If(suffix, String.Empty)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The row's name.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>The row's value.</summary>
        Public ReadOnly Property Value As Object
            Get
                Return m_Value
            End Get
        End Property

        ''' <summary>The units text after the value (empty for none).</summary>
        Public ReadOnly Property Suffix As String
            Get
                Return m_Suffix
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' The rows of a settings or summary list, in the order added.
    ''' </summary>
    Public Class ReportItemCollection
        Inherits ObjectModel.Collection(Of ReportItem)

        ''' <summary>
        ''' Adds a row with a value and no units text.
        ''' </summary>
        Public Function AddNew(ByVal name As String, ByVal value As Object) As ReportItem
            Return AddNew(name, value, String.Empty)
        End Function

        ''' <summary>
        ''' Adds a row with a value and units text.
        ''' </summary>
        Public Function AddNew(ByVal name As String, ByVal value As Object, ByVal suffix As String) As ReportItem
            Dim item As New ReportItem(name, value, suffix)
            Add(item)
            Return item
        End Function

        ''' <summary>
        ''' Adds a row with a measure written by an input template: its value text and unit symbol.
        ''' </summary>
        Public Function AddNew(Of TUnit As Unit)(ByVal name As String, ByVal value As Measure(Of TUnit), ByVal template As MeasureInputTemplate(Of TUnit)) As ReportItem
            Return AddNew(name, template.ValueText(value), template.UnitsText)
        End Function

        ''' <summary>
        ''' Adds a row with a measure written by a display template: its value text and unit symbol.
        ''' </summary>
        Public Function AddNew(Of TUnit As Unit)(ByVal name As String, ByVal value As Measure(Of TUnit), ByVal template As MeasureTemplate(Of TUnit)) As ReportItem
            Return AddNew(name, template.ValueText(value), template.UnitsText)
        End Function

        ''' <summary>
        ''' Adds a row with a measure written by an input template of any kind, for callers that reach
        ''' the template late bound (the workspace's input templates are typed Object).
        ''' </summary>
        Public Function AddNew(ByVal name As String, ByVal value As MeasureBase, ByVal template As IMeasureInputTemplate) As ReportItem
            Return AddNew(name, template.Format(value), template.UnitsText)
        End Function

        ''' <summary>
        ''' Adds an empty row, to space groups of rows apart.
        ''' </summary>
        Public Function AddBlankRow() As ReportItem
            Return AddNew(String.Empty, String.Empty, String.Empty)
        End Function

    End Class

End Namespace
