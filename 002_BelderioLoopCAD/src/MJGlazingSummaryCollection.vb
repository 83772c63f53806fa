' Groups glazing summary rows under one type label. The constructor and setter store the caller's
' collection reference itself, so changes made through either reference are seen by both.
Imports System.Collections.ObjectModel

Public Class MJGlazingSummaryCollection
    ''' <summary>
    ''' Nothing is stored without a check.
    ''' </summary>
    Public Sub New(ByVal Type As String, ByVal Glazings As Collection(Of MJGlazingSummary))
        mType = Type
        mGlazings = Glazings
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

    Private mGlazings As Collection(Of MJGlazingSummary)
    Public Property Glazings() As Collection(Of MJGlazingSummary)
        Get
            Return mGlazings
        End Get
        Set(ByVal value As Collection(Of MJGlazingSummary))
            mGlazings = value
        End Set
    End Property
#End Region

End Class
