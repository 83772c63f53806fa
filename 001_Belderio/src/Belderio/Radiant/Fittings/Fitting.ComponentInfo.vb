Imports Belderio.Radiant.GenericMaterials

Namespace Belderio.Radiant.Fittings

    ' What a fitting's property panel shows of its part: the part number and a small picture.
    Partial Public Class Fitting

        ''' <summary>The size of the picture Thumbnail gives.</summary>
        Public Shared ReadOnly ThumbnailSize As New Size(96, 96)

        ''' <summary>The part number of the fitting's component; empty without one.</summary>
        Public ReadOnly Property PartNumber As String
            Get
                If Component Is Nothing Then Return String.Empty
                Return Component.PartNumber
            End Get
        End Property

        ''' <summary>The picture of the fitting's component scaled to ThumbnailSize, or Nothing when it has none.</summary>
        Public ReadOnly Property Thumbnail As Image
            Get
                If Component Is Nothing Then Return Nothing
                Return New MediaProvider().GetProductThumbNail(Component.PictureFileName, ThumbnailSize)
            End Get
        End Property

    End Class

End Namespace
