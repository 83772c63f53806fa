Namespace Belderio.Radiant

    Partial Public Class RadiantPanelStructure

        ''' <summary>The user's notes on the structure, printed under it in the radiant panel report.</summary>
        Public Property Notes As String = String.Empty

    End Class

    Partial Public Class PanelStructureCollection

        ''' <summary>The first structure with the name (case ignored), or Nothing.</summary>
        Public Function GetPanelByName(ByVal name As String) As RadiantPanelStructure
            For Each p As RadiantPanelStructure In Me
                If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
            Next
            Return Nothing
        End Function

    End Class

    Partial Public Class TubeTypeCollection

        ''' <summary>Each tube type as "ID - text", joined by ", ".</summary>
        Public ReadOnly Property TextList As String
            Get
                Return String.Join(", ", Me.Select(Function(t) t.ID & " - " & t.Text))
            End Get
        End Property

    End Class

End Namespace
