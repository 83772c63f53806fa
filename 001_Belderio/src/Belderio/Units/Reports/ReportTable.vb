Namespace Belderio.Units

    ''' <summary>
    ''' A titled table of a report: header cells and rows of values, one value a column.
    ''' </summary>
    Partial Public Class ReportTable

#Region "Fields"
        Private m_Title As String = String.Empty
        Private ReadOnly m_Header As New List(Of String)
        Private ReadOnly m_Rows As New List(Of Object())
#End Region

#Region "Constructors"
        ''' <summary>
        ''' An empty table.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A table whose header cells are the comma separated parts of header.
        ''' </summary>
        Public Sub New(ByVal header As String)
            m_Header.AddRange(header.Split(","c))
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The title shown above the table.</summary>
        Public Property Title As String
            Get
                Return m_Title
            End Get
            Set(ByVal value As String)
                m_Title = value
            End Set
        End Property

        ''' <summary>The header cells, one a column.</summary>
        Public ReadOnly Property Header As List(Of String)
            Get
                Return m_Header
            End Get
        End Property

        ''' <summary>The rows, each the values of its columns.</summary>
        Public ReadOnly Property Rows As List(Of Object())
            Get
                Return m_Rows
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Adds a row of values in column order.
        ''' </summary>
        Public Sub AddRow(ByVal ParamArray values() As Object)
            m_Rows.Add(values)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Tables of a report, in the order added.
    ''' </summary>
    Public Class ReportTableCollection
        Inherits ObjectModel.Collection(Of ReportTable)

        ''' <summary>
        ''' Adds each table of tables.
        ''' </summary>
        Public Overloads Sub Add(ByVal tables As IEnumerable(Of ReportTable))
            For Each table In tables
                Add(table)
            Next
        End Sub

    End Class

End Namespace
