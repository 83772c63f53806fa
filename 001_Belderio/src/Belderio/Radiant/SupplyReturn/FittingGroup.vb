Imports System.Collections.ObjectModel

Namespace Belderio.Radiant.SupplyReturn

    ''' <summary>
    ''' A group of tube families that share the same fittings (for example all PEX tubing).
    ''' </summary>
    Public Class FittingGroup

#Region " Types "
        ''' <summary>
        ''' Fitting groups keyed by ID.
        ''' </summary>
        Public Class FittingGroupCollection
            Inherits KeyedCollection(Of String, FittingGroup)

            Protected Overrides Function GetKeyForItem(ByVal item As FittingGroup) As String
                Return item.ID
            End Function
        End Class
#End Region

#Region " Constructors "
        ''' <summary>
        ''' A group with its ID and display text.
        ''' </summary>
        Public Sub New(ByVal id As String, ByVal text As String)
            Me.ID = id
            Me.Text = text
        End Sub
#End Region

#Region " Properties "
        ''' <summary>
        ''' Identifier.
        ''' </summary>
        Public Property ID As String

        ''' <summary>
        ''' Display text.
        ''' </summary>
        Public Property Text As String
#End Region

        ''' <summary>
        ''' The text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

End Namespace
