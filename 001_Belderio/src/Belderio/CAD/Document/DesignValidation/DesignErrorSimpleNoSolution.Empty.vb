Namespace Belderio.CAD.Document.DesignValidation

    ' The part of the error without solutions that is made before its text is known.
    Partial Public Class DesignErrorSimpleNoSolution

        ''' <summary>Makes an error about no object, with no name yet and the field defaults; its values are set afterwards.</summary>
        Public Sub New()
            m_Name = String.Empty
            m_Description = String.Empty
        End Sub

    End Class

End Namespace
