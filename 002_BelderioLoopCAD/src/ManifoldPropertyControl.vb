Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Property control of manifolds on two tabs: the manifold's properties and, on SupplyReturnPage,
''' its supply and return piping.
''' </summary>
Public Class ManifoldPropertyControl
    Inherits TwoTabPropertyControl

    Public Sub New()
        MyBase.New("Manifold Properties", "Manifold", "Supply/Return")
    End Sub

    ''' <summary>The tab of the manifold's properties.</summary>
    Public ReadOnly Property ManifoldTabPage As TabPage
        Get
            Return FirstTab
        End Get
    End Property

    ''' <summary>The tab of the manifolds' supply and return piping.</summary>
    Public ReadOnly Property SupplyReturnPage As TabPage
        Get
            Return SecondTab
        End Get
    End Property

    Protected Overrides Function FirstObjects(ByVal entities As EntityCollection) As Object()
        Return entities.OfType(Of Manifold)().Select(Function(m) CObj(New PropertyViews.ManifoldPropertyView(m))).ToArray()
    End Function

    Protected Overrides Function SecondObjects(ByVal entities As EntityCollection) As Object()
        Return entities.OfType(Of Manifold)().Where(Function(m) m.SupplyReturnInfo IsNot Nothing).Select(Function(m) CObj(m.SupplyReturnInfo)).ToArray()
    End Function

End Class
