Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Application

    Partial Public Class DrawingViewBase

        ''' <summary>
        ''' The entity view that labels the step's entities when no other render view is chosen; the
        ''' base labels each entity with its name. Steps with their own labels override it.
        ''' </summary>
        Public Overridable ReadOnly Property DefaultRenderView As EntityViewBase
            Get
                Return New NameLabelView
            End Get
        End Property

        ''' <summary>The base entity view: every entity drawn, labelled with its name.</summary>
        Private Class NameLabelView
            Inherits EntityViewBase
        End Class

    End Class

End Namespace
