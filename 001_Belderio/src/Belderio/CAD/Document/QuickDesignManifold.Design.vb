Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ' A quick design manifold's own circuits and the water temperature it is given.
    Partial Public Class QuickDesignManifold

        Private ReadOnly m_QuickCircuits As New CircuitsCollection
        Private m_QuickWaterTempID As String = String.Empty

        ''' <summary>The quick design circuits the design gave the manifold (they are not drawn, so they are kept here).</summary>
        Public Overrides ReadOnly Property Circuits As CircuitsCollection
            Get
                Return m_QuickCircuits
            End Get
        End Property

        ''' <summary>The water temperature of the quick design feeding the manifold (its WaterTempID), or empty.</summary>
        Public Shadows Property WaterTempID As String
            Get
                Return m_QuickWaterTempID
            End Get
            Set(value As String)
                m_QuickWaterTempID = If(value, String.Empty)
            End Set
        End Property

    End Class

End Namespace
