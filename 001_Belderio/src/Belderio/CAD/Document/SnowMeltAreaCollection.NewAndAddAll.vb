Namespace Belderio.CAD.Document

    Partial Public Class SnowMeltAreaCollection

        ''' <summary>An empty list of snow melt areas.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Adds every area of areas to this list.</summary>
        Public Overloads Sub Add(ByVal areas As SnowMeltAreaCollection)
            For Each a In areas
                Add(a)
            Next
        End Sub

    End Class

End Namespace
