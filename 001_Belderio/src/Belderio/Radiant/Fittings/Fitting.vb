Imports System.Collections.ObjectModel
Imports Belderio.Quotation
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Units

Namespace Belderio.Radiant.Fittings

    ''' <summary>
    ''' A fitting of the pipe network as the materials list quotes it: its part and the parts that
    ''' go with it.
    ''' </summary>
    Public Interface IPipeFitting

        ''' <summary>The part quoted for the fitting.</summary>
        ReadOnly Property Component As Component

        ''' <summary>Parts quoted with each fitting (rings, adapters ...).</summary>
        ReadOnly Property AdditionalComponents As ComponentCollection

    End Interface

    ''' <summary>
    ''' One end of a fitting: the connection it takes and the head loss it adds to the pipe joined
    ''' there.
    ''' </summary>
    Public Class FittingEnd

        ''' <summary>An end taking the connection, adding the equivalent length of its pipe.</summary>
        Public Sub New(ByVal connectionID As String, ByVal equivalentLength As Measure(Of UnitLength))
            Me.ConnectionID = connectionID
            HeadlossData.CalculationMode = ConnectionHeadlossData.HeadLossCalculationMode.HeadLossCalc_Equivalent
            HeadlossData.EquivalentLength = equivalentLength
        End Sub

        ''' <summary>The connection the end takes.</summary>
        Public Property ConnectionID As String

        ''' <summary>The head loss the end adds to its pipe.</summary>
        Public Property HeadlossData As New ConnectionHeadlossData

        ''' <summary>True when the end fits the tube (one of the tube's connections).</summary>
        Public Function Fits(ByVal tube As TubeType) As Boolean
            Return tube IsNot Nothing AndAlso tube.Connections.Contains(ConnectionID)
        End Function

    End Class

    ''' <summary>
    ''' A two-way fitting of the catalogue (coupling, elbow, in-line valve): its family, its ends
    ''' A and B and its part.
    ''' </summary>
    Public Class Fitting
        Implements IPipeFitting

#Region " Types "
        ''' <summary>
        ''' The kinds of fitting.
        ''' </summary>
        Public Enum FittingKind
            ''' <summary>Joins two pipes in line.</summary>
            Coupler
            ''' <summary>Turns the pipe by its angle.</summary>
            Elbow
            ''' <summary>Joins a branch to a run.</summary>
            Tee
            ''' <summary>Shut-off valve in the pipe.</summary>
            InlineValve
        End Enum

        ''' <summary>
        ''' Fittings in catalogue order.
        ''' </summary>
        Public Class FittingCollection
            Inherits Collection(Of Fitting)

            ''' <summary>Adds every fitting of the list.</summary>
            Public Overloads Sub Add(ByVal fittings As FittingCollection)
                For Each f As Fitting In fittings
                    Add(f)
                Next
            End Sub

            ''' <summary>
            ''' The fittings whose ends take the two connections (in either order).
            ''' </summary>
            Public Function QueryByConnectionCompatability(ByVal connectionA As FittingConnection, ByVal connectionB As FittingConnection) As FittingCollection
                Dim result As New FittingCollection
                For Each f As Fitting In Me
                    If (f.ConnectionA.ConnectionID = connectionA.ID AndAlso f.ConnectionB.ConnectionID = connectionB.ID) OrElse
                       (f.ConnectionA.ConnectionID = connectionB.ID AndAlso f.ConnectionB.ConnectionID = connectionA.ID) Then
                        result.Add(f)
                    End If
                Next
                Return result
            End Function
        End Class
#End Region

#Region " Constructors "
        ''' <summary>
        ''' A fitting of the family with its two ends.
        ''' </summary>
        Public Sub New(ByVal id As String, ByVal kind As FittingKind, ByVal fittingFamilyID As String, ByVal connectionA As FittingEnd, ByVal connectionB As FittingEnd)
            Me.ID = id
            Me.Kind = kind
            Me.FittingFamilyID = fittingFamilyID
            Me.ConnectionA = connectionA
            Me.ConnectionB = connectionB
        End Sub
#End Region

#Region " Properties "
        ''' <summary>Identifier.</summary>
        Public Property ID As String

        ''' <summary>The kind of fitting.</summary>
        Public Property Kind As FittingKind

        ''' <summary>Angle of an elbow in degrees.</summary>
        Public Property Angle As Double

        ''' <summary>The fitting family.</summary>
        Public Property FittingFamilyID As String

        ''' <summary>Sizes of the ends, for labels ("1 x 3/4").</summary>
        Public Property SizeText As String = String.Empty

        ''' <summary>Description of the fitting.</summary>
        Public Property Description As String = String.Empty

        ''' <summary>End A.</summary>
        Public Property ConnectionA As FittingEnd

        ''' <summary>End B.</summary>
        Public Property ConnectionB As FittingEnd

        ''' <summary>The part quoted for the fitting.</summary>
        Public Property Component As Component Implements IPipeFitting.Component

        ''' <summary>Parts quoted with each fitting.</summary>
        Public ReadOnly Property AdditionalComponents As New ComponentCollection Implements IPipeFitting.AdditionalComponents
#End Region

        ''' <summary>
        ''' True when the fitting joins tube a to tube b (either end to either tube).
        ''' </summary>
        Public Function Joins(ByVal a As TubeType, ByVal b As TubeType) As Boolean
            Return (ConnectionA.Fits(a) AndAlso ConnectionB.Fits(b)) OrElse (ConnectionA.Fits(b) AndAlso ConnectionB.Fits(a))
        End Function

        ''' <summary>The description.</summary>
        Public Overrides Function ToString() As String
            Return Description
        End Function

    End Class

    ''' <summary>
    ''' A tee: run ends A and B and the branch end.
    ''' </summary>
    Public Class Tee
        Inherits Fitting

        ''' <summary>
        ''' Tees in catalogue order.
        ''' </summary>
        Public Class TeeCollection
            Inherits Collection(Of Tee)
        End Class

        ''' <summary>A tee of the family with its run ends and branch end.</summary>
        Public Sub New(ByVal id As String, ByVal fittingFamilyID As String, ByVal runA As FittingEnd, ByVal runB As FittingEnd, ByVal branch As FittingEnd)
            MyBase.New(id, FittingKind.Tee, fittingFamilyID, runA, runB)
            ConnectionTee = branch
        End Sub

        ''' <summary>The branch end.</summary>
        Public Property ConnectionTee As FittingEnd

    End Class

    ''' <summary>
    ''' The supply and return piping catalogue: its tube types and the fittings that join them,
    ''' with the selections the drawing's nodes use.
    ''' </summary>
    Public Class PlumbingData

#Region " Properties "
        ''' <summary>Tube types of supply and return piping.</summary>
        Public ReadOnly Property TubeTypes As New TubeTypeCollection

        ''' <summary>Two-way fittings (couplers, elbows, valves).</summary>
        Public ReadOnly Property Fittings As New Fitting.FittingCollection

        ''' <summary>Tees.</summary>
        Public ReadOnly Property Tees As New Tee.TeeCollection

        ''' <summary>The in-line valves.</summary>
        Public ReadOnly Property InlineValves As Fitting.FittingCollection
            Get
                Return OfKind(Fitting.FittingKind.InlineValve)
            End Get
        End Property
#End Region

#Region " Selection "
        ''' <summary>
        ''' Tees whose run ends take runA and runB and whose branch takes branch, of the family
        ''' (any family when empty) and part number (any when empty).
        ''' </summary>
        Public Function SelectTee(ByVal fittingFamilyID As String, ByVal partNumber As String, ByVal branch As TubeType, ByVal runA As TubeType, ByVal runB As TubeType) As Tee.TeeCollection
            Dim result As New Tee.TeeCollection
            For Each t As Tee In Tees
                If Matches(t, fittingFamilyID, partNumber) AndAlso t.Joins(runA, runB) AndAlso t.ConnectionTee.Fits(branch) Then result.Add(t)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Elbows of the angle (degrees) joining a and b, of the family and part number (any
        ''' when empty).
        ''' </summary>
        Public Function SelectElbow(ByVal fittingFamilyID As String, ByVal partNumber As String, ByVal a As TubeType, ByVal b As TubeType, Optional ByVal angle As Double = 90) As Fitting.FittingCollection
            Dim result As New Fitting.FittingCollection
            For Each f As Fitting In OfKind(Fitting.FittingKind.Elbow)
                If f.Angle = angle AndAlso Matches(f, fittingFamilyID, partNumber) AndAlso f.Joins(a, b) Then result.Add(f)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Couplers joining a and b, of the family and part number (any when empty).
        ''' </summary>
        Public Function SelectCoupler(ByVal fittingFamilyID As String, ByVal partNumber As String, ByVal a As TubeType, ByVal b As TubeType) As Fitting.FittingCollection
            Dim result As New Fitting.FittingCollection
            For Each f As Fitting In OfKind(Fitting.FittingKind.Coupler)
                If Matches(f, fittingFamilyID, partNumber) AndAlso f.Joins(a, b) Then result.Add(f)
            Next
            Return result
        End Function

        Private Function OfKind(ByVal kind As Fitting.FittingKind) As Fitting.FittingCollection
            Dim result As New Fitting.FittingCollection
            For Each f As Fitting In Fittings
                If f.Kind = kind Then result.Add(f)
            Next
            Return result
        End Function

        Private Shared Function Matches(ByVal f As Fitting, ByVal fittingFamilyID As String, ByVal partNumber As String) As Boolean
            If Not String.IsNullOrEmpty(fittingFamilyID) AndAlso f.FittingFamilyID <> fittingFamilyID Then Return False
            If Not String.IsNullOrEmpty(partNumber) AndAlso (f.Component Is Nothing OrElse f.Component.PartNumber <> partNumber) Then Return False
            Return True
        End Function
#End Region

    End Class

End Namespace
