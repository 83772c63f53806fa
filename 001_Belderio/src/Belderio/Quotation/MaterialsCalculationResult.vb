Namespace Belderio.Quotation

    ''' <summary>
    ''' What a materials list calculation gives: the quoted products, the supply/return stock
    ''' among them, the coil mapping and the errors met.
    ''' </summary>
    <Serializable()>
    Public Class MaterialsCalculationResult

#Region "Fields"
        Private m_Products As New QuoteItemCollection
        Private m_SupplyReturnStock As New QuoteItemCollection
        Private m_MaterialsListErrors As New MaterialsErrorCollection
        Private m_CoilMappingSolution As New StockMapping
#End Region

#Region "Properties"
        ''' <summary>The quoted products.</summary>
        Public ReadOnly Property Products As QuoteItemCollection
            Get
                Return m_Products
            End Get
        End Property

        ''' <summary>The supply/return piping lines, also listed in Products.</summary>
        Public ReadOnly Property SupplyReturnStock As QuoteItemCollection
            Get
                Return m_SupplyReturnStock
            End Get
        End Property

        ''' <summary>The errors met while calculating.</summary>
        Public ReadOnly Property MaterialsListErrors As MaterialsErrorCollection
            Get
                Return m_MaterialsListErrors
            End Get
        End Property

        ''' <summary>Which circuits are cut from which coils.</summary>
        Public Property CoilMappingSolution As StockMapping
            Get
                Return m_CoilMappingSolution
            End Get
            Set(ByVal value As StockMapping)
                m_CoilMappingSolution = If(value, New StockMapping)
            End Set
        End Property
#End Region

    End Class

End Namespace
