' Keeps one contact's details as strings and turns them into the block of text printed on a quote.
' Each field starts as String.Empty, and each setter turns Nothing into String.Empty. ToString
' builds the printed lines from the fields and the Address property, and leaves out any empty
' part. SaveState writes all eleven fields to a Storage under fixed key names, and RestoreState
' reads them back under the same names, so the two methods must stay in step.
Imports Belderio.Library

Namespace Belderio.Quotation

    ''' <summary>
    ''' A person or company on a quote: the designer who prepares it or the customer it is for.
    ''' </summary>
    <Serializable()>
    Public Class ContactInfo
        Implements IObjectState

#Region "Fields"
        ''' <summary>
        ''' With every field starting empty, a new ContactInfo prints as an empty string from
        ''' ToString and saves eleven empty values.
        ''' </summary>
        Private m_FullName As String = String.Empty
        Private m_Company As String = String.Empty
        Private m_Address1 As String = String.Empty
        Private m_Address2 As String = String.Empty
        Private m_City As String = String.Empty
        Private m_StateProv As String = String.Empty
        Private m_PostalCode As String = String.Empty
        Private m_Phone As String = String.Empty
        Private m_Fax As String = String.Empty
        Private m_Cellular As String = String.Empty
        Private m_Email As String = String.Empty
#End Region

#Region "Properties"
        ''' <summary>The person's full name.</summary>
        Public Property FullName As String
            Get
                Return m_FullName
            End Get
            Set(ByVal value As String)
                ' Each setter in this region maps Nothing to String.Empty, so the getters return
                ' an empty string for a cleared field instead of Nothing.
                m_FullName = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The company.</summary>
        Public Property Company As String
            Get
                Return m_Company
            End Get
            Set(ByVal value As String)
                m_Company = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The first address line.</summary>
        Public Property Address1 As String
            Get
                Return m_Address1
            End Get
            Set(ByVal value As String)
                m_Address1 = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The second address line.</summary>
        Public Property Address2 As String
            Get
                Return m_Address2
            End Get
            Set(ByVal value As String)
                m_Address2 = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The city.</summary>
        Public Property City As String
            Get
                Return m_City
            End Get
            Set(ByVal value As String)
                m_City = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The state or province.</summary>
        Public Property StateProv As String
            Get
                Return m_StateProv
            End Get
            Set(ByVal value As String)
                m_StateProv = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The postal or ZIP code.</summary>
        Public Property PostalCode As String
            Get
                Return m_PostalCode
            End Get
            Set(ByVal value As String)
                m_PostalCode = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The phone number.</summary>
        Public Property Phone As String
            Get
                Return m_Phone
            End Get
            Set(ByVal value As String)
                m_Phone = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The fax number.</summary>
        Public Property Fax As String
            Get
                Return m_Fax
            End Get
            Set(ByVal value As String)
                m_Fax = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The mobile number.</summary>
        Public Property Cellular As String
            Get
                Return m_Cellular
            End Get
            Set(ByVal value As String)
                m_Cellular = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The e-mail address.</summary>
        Public Property Email As String
            Get
                Return m_Email
            End Get
            Set(ByVal value As String)
                m_Email = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The two address lines joined by a line break, the empty ones left out.</summary>
        Public ReadOnly Property Address As String
            Get
                ' Only non-empty lines are joined. For example, Address1 "" and Address2 "Suite 4"
                ' give "Suite 4", with no leading line break. In Visual Basic, <> treats Nothing
                ' as equal to an empty string, so a Nothing line is dropped as well.
                Return String.Join(vbCrLf, {m_Address1, m_Address2}.Where(Function(s) s <> String.Empty))
            End Get
        End Property
#End Region

        ''' <summary>
        ''' The contact as printed on a quote: name, company, address, city line, phone and e-mail,
        ''' one a line, the empty ones left out.
        ''' </summary>
        Public Overrides Function ToString() As String
            ' Parts are joined with spaces and empty ones are skipped. For example, City "Austin",
            ' StateProv "" and PostalCode "78701" give "Austin 78701" rather than "Austin  78701".
            Dim cityLine = String.Join(" ", {m_City, m_StateProv, m_PostalCode}.Where(Function(s) s <> String.Empty))
            ' A phone or e-mail field that is empty becomes an empty entry, not a bare "Phone: "
            ' label, so the filter on the next line removes it. Fax and Cellular are never printed
            ' here, although they are saved.
            Dim lines = {m_FullName, m_Company, Address, cityLine, If(m_Phone = String.Empty, String.Empty, "Phone: " & m_Phone), If(m_Email = String.Empty, String.Empty, "Email: " & m_Email)}
            ' An empty Address or an empty cityLine also drops out, so a contact with only a name
            ' prints as that single line.
            Return String.Join(vbCrLf, lines.Where(Function(s) s <> String.Empty))
        End Function

#Region "State"
        ''' <summary>The contact's state.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            ' Each key name is the property name and must match the one RestoreState reads.
            ' Renaming a key here alone would leave that field unread from saved state.
            Dim s As New Storage
            s.WriteValue("FullName", m_FullName)
            s.WriteValue("Company", m_Company)
            s.WriteValue("Address1", m_Address1)
            s.WriteValue("Address2", m_Address2)
            s.WriteValue("City", m_City)
            s.WriteValue("StateProv", m_StateProv)
            s.WriteValue("PostalCode", m_PostalCode)
            s.WriteValue("Phone", m_Phone)
            s.WriteValue("Fax", m_Fax)
            s.WriteValue("Cellular", m_Cellular)
            s.WriteValue("Email", m_Email)
            Return s
        End Function

        ''' <summary>Sets the contact from a saved state.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            ' The fields are assigned directly rather than through the setters, so whatever
            ' ReadString returns is stored without the setters' Nothing-to-empty mapping. Fields
            ' are read in the same order and under the same keys that SaveState writes.
            m_FullName = storage.ReadString("FullName", String.Empty)
            m_Company = storage.ReadString("Company", String.Empty)
            m_Address1 = storage.ReadString("Address1", String.Empty)
            m_Address2 = storage.ReadString("Address2", String.Empty)
            m_City = storage.ReadString("City", String.Empty)
            m_StateProv = storage.ReadString("StateProv", String.Empty)
            m_PostalCode = storage.ReadString("PostalCode", String.Empty)
            m_Phone = storage.ReadString("Phone", String.Empty)
            m_Fax = storage.ReadString("Fax", String.Empty)
            m_Cellular = storage.ReadString("Cellular", String.Empty)
            m_Email = storage.ReadString("Email", String.Empty)
        End Sub
#End Region

    End Class

End Namespace
