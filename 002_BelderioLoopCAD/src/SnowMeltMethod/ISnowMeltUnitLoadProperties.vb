Namespace SnowMeltMethod

    ''' <summary>
    ''' The fields of one snow melt method in the unit load dialog: they edit a snow melt area's
    ''' method settings and tell when the load changed.
    ''' </summary>
    Public Interface ISnowMeltUnitLoadProperties
        ''' <summary>Raised after a field changed and the load was worked out again.</summary>
        Event SnowMeltChanged(sender As Object, e As EventArgs)
        ''' <summary>Shows the method's settings of snowMelt in the fields.</summary>
        Sub Initialize(snowMelt As Belderio.CAD.Document.QuickSnowMeltArea)
        ''' <summary>Writes the fields into the snow melt area.</summary>
        Sub UpdateSnowMelt()
        ''' <summary>Whether the fields are shown.</summary>
        Property Visible As Boolean
        ''' <summary>Whether the fields may be edited.</summary>
        Property Enabled As Boolean
    End Interface

End Namespace
