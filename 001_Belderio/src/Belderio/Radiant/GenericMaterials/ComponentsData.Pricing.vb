Imports Belderio.Quotation.Extensions.Pricing

Namespace Belderio.Radiant.GenericMaterials

    ' The pricing of a catalogue: the price list applied to its components, its terms and version,
    ' and the order and notes of its quote groups.
    Partial Public Class ComponentsData

#Region " Fields "
        Private m_PricingTerms As String = String.Empty
        Private m_CurrentPricingVersion As Version
        Private m_OptionalGroupReportText As String = String.Empty
#End Region

        ''' <summary>The pricing terms of the price list applied; empty when none.</summary>
        Public ReadOnly Property PricingTerms As String
            Get
                Return m_PricingTerms
            End Get
        End Property

        ''' <summary>The version of the price list applied; Nothing while the catalogue has its own prices.</summary>
        Public ReadOnly Property CurrentPricingVersion As Version
            Get
                Return m_CurrentPricingVersion
            End Get
        End Property

        ''' <summary>
        ''' True when the price list stored for the filter (its PricingVersion, 0.0.0.0 when none) is
        ''' newer than the one applied.
        ''' </summary>
        Public Function NewerPricingToLoad(ByVal filter As PriceListFilter) As Boolean
            If filter Is Nothing OrElse filter.PricingVersion Is Nothing Then Return False
            Return filter.PricingVersion > If(m_CurrentPricingVersion, New Version(0, 0, 0, 0))
        End Function

        ''' <summary>
        ''' Prices the components from the price list and takes its terms and version; Nothing
        ''' leaves the catalogue as it is.
        ''' </summary>
        Public Sub LoadPricing(ByVal priceList As PriceList)
            If priceList Is Nothing Then Return
            Components.ApplyPriceList(priceList)
            m_PricingTerms = If(priceList.Header.PricingTerms, String.Empty)
            m_CurrentPricingVersion = priceList.Header.VersionNumber
        End Sub

        ''' <summary>
        ''' The quote groups (ID to name) in the order the catalogue lists its components; groups
        ''' it does not list keep their order after them.
        ''' </summary>
        Public Function SortDisplayGroups(ByVal groups As Dictionary(Of String, String)) As Dictionary(Of String, String)
            Dim order = Components.Select(Function(c) c.ProductGroupID).Where(Function(id) Not String.IsNullOrEmpty(id)).Distinct().ToList()
            Dim rank = Function(id As String) If(order.Contains(id), order.IndexOf(id), order.Count)
            Return groups.OrderBy(Function(g) rank(g.Key)).ToDictionary(Function(g) g.Key, Function(g) g.Value)
        End Function

        ''' <summary>True when the catalogue has components of the quote group "Optional".</summary>
        Public ReadOnly Property IsOptionalGroupAvaiable As Boolean
            Get
                Return Components.Any(Function(c) c.ProductGroupName = "Optional")
            End Get
        End Property

        ''' <summary>The note a quote prints under its optional products.</summary>
        Public Property OptionalGroupReportText As String
            Get
                Return m_OptionalGroupReportText
            End Get
            Set(ByVal value As String)
                m_OptionalGroupReportText = If(value, String.Empty)
            End Set
        End Property

    End Class

End Namespace
