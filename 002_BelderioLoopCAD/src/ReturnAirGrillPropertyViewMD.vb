''' <summary>
''' Declares a class with an empty body that holds no members.
''' </summary>
Public Class ReturnAirGrillPropertyViewMD


End Class
