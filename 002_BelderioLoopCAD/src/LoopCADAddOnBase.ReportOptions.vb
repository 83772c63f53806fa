Imports Belderio.CAD.Document

' The part of the add-on base that the report entries read a project's report options from.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Report options of a project"
    ''' <summary>The heat loss method of document (its disclaimer heads the reports); as SafeGetHeatlossMethod.</summary>
    Public Shared Function LoopDocumentOptions(document As CADDocument) As IHeatlossMethod
        Return SafeGetHeatlossMethod(document)
    End Function
#End Region

End Class
