' Builds a two-column form of labelled fields for a project's header and its customer's contact
' details, and writes them back only when OK is clicked. The caller sets Header and Customer
' before showing the dialog, and their setters copy the values into the fields. On OK the header
' object is changed in place, but the customer is replaced by a new ContactInfo. Callers must
' therefore read Customer back afterwards rather than keep the instance they passed in. Cancel
' leaves both as they were.
Imports Belderio.CAD.Document
Imports Belderio.Quotation

''' <summary>
''' Edits the project information reports print: the project's name, number, location, preparer
''' and date (its header) and the customer's contact details. OK writes the header and gives a
''' new Customer; Cancel changes nothing.
''' </summary>
Public Class ProjectInfoDialog
    Inherits Form

#Region "Fields"
    Private m_Header As DocumentFileHeader
    Private m_Customer As ContactInfo
    ''' <summary>
    ''' With two columns, each AddRow call puts its label and its input on one row, and the layout
    ''' scrolls when the rows outgrow the window.
    ''' </summary>
    Private ReadOnly m_Layout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True, .Padding = New Padding(8)}
    Private ReadOnly m_Name As New TextBox
    Private ReadOnly m_Number As New TextBox
    Private ReadOnly m_Location As New TextBox
    Private ReadOnly m_PreparedBy As New TextBox
    Private ReadOnly m_Date As New DateTimePicker With {.Format = DateTimePickerFormat.Short}
    Private ReadOnly m_CustomerName As New TextBox
    Private ReadOnly m_Company As New TextBox
    Private ReadOnly m_Address1 As New TextBox
    Private ReadOnly m_Address2 As New TextBox
    Private ReadOnly m_City As New TextBox
    Private ReadOnly m_StateProv As New TextBox
    Private ReadOnly m_PostalCode As New TextBox
    Private ReadOnly m_Phone As New TextBox
    Private ReadOnly m_Email As New TextBox
    ''' <summary>
    ''' WithEvents is what lets OKButton_Click handle this button's Click. The button has no
    ''' DialogResult of its own, so the form stays open until the handler has written the fields and
    ''' set one.
    ''' </summary>
    Private WithEvents m_OKButton As New Button With {.Text = "OK"}
    ''' <summary>
    ''' Cancel closes the dialog through its DialogResult alone, without writing anything.
    ''' </summary>
    Private ReadOnly m_CancelButton As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
#End Region

#Region "Constructors"
    ''' <summary>The dialog with the project's and the customer's fields over OK and Cancel.</summary>
    Public Sub New()
        Text = "Project Information"
        m_Layout.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        m_Layout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        ' Rows appear in the order of these calls. The second address line has an empty caption so
        ' it sits under the first.
        AddRow("Project name:", m_Name)
        AddRow("Project number:", m_Number)
        AddRow("Location:", m_Location)
        AddRow("Prepared by:", m_PreparedBy)
        AddRow("Date:", m_Date)
        AddRow("Customer:", m_CustomerName)
        AddRow("Company:", m_Company)
        AddRow("Address:", m_Address1)
        AddRow("", m_Address2)
        AddRow("City:", m_City)
        AddRow("State/Province:", m_StateProv)
        AddRow("Postal code:", m_PostalCode)
        AddRow("Phone:", m_Phone)
        AddRow("Email:", m_Email)
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        buttons.Controls.Add(m_CancelButton)
        buttons.Controls.Add(m_OKButton)
        ' The fill-docked layout is added before the bottom-docked buttons so that the buttons
        ' take their strip first and the layout fills what remains.
        Controls.Add(m_Layout)
        Controls.Add(buttons)
        AcceptButton = m_OKButton
        CancelButton = m_CancelButton
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 460)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>The project header edited; its fields show when set and are written on OK.</summary>
    Public Property Header As DocumentFileHeader
        Get
            Return m_Header
        End Get
        Set(value As DocumentFileHeader)
            m_Header = value
            ' With Nothing the fields keep whatever they showed, and OK then writes no header.
            If value Is Nothing Then Return
            m_Name.Text = value.Name
            m_Number.Text = value.Number
            m_Location.Text = value.Location
            m_PreparedBy.Text = value.PreparedBy
            ' A date outside the picker's range is skipped because assigning it would throw. The
            ' picker then keeps its previous value, and OK writes that value into the header.
            If value.DocumentDate >= m_Date.MinDate AndAlso value.DocumentDate <= m_Date.MaxDate Then m_Date.Value = value.DocumentDate
        End Set
    End Property

    ''' <summary>The customer's contact details: shown when set; after OK, a new ContactInfo with the entered details.</summary>
    Public Property Customer As ContactInfo
        Get
            Return m_Customer
        End Get
        Set(value As ContactInfo)
            m_Customer = value
            If value Is Nothing Then Return
            m_CustomerName.Text = value.FullName
            m_Company.Text = value.Company
            m_Address1.Text = value.Address1
            m_Address2.Text = value.Address2
            m_City.Text = value.City
            m_StateProv.Text = value.StateProv
            m_PostalCode.Text = value.PostalCode
            m_Phone.Text = value.Phone
            m_Email.Text = value.Email
        End Set
    End Property
#End Region

#Region "Methods"
    Private Sub AddRow(ByVal caption As String, ByVal input As Control)
        input.Dock = DockStyle.Fill
        m_Layout.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
        m_Layout.Controls.Add(input)
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_OKButton.Click
        If m_Header IsNot Nothing Then
            m_Header.Name = m_Name.Text
            m_Header.Number = m_Number.Text
            m_Header.Location = m_Location.Text
            m_Header.PreparedBy = m_PreparedBy.Text
            ' Only the date part is kept, and the picker's time of day is dropped.
            m_Header.DocumentDate = m_Date.Value.Date
        End If
        Dim c As New ContactInfo With {.FullName = m_CustomerName.Text, .Company = m_Company.Text, .Address1 = m_Address1.Text,
                                       .Address2 = m_Address2.Text, .City = m_City.Text, .StateProv = m_StateProv.Text,
                                       .PostalCode = m_PostalCode.Text, .Phone = m_Phone.Text, .Email = m_Email.Text}
        ' Fax and cellular numbers have no fields here, so they are carried over from the customer
        ' passed in. With no customer passed in, they stay at the new object's defaults.
        If m_Customer IsNot Nothing Then
            c.Fax = m_Customer.Fax
            c.Cellular = m_Customer.Cellular
        End If
        m_Customer = c
        ' Setting DialogResult closes the modal dialog with OK.
        DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
