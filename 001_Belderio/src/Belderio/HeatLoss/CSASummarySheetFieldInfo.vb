Namespace Belderio.HeatLoss
    ''' <summary>
    ''' The project and designer details printed on the CSA F280 summary sheet.
    ''' </summary>
    Public Class CSASummarySheetFieldInfo

#Region "Fields"
        Private m_Name As String = ""
        Private m_Address As String = ""
        Private m_CityProv As String = ""
        Private m_PostalCode As String = ""
        Private m_Lot As String = ""
        Private m_Site As String = ""
        Private m_Model As String = ""
        Private m_FrontFacing As String = ""
        Private m_DimInfoBased As String = ""
        Private m_AttachedDocuments As String = ""
        Private m_Notes As String = ""
        Private m_CalcName As String = ""
        Private m_CalcCompany As String = ""
        Private m_CalcAddress As String = ""
        Private m_CalcCityProv As String = ""
        Private m_CalcPostalCode As String = ""
        Private m_CalcTelephone As String = ""
        Private m_CalcFax As String = ""
        Private m_CalcEmail As String = ""
        Private m_Assumed As Boolean
        Private m_IsDefault As Boolean = True
#End Region

#Region "Properties"
        ''' <summary>Name of the house or model.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Street address of the site.</summary>
        Public Property Address As String
            Get
                Return m_Address
            End Get
            Set(value As String)
                m_Address = value
            End Set
        End Property

        ''' <summary>City and province of the site.</summary>
        Public Property CityProv As String
            Get
                Return m_CityProv
            End Get
            Set(value As String)
                m_CityProv = value
            End Set
        End Property

        ''' <summary>Postal code of the site.</summary>
        Public Property PostalCode As String
            Get
                Return m_PostalCode
            End Get
            Set(value As String)
                m_PostalCode = value
            End Set
        End Property

        ''' <summary>Lot number.</summary>
        Public Property Lot As String
            Get
                Return m_Lot
            End Get
            Set(value As String)
                m_Lot = value
            End Set
        End Property

        ''' <summary>Site or subdivision.</summary>
        Public Property Site As String
            Get
                Return m_Site
            End Get
            Set(value As String)
                m_Site = value
            End Set
        End Property

        ''' <summary>House model.</summary>
        Public Property Model As String
            Get
                Return m_Model
            End Get
            Set(value As String)
                m_Model = value
            End Set
        End Property

        ''' <summary>Direction the front of the house faces.</summary>
        Public Property FrontFacing As String
            Get
                Return m_FrontFacing
            End Get
            Set(value As String)
                m_FrontFacing = value
            End Set
        End Property

        ''' <summary>Drawings the dimensions are taken from.</summary>
        Public Property DimInfoBased As String
            Get
                Return m_DimInfoBased
            End Get
            Set(value As String)
                m_DimInfoBased = value
            End Set
        End Property

        ''' <summary>Documents attached to the summary.</summary>
        Public Property AttachedDocuments As String
            Get
                Return m_AttachedDocuments
            End Get
            Set(value As String)
                m_AttachedDocuments = value
            End Set
        End Property

        ''' <summary>Notes.</summary>
        Public Property Notes As String
            Get
                Return m_Notes
            End Get
            Set(value As String)
                m_Notes = value
            End Set
        End Property

        ''' <summary>Name of the person who did the calculation.</summary>
        Public Property CalcName As String
            Get
                Return m_CalcName
            End Get
            Set(value As String)
                m_CalcName = value
            End Set
        End Property

        ''' <summary>Company of the person who did the calculation.</summary>
        Public Property CalcCompany As String
            Get
                Return m_CalcCompany
            End Get
            Set(value As String)
                m_CalcCompany = value
            End Set
        End Property

        ''' <summary>Address of the person who did the calculation.</summary>
        Public Property CalcAddress As String
            Get
                Return m_CalcAddress
            End Get
            Set(value As String)
                m_CalcAddress = value
            End Set
        End Property

        ''' <summary>City and province of the person who did the calculation.</summary>
        Public Property CalcCityProv As String
            Get
                Return m_CalcCityProv
            End Get
            Set(value As String)
                m_CalcCityProv = value
            End Set
        End Property

        ''' <summary>Postal code of the person who did the calculation.</summary>
        Public Property CalcPostalCode As String
            Get
                Return m_CalcPostalCode
            End Get
            Set(value As String)
                m_CalcPostalCode = value
            End Set
        End Property

        ''' <summary>Telephone of the person who did the calculation.</summary>
        Public Property CalcTelephone As String
            Get
                Return m_CalcTelephone
            End Get
            Set(value As String)
                m_CalcTelephone = value
            End Set
        End Property

        ''' <summary>Fax of the person who did the calculation.</summary>
        Public Property CalcFax As String
            Get
                Return m_CalcFax
            End Get
            Set(value As String)
                m_CalcFax = value
            End Set
        End Property

        ''' <summary>E-mail of the person who did the calculation.</summary>
        Public Property CalcEmail As String
            Get
                Return m_CalcEmail
            End Get
            Set(value As String)
                m_CalcEmail = value
            End Set
        End Property

        ''' <summary>True where values were assumed rather than taken from drawings.</summary>
        Public Property Assumed As Boolean
            Get
                Return m_Assumed
            End Get
            Set(value As Boolean)
                m_Assumed = value
            End Set
        End Property

        ''' <summary>True until the user fills the fields in.</summary>
        Public Property IsDefault As Boolean
            Get
                Return m_IsDefault
            End Get
            Set(value As Boolean)
                m_IsDefault = value
            End Set
        End Property

#End Region
    End Class

End Namespace
