' Wraps each item of a heat-loss summary collection in a HeatlossSummaryView, keeping the source
' order, and can reorder the views alphanumerically by Name.
Imports System.Collections.ObjectModel
Imports Belderio.Library

Public Class HeatlossSummaryViewCollection
    Inherits Collection(Of HeatlossSummaryView)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal heatlossItems As HeatLoss.HeatlossSummaryCollection)
        MyBase.New()
        For Each element As HeatLoss.HeatlossSummary In heatlossItems
            Me.Add(New HeatlossSummaryView(element))
        Next
    End Sub

    Public Sub SortByName()
        SortAlphaNum.SortByAlphaNum(Me, "Name")
    End Sub

End Class
