' Maps internal application codes to the application names the web services expect.
Namespace WebServiceCalls

Module ApplicationToServiceConverter

#Region "Constants"

    Const LoopCADString = "LoopCAD"

    Const HeatCADString = "HeatCAD"

    Const PlumbingCADString = "PlumbingCAD"

#End Region

#Region "Namespace Methods"

    Public Function GetServiceApplicationString(applicationIdentifier As String) As String

        Dim serviceAppID = String.Empty
        ' Any other code returns an empty string, which the calling services still send on to the
        ' web service.
        Select Case applicationIdentifier
            Case "LC2" : serviceAppID = LoopCADString
            Case "HC2" : serviceAppID = HeatCADString
            Case "PC2" : serviceAppID = PlumbingCADString
        End Select
        Return serviceAppID

    End Function

#End Region

End Module
End Namespace
