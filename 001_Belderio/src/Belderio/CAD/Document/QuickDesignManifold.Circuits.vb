Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ' A quick design manifold's own circuits.
    Partial Public Class QuickDesignManifold

        Private ReadOnly m_QuickCircuits As New CircuitsCollection

        ''' <summary>The quick design circuits the design gave the manifold (they are not drawn, so they are kept here).</summary>
        Public Overrides ReadOnly Property Circuits As CircuitsCollection
            Get
                Return m_QuickCircuits
            End Get
        End Property

    End Class

End Namespace
