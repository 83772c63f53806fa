Namespace Belderio.CAD.Document

    ''' <summary>
    ''' Where the pipes of a floorplan are drawn: at the finished floor, at the ceiling below, in
    ''' the floor (under the slab or below the subfloor), or at a height the program sets.
    ''' </summary>
    Public Enum PlumbingPipeLocation
        FinishedFloor = 0
        Ceiling = 1
        InFloorUnderSlab = 2
        InFloorBelowSubFloor = 3
        ApplicationSpecified = 4
    End Enum

End Namespace
