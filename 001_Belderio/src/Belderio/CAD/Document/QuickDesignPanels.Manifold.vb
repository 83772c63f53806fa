Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' The head losses of quick design panels with their manifolds' bodies.
    Partial Public Class QuickHeatedPanel

        ''' <summary>
        ''' The largest head loss through one of the panel's circuits and the body of the quick
        ''' design manifold it runs from.
        ''' </summary>
        Public ReadOnly Property MaxHeadLossIncludingManifold As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each c In Circuits
                    Dim loss As Measure(Of UnitPressure) = If(c.Headloss, UnitPressure.Zero)
                    Dim m = FindQuickDesignManifold(c.ManifoldID)
                    If m IsNot Nothing AndAlso m.BodyHeadloss IsNot Nothing Then loss = loss + m.BodyHeadloss
                    result = Measure(Of UnitPressure).Max(result, loss)
                Next
                Return result
            End Get
        End Property

        ' The quick design manifold of the panel's document with the ID, or Nothing.
        Private Function FindQuickDesignManifold(ByVal manifoldID As String) As QuickDesignManifold
            If Room Is Nothing OrElse Room.Document Is Nothing Then Return Nothing
            For Each m In Room.Document.QuickDesignSettings.Manifolds
                Dim q = TryCast(m, QuickDesignManifold)
                If q IsNot Nothing AndAlso q.ManifoldID = manifoldID Then Return q
            Next
            Return Nothing
        End Function

    End Class

    Partial Public Class QuickHeatedPanelCollection

        ''' <summary>The largest head loss through a circuit of the panels and its manifold's body (zero for none).</summary>
        Public ReadOnly Property MaxHeadLossIncludingManifold As Measure(Of UnitPressure)
            Get
                Dim result As Measure(Of UnitPressure) = UnitPressure.Zero
                For Each p In Me
                    result = Measure(Of UnitPressure).Max(result, p.MaxHeadLossIncludingManifold)
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace
