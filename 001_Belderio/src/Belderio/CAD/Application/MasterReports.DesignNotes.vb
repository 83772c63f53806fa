Namespace Belderio.CAD.Application

    ' The part of the report frame that holds the designer's notes.
    Partial Public Class MasterReportBase

        ''' <summary>The designer's notes on the design the report shows.</summary>
        Public Property DesignNotes As String = ""

    End Class

End Namespace
