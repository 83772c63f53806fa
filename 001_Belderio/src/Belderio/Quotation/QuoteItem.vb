Namespace Belderio.Quotation

    ''' <summary>
    ''' One line of a quote: a product, the pieces the design needs of it, the quantity that is
    ''' sold for that, and its price. A negative base price marks a line that is not priced
    ''' (-888 a warning or item to confirm, -999 supplied by others).
    ''' </summary>
    <Serializable()>
    Public Class QuoteItem

#Region "Types"
        ''' <summary>
        ''' How a quote is presented: every line with quantities, or a budget estimate.
        ''' </summary>
        Public Enum QuoteMode
            Detailed = 0
            Budget = 1
        End Enum

        ''' <summary>
        ''' Why and where some of a line's pieces were added.
        ''' </summary>
        <Serializable()>
        Public Class QuoteSelectionInfo
            Private m_Reason As String
            Private m_Location As String
            Private m_RequiredIndividualQuantity As Integer

            ''' <summary>
            ''' A reason, a location and the pieces added for them.
            ''' </summary>
            Public Sub New(ByVal reason As String, ByVal location As String, ByVal requiredIndividualQuantity As Integer)
                m_Reason = reason
                m_Location = location
                m_RequiredIndividualQuantity = requiredIndividualQuantity
            End Sub

            ''' <summary>
            ''' Why the pieces were added.
            ''' </summary>
            Public ReadOnly Property Reason As String
                Get
                    Return m_Reason
                End Get
            End Property

            ''' <summary>
            ''' Where in the design the pieces go.
            ''' </summary>
            Public ReadOnly Property Location As String
                Get
                    Return m_Location
                End Get
            End Property

            ''' <summary>
            ''' The pieces added for this reason.
            ''' </summary>
            Public Property RequiredIndividualQuantity As Integer
                Get
                    Return m_RequiredIndividualQuantity
                End Get
                Set(ByVal value As Integer)
                    m_RequiredIndividualQuantity = value
                End Set
            End Property
        End Class

        ''' <summary>
        ''' The reasons a line's pieces were added.
        ''' </summary>
        <Serializable()>
        Public Class QuoteSelectionInfoCollection
            Inherits Collections.ObjectModel.Collection(Of QuoteSelectionInfo)

            ''' <summary>
            ''' Adds a reason, a location and the pieces added for them.
            ''' </summary>
            Public Overloads Function Add(ByVal reason As String, ByVal location As String, ByVal requiredIndividualQuantity As Integer) As QuoteSelectionInfo
                Dim info As New QuoteSelectionInfo(reason, location, requiredIndividualQuantity)
                Add(info)
                Return info
            End Function
        End Class
#End Region

#Region "Fields"
        Private m_ID As String
        Private m_Component As Component
        Private m_PartNumber As String = String.Empty
        Private m_Description As String = String.Empty
        Private m_PackageDescriptor As String = String.Empty
        Private m_PackageQuantity As Integer = 1
        Private m_MinSellingQuantity As Integer
        Private m_QuoteInPackages As Boolean
        Private m_BasePrice As Double
        Private m_Multiplier As Double = 1
        Private m_RequiredIndividualQuantity As Integer
        Private m_ProductGroupID As String = String.Empty
        Private m_ProductGroupName As String = String.Empty
        Private ReadOnly m_SelectionInfos As New QuoteSelectionInfoCollection
        Private ReadOnly m_FootNotes As New FootNoteCollection
#End Region

#Region "Constructors"
        ''' <summary>
        ''' An empty line with a new ID.
        ''' </summary>
        Public Sub New()
            m_ID = Guid.NewGuid().ToString()
        End Sub

        ''' <summary>
        ''' An empty line with the ID.
        ''' </summary>
        Public Sub New(ByVal id As String)
            m_ID = id
        End Sub

        ''' <summary>
        ''' A line for the component, quoted as the catalogue sells it, at its price; the line's ID
        ''' is the component's.
        ''' </summary>
        Public Sub New(ByVal component As Component)
            m_Component = component
            m_ID = component.ID
            m_PartNumber = component.PartNumber
            m_Description = component.Description
            m_PackageDescriptor = component.PackageDescriptor
            m_PackageQuantity = component.PackageQuantity
            m_MinSellingQuantity = component.MinSellingQuantity
            m_QuoteInPackages = component.QuoteInPackages
            m_BasePrice = component.DisplayPrice
            m_ProductGroupID = component.ProductGroupID
            m_ProductGroupName = If(String.IsNullOrEmpty(component.ProductGroupName), component.DisplayGroupText, component.ProductGroupName)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' The line's key in its collection.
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
        ''' The catalogue component quoted, or Nothing for a line typed in by the program.
        ''' </summary>
        Public ReadOnly Property Component As Component
            Get
                Return m_Component
            End Get
        End Property

        ''' <summary>
        ''' The ID of the catalogue component quoted, or Nothing.
        ''' </summary>
        Public ReadOnly Property SourceComponentID As String
            Get
                Return If(m_Component Is Nothing, Nothing, m_Component.ID)
            End Get
        End Property

        ''' <summary>The part number.</summary>
        Public Property PartNumber As String
            Get
                Return m_PartNumber
            End Get
            Set(ByVal value As String)
                m_PartNumber = value
            End Set
        End Property

        ''' <summary>The line's text.</summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(ByVal value As String)
                m_Description = value
            End Set
        End Property

        ''' <summary>
        ''' The description followed by the markers of the line's footnotes.
        ''' </summary>
        Public ReadOnly Property DescriptionWithFootNotes As String
            Get
                Dim s = m_Description
                For Each n In m_FootNotes
                    s &= " " & n.Marker
                Next
                Return s
            End Get
        End Property

        ''' <summary>What one quoted unit is called.</summary>
        Public Property PackageDescriptor As String
            Get
                Return m_PackageDescriptor
            End Get
            Set(ByVal value As String)
                m_PackageDescriptor = value
            End Set
        End Property

        ''' <summary>Pieces in one package (at least 1).</summary>
        Public Property PackageQuantity As Integer
            Get
                Return m_PackageQuantity
            End Get
            Set(ByVal value As Integer)
                m_PackageQuantity = Math.Max(1, value)
            End Set
        End Property

        ''' <summary>The fewest pieces sold.</summary>
        Public Property MinSellingQuantity As Integer
            Get
                Return m_MinSellingQuantity
            End Get
            Set(ByVal value As Integer)
                m_MinSellingQuantity = Math.Max(0, value)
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

        ''' <summary>
        ''' The price of one quoted unit (package or piece); negative when the line is not priced.
        ''' </summary>
        Public Property BasePrice As Double
            Get
                Return m_BasePrice
            End Get
            Set(ByVal value As Double)
                m_BasePrice = value
            End Set
        End Property

        ''' <summary>
        ''' True when the line carries a price.
        ''' </summary>
        Public ReadOnly Property IsPriced As Boolean
            Get
                Return m_BasePrice >= 0
            End Get
        End Property

        ''' <summary>
        ''' The base price as currency text; empty for a line that is not priced.
        ''' </summary>
        Public ReadOnly Property BasePriceText As String
            Get
                Return If(IsPriced, QuoteItemCollection.FormatPrice(m_BasePrice, String.Empty), String.Empty)
            End Get
        End Property

        ''' <summary>
        ''' The factor applied to the base price (1 for list price).
        ''' </summary>
        Public Property Multiplier As Double
            Get
                Return m_Multiplier
            End Get
            Set(ByVal value As Double)
                m_Multiplier = value
            End Set
        End Property

        ''' <summary>
        ''' The pieces the design needs.
        ''' </summary>
        Public Property RequiredIndividualQuantity As Integer
            Get
                Return m_RequiredIndividualQuantity
            End Get
            Set(ByVal value As Integer)
                m_RequiredIndividualQuantity = value
            End Set
        End Property

        ''' <summary>
        ''' The quantity sold: the pieces needed raised to the minimum sold, in whole packages
        ''' (rounded up) when the line is quoted in packages.
        ''' </summary>
        Public ReadOnly Property Quantity As Integer
            Get
                Dim pieces = Math.Max(m_RequiredIndividualQuantity, If(m_RequiredIndividualQuantity > 0, m_MinSellingQuantity, 0))
                If m_QuoteInPackages Then Return CInt(Math.Ceiling(pieces / CDbl(m_PackageQuantity)))
                Return pieces
            End Get
        End Property

        ''' <summary>
        ''' Quantity x base price x multiplier; zero for a line that is not priced.
        ''' </summary>
        Public ReadOnly Property PriceTotal As Double
            Get
                If Not IsPriced Then Return 0
                Return Math.Round(Quantity * m_BasePrice * m_Multiplier, 2)
            End Get
        End Property

        ''' <summary>
        ''' The line total as currency text; empty for a line that is not priced.
        ''' </summary>
        Public ReadOnly Property PriceTotalText As String
            Get
                Return If(IsPriced, QuoteItemCollection.FormatPrice(PriceTotal, String.Empty), String.Empty)
            End Get
        End Property

        ''' <summary>The key of the quote group.</summary>
        Public Property ProductGroupID As String
            Get
                Return m_ProductGroupID
            End Get
            Set(ByVal value As String)
                m_ProductGroupID = value
            End Set
        End Property

        ''' <summary>The name of the quote group the line is printed under.</summary>
        Public Property ProductGroupName As String
            Get
                Return m_ProductGroupName
            End Get
            Set(ByVal value As String)
                m_ProductGroupName = value
            End Set
        End Property

        ''' <summary>
        ''' Why and where the line's pieces were added.
        ''' </summary>
        Public ReadOnly Property SelectionInfos As QuoteSelectionInfoCollection
            Get
                Return m_SelectionInfos
            End Get
        End Property

        ''' <summary>
        ''' The footnotes marked on the line.
        ''' </summary>
        Public ReadOnly Property FootNotes As FootNoteCollection
            Get
                Return m_FootNotes
            End Get
        End Property
#End Region

    End Class

End Namespace
