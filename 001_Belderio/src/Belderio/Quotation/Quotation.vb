Imports Belderio.Library

Namespace Belderio.Quotation

    ''' <summary>
    ''' A project's quote: the products selected by the last materials calculation, the coil
    ''' mapping, who it is from and for, its terms, and whether the design changed since.
    ''' </summary>
    <Serializable()>
    Public Class Quotation
        Implements IObjectState

#Region "Fields"
        Private m_SelectedProducts As New QuoteItemCollection
        Private m_SupplyReturnStock As New QuoteItemCollection
        Private m_StockMappingResult As New StockMapping
        Private m_MaterialsFootNotes As New FootNoteCollection
        Private m_EquipmentList As New EquipmentSelectionDataCollection
        Private m_User As New ContactInfo
        Private m_Customer As New ContactInfo
        Private m_QuoteSettings As New QuoteSettings
        Private m_BudgetQuote As Boolean
        Private m_BudgetQuoteProjectSummary As String = String.Empty
        Private m_Currency As String = String.Empty
        Private m_PricingVersion As Version
        Private m_IsDirty As Boolean = True
#End Region

#Region "Properties"
        ''' <summary>The products of the last materials calculation.</summary>
        Public Property SelectedProducts As QuoteItemCollection
            Get
                Return m_SelectedProducts
            End Get
            Set(ByVal value As QuoteItemCollection)
                m_SelectedProducts = value
            End Set
        End Property

        ''' <summary>The supply/return piping lines among the selected products.</summary>
        Public Property SupplyReturnStock As QuoteItemCollection
            Get
                Return m_SupplyReturnStock
            End Get
            Set(ByVal value As QuoteItemCollection)
                m_SupplyReturnStock = value
            End Set
        End Property

        ''' <summary>The coil mapping of the last calculation or of the user's edit.</summary>
        Public Property StockMappingResult As StockMapping
            Get
                Return m_StockMappingResult
            End Get
            Set(ByVal value As StockMapping)
                m_StockMappingResult = value
            End Set
        End Property

        ''' <summary>The footnotes printed under the quote.</summary>
        Public ReadOnly Property MaterialsFootNotes As FootNoteCollection
            Get
                Return m_MaterialsFootNotes
            End Get
        End Property

        ''' <summary>The equipment chosen for the project.</summary>
        Public ReadOnly Property EquipmentList As EquipmentSelectionDataCollection
            Get
                Return m_EquipmentList
            End Get
        End Property

        ''' <summary>The designer preparing the quote.</summary>
        Public Property User As ContactInfo
            Get
                Return m_User
            End Get
            Set(ByVal value As ContactInfo)
                m_User = value
            End Set
        End Property

        ''' <summary>The customer the quote is for.</summary>
        Public Property Customer As ContactInfo
            Get
                Return m_Customer
            End Get
            Set(ByVal value As ContactInfo)
                m_Customer = value
            End Set
        End Property

        ''' <summary>The terms and comments printed with the quote.</summary>
        Public Property QuoteSettings As QuoteSettings
            Get
                Return m_QuoteSettings
            End Get
            Set(ByVal value As QuoteSettings)
                m_QuoteSettings = value
            End Set
        End Property

        ''' <summary>True when the quote is a budget estimate.</summary>
        Public Property BudgetQuote As Boolean
            Get
                Return m_BudgetQuote
            End Get
            Set(ByVal value As Boolean)
                m_BudgetQuote = value
            End Set
        End Property

        ''' <summary>The project summary printed on a budget estimate.</summary>
        Public Property BudgetQuoteProjectSummary As String
            Get
                Return m_BudgetQuoteProjectSummary
            End Get
            Set(ByVal value As String)
                m_BudgetQuoteProjectSummary = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The currency the quote is priced in.</summary>
        Public Property Currency As String
            Get
                Return m_Currency
            End Get
            Set(ByVal value As String)
                m_Currency = value
            End Set
        End Property

        ''' <summary>The version of the price list the quote was priced with.</summary>
        Public Property PricingVersion As Version
            Get
                Return m_PricingVersion
            End Get
            Set(ByVal value As Version)
                m_PricingVersion = value
            End Set
        End Property

        ''' <summary>True when the design changed since the materials were last calculated.</summary>
        Public Property IsDirty As Boolean
            Get
                Return m_IsDirty
            End Get
            Set(ByVal value As Boolean)
                m_IsDirty = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Marks the materials out of date, so they are calculated again before the next quote.
        ''' </summary>
        Public Sub Invalidate()
            m_IsDirty = True
        End Sub
#End Region

#Region "State"
        ''' <summary>
        ''' The quote's state: who it is from and for, its terms and options and the coil mapping.
        ''' The products are calculated again when the project is opened.
        ''' </summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("User", m_User)
            s.WriteValue("Customer", m_Customer)
            s.WriteValue("QuoteSettings", m_QuoteSettings)
            s.WriteValue("BudgetQuote", m_BudgetQuote)
            s.WriteValue("BudgetQuoteProjectSummary", m_BudgetQuoteProjectSummary)
            s.WriteValue("Currency", m_Currency)
            s.WriteValue("PricingVersion", If(m_PricingVersion Is Nothing, String.Empty, m_PricingVersion.ToString()))
            If m_StockMappingResult IsNot Nothing Then s.WriteValue("StockMappingResult", m_StockMappingResult)
            Return s
        End Function

        ''' <summary>
        ''' Sets the quote from a saved state; its materials are out of date until calculated.
        ''' </summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            storage.ReadToObject("User", m_User)
            storage.ReadToObject("Customer", m_Customer)
            storage.ReadToObject("QuoteSettings", m_QuoteSettings)
            m_BudgetQuote = storage.ReadBoolean("BudgetQuote")
            m_BudgetQuoteProjectSummary = storage.ReadString("BudgetQuoteProjectSummary", String.Empty)
            m_Currency = storage.ReadString("Currency", String.Empty)
            Dim v = storage.ReadString("PricingVersion", String.Empty)
            m_PricingVersion = If(v = String.Empty, Nothing, New Version(v))
            If storage.ContainsKey("StockMappingResult") Then
                m_StockMappingResult = New StockMapping
                storage.ReadToObject("StockMappingResult", m_StockMappingResult)
            End If
            m_SelectedProducts = New QuoteItemCollection
            m_SupplyReturnStock = New QuoteItemCollection
            m_IsDirty = True
        End Sub
#End Region

    End Class

End Namespace
