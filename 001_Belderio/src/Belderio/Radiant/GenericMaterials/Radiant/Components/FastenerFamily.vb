Imports System.Collections.ObjectModel

Namespace Belderio.Radiant.GenericMaterials.Radiant.Components

    ''' <summary>
    ''' A kind of fastener that holds tubes in a panel (staples, clips, rails ...).
    ''' </summary>
    Public Class FastenerFamily

        ''' <summary>A fastener with its ID and display text.</summary>
        Public Sub New(ByVal id As String, ByVal text As String)
            Me.ID = id
            Me.Text = text
        End Sub

        ''' <summary>Identifier.</summary>
        Public Property ID As String

        ''' <summary>Display text.</summary>
        Public Property Text As String

        ''' <summary>The text.</summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

    ''' <summary>
    ''' Fasteners keyed by ID.
    ''' </summary>
    Public Class FastenerFamilyCollection
        Inherits KeyedCollection(Of String, FastenerFamily)

        Protected Overrides Function GetKeyForItem(ByVal item As FastenerFamily) As String
            Return item.ID
        End Function

    End Class

End Namespace
