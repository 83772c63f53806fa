Namespace Belderio.Quotation.Extensions.Pricing

    ''' <summary>
    ''' A price list file: its header and the price and packaging of each part number. The file
    ''' is XML text; ToString writes it and the constructor from text reads it back.
    ''' </summary>
    <Serializable()>
    Public Class PriceList

#Region "Fields"
        Private m_Header As PriceListHeader
        Private m_Products As PriceListProductCollection
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A list of the products under the header.
        ''' </summary>
        Public Sub New(ByVal header As PriceListHeader, ByVal products As PriceListProductCollection)
            m_Header = header
            m_Products = If(products, New PriceListProductCollection)
        End Sub

        ''' <summary>
        ''' Reads a list from the text of a price list file. Throws a FormatException when the
        ''' text is not a price list.
        ''' </summary>
        Public Sub New(ByVal fileContents As String)
            Dim root As XElement
            Try
                root = XElement.Parse(fileContents)
            Catch ex As Xml.XmlException
                Throw New FormatException("The text is not a price list file.", ex)
            End Try
            If root.Name.LocalName <> "PriceList" OrElse root.Element("Header") Is Nothing Then Throw New FormatException("The text is not a price list file.")
            m_Header = PriceListHeader.FromXml(root.Element("Header"))
            m_Products = New PriceListProductCollection
            Dim productsElement = root.Element("Products")
            If productsElement IsNot Nothing Then
                For Each e In productsElement.Elements("Product")
                    Dim p = PriceListProduct.FromXml(e)
                    ' A part number listed twice keeps its last price.
                    If m_Products.Contains(p.PartNumber) Then m_Products.Remove(p.PartNumber)
                    m_Products.Add(p)
                Next
            End If
        End Sub
#End Region

#Region "Properties"
        ''' <summary>Who the list is for and its version.</summary>
        Public ReadOnly Property Header As PriceListHeader
            Get
                Return m_Header
            End Get
        End Property

        ''' <summary>The products by part number.</summary>
        Public ReadOnly Property Products As PriceListProductCollection
            Get
                Return m_Products
            End Get
        End Property
#End Region

        ''' <summary>
        ''' The text of the price list file.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim doc As New XDocument(New XElement("PriceList",
                m_Header.ToXml(),
                New XElement("Products", m_Products.Select(Function(p) p.ToXml()))))
            Return doc.ToString()
        End Function

    End Class

End Namespace
