Imports Belderio.Quotation.Extensions.Pricing

Namespace Belderio.Quotation

    ''' <summary>
    ''' A product of the catalogue that a materials list can quote: its part number, how it is
    ''' packaged and sold, and its prices.
    ''' </summary>
    <Serializable()>
    Public Class Component

#Region "Fields"
        Private m_ID As String = String.Empty
        Private m_PartNumber As String = String.Empty
        Private m_Description As String = String.Empty
        Private m_DisplayGroupText As String = String.Empty
        Private m_PackageDescriptor As String = String.Empty
        Private m_PackageQuantity As Integer = 1
        Private m_MinSellingQuantity As Integer = 1
        Private m_PriceEach As Double
        Private m_PricePackage As Double
        Private m_QuoteInPackages As Boolean
        Private m_PictureFileName As String = String.Empty
        Private m_ProductGroupID As String = String.Empty
        Private m_ProductGroupName As String = String.Empty
        Private m_IsAvailable As Boolean = True
        Private m_IsDefault As Boolean
        Private ReadOnly m_Documents As New ComponentDocumentCollection
#End Region

#Region "Properties"
        ''' <summary>
        ''' The key of the component in its catalogue.
        ''' </summary>
        Public Property ID As String
            Get
                Return m_ID
            End Get
            Set(ByVal value As String)
                m_ID = value
            End Set
        End Property

        ''' <summary>
        ''' The maker's part number, which a price list is matched on.
        ''' </summary>
        Public Property PartNumber As String
            Get
                Return m_PartNumber
            End Get
            Set(ByVal value As String)
                m_PartNumber = value
            End Set
        End Property

        ''' <summary>
        ''' The text quoted for the component.
        ''' </summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(ByVal value As String)
                m_Description = value
            End Set
        End Property

        ''' <summary>
        ''' The catalogue group the component is shown under.
        ''' </summary>
        Public Property DisplayGroupText As String
            Get
                Return m_DisplayGroupText
            End Get
            Set(ByVal value As String)
                m_DisplayGroupText = value
            End Set
        End Property

        ''' <summary>
        ''' What one quoted unit is called (ea, coil, box ...).
        ''' </summary>
        Public Property PackageDescriptor As String
            Get
                Return m_PackageDescriptor
            End Get
            Set(ByVal value As String)
                m_PackageDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' How many pieces one package holds (at least 1).
        ''' </summary>
        Public Property PackageQuantity As Integer
            Get
                Return m_PackageQuantity
            End Get
            Set(ByVal value As Integer)
                m_PackageQuantity = Math.Max(1, value)
            End Set
        End Property

        ''' <summary>
        ''' The fewest pieces that are sold.
        ''' </summary>
        Public Property MinSellingQuantity As Integer
            Get
                Return m_MinSellingQuantity
            End Get
            Set(ByVal value As Integer)
                m_MinSellingQuantity = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>
        ''' The price of one piece.
        ''' </summary>
        Public Property PriceEach As Double
            Get
                Return m_PriceEach
            End Get
            Set(ByVal value As Double)
                m_PriceEach = value
            End Set
        End Property

        ''' <summary>
        ''' The price of one package.
        ''' </summary>
        Public Property PricePackage As Double
            Get
                Return m_PricePackage
            End Get
            Set(ByVal value As Double)
                m_PricePackage = value
            End Set
        End Property

        ''' <summary>
        ''' True when the component is quoted in whole packages rather than pieces.
        ''' </summary>
        Public Property QuoteInPackages As Boolean
            Get
                Return m_QuoteInPackages
            End Get
            Set(ByVal value As Boolean)
                m_QuoteInPackages = value
            End Set
        End Property

        ''' <summary>
        ''' The price of one quoted unit: the package price when quoted in packages, else the
        ''' price of one piece.
        ''' </summary>
        Public ReadOnly Property DisplayPrice As Double
            Get
                Return If(m_QuoteInPackages, m_PricePackage, m_PriceEach)
            End Get
        End Property

        ''' <summary>
        ''' The file name of the component's picture in the catalogue's media.
        ''' </summary>
        Public Property PictureFileName As String
            Get
                Return m_PictureFileName
            End Get
            Set(ByVal value As String)
                m_PictureFileName = value
            End Set
        End Property

        ''' <summary>
        ''' The key of the quote group the component is listed under.
        ''' </summary>
        Public Property ProductGroupID As String
            Get
                Return m_ProductGroupID
            End Get
            Set(ByVal value As String)
                m_ProductGroupID = value
            End Set
        End Property

        ''' <summary>
        ''' The name of the quote group the component is listed under.
        ''' </summary>
        Public Property ProductGroupName As String
            Get
                Return m_ProductGroupName
            End Get
            Set(ByVal value As String)
                m_ProductGroupName = value
            End Set
        End Property

        ''' <summary>
        ''' True when the component can be ordered and so may be selected.
        ''' </summary>
        Public Property IsAvailable As Boolean
            Get
                Return m_IsAvailable
            End Get
            Set(ByVal value As Boolean)
                m_IsAvailable = value
            End Set
        End Property

        ''' <summary>
        ''' True when the component is the one selected by default among its kind.
        ''' </summary>
        Public Property IsDefault As Boolean
            Get
                Return m_IsDefault
            End Get
            Set(ByVal value As Boolean)
                m_IsDefault = value
            End Set
        End Property

        ''' <summary>
        ''' The component's documents (spec sheets, manuals ...).
        ''' </summary>
        Public ReadOnly Property Documents As ComponentDocumentCollection
            Get
                Return m_Documents
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Part number and description.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return m_PartNumber & " - " & m_Description
        End Function

    End Class

    ''' <summary>
    ''' A document about a component, found at a web address.
    ''' </summary>
    <Serializable()>
    Public Class ComponentDocument
        Private m_Description As String = String.Empty
        Private m_URL As String = String.Empty

        ''' <summary>What the document is, e.g. "Installation manual".</summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(ByVal value As String)
                m_Description = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The document's address.</summary>
        Public Property URL As String
            Get
                Return m_URL
            End Get
            Set(ByVal value As String)
                m_URL = If(value, String.Empty)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A component's documents.
    ''' </summary>
    <Serializable()>
    Public Class ComponentDocumentCollection
        Inherits Collections.ObjectModel.Collection(Of ComponentDocument)
    End Class

    ''' <summary>
    ''' Catalogue components keyed by their ID.
    ''' </summary>
    <Serializable()>
    Public Class ComponentCollection
        Inherits Collections.ObjectModel.KeyedCollection(Of String, Component)

        Protected Overrides Function GetKeyForItem(ByVal item As Component) As String
            Return item.ID
        End Function

        ''' <summary>
        ''' One price list product for each part number, carrying the components' packaging and
        ''' prices, for writing a price list file.
        ''' </summary>
        Public Function GetPriceListProducts() As PriceListProductCollection
            Dim result As New PriceListProductCollection
            For Each c In Me
                If String.IsNullOrEmpty(c.PartNumber) OrElse result.Contains(c.PartNumber) Then Continue For
                result.Add(New PriceListProduct(c))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Takes the prices and packaging of every component from the price list product of the
        ''' same part number; components the list does not name keep theirs. Returns how many
        ''' components were priced.
        ''' </summary>
        Public Function ApplyPriceList(ByVal priceList As PriceList) As Integer
            If priceList Is Nothing Then Return 0
            Dim priced As Integer = 0
            For Each c In Me
                If String.IsNullOrEmpty(c.PartNumber) OrElse Not priceList.Products.Contains(c.PartNumber) Then Continue For
                priceList.Products(c.PartNumber).ApplyTo(c)
                priced += 1
            Next
            Return priced
        End Function

    End Class

End Namespace
