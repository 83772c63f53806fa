Namespace Belderio.Units

    Partial Public Interface IMeasureInputTemplate

        ''' <summary>The unit values are shown and typed in.</summary>
        ReadOnly Property Unit As Unit

    End Interface

    Partial Public Class MeasureInputTemplate(Of TUnit As Unit)

        Private ReadOnly Property UnitAny As Unit Implements IMeasureInputTemplate.Unit
            Get
                Return Unit
            End Get
        End Property

    End Class

End Namespace
