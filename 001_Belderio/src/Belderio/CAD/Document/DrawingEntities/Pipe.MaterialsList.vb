Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Pipe

        ''' <summary>
        ''' The key that orders pipes by size in the materials list: the nominal size in 1/16 inch
        ''' (zero padded, so text order is size order), then the tube type ID.
        ''' </summary>
        Public ReadOnly Property SortString As String
            Get
                Dim size As Integer = If(NominalSize Is Nothing, 0, CInt(NominalSize.Size))
                Return size.ToString("0000") & " " & If(TubeTypeID, String.Empty)
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document

    Partial Public Class PipeCollection

        ''' <summary>The pipes the project supplies: those not marked supplied by others.</summary>
        Public Function RemoveSuppliedByOthers() As PipeCollection
            Dim result As New PipeCollection
            For Each p In Me
                If Not p.SuppliedByOthers Then result.Add(p)
            Next
            Return result
        End Function

    End Class

End Namespace
