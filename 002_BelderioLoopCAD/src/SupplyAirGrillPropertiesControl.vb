''' <summary>
''' Reuses the inherited air grill properties control, overriding only the group key to return the
''' supply-grill label.
''' </summary>
Public Class SupplyAirGrillPropertiesControl
    Inherits AirGrillPropertiesControl

    Public Overrides Function _GroupKey() As String
        Return "Air Grill (Supply)"
    End Function
End Class
