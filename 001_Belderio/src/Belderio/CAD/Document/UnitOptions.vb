Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>A system of units a project can be designed in: its ID, its name and the unit system.</summary>
    <Serializable()>
    Public Class UnitOptions

        Private ReadOnly m_ID As String
        Private ReadOnly m_Name As String
        Private ReadOnly m_UnitSystem As UnitSystem

        ''' <summary>Makes the units option.</summary>
        Public Sub New(ByVal id As String, ByVal name As String, ByVal unitSystem As UnitSystem)
            m_ID = id
            m_Name = name
            m_UnitSystem = unitSystem
        End Sub

        ''' <summary>The option's ID, as stored in settings.</summary>
        Public ReadOnly Property ID As String
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>The option's name, as shown.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>The name, as shown in lists.</summary>
        Public ReadOnly Property Text As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>The unit system values are shown and typed in.</summary>
        Public ReadOnly Property UnitSystem As UnitSystem
            Get
                Return m_UnitSystem
            End Get
        End Property

        ''' <summary>The name.</summary>
        Public Overrides Function ToString() As String
            Return m_Name
        End Function

    End Class

    ''' <summary>The units options a project can choose from.</summary>
    Public Class UnitOptionsCollection
        Inherits Collection(Of UnitOptions)

        ''' <summary>The option with the given ID (ignoring case), else the first one.</summary>
        Public Function SafeGetUnits(ByVal id As String) As UnitOptions
            Dim found = Me.FirstOrDefault(Function(u) String.Equals(u.ID, id, StringComparison.OrdinalIgnoreCase))
            If found IsNot Nothing Then Return found
            Return Me(0)
        End Function

    End Class

End Namespace
