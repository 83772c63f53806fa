Imports System.ComponentModel
Imports System.Reflection
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A note printed under a table for the column of the property it marks.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public Class FootnoteAttribute
        Inherits Attribute

        Private ReadOnly m_Text As String

        Public Sub New(ByVal text As String)
            m_Text = text
        End Sub

        ''' <summary>The note.</summary>
        Public ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A column a table can show: the property it reads (ID, upper case), its header (Name), the
    ''' category it belongs to, the unit symbol of its values and a footnote.
    ''' </summary>
    Public Class TableField
        Public Sub New(ByVal id As String, ByVal name As String, Optional ByVal category As String = "")
            Me.ID = id
            Me.Name = name
            Me.Category = category
        End Sub

        Public Property ID As String
        Public Property Name As String
        Public Property Category As String
        Public Property Units As String = ""
        Public Property Footnote As String = ""

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' Table columns in order, found by ID (case-insensitive). A column list is stored as its IDs
    ''' separated by commas.
    ''' </summary>
    Public Class TableFieldCollection
        Inherits System.Collections.ObjectModel.Collection(Of TableField)

        ''' <summary>Adds a column and returns it.</summary>
        Public Overloads Function Add(ByVal id As String, ByVal name As String, Optional ByVal category As String = "") As TableField
            Dim field As New TableField(id, name, category)
            MyBase.Add(field)
            Return field
        End Function

        ''' <summary>The column with id, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal id As String) As TableField
            Get
                Return Me.FirstOrDefault(Function(f) String.Equals(f.ID, id, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        ''' <summary>True when a column has id.</summary>
        Public Overloads Function Contains(ByVal id As String) As Boolean
            Return Item(id) IsNot Nothing
        End Function

        ''' <summary>The IDs, separated by commas.</summary>
        Public Function ToListString() As String
            Return String.Join(",", Me.Select(Function(f) f.ID))
        End Function

        ''' <summary>
        ''' The columns of this collection named in list (IDs separated by commas), in the list's
        ''' order; IDs this collection lacks are left out.
        ''' </summary>
        Public Function GetListFromString(ByVal list As String) As TableFieldCollection
            Dim result As New TableFieldCollection
            If String.IsNullOrEmpty(list) Then Return result
            For Each id In list.Split(","c).Select(Function(s) s.Trim()).Where(Function(s) s <> "")
                Dim field = Item(id)
                If field IsNot Nothing AndAlso Not result.Contains(field.ID) Then result.Add(field)
            Next
            Return result
        End Function
    End Class

    ''' <summary>
    ''' Makes a table of the drawing's objects (rooms, zones, manifolds ...) with the columns the
    ''' user chose among its optional fields, read from the properties of the objects' property
    ''' views.
    ''' </summary>
    Partial Public MustInherit Class TableBuilderBase

        ''' <summary>The key of the table kind.</summary>
        Public MustOverride ReadOnly Property TableID As String

        ''' <summary>The name of the table kind shown to the user.</summary>
        Public Overridable ReadOnly Property Name As String
            Get
                Return TableID
            End Get
        End Property

        ''' <summary>False when the table cannot be made for the current document.</summary>
        Public Overridable ReadOnly Property IsAvailable As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>The columns a new table gets.</summary>
        Public MustOverride Function SetUpDefaultFields(ByVal drawing As CADDrawing) As TableFieldCollection

        ''' <summary>Every column the table can show.</summary>
        Public MustOverride ReadOnly Property OptionalFields As TableFieldCollection


        ''' <summary>What is added to a column's header to tell the category, when two columns share a name.</summary>
        Protected Overridable Function GetDisplayNameSuffixForCategory(ByVal category As String) As String
            Return " (" & category & ")"
        End Function

        ''' <summary>
        ''' Makes the headers unique: where several columns share a header, each gets the suffix of
        ''' its category.
        ''' </summary>
        Protected Sub PostProcessFieldNames(ByVal fields As TableFieldCollection)
            Dim duplicates = fields.GroupBy(Function(f) f.Name).Where(Function(g) g.Count() > 1).SelectMany(Function(g) g).ToList()
            For Each field In duplicates
                field.Name &= GetDisplayNameSuffixForCategory(field.Category)
            Next
        End Sub

        ''' <summary>The category of a property (its Category attribute), or "".</summary>
        Protected Shared Function GetPropertyCategory(ByVal info As PropertyInfo) As String
            Dim a = info.GetCustomAttributes(GetType(CategoryAttribute), True).OfType(Of CategoryAttribute)().FirstOrDefault()
            Return If(a Is Nothing, "", a.Category)
        End Function

        ''' <summary>The header of a property: its DisplayName attribute, or its name.</summary>
        Protected Shared Function GetPropertyDisplayName(ByVal info As PropertyInfo) As String
            Dim a = info.GetCustomAttributes(GetType(DisplayNameAttribute), True).OfType(Of DisplayNameAttribute)().FirstOrDefault()
            Return If(a Is Nothing OrElse String.IsNullOrEmpty(a.DisplayName), info.Name, a.DisplayName)
        End Function

        ''' <summary>False when the property is marked not browsable.</summary>
        Protected Shared Function GetPropertyBrowsable(ByVal info As PropertyInfo) As Boolean
            Dim a = info.GetCustomAttributes(GetType(BrowsableAttribute), True).OfType(Of BrowsableAttribute)().FirstOrDefault()
            Return a Is Nothing OrElse a.Browsable
        End Function

        ''' <summary>The footnote of a property (its Footnote attribute), or "".</summary>
        Protected Shared Function GetPropFootnote(ByVal info As PropertyInfo) As String
            Dim a = info.GetCustomAttributes(GetType(FootnoteAttribute), True).OfType(Of FootnoteAttribute)().FirstOrDefault()
            Return If(a Is Nothing, "", a.Text)
        End Function

        ''' <summary>The unit symbol of a column's values, shown in its header; "" when none.</summary>
        Protected Shared Function GetPropertyCommonUnits(ByVal field As TableField) As String
            Return If(field.Units, "")
        End Function

        ''' <summary>The value of the column's property (by its ID) on view; "" when it has none.</summary>
        Protected Shared Function GetPropertyValue(ByVal view As Object, ByVal field As TableField) As Object
            Dim info = view.GetType().GetProperty(field.ID, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.IgnoreCase)
            If info Is Nothing OrElse Not info.CanRead OrElse info.GetIndexParameters().Length > 0 Then Return ""
            Return If(info.GetValue(view, Nothing), "")
        End Function
    End Class

End Namespace
