Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' One size of a tube family: its nominal size, inner and outer diameters and the longest
    ''' circuit recommended for it.
    ''' </summary>
    Public Class TubeType

#Region " Constructors "
        ''' <summary>
        ''' A tube type of the family with its sizes.
        ''' </summary>
        Public Sub New(ByVal id As String, ByVal family As TubeFamily, ByVal nominalSize As NominalPipeSize,
                       ByVal innerDiameter As Measure(Of UnitLength), ByVal outerDiameter As Measure(Of UnitLength))
            Me.ID = id
            Me.TubeTypeFamily = family
            Me.NominalSize = nominalSize
            Me.SizeID = innerDiameter
            Me.SizeOD = outerDiameter
        End Sub
#End Region

#Region " Properties "
        ''' <summary>
        ''' Identifier.
        ''' </summary>
        Public Property ID As String

        ''' <summary>
        ''' The family the tube belongs to.
        ''' </summary>
        Public Property TubeTypeFamily As TubeFamily

        ''' <summary>
        ''' The ID of the family.
        ''' </summary>
        Public ReadOnly Property TubeFamilyID As String
            Get
                Return If(TubeTypeFamily Is Nothing, String.Empty, TubeTypeFamily.ID)
            End Get
        End Property

        ''' <summary>
        ''' Nominal (trade) size.
        ''' </summary>
        Public Property NominalSize As NominalPipeSize

        ''' <summary>
        ''' Inner diameter (bore).
        ''' </summary>
        Public Property SizeID As Measure(Of UnitLength)

        ''' <summary>
        ''' Outer diameter.
        ''' </summary>
        Public Property SizeOD As Measure(Of UnitLength)

        ''' <summary>
        ''' Longest circuit recommended for this tube (Nothing when there is no limit).
        ''' </summary>
        Public Property MaxLength As Measure(Of UnitLength)

        ''' <summary>
        ''' Longest circuit for an edge (perimeter) panel: the tube's maximum length.
        ''' </summary>
        Public ReadOnly Property MaximumPanelLength_Edge As Measure(Of UnitLength)
            Get
                Return MaxLength
            End Get
        End Property

        ''' <summary>
        ''' True for twin (supply and return in one jacket) tubing.
        ''' </summary>
        Public Property IsDualPipe As Boolean

        ''' <summary>
        ''' True when circuits of this tube are cut from stock coils.
        ''' </summary>
        Public Property MapToStock As Boolean

        ''' <summary>
        ''' The connections fitting ends take on this tube.
        ''' </summary>
        Public ReadOnly Property Connections As New SupplyReturn.FittingConnectionCollection

        ''' <summary>
        ''' Display text: nominal size and family name, for example 5/8" PEX.
        ''' </summary>
        Public ReadOnly Property Text As String
            Get
                Return NominalSize.Text & " " & If(TubeTypeFamily Is Nothing, String.Empty, TubeTypeFamily.Name)
            End Get
        End Property

        ''' <summary>
        ''' Short display text: the nominal size.
        ''' </summary>
        Public ReadOnly Property ShortText As String
            Get
                Return NominalSize.Text
            End Get
        End Property

        ''' <summary>
        ''' Area of the bore, pi D² / 4.
        ''' </summary>
        Public ReadOnly Property CrossSectionalArea As Measure(Of UnitArea)
            Get
                Return CType(SizeID ^ 2 * (Math.PI / 4), Measure(Of UnitArea))
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' Mean velocity in the bore at the flow rate.
        ''' </summary>
        Public Function AverageVelocity(ByVal flowRate As Measure(Of UnitVolumetricFlowRate)) As Measure(Of UnitVelocity)
            Return CType(flowRate / CrossSectionalArea, Measure(Of UnitVelocity))
        End Function

        ''' <summary>
        ''' The text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Tube types keyed by ID.
    ''' </summary>
    Public Class TubeTypeCollection
        Inherits KeyedCollection(Of String, TubeType)

        Protected Overrides Function GetKeyForItem(ByVal item As TubeType) As String
            Return item.ID
        End Function

        ''' <summary>
        ''' Adds the tube types of another collection that are not here yet.
        ''' </summary>
        Public Overloads Sub Add(ByVal tubeTypes As TubeTypeCollection)
            If tubeTypes Is Nothing Then Return
            For Each t As TubeType In tubeTypes
                If Not Contains(t.ID) Then Add(t)
            Next
        End Sub

        ''' <summary>
        ''' Orders the tube types by inner diameter, smallest first.
        ''' </summary>
        Public Sub Sort()
            CType(Me.Items, List(Of TubeType)).Sort(Function(a, b) a.SizeID.CompareTo(b.SizeID))
        End Sub

        ''' <summary>
        ''' The tube types of a family.
        ''' </summary>
        Public Function Query(ByVal tubeFamilyID As String) As TubeTypeCollection
            Return Filter(Function(t) t.TubeFamilyID = tubeFamilyID)
        End Function

        ''' <summary>
        ''' The tube types of a nominal size.
        ''' </summary>
        Public Function QueryBySize(ByVal size As NominalPipeSize.PipeSizes) As TubeTypeCollection
            Return Filter(Function(t) t.NominalSize.Size = size)
        End Function

        ''' <summary>
        ''' The tube types whose inner diameter is at least innerDiameter.
        ''' </summary>
        Public Function QueryBySizeLowerLimit(ByVal innerDiameter As Measure(Of UnitLength)) As TubeTypeCollection
            Return Filter(Function(t) t.SizeID >= innerDiameter)
        End Function

        ''' <summary>
        ''' The distinct nominal sizes, smallest first, for example 1/2", 5/8".
        ''' </summary>
        Public ReadOnly Property SizeListText As String
            Get
                Return String.Join(", ", Me.Select(Function(t) t.NominalSize).Distinct().OrderBy(Function(n) n).Select(Function(n) n.Text))
            End Get
        End Property

        ''' <summary>
        ''' The tube types' texts joined by ", ".
        ''' </summary>
        Public ReadOnly Property NameList As String
            Get
                Return String.Join(", ", Me.Select(Function(t) t.Text))
            End Get
        End Property

        ''' <summary>
        ''' The distinct families of the tube types, in order of first appearance.
        ''' </summary>
        Public Function TubeFamilies() As TubeFamilyCollection
            Dim result As New TubeFamilyCollection
            For Each t As TubeType In Me
                If t.TubeTypeFamily IsNot Nothing AndAlso Not result.Contains(t.TubeTypeFamily.ID) Then result.Add(t.TubeTypeFamily)
            Next
            Return result
        End Function

        Private Function Filter(ByVal predicate As Func(Of TubeType, Boolean)) As TubeTypeCollection
            Dim result As New TubeTypeCollection
            For Each t As TubeType In Me
                If predicate(t) Then result.Add(t)
            Next
            Return result
        End Function
    End Class

End Namespace
