Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Manifold

        Private m_QuickDesignColor As Color = Color.Empty

        ''' <summary>The colour the quick design draws the manifold's areas in; Empty until one is given.</summary>
        Public Property QuickDesignColor As Color
            Get
                Return m_QuickDesignColor
            End Get
            Set(value As Color)
                m_QuickDesignColor = value
            End Set
        End Property

        ''' <summary>The manifold's name with the floor plan it stands on ("Main Floor - M1"); the name alone when it is on none.</summary>
        Public ReadOnly Property FullName As String
            Get
                Dim fp = Floorplan
                If fp Is Nothing OrElse String.IsNullOrEmpty(fp.Name) Then Return Name
                Return fp.Name & " - " & Name
            End Get
        End Property

    End Class

End Namespace
