Imports System.Collections.ObjectModel

Namespace Belderio.Radiant.SupplyReturn

    ''' <summary>
    ''' A kind of pipe end a fitting joins (for example PEX 1/2" or a 1" male thread): a fitting
    ''' end fits a tube or manifold port of the same connection.
    ''' </summary>
    Public Class FittingConnection

#Region " Constructors "
        ''' <summary>
        ''' A connection with its ID and display text.
        ''' </summary>
        Public Sub New(ByVal id As String, ByVal text As String)
            Me.ID = id
            Me.Text = text
        End Sub
#End Region

#Region " Properties "
        ''' <summary>Identifier.</summary>
        Public Property ID As String

        ''' <summary>Display text.</summary>
        Public Property Text As String
#End Region

        ''' <summary>The text.</summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

    ''' <summary>
    ''' Connections keyed by ID.
    ''' </summary>
    Public Class FittingConnectionCollection
        Inherits KeyedCollection(Of String, FittingConnection)

        Protected Overrides Function GetKeyForItem(ByVal item As FittingConnection) As String
            Return item.ID
        End Function

    End Class

    ''' <summary>
    ''' A fitting family (one maker's line of fittings, such as crimp or expansion fittings) within
    ''' a fitting group. Key and Text bind it to lists.
    ''' </summary>
    Public Class FittingFamily

        ''' <summary>A family of the group.</summary>
        Public Sub New(ByVal id As String, ByVal text As String, ByVal fittingGroupID As String)
            Me.ID = id
            Me.Text = text
            Me.FittingGroupID = fittingGroupID
        End Sub

        ''' <summary>Identifier.</summary>
        Public Property ID As String

        ''' <summary>The ID, as the value of a list.</summary>
        Public ReadOnly Property Key As String
            Get
                Return ID
            End Get
        End Property

        ''' <summary>Display text.</summary>
        Public Property Text As String

        ''' <summary>The fitting group the family belongs to.</summary>
        Public Property FittingGroupID As String

        ''' <summary>The text.</summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

    ''' <summary>
    ''' Fitting families keyed by ID.
    ''' </summary>
    Public Class FittingFamilyCollection
        Inherits KeyedCollection(Of String, FittingFamily)

        Protected Overrides Function GetKeyForItem(ByVal item As FittingFamily) As String
            Return item.ID
        End Function

        ''' <summary>The families of the fitting group.</summary>
        Public Function QueryByGroup(ByVal fittingGroupID As String) As FittingFamilyCollection
            Dim result As New FittingFamilyCollection
            For Each f As FittingFamily In Me
                If f.FittingGroupID = fittingGroupID Then result.Add(f)
            Next
            Return result
        End Function

    End Class

    ''' <summary>
    ''' The fitting family preferred for a fitting group.
    ''' </summary>
    <Serializable()>
    Public Class FittingGroupFittingFamilyKey

        ''' <summary>An empty preference.</summary>
        Public Sub New()
        End Sub

        ''' <summary>The family preferred for the group.</summary>
        Public Sub New(ByVal fittingGroupID As String, ByVal fittingFamilyID As String)
            Me.FittingGroupID = fittingGroupID
            Me.FittingFamilyID = fittingFamilyID
        End Sub

        ''' <summary>The fitting group.</summary>
        Public Property FittingGroupID As String = String.Empty

        ''' <summary>The preferred fitting family (empty for none).</summary>
        Public Property FittingFamilyID As String = String.Empty

    End Class

    ''' <summary>
    ''' Preferred fitting families keyed by fitting group ID.
    ''' </summary>
    <Serializable()>
    Public Class FittingGroupFittingFamilyKeyCollection
        Inherits KeyedCollection(Of String, FittingGroupFittingFamilyKey)

        Protected Overrides Function GetKeyForItem(ByVal item As FittingGroupFittingFamilyKey) As String
            Return item.FittingGroupID
        End Function

    End Class

End Namespace
