''' <summary>
''' The editions the program runs as. HeatCAD is the heat loss edition without radiant design; it is
''' also the edition a copy without a valid licence runs as (the edition picker of the debug form
''' maps "Restricted" to it).
''' </summary>
Public Enum LoopCADEditions
    ''' <summary>Every feature.</summary>
    Professional
    ''' <summary>Radiant design with the fewer heat loss and snow melt calculations.</summary>
    Standard
    ''' <summary>Heat loss only.</summary>
    HeatCAD
End Enum
