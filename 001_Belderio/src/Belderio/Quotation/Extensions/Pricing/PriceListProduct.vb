' Carries one part number's prices and packaging between a catalogue Component and the "Product"
' element of a price list file. The Component constructor copies values in and ApplyTo copies them
' back out, while ToXml and FromXml write and read the same eight attributes as a pair.
' PriceListProductCollection holds the products of one list and finds them by part number. Numbers
' are written and read with the invariant culture, so a file reads back the same whatever the
' machine's regional settings.
Imports System.Globalization

Namespace Belderio.Quotation.Extensions.Pricing

    ''' <summary>
    ''' The price and packaging of one part number in a price list.
    ''' </summary>
    <Serializable()>
    Public Class PriceListProduct

#Region "Fields"
        Private m_PartNumber As String = String.Empty
        Private m_Description As String = String.Empty
        Private m_PriceEach As Double
        Private m_PricePackage As Double
        ''' <summary>
        ''' Defaults to one piece per package, while both prices and the minimum selling quantity
        ''' start at zero.
        ''' </summary>
        Private m_PackageQuantity As Integer = 1
        Private m_PackageDescriptor As String = String.Empty
        Private m_QuoteInPackages As Boolean
        Private m_MinSellingQuantity As Integer
#End Region

#Region "Constructors"
        ''' <summary>
        ''' An empty product.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The product carrying a catalogue component's part number, packaging and prices.
        ''' </summary>
        Public Sub New(ByVal component As Component)
            ' Copies all eight values, but ApplyTo copies back only the six pricing and packaging
            ' ones.
            m_PartNumber = component.PartNumber
            m_Description = component.Description
            m_PriceEach = component.PriceEach
            m_PricePackage = component.PricePackage
            m_PackageQuantity = component.PackageQuantity
            m_PackageDescriptor = component.PackageDescriptor
            m_QuoteInPackages = component.QuoteInPackages
            m_MinSellingQuantity = component.MinSellingQuantity
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The part number.</summary>
        Public Property PartNumber As String
            Get
                Return m_PartNumber
            End Get
            Set(ByVal value As String)
                ' Nothing becomes an empty string, so ToXml never gets a null attribute value,
                ' which XAttribute would refuse. This also makes a missing text attribute in
                ' FromXml read as empty.
                m_PartNumber = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The product's description.</summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(ByVal value As String)
                m_Description = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The price of one piece.</summary>
        Public Property PriceEach As Double
            Get
                Return m_PriceEach
            End Get
            Set(ByVal value As Double)
                m_PriceEach = value
            End Set
        End Property

        ''' <summary>The price of one package.</summary>
        Public Property PricePackage As Double
            Get
                Return m_PricePackage
            End Get
            Set(ByVal value As Double)
                m_PricePackage = value
            End Set
        End Property

        ''' <summary>Pieces in one package.</summary>
        Public Property PackageQuantity As Integer
            Get
                Return m_PackageQuantity
            End Get
            Set(ByVal value As Integer)
                m_PackageQuantity = value
            End Set
        End Property

        ''' <summary>What one quoted unit is called.</summary>
        Public Property PackageDescriptor As String
            Get
                Return m_PackageDescriptor
            End Get
            Set(ByVal value As String)
                m_PackageDescriptor = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>True when quoted in whole packages.</summary>
        Public Property QuoteInPackages As Boolean
            Get
                Return m_QuoteInPackages
            End Get
            Set(ByVal value As Boolean)
                m_QuoteInPackages = value
            End Set
        End Property

        ''' <summary>The fewest pieces sold.</summary>
        Public Property MinSellingQuantity As Integer
            Get
                Return m_MinSellingQuantity
            End Get
            Set(ByVal value As Integer)
                m_MinSellingQuantity = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Gives the component this product's prices and packaging.
        ''' </summary>
        Public Sub ApplyTo(ByVal component As Component)
            ' The component's part number and description are left as they are; only prices and
            ' packaging are overwritten.
            component.PriceEach = m_PriceEach
            component.PricePackage = m_PricePackage
            component.PackageQuantity = m_PackageQuantity
            component.PackageDescriptor = m_PackageDescriptor
            component.QuoteInPackages = m_QuoteInPackages
            component.MinSellingQuantity = m_MinSellingQuantity
        End Sub

        ''' <summary>
        ''' The product as a "Product" element of a price list file.
        ''' </summary>
        Public Function ToXml() As XElement
            ' Attribute names must match the ones FromXml reads, or a written file will not load
            ' back.
            Return New XElement("Product",
                New XAttribute("PartNumber", m_PartNumber),
                New XAttribute("Description", m_Description),
                New XAttribute("PriceEach", m_PriceEach.ToString("R", CultureInfo.InvariantCulture)),
                New XAttribute("PricePackage", m_PricePackage.ToString("R", CultureInfo.InvariantCulture)),
                New XAttribute("PackageQuantity", m_PackageQuantity.ToString(CultureInfo.InvariantCulture)),
                New XAttribute("PackageDescriptor", m_PackageDescriptor),
                New XAttribute("QuoteInPackages", m_QuoteInPackages),
                New XAttribute("MinSellingQuantity", m_MinSellingQuantity.ToString(CultureInfo.InvariantCulture)))
        End Function

        ''' <summary>
        ''' Reads a product from a "Product" element of a price list file.
        ''' </summary>
        Public Shared Function FromXml(ByVal element As XElement) As PriceListProduct
            Dim p As New PriceListProduct
            ' CStr of a missing attribute gives Nothing, which the setters turn into an empty
            ' string.
            p.PartNumber = CStr(element.Attribute("PartNumber"))
            p.Description = CStr(element.Attribute("Description"))
            ' Unlike the text fields, a missing numeric attribute makes Parse throw
            ' ArgumentNullException, and badly formed text throws FormatException. Neither is
            ' caught here, so the caller sees the exception.
            p.PriceEach = Double.Parse(CStr(element.Attribute("PriceEach")), CultureInfo.InvariantCulture)
            p.PricePackage = Double.Parse(CStr(element.Attribute("PricePackage")), CultureInfo.InvariantCulture)
            p.PackageQuantity = Integer.Parse(CStr(element.Attribute("PackageQuantity")), CultureInfo.InvariantCulture)
            p.PackageDescriptor = CStr(element.Attribute("PackageDescriptor"))
            ' Boolean.Parse ignores case and surrounding white space, so "True" and " false " are
            ' accepted. Any other text throws FormatException.
            p.QuoteInPackages = Boolean.Parse(CStr(element.Attribute("QuoteInPackages")))
            p.MinSellingQuantity = Integer.Parse(CStr(element.Attribute("MinSellingQuantity")), CultureInfo.InvariantCulture)
            Return p
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Price list products keyed by part number (case ignored).
    ''' </summary>
    <Serializable()>
    Public Class PriceListProductCollection
        Inherits Collections.ObjectModel.KeyedCollection(Of String, PriceListProduct)

        ''' <summary>
        ''' An empty collection.
        ''' </summary>
        Public Sub New()
            ' With case ignored, "ab-12" and "AB-12" are the same key. Adding a second product
            ' under either spelling throws ArgumentException, and a lookup with either spelling
            ' finds the stored product.
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As PriceListProduct) As String
            ' The key is taken from PartNumber when the product is added. Changing PartNumber
            ' afterwards does not move the product to a new key, so lookups under the new part
            ' number miss it.
            Return item.PartNumber
        End Function

    End Class

End Namespace
