Imports System.ComponentModel
Imports Belderio.Library

Namespace Belderio.Duct

    ''' <summary>
    ''' How supply and return grilles are laid out by default.
    ''' </summary>
    Public Class AirGrillDefaults
        Implements IObjectState

#Region "Types"
        ''' <summary>Where supply grilles go in a room.</summary>
        Public Enum SupplyGrillLayoutType
            <Description("None")> None = 0
            <Description("Room center")> Center = 1
            <Description("Along the exterior walls")> Perimeter = 2
        End Enum

        ''' <summary>Whether return grilles are laid out per room or per zone.</summary>
        Public Enum ReturnGrillLayoutType
            <Description("One set per room")> ByRoom = 0
            <Description("One set per zone")> ByZone = 1
        End Enum
#End Region

#Region "Fields"
        Private m_SupplyGrillLayout As SupplyGrillLayoutType = SupplyGrillLayoutType.Perimeter
        Private m_ReturnGrillLayout As ReturnGrillLayoutType = ReturnGrillLayoutType.ByZone
#End Region

#Region "Properties"
        ''' <summary>Where supply grilles go.</summary>
        Public Property SupplyGrillLayout As SupplyGrillLayoutType
            Get
                Return m_SupplyGrillLayout
            End Get
            Set(ByVal value As SupplyGrillLayoutType)
                m_SupplyGrillLayout = value
            End Set
        End Property

        ''' <summary>How return grilles are laid out.</summary>
        Public Property ReturnGrillLayout As ReturnGrillLayoutType
            Get
                Return m_ReturnGrillLayout
            End Get
            Set(ByVal value As ReturnGrillLayoutType)
                m_ReturnGrillLayout = value
            End Set
        End Property

#End Region

#Region "State"
        ''' <summary>The defaults' state.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("SupplyGrillLayout", CInt(m_SupplyGrillLayout))
            s.WriteValue("ReturnGrillLayout", CInt(m_ReturnGrillLayout))
            Return s
        End Function

        ''' <summary>Sets the defaults from a saved state.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            m_SupplyGrillLayout = CType(storage.ReadInteger("SupplyGrillLayout", CInt(m_SupplyGrillLayout)), SupplyGrillLayoutType)
            m_ReturnGrillLayout = CType(storage.ReadInteger("ReturnGrillLayout", CInt(m_ReturnGrillLayout)), ReturnGrillLayoutType)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' The duct defaults that are not tied to a sizing method: the grille defaults.
    ''' </summary>
    Public Class GeneralDuctDefaults
        Implements IObjectState

        Private ReadOnly m_AirGrills As New AirGrillDefaults

        ''' <summary>How grilles are laid out.</summary>
        Public ReadOnly Property AirGrills As AirGrillDefaults
            Get
                Return m_AirGrills
            End Get
        End Property

        ''' <summary>The defaults' state.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("AirGrills", m_AirGrills.SaveState())
            Return s
        End Function

        ''' <summary>Sets the defaults from a saved state.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            storage.ReadToObject("AirGrills", m_AirGrills)
        End Sub
    End Class

End Namespace
