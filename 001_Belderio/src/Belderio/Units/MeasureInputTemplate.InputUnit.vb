Namespace Belderio.Units

    Partial Public Class MeasureInputTemplate(Of TUnit As Unit)

        ''' <summary>The unit values are typed in, as any template reads it.</summary>
        Private ReadOnly Property InputUnit As Unit Implements IMeasureInputTemplate.Unit
            Get
                Return m_MeasureTemplate.Unit
            End Get
        End Property

    End Class

End Namespace
