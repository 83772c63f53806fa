''' <summary>
''' Exposes one building object's heat-loss and radiant design figures to a view, with every value
''' already formatted as text. Most members are read-only. Name, additional loss, heat loss, unit
''' loss and the two manual cooling figures can also be set, so a view can write user entries back
''' through the same object.
''' </summary>
Public Interface IBuildingDataObjectView
    Property Name As String
    ReadOnly Property Heating As String
    ReadOnly Property Zone As String
    ReadOnly Property Area As String
    ReadOnly Property HeatedArea As String
    ReadOnly Property Construction As String
    ReadOnly Property Fastener As String
    ReadOnly Property TubeType As String
    ReadOnly Property AvgSpacing As String
    ReadOnly Property CircLengthInRoom As String
    Property AdditionalLoss As String
    Property HeatLoss As String
    Property UnitLoss As String
    ReadOnly Property PeakOutput As String
    ReadOnly Property SupplementalHeat As String
    ReadOnly Property Infiltration As String
    ReadOnly Property FloorLoss As String
    ReadOnly Property CeilingLoss As String
    ReadOnly Property WallLoss As String
    ReadOnly Property WindowLoss As String
    ReadOnly Property DoorLoss As String
    ReadOnly Property SkylightLoss As String
    ReadOnly Property SurfaceTemp As String
    ReadOnly Property TempRequired As String
    Property ManualCoolingLoss As String
    Property ManualUnitCoolingLoss As String
End Interface
