Namespace Belderio.Quotation.Extensions.Pricing

    ''' <summary>
    ''' Why a price list file was or was not taken: Match when it fits, otherwise the first
    ''' thing that does not.
    ''' </summary>
    Public Enum PriceListFilterMatch
        Match = 0
        NoMatch = 1
        OEM = 2
        Country = 3
        SoftwareMinimum = 4
        Application = 5
        PricingVersion = 6
        [Error] = 7
    End Enum

    ''' <summary>
    ''' Which price lists the running program may load: those of its maker, currency and
    ''' application, loadable by its version, and not older than the pricing it has.
    ''' </summary>
    <Serializable()>
    Public Class PriceListFilter

#Region "Fields"
        Private m_OEM As String = String.Empty
        Private m_Currency As String = String.Empty
        Private m_Application As String = String.Empty
        Private m_SoftwareVersion As Version = New Version(0, 0, 0, 0)
        Private m_PricingVersion As Version = New Version(0, 0, 0, 0)
#End Region

#Region "Constructors"
        ''' <summary>
        ''' An empty filter.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A filter for the maker, currency, application and program version, taking lists not
        ''' older than pricingVersion.
        ''' </summary>
        Public Sub New(ByVal oem As String, ByVal currency As String, ByVal application As String, ByVal softwareVersion As Version, ByVal pricingVersion As Version)
            Me.OEM = oem
            Me.Currency = currency
            Me.Application = application
            Me.SoftwareVersion = softwareVersion
            Me.PricingVersion = pricingVersion
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The maker.</summary>
        Public Property OEM As String
            Get
                Return m_OEM
            End Get
            Set(ByVal value As String)
                m_OEM = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The currency (country code of the price list).</summary>
        Public Property Currency As String
            Get
                Return m_Currency
            End Get
            Set(ByVal value As String)
                m_Currency = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The application; empty takes any.</summary>
        Public Property Application As String
            Get
                Return m_Application
            End Get
            Set(ByVal value As String)
                m_Application = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The running program's version.</summary>
        Public Property SoftwareVersion As Version
            Get
                Return m_SoftwareVersion
            End Get
            Set(ByVal value As Version)
                m_SoftwareVersion = If(value, New Version(0, 0, 0, 0))
            End Set
        End Property

        ''' <summary>The version of the pricing already loaded; older lists are refused.</summary>
        Public Property PricingVersion As Version
            Get
                Return m_PricingVersion
            End Get
            Set(ByVal value As Version)
                m_PricingVersion = If(value, New Version(0, 0, 0, 0))
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Checks a price list header in order: maker, country, the program's version against the
        ''' list's minimum, application, then the list's version against the pricing loaded.
        ''' Returns Match or the first check that fails.
        ''' </summary>
        Public Function Matches(ByVal header As PriceListHeader) As PriceListFilterMatch
            If header Is Nothing Then Return PriceListFilterMatch.NoMatch
            If Not String.Equals(header.OEM, m_OEM, StringComparison.OrdinalIgnoreCase) Then Return PriceListFilterMatch.OEM
            If Not String.Equals(header.Country, m_Currency, StringComparison.OrdinalIgnoreCase) Then Return PriceListFilterMatch.Country
            If header.SoftwareMin IsNot Nothing AndAlso header.SoftwareMin > m_SoftwareVersion Then Return PriceListFilterMatch.SoftwareMinimum
            If m_Application <> String.Empty AndAlso header.Application <> String.Empty AndAlso Not String.Equals(header.Application, m_Application, StringComparison.OrdinalIgnoreCase) Then Return PriceListFilterMatch.Application
            If header.VersionNumber Is Nothing OrElse header.VersionNumber < m_PricingVersion Then Return PriceListFilterMatch.PricingVersion
            Return PriceListFilterMatch.Match
        End Function

        ''' <summary>
        ''' The name a price list for this filter is stored under, e.g. "OEM_US.plf".
        ''' </summary>
        Public Function StoredFileName() As String
            Return m_OEM & "_" & m_Currency & ".plf"
        End Function
#End Region

    End Class

End Namespace
