Imports Belderio.Library

Namespace Belderio.CAD.Document.DesignValidation

    ' Whether a design error stops the design (its circuits and manifolds are then zeroed).
    Partial Public MustInherit Class DesignError

        Private m_HaltDesign As Boolean?

        ''' <summary>
        ''' True when the error stops the design: as set by the rule that found it, else when its
        ''' severity is Halt (a hard stop).
        ''' </summary>
        Public Property HaltDesign As Boolean
            Get
                If m_HaltDesign.HasValue Then Return m_HaltDesign.Value
                Return m_Severity >= ErrorSeverity.Halt
            End Get
            Set(value As Boolean)
                m_HaltDesign = value
            End Set
        End Property

    End Class

End Namespace
