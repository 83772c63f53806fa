Imports System.Collections.ObjectModel

Namespace Belderio.Quotation

    ''' <summary>
    ''' The lines of a quote in the order they were added. Adding a catalogue component that is
    ''' already listed adds to its line instead of starting another.
    ''' </summary>
    <Serializable()>
    Public Class QuoteItemCollection
        Inherits Collection(Of QuoteItem)

#Region "Fields"
        Private m_QuotationMode As QuoteItem.QuoteMode = QuoteItem.QuoteMode.Detailed
        Private m_QuoteVersion As String = String.Empty
#End Region

#Region "Properties"
        ''' <summary>
        ''' How the quote is presented.
        ''' </summary>
        Public Property QuotationMode As QuoteItem.QuoteMode
            Get
                Return m_QuotationMode
            End Get
            Set(ByVal value As QuoteItem.QuoteMode)
                m_QuotationMode = value
            End Set
        End Property

        ''' <summary>
        ''' The version of the program that calculated the quote.
        ''' </summary>
        Public Property QuoteVersion As String
            Get
                Return m_QuoteVersion
            End Get
            Set(ByVal value As String)
                m_QuoteVersion = value
            End Set
        End Property

        ''' <summary>
        ''' The sum of the priced lines' totals.
        ''' </summary>
        Public ReadOnly Property PriceTotal As Double
            Get
                Return Math.Round(Me.Sum(Function(q) q.PriceTotal), 2)
            End Get
        End Property

        ''' <summary>
        ''' True when a priced line has a multiplier other than 1, so the quote is not at list
        ''' price.
        ''' </summary>
        Public ReadOnly Property HasAnyMultipliers As Boolean
            Get
                Return Me.Any(Function(q) q.IsPriced AndAlso q.Multiplier <> 1)
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Adds quantity pieces of the component, with the reason and location they were added
        ''' for when given. Unless asNewLine is set, the pieces go onto the line already quoting
        ''' the component. Returns the line.
        ''' </summary>
        Public Overloads Function Add(ByVal component As Component, ByVal quantity As Integer, ByVal asNewLine As Boolean, Optional ByVal reason As String = "", Optional ByVal location As String = "") As QuoteItem
            If component Is Nothing Then Throw New ArgumentNullException("component")
            Dim line As QuoteItem = Nothing
            If Not asNewLine Then line = Me.FirstOrDefault(Function(q) q.Component Is component OrElse (q.Component IsNot Nothing AndAlso q.Component.ID = component.ID))
            If line Is Nothing Then
                line = New QuoteItem(component)
                If asNewLine Then line.ID = Guid.NewGuid().ToString()
                Add(line)
            End If
            line.RequiredIndividualQuantity += quantity
            If reason <> String.Empty OrElse location <> String.Empty Then line.SelectionInfos.Add(reason, location, quantity)
            Return line
        End Function

        ''' <summary>
        ''' Adds every line of another collection.
        ''' </summary>
        Public Sub AddRange(ByVal items As IEnumerable(Of QuoteItem))
            If items Is Nothing Then Return
            For Each q In items.ToList()
                Add(q)
            Next
        End Sub

        ''' <summary>
        ''' The lines of the quote group with the name.
        ''' </summary>
        Public Function GetProductsByGroupName(ByVal groupName As String, ByVal ignoreCase As Boolean) As QuoteItemCollection
            Dim result As New QuoteItemCollection With {.QuotationMode = m_QuotationMode, .QuoteVersion = m_QuoteVersion}
            Dim comparison = If(ignoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
            For Each q In Me
                If String.Equals(q.ProductGroupName, groupName, comparison) Then result.Add(q)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Each quote group once, its ID to its name, in the order first listed.
        ''' </summary>
        Public Function ProductGroupsKVP() As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)
            For Each q In Me
                Dim key = If(String.IsNullOrEmpty(q.ProductGroupID), q.ProductGroupName, q.ProductGroupID)
                If key Is Nothing Then key = String.Empty
                If Not result.ContainsKey(key) Then result.Add(key, q.ProductGroupName)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The names of the quote groups, each once, in the order first listed.
        ''' </summary>
        Public Function GetProductGroupNames() As Collection(Of String)
            Dim result As New Collection(Of String)
            For Each q In Me
                If Not result.Contains(q.ProductGroupName) Then result.Add(q.ProductGroupName)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The quote total as currency text followed by the currency code, when one is given.
        ''' </summary>
        Public Function PriceTotalText(ByVal currency As String) As String
            Return FormatPrice(PriceTotal, currency)
        End Function

        ''' <summary>
        ''' A price as currency text, e.g. "$1,234.50", followed by the currency code when given.
        ''' </summary>
        Public Shared Function FormatPrice(ByVal price As Double, ByVal currency As String) As String
            Dim text = price.ToString("$#,##0.00", Globalization.CultureInfo.InvariantCulture)
            If Not String.IsNullOrEmpty(currency) Then text &= " " & currency
            Return text
        End Function
#End Region

    End Class

    ''' <summary>
    ''' A bindable view of a quote's lines, for tables and exports.
    ''' </summary>
    Public Class QuoteItemCollectionView
        Inherits ComponentModel.BindingList(Of QuoteItem)

        ''' <summary>
        ''' A view of the lines.
        ''' </summary>
        Public Sub New(ByVal items As QuoteItemCollection)
            MyBase.New(New List(Of QuoteItem)(items))
        End Sub

    End Class

End Namespace
