Namespace Belderio.CAD.Application

    ' The part of the report frame that holds the notes a report entry gives it.
    Partial Public Class MasterReportBase

        ''' <summary>The designer's notes on the design the report shows.</summary>
        Public Property DesignNotes As String = ""

        ''' <summary>Notes on the design the reader should heed (the add-on's custom report notes).</summary>
        Public Property WarningText As String = ""

    End Class

End Namespace
