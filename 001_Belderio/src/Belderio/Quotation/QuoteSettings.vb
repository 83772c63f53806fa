' Holds the seven text fields printed with a quote and moves them to and from a Storage keyed by
' field name. Fields start empty and every setter turns Nothing into an empty string. SaveState
' writes each field under its own key. RestoreState reads the same keys back into the fields, so
' the two lists must stay matched. A key absent from the storage restores as an empty string.
Imports Belderio.Library

Namespace Belderio.Quotation

    ''' <summary>
    ''' The terms and comments printed with a quote.
    ''' </summary>
    <Serializable()>
    Public Class QuoteSettings
        Implements IObjectState

#Region "Fields"
        ''' <summary>
        ''' Starting at String.Empty means a fresh instance saves seven empty strings and its
        ''' getters return empty text, not Nothing, before any setter runs.
        ''' </summary>
        Private m_Terms As String = String.Empty
        Private m_ValidFor As String = String.Empty
        Private m_Delivery As String = String.Empty
        Private m_FOB As String = String.Empty
        Private m_Taxes As String = String.Empty
        Private m_Comments As String = String.Empty
        Private m_ReadOnlyOEMComments As String = String.Empty
#End Region

#Region "Properties"
        ''' <summary>The terms of sale printed on the quote.</summary>
        Public Property Terms As String
            Get
                Return m_Terms
            End Get
            Set(ByVal value As String)
                ' If(value, String.Empty) stores an empty string when value is Nothing, so Terms =
                ' Nothing later reads back as "". Each setter below applies the same rule to its
                ' own field.
                m_Terms = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>How long the quote is valid, e.g. "30 days".</summary>
        Public Property ValidFor As String
            Get
                Return m_ValidFor
            End Get
            Set(ByVal value As String)
                m_ValidFor = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The delivery terms.</summary>
        Public Property Delivery As String
            Get
                Return m_Delivery
            End Get
            Set(ByVal value As String)
                m_Delivery = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>Where the goods are free on board.</summary>
        Public Property FOB As String
            Get
                Return m_FOB
            End Get
            Set(ByVal value As String)
                m_FOB = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>What the quote says about taxes.</summary>
        Public Property Taxes As String
            Get
                Return m_Taxes
            End Get
            Set(ByVal value As String)
                m_Taxes = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The designer's comments.</summary>
        Public Property Comments As String
            Get
                Return m_Comments
            End Get
            Set(ByVal value As String)
                m_Comments = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The maker's comments, which the designer can't edit.</summary>
        Public Property ReadOnlyOEMComments As String
            Get
                Return m_ReadOnlyOEMComments
            End Get
            Set(ByVal value As String)
                m_ReadOnlyOEMComments = If(value, String.Empty)
            End Set
        End Property
#End Region

#Region "State"
        ''' <summary>The settings' state.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            ' Each key written here must match, letter for letter, the key RestoreState reads. If
            ' one key is renamed on only one side, that field comes back as String.Empty.
            Dim s As New Storage
            s.WriteValue("Terms", m_Terms)
            s.WriteValue("ValidFor", m_ValidFor)
            s.WriteValue("Delivery", m_Delivery)
            s.WriteValue("FOB", m_FOB)
            s.WriteValue("Taxes", m_Taxes)
            s.WriteValue("Comments", m_Comments)
            s.WriteValue("ReadOnlyOEMComments", m_ReadOnlyOEMComments)
            Return s
        End Function

        ''' <summary>Sets the settings from a saved state.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            ' RestoreState assigns the fields directly and skips the setters, so each field relies
            ' on the String.Empty default. All seven fields are overwritten, and no value from
            ' before the restore remains.
            m_Terms = storage.ReadString("Terms", String.Empty)
            m_ValidFor = storage.ReadString("ValidFor", String.Empty)
            m_Delivery = storage.ReadString("Delivery", String.Empty)
            m_FOB = storage.ReadString("FOB", String.Empty)
            m_Taxes = storage.ReadString("Taxes", String.Empty)
            m_Comments = storage.ReadString("Comments", String.Empty)
            m_ReadOnlyOEMComments = storage.ReadString("ReadOnlyOEMComments", String.Empty)
        End Sub
#End Region

    End Class

End Namespace
