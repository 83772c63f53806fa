' Groups construction summary rows under one type label. The class keeps the caller's collection
' by reference, so later additions or removals made through either reference show up in both.
Imports System.Collections.ObjectModel
Public Class MJConstructionSummaryCollection
    Public Sub New(ByVal Type As String, ByVal Constructions As Collection(Of MJConstructionSummary))
        mType = Type
        ' No copy is made, and Nothing is stored without a check.
        mConstructions = Constructions
    End Sub
#Region "Properties"
    Private mType As String
    Public Property Type() As String
        Get
            Return mType
        End Get
        Set(ByVal value As String)
            mType = value
        End Set
    End Property

    Private mConstructions As Collection(Of MJConstructionSummary)
    Public Property Constructions() As Collection(Of MJConstructionSummary)
        Get
            Return mConstructions
        End Get
        Set(ByVal value As Collection(Of MJConstructionSummary))
            mConstructions = value
        End Set
    End Property
#End Region

End Class
