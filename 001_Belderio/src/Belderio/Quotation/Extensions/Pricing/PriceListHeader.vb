Namespace Belderio.Quotation.Extensions.Pricing

    ''' <summary>
    ''' Who a price list file is for and which version it is: the maker (OEM), the country or
    ''' currency, the application, the oldest program version that may load it, the list's own
    ''' version, its pricing terms and comments.
    ''' </summary>
    <Serializable()>
    Public Class PriceListHeader

#Region "Fields"
        Private m_PricingTerms As String = String.Empty
        Private m_ApplicationVersion As Version = New Version(0, 0, 0, 0)
        Private m_Application As String = String.Empty
        Private m_OEM As String = String.Empty
        Private m_SoftwareMin As Version = New Version(0, 0, 0, 0)
        Private m_Country As String = String.Empty
        Private m_Comments As String = String.Empty
        Private m_VersionNumber As Version = New Version(0, 0, 0, 0)
#End Region

#Region "Constructors"
        ''' <summary>
        ''' An empty header.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A header for the application version, application, OEM and country, loadable from
        ''' softwareMin on.
        ''' </summary>
        Public Sub New(ByVal pricingTerms As String, ByVal applicationVersion As Version, ByVal application As String, ByVal oem As String, ByVal softwareMin As Version, ByVal country As String, ByVal comments As String)
            m_PricingTerms = If(String.IsNullOrWhiteSpace(pricingTerms), String.Empty, pricingTerms.Trim())
            m_ApplicationVersion = applicationVersion
            m_Application = If(application, String.Empty)
            m_OEM = If(oem, String.Empty)
            m_SoftwareMin = softwareMin
            m_Country = If(country, String.Empty)
            m_Comments = If(comments, String.Empty)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The pricing terms printed on quotes.</summary>
        Public Property PricingTerms As String
            Get
                Return m_PricingTerms
            End Get
            Set(ByVal value As String)
                m_PricingTerms = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The version of the program that wrote the list.</summary>
        Public Property ApplicationVersion As Version
            Get
                Return m_ApplicationVersion
            End Get
            Set(ByVal value As Version)
                m_ApplicationVersion = value
            End Set
        End Property

        ''' <summary>The application (add-on ID) the list is for.</summary>
        Public Property Application As String
            Get
                Return m_Application
            End Get
            Set(ByVal value As String)
                m_Application = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The maker the list is for.</summary>
        Public Property OEM As String
            Get
                Return m_OEM
            End Get
            Set(ByVal value As String)
                m_OEM = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The oldest program version that may load the list.</summary>
        Public Property SoftwareMin As Version
            Get
                Return m_SoftwareMin
            End Get
            Set(ByVal value As Version)
                m_SoftwareMin = value
            End Set
        End Property

        ''' <summary>The country (currency code) the prices are in.</summary>
        Public Property Country As String
            Get
                Return m_Country
            End Get
            Set(ByVal value As String)
                m_Country = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>Comments on the list.</summary>
        Public Property Comments As String
            Get
                Return m_Comments
            End Get
            Set(ByVal value As String)
                m_Comments = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The list's own version; a newer list replaces an older one.</summary>
        Public Property VersionNumber As Version
            Get
                Return m_VersionNumber
            End Get
            Set(ByVal value As Version)
                m_VersionNumber = value
            End Set
        End Property
#End Region

#Region "XML"
        ''' <summary>
        ''' The header as the "Header" element of a price list file.
        ''' </summary>
        Public Function ToXml() As XElement
            Return New XElement("Header",
                New XAttribute("OEM", m_OEM),
                New XAttribute("Country", m_Country),
                New XAttribute("Application", m_Application),
                New XAttribute("ApplicationVersion", VersionText(m_ApplicationVersion)),
                New XAttribute("SoftwareMin", VersionText(m_SoftwareMin)),
                New XAttribute("Version", VersionText(m_VersionNumber)),
                New XElement("PricingTerms", m_PricingTerms),
                New XElement("Comments", m_Comments))
        End Function

        ''' <summary>
        ''' Reads a header from the "Header" element of a price list file.
        ''' </summary>
        Public Shared Function FromXml(ByVal element As XElement) As PriceListHeader
            Dim h As New PriceListHeader
            h.OEM = CStr(element.Attribute("OEM"))
            h.Country = CStr(element.Attribute("Country"))
            h.Application = CStr(element.Attribute("Application"))
            h.ApplicationVersion = ParseVersion(CStr(element.Attribute("ApplicationVersion")))
            h.SoftwareMin = ParseVersion(CStr(element.Attribute("SoftwareMin")))
            h.VersionNumber = ParseVersion(CStr(element.Attribute("Version")))
            h.PricingTerms = CStr(element.Element("PricingTerms"))
            h.Comments = CStr(element.Element("Comments"))
            Return h
        End Function

        Private Shared Function VersionText(ByVal v As Version) As String
            Return If(v Is Nothing, "0.0.0.0", v.ToString())
        End Function

        Private Shared Function ParseVersion(ByVal text As String) As Version
            If String.IsNullOrWhiteSpace(text) Then Return New Version(0, 0, 0, 0)
            Return New Version(text)
        End Function
#End Region

    End Class

End Namespace
