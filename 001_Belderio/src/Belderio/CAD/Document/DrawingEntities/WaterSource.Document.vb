Namespace Belderio.CAD.Document.DrawingEntities

    ' A water source on no drawing (the editor's ghost) given a document to be drawn with its settings.
    Partial Public Class WaterSource

        ''' <summary>
        ''' The document of the drawing that holds the source; a source on no drawing (the editor's
        ''' ghost) can be given one to be drawn with its settings.
        ''' </summary>
        Public Shadows Property Document As CADDocument
            Get
                Return MyBase.Document
            End Get
            Set(value As CADDocument)
                m_DetachedDocument = value
            End Set
        End Property

    End Class

End Namespace
