Imports System.Runtime.CompilerServices
Imports Belderio.CAD.Document

''' <summary>Report helpers on the document that need the add-on's heat loss methods.</summary>
Public Module CADDocumentReportExtensions

    ''' <summary>The heat loss method document's heating loads are calculated with.</summary>
    <Extension()>
    Public Function GetHeatingLoadCalcMethod(ByVal document As CADDocument) As IHeatlossMethod
        Return LoopCADAddOnBase.SafeGetHeatlossMethod(document)
    End Function

End Module
