Namespace Belderio.Units

    ''' <summary>
    ''' A named choice of units a design can use: its ID (what settings and documents store), the
    ''' name shown in lists and the unit system it shows values in.
    ''' </summary>
    Public Class UnitOptions

#Region "Fields"
        Private ReadOnly m_ID As String
        Private ReadOnly m_Name As String
        Private ReadOnly m_UnitSystem As UnitSystem
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Units named name, stored as id, showing values in unitSystem.
        ''' </summary>
        Public Sub New(ByVal id As String, ByVal name As String, ByVal unitSystem As UnitSystem)
            m_ID = id
            m_Name = name
            m_UnitSystem = unitSystem
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The ID settings and documents store; two options with one ID are the same choice.</summary>
        Public ReadOnly Property ID As String
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>The name shown in lists.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>The unit system values are shown in.</summary>
        Public ReadOnly Property UnitSystem As UnitSystem
            Get
                Return m_UnitSystem
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>The name, for lists.</summary>
        Public Overrides Function ToString() As String
            Return m_Name
        End Function
#End Region

    End Class

End Namespace
