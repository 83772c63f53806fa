Namespace Belderio.CAD.Document.DrawingEntities

    ' The document an entity on no drawing answers to: an editor's preview copy is given the current
    ' document so it can be drawn with the document's settings before it is placed.
    Partial Public MustInherit Class CADEntity

        ''' <summary>The document Document gives while the entity is on no drawing (Nothing unless set).</summary>
        <NonSerialized()> Protected m_DetachedDocument As CADDocument

    End Class

End Namespace
