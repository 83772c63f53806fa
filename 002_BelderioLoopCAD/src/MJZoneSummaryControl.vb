''' <summary>
''' The Manual J zone summary of the room properties: the zone load summary control (its class
''' is named GControl1, its designer names it MJZoneSummaryControl).
''' </summary>
Friend Class MJZoneSummaryControl
    Inherits GControl1

End Class
