Imports System.Collections.ObjectModel

Namespace Belderio.Quotation

    ''' <summary>
    ''' A named value shown for a selected piece of equipment, e.g. "Capacity" and "60,000 Btu/h".
    ''' </summary>
    <Serializable()>
    Public Class EquipmentSelectionKeyValuePair
        Private m_Key As String
        Private m_Value As String

        ''' <summary>A name and its value.</summary>
        Public Sub New(ByVal key As String, ByVal value As String)
            m_Key = key
            m_Value = value
        End Sub

        ''' <summary>The name.</summary>
        Public ReadOnly Property Key As String
            Get
                Return m_Key
            End Get
        End Property

        ''' <summary>The value as text.</summary>
        Public ReadOnly Property Value As String
            Get
                Return m_Value
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A piece of equipment chosen for the project, with its data and picture.
    ''' </summary>
    <Serializable()>
    Public Class EquipmentSelectionData
        Private m_Name As String = String.Empty
        Private m_EquipType As String = String.Empty
        Private ReadOnly m_Data As New Collection(Of EquipmentSelectionKeyValuePair)
        <NonSerialized()> Private m_Picture As Image

        ''' <summary>The equipment's name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(ByVal value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The kind of equipment.</summary>
        Public Property EquipType As String
            Get
                Return m_EquipType
            End Get
            Set(ByVal value As String)
                m_EquipType = value
            End Set
        End Property

        ''' <summary>The equipment's named values in order.</summary>
        Public ReadOnly Property Data As Collection(Of EquipmentSelectionKeyValuePair)
            Get
                Return m_Data
            End Get
        End Property

        ''' <summary>A picture of the equipment, or Nothing.</summary>
        Public Property Picture As Image
            Get
                Return m_Picture
            End Get
            Set(ByVal value As Image)
                m_Picture = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The equipment chosen for a project.
    ''' </summary>
    <Serializable()>
    Public Class EquipmentSelectionDataCollection
        Inherits Collection(Of EquipmentSelectionData)
    End Class

End Namespace
