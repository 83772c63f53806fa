Imports System.Collections.ObjectModel
Imports Belderio.Radiant.SupplyReturn

Namespace Belderio.Radiant

    ''' <summary>
    ''' A family of tube types of one material and make, sold in several sizes.
    ''' </summary>
    Public Class TubeFamily

#Region " Types "
        ''' <summary>
        ''' The tube material, which sets the wall roughness used for head loss.
        ''' </summary>
        Public Enum MaterialType
            Pex = 0
            Copper = 1
            Dh = 2
            Inset = 3
            IDT = 4
        End Enum
#End Region

#Region " Constructors "
        ''' <summary>
        ''' A family with its ID, name, material and fitting group.
        ''' </summary>
        Public Sub New(ByVal id As String, ByVal name As String, ByVal material As MaterialType, ByVal fittingGroup As FittingGroup)
            Me.ID = id
            Me.Name = name
            Me.Material = material
            Me.FittingGroup = fittingGroup
        End Sub
#End Region

#Region " Properties "
        ''' <summary>
        ''' Identifier.
        ''' </summary>
        Public Property ID As String

        ''' <summary>
        ''' Display name.
        ''' </summary>
        Public Property Name As String

        ''' <summary>
        ''' Tube material.
        ''' </summary>
        Public Property Material As MaterialType

        ''' <summary>
        ''' The fittings that connect tubes of this family.
        ''' </summary>
        Public Property FittingGroup As FittingGroup
#End Region

        ''' <summary>
        ''' The name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class

    ''' <summary>
    ''' Tube families keyed by ID, in the order they were added.
    ''' </summary>
    Public Class TubeFamilyCollection
        Inherits KeyedCollection(Of String, TubeFamily)

        Protected Overrides Function GetKeyForItem(ByVal item As TubeFamily) As String
            Return item.ID
        End Function

        ''' <summary>
        ''' The distinct fitting groups of the families.
        ''' </summary>
        Public Function FittingGroups() As FittingGroup.FittingGroupCollection
            Dim result As New FittingGroup.FittingGroupCollection
            For Each f As TubeFamily In Me
                If f.FittingGroup IsNot Nothing AndAlso Not result.Contains(f.FittingGroup.ID) Then result.Add(f.FittingGroup)
            Next
            Return result
        End Function
    End Class

End Namespace
