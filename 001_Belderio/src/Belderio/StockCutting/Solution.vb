Imports System.Collections.ObjectModel

Namespace Belderio.StockCutting

    ''' <summary>
    ''' One part as cut: the part it is, and the length cut for it (its length plus the safety
    ''' factor).
    ''' </summary>
    Public Class PartLength

#Region "Fields"
        Private ReadOnly m_Part As PartListItem
        Private ReadOnly m_CutLength As Double
#End Region

        ''' <summary>
        ''' One piece of the part, cut at cutLength.
        ''' </summary>
        Public Sub New(ByVal part As PartListItem, ByVal cutLength As Double)
            m_Part = part
            m_CutLength = cutLength
        End Sub

#Region "Properties"
        ''' <summary>The part's key.</summary>
        Public ReadOnly Property PartNumber As String
            Get
                Return m_Part.PartNumber
            End Get
        End Property

        ''' <summary>The part as listed.</summary>
        Public ReadOnly Property Part As PartListItem
            Get
                Return m_Part
            End Get
        End Property

        ''' <summary>The length cut for the part.</summary>
        Public ReadOnly Property Length As Double
            Get
                Return m_CutLength
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' One piece of stock and the parts cut from it.
    ''' </summary>
    Public Class CutPattern

#Region "Fields"
        Private m_Stock As StockListItem
        Private ReadOnly m_Parts As New Collection(Of PartLength)
#End Region

        ''' <summary>
        ''' An empty pattern on the stock.
        ''' </summary>
        Public Sub New(ByVal stock As StockListItem)
            m_Stock = stock
        End Sub

#Region "Properties"
        ''' <summary>The stock cut.</summary>
        Public Property Stock As StockListItem
            Get
                Return m_Stock
            End Get
            Set(ByVal value As StockListItem)
                m_Stock = value
            End Set
        End Property

        ''' <summary>The parts cut from the stock.</summary>
        Public ReadOnly Property Parts As Collection(Of PartLength)
            Get
                Return m_Parts
            End Get
        End Property

        ''' <summary>The cut lengths added up.</summary>
        Public ReadOnly Property UsedLength As Double
            Get
                Return m_Parts.Sum(Function(p) p.Length)
            End Get
        End Property

        ''' <summary>The stock left after the cuts.</summary>
        Public ReadOnly Property Remaining As Double
            Get
                Return m_Stock.Length - UsedLength
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' The result of a cutting calculation: the pieces of stock used with their parts, and the
    ''' parts no stock could take.
    ''' </summary>
    Public Class Solution

#Region "Fields"
        Private ReadOnly m_CutPatterns As New Collection(Of CutPattern)
        Private ReadOnly m_UnAssignedParts As New Collection(Of PartLength)
#End Region

#Region "Properties"
        ''' <summary>The pieces of stock used, with their parts.</summary>
        Public ReadOnly Property CutPatterns As Collection(Of CutPattern)
            Get
                Return m_CutPatterns
            End Get
        End Property

        ''' <summary>The parts no stock could take.</summary>
        Public ReadOnly Property UnAssignedParts As Collection(Of PartLength)
            Get
                Return m_UnAssignedParts
            End Get
        End Property

        ''' <summary>The lengths of the stock used added up.</summary>
        Public ReadOnly Property TotalStockLength As Double
            Get
                Return m_CutPatterns.Sum(Function(c) c.Stock.Length)
            End Get
        End Property

        ''' <summary>The stock left after the cuts, added up.</summary>
        Public ReadOnly Property TotalWaste As Double
            Get
                Return m_CutPatterns.Sum(Function(c) c.Remaining)
            End Get
        End Property
#End Region

    End Class

End Namespace
