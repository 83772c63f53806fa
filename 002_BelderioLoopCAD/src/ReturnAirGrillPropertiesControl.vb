''' <summary>
''' Reuses the inherited air grill properties control, overriding only the group key to return the
''' return-grill label.
''' </summary>
Public Class ReturnAirGrillPropertiesControl
    Inherits AirGrillPropertiesControl

    Public Overrides Function _GroupKey() As String
        Return "Air Grill (Return)"
    End Function
End Class
