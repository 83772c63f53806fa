' Stand-in for DDCssLib, the style sheet library of DataDynamics ActiveReports: named CSS-like rules,
' of which "Normal" is the default style of every control of the report.

Namespace DDCssLib

    ''' <summary>
    ''' A named style: CSS-like declarations such as "font-family: Arial; font-size: 10pt".
    ''' </summary>
    Public Class StyleSheetRule

        ''' <summary>Creates the rule from its declarations and name.</summary>
        Public Sub New(ByVal text As String, ByVal name As String)
            Me.Text = text
            Me.Name = name
        End Sub

        ''' <summary>Creates the rule from its declarations, name and the rule it builds on.</summary>
        Public Sub New(ByVal text As String, ByVal name As String, ByVal basedOn As String)
            Me.New(text, name)
            Me.BasedOn = basedOn
        End Sub

        ''' <summary>The rule whose declarations this one adds to.</summary>
        Public Property BasedOn() As String

        ''' <summary>The declarations.</summary>
        Public Property Text() As String
        ''' <summary>The style's name, e.g. Normal or Heading1.</summary>
        Public Property Name() As String

    End Class

    ''' <summary>
    ''' The style rules of a report.
    ''' </summary>
    Public Class StyleSheet
        Inherits CollectionBase

        ''' <summary>The rule at index.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As StyleSheetRule
            Get
                Return CType(List(index), StyleSheetRule)
            End Get
        End Property

        ''' <summary>The rule of that name, or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As StyleSheetRule
            Get
                Return List.Cast(Of StyleSheetRule)().LastOrDefault(Function(r) String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        ''' <summary>Adds a rule; a later rule of the same name wins.</summary>
        Public Function Add(ByVal rule As StyleSheetRule) As Integer
            Return List.Add(rule)
        End Function

        ''' <summary>The declarations of the Normal rule, the base of every control's style.</summary>
        Friend ReadOnly Property NormalStyle() As String
            Get
                Dim r As StyleSheetRule = Item("Normal")
                Return If(r Is Nothing, String.Empty, r.Text)
            End Get
        End Property

    End Class

End Namespace
