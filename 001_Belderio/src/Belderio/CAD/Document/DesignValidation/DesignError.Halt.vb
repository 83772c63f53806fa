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

    ' The base of DesignErrorSimple, which adds solutions to an error of this kind.
    Partial Public Class DesignErrorSimpleNoSolution

        ''' <summary>Makes an error to be filled in by a derived class.</summary>
        Protected Sub New()
        End Sub

        ''' <summary>Makes an error about the given object, to be filled in by a derived class.</summary>
        Protected Sub New(ByVal entity As Object)
            MyBase.New(entity)
        End Sub

    End Class

End Namespace
