Imports Belderio.CAD.Rendering

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>How a table cell's text is written: its size, weight and place in the cell.</summary>
    <Serializable()>
    Public Class TableCellStyle

        ''' <summary>The text height (points).</summary>
        Public Property FontSize As Single = 8.0F

        ''' <summary>Bold, italic ...</summary>
        Public Property FontStyle As FontStyle = FontStyle.Regular

        ''' <summary>Where the text sits in the cell.</summary>
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleCenter

        ''' <summary>A copy.</summary>
        Public Function Clone() As TableCellStyle
            Return DirectCast(Me.MemberwiseClone(), TableCellStyle)
        End Function

    End Class

    ''' <summary>The look of a table: its cells' and footer's text and the space around cell text.</summary>
    <Serializable()>
    Public Class TableStyle

        Private m_DefaultStyle As New TableCellStyle
        Private m_FooterStyle As New TableCellStyle With {.Alignment = ContentAlignment.MiddleLeft}

        ''' <summary>The style of cells that have none of their own.</summary>
        Public Property DefaultStyle As TableCellStyle
            Get
                Return m_DefaultStyle
            End Get
            Set(value As TableCellStyle)
                m_DefaultStyle = value
            End Set
        End Property

        ''' <summary>The style of the footer text.</summary>
        Public Property FooterStyle As TableCellStyle
            Get
                Return m_FooterStyle
            End Get
            Set(value As TableCellStyle)
                m_FooterStyle = value
            End Set
        End Property

        ''' <summary>The space between a cell's border and its text.</summary>
        Public Property CellPadding As Double = 2.0

        ''' <summary>A copy with its own cell styles.</summary>
        Public Function Clone() As TableStyle
            Dim c = DirectCast(Me.MemberwiseClone(), TableStyle)
            c.m_DefaultStyle = m_DefaultStyle.Clone()
            c.m_FooterStyle = m_FooterStyle.Clone()
            c.CopyTitleAndHeaderStylesFrom(Me)
            Return c
        End Function

    End Class

    ''' <summary>A cell of a table: text, or drawn entities scaled to the cell.</summary>
    <Serializable()>
    Public Class TableCell

        ''' <summary>The cell's text.</summary>
        Public Property Text As String = ""

        ''' <summary>Entities drawn in the cell instead of text, or Nothing.</summary>
        <NonSerialized()> Private m_Entities As EntityList2D

        ''' <summary>Entities drawn in the cell instead of text, or Nothing.</summary>
        Public Property Entities As EntityList2D
            Get
                Return m_Entities
            End Get
            Set(value As EntityList2D)
                m_Entities = value
            End Set
        End Property

        ''' <summary>The size of the entities' own units that fills the cell's height.</summary>
        Public Property EntitiesRefSize As Double = 1.0

        ''' <summary>The least height of the cell's row.</summary>
        Public Property MinHeight As Double

        ''' <summary>The cell's own text style.</summary>
        Public Property TableCellStyle As New TableCellStyle

    End Class

    ''' <summary>
    ''' A table placed on a drawing (or in a label): a title, rows of cells with the object each row
    ''' stands for, and a footer.
    ''' </summary>
    <Serializable()>
    Public Class Table
        Inherits CADEntity

#Region "Fields"
        ' The cells row by row (the project file's serializer takes no (,) array) and the number of columns.
        Private m_Cells As TableCell()() = New TableCell()() {}
        Private m_ColumnCount As Integer
        Private m_RowObjectIDs As Guid() = New Guid() {}
        <NonSerialized()> Private m_RowSources As Object() = New Object() {}
        Private m_Style As New TableStyle
#End Region

#Region "Properties"
        ''' <summary>The title written above the table.</summary>
        Public Property Title As String = ""

        ''' <summary>The text written below the table (notes, footnotes).</summary>
        Public Property FooterText As String = ""

        ''' <summary>The table's look.</summary>
        Public Property Style As TableStyle
            Get
                Return m_Style
            End Get
            Set(value As TableStyle)
                m_Style = If(value, New TableStyle)
            End Set
        End Property

        ''' <summary>The number of rows.</summary>
        Public ReadOnly Property RowCount As Integer
            Get
                Return m_Cells.Length
            End Get
        End Property

        ''' <summary>The number of columns.</summary>
        Public ReadOnly Property ColumnCount As Integer
            Get
                Return m_ColumnCount
            End Get
        End Property

        ''' <summary>The cell at the row and column (both from 0).</summary>
        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As TableCell
            Get
                Return m_Cells(row)(column)
            End Get
        End Property

        ''' <summary>The ID of the object a row stands for (Guid.Empty for none).</summary>
        Public Property RowObjectID(ByVal row As Integer) As Guid
            Get
                Return m_RowObjectIDs(row)
            End Get
            Set(value As Guid)
                m_RowObjectIDs(row) = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>Makes the table rows x columns of empty cells (what was in it is lost).</summary>
        Public Sub SetTableSize(ByVal rows As Integer, ByVal columns As Integer)
            m_Cells = New TableCell(rows - 1)() {}
            m_ColumnCount = columns
            For r = 0 To rows - 1
                m_Cells(r) = New TableCell(columns - 1) {}
                For c = 0 To columns - 1
                    m_Cells(r)(c) = New TableCell
                Next
            Next
            m_RowObjectIDs = New Guid(rows - 1) {}
            m_RowSources = New Object(rows - 1) {}
        End Sub

        ''' <summary>The cell at the row and column (both from 0).</summary>
        Public Function Cell(ByVal row As Integer, ByVal column As Integer) As TableCell
            Return m_Cells(row)(column)
        End Function

        ''' <summary>Sets the ID of the object the row stands for.</summary>
        Public Sub SetRowObjectID(ByVal row As Integer, ByVal id As Guid)
            m_RowObjectIDs(row) = id
        End Sub

        ''' <summary>Sets the object the row stands for (and its ID when it has one).</summary>
        Public Sub SetRowSource(ByVal row As Integer, ByVal source As Object)
            If m_RowSources Is Nothing OrElse m_RowSources.Length <> RowCount Then m_RowSources = New Object(RowCount - 1) {}
            m_RowSources(row) = source
            Dim o = TryCast(source, CADObjectBase)
            If o IsNot Nothing Then m_RowObjectIDs(row) = o.ID
        End Sub

        ''' <summary>The object the row stands for, or Nothing.</summary>
        Public Function RowSource(ByVal row As Integer) As Object
            If m_RowSources Is Nothing OrElse row >= m_RowSources.Length Then Return Nothing
            Return m_RowSources(row)
        End Function

        ''' <summary>Sets the text size of the table's cells (their own styles and the default one).</summary>
        Public Sub SetFontSize(ByVal size As Single)
            m_Style.DefaultStyle.FontSize = size
            For Each c As TableCell In m_Cells.SelectMany(Function(row) row)
                If c IsNot Nothing Then c.TableCellStyle.FontSize = size
            Next
        End Sub
#End Region

    End Class

    ''' <summary>What a table builder is asked for: the columns (in order) and the column rows are sorted by.</summary>
    <Serializable()>
    Public Class TableConfigData

        ''' <summary>The columns, in order: their IDs separated by commas (read with TableFieldCollection.GetListFromString).</summary>
        Public Property Fields As String = ""

        ''' <summary>The ID of the column the rows are sorted by (empty for the builder's order).</summary>
        Public Property SortColumnID As String = ""

    End Class

End Namespace
