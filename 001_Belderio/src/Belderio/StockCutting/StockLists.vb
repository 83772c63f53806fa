Imports System.Collections.ObjectModel
Imports Belderio.CAD.Geometry

Namespace Belderio.StockCutting

    ''' <summary>
    ''' A length of stock that parts can be cut from (a tubing coil), how many are available
    ''' (-1 for any number) and whether it is preferred over the other stock.
    ''' </summary>
    Public Class StockListItem

#Region "Fields"
        Private ReadOnly m_PartNumber As String
        Private ReadOnly m_Length As Double
        Private ReadOnly m_Quantity As Integer
        Private ReadOnly m_Preferred As Boolean
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Stock under the part number, of the length, quantity available (-1 for any number) and
        ''' preference.
        ''' </summary>
        Public Sub New(ByVal partNumber As String, ByVal length As Double, ByVal quantity As Integer, ByVal preferred As Boolean)
            m_PartNumber = partNumber
            m_Length = length
            m_Quantity = quantity
            m_Preferred = preferred
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The key the stock is known by.</summary>
        Public ReadOnly Property PartNumber As String
            Get
                Return m_PartNumber
            End Get
        End Property

        ''' <summary>The stock's length.</summary>
        Public ReadOnly Property Length As Double
            Get
                Return m_Length
            End Get
        End Property

        ''' <summary>How many are available; -1 for any number.</summary>
        Public ReadOnly Property Quantity As Integer
            Get
                Return m_Quantity
            End Get
        End Property

        ''' <summary>True when the stock is used before stock that is not preferred.</summary>
        Public ReadOnly Property Preferred As Boolean
            Get
                Return m_Preferred
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' The stock a project may cut from.
    ''' </summary>
    Public Class StockList
        Inherits Collection(Of StockListItem)
    End Class

    ''' <summary>
    ''' A part to cut: its part number, length, how many are needed, the group it belongs to
    ''' (parts of one group are kept on the same stock where it costs little) and where it goes.
    ''' </summary>
    Public Class PartListItem

#Region "Fields"
        Private ReadOnly m_PartNumber As String
        Private ReadOnly m_Length As Double
        Private ReadOnly m_Quantity As Integer
        Private ReadOnly m_Info As String
        Private ReadOnly m_Location As PointG
#End Region

#Region "Constructors"
        ''' <summary>
        ''' quantity parts of the length under the part number, in the group info, placed at
        ''' location.
        ''' </summary>
        Public Sub New(ByVal partNumber As String, ByVal length As Double, ByVal quantity As Integer, ByVal info As String, Optional ByVal location As PointG = Nothing)
            m_PartNumber = partNumber
            m_Length = length
            m_Quantity = quantity
            m_Info = If(info, String.Empty)
            m_Location = location
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The key the part is known by.</summary>
        Public ReadOnly Property PartNumber As String
            Get
                Return m_PartNumber
            End Get
        End Property

        ''' <summary>The part's length.</summary>
        Public ReadOnly Property Length As Double
            Get
                Return m_Length
            End Get
        End Property

        ''' <summary>How many of the part are needed.</summary>
        Public ReadOnly Property Quantity As Integer
            Get
                Return m_Quantity
            End Get
        End Property

        ''' <summary>The group the part belongs to.</summary>
        Public ReadOnly Property Info As String
            Get
                Return m_Info
            End Get
        End Property

        ''' <summary>Where the part goes in the drawing, or Nothing.</summary>
        Public ReadOnly Property Location As PointG
            Get
                Return m_Location
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' The parts a project must cut.
    ''' </summary>
    Public Class PartList
        Inherits Collection(Of PartListItem)
    End Class

End Namespace
