Namespace Belderio.CAD.Application

    Partial Public Class DrawingReportScaleCollection

        ''' <summary>True when a scale has the name.</summary>
        Public Overloads Function Contains(ByVal name As String) As Boolean
            Return Me.Any(Function(s) s.Name = name)
        End Function

        ''' <summary>The scale with the name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As DrawingReportScale
            Get
                Return Me.FirstOrDefault(Function(s) s.Name = name)
            End Get
        End Property

    End Class

End Namespace
