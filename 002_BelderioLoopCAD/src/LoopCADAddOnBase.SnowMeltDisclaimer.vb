Imports Belderio.CAD.Document

' The snow melt method whose disclaimer heads the snow melt design report; the add-on's snow melt
' methods are in LoopCADAddOnBase.Methods.vb.
Partial Public MustInherit Class LoopCADAddOnBase

    ''' <summary>
    ''' The snow melt method document's loads are calculated with; its Disclaimer heads the snow
    ''' melt design report.
    ''' </summary>
    Public Shared Function CreateDisclaimer(ByVal document As CADDocument) As ISnowMeltMethod
        Return Instance().SafeGetSnowMeltMethod(document.RadiantDesignDefaults.SnowMeltMethodID)
    End Function

End Class
