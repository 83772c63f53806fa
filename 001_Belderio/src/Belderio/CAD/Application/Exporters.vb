Imports Belderio.CAD.Document

Namespace Belderio.CAD.Application

    ''' <summary>A panel of export options shown before a project is exported.</summary>
    Public Interface IExportOptionsControl
    End Interface

End Namespace

Namespace Belderio.CAD.Application.Exporters

    ''' <summary>
    ''' Writes a project to a file of another kind (a spreadsheet ...): its extension, name and
    ''' description in the Export menu, whether it can run now, and its options panel.
    ''' </summary>
    Public Interface IFileExporter
        ''' <summary>The extension of the files written, without the dot.</summary>
        ReadOnly Property FileExtension As String
        ''' <summary>The exporter's name in the Export menu.</summary>
        ReadOnly Property Name As String
        ''' <summary>A line saying what is exported.</summary>
        ReadOnly Property Description As String
        ''' <summary>False when the exporter cannot run now.</summary>
        ReadOnly Property IsAvailable As Boolean
        ''' <summary>The options panel, or Nothing.</summary>
        ReadOnly Property OptionsControl As IExportOptionsControl
        ''' <summary>Writes document to filename.</summary>
        Sub Export(ByVal document As CADDocument, ByVal filename As String)
    End Interface

    ''' <summary>The exporters offered in the Export menu, in order.</summary>
    Public Class FileExporterCollection
        Inherits System.Collections.ObjectModel.Collection(Of IFileExporter)
    End Class

End Namespace

Namespace Belderio.CAD.Application

    Partial Public Class ApplicationWorkspaceClass
        Private ReadOnly m_Exporters As New Exporters.FileExporterCollection

        ''' <summary>The exporters the add-on offers.</summary>
        Public ReadOnly Property FileExporters As Exporters.FileExporterCollection
            Get
                Return m_Exporters
            End Get
        End Property
    End Class

    Partial Public Class Desktop

        ''' <summary>The file to export to with exporter, asked of the user; Nothing when cancelled.</summary>
        Protected Overridable Function AskExportFileName(ByVal exporter As Exporters.IFileExporter) As String
            Dim ext = exporter.FileExtension.ToLowerInvariant()
            Using dialog As New SaveFileDialog With {.Filter = exporter.Name & " (*." & ext & ")|*." & ext, .DefaultExt = ext, .InitialDirectory = App.AW.Settings.DefaultProjectPath}
                If dialog.ShowDialog(Me) = DialogResult.OK Then Return dialog.FileName
            End Using
            Return Nothing
        End Function

        ''' <summary>Exports the current document with exporter to a file the user picks; False when cancelled.</summary>
        Public Function ExportDocument(ByVal exporter As Exporters.IFileExporter) As Boolean
            If App.AW.CurrentDocument Is Nothing OrElse Not exporter.IsAvailable Then Return False
            ' The edits the step shown holds go into the document first, as File > Save takes them.
            TakeStepEdits()
            Dim fileName = AskExportFileName(exporter)
            If String.IsNullOrEmpty(fileName) Then Return False
            exporter.Export(App.AW.CurrentDocument, fileName)
            Return True
        End Function

        ''' <summary>The Export menu again: one item per exporter, enabled while it can run.</summary>
        Private Sub RefreshExportMenu()
            Me.ExportButton.SubItems.Clear()
            For Each exporter In App.AW.FileExporters
                Dim item As New DevComponents.DotNetBar.ButtonItem With {.Text = exporter.Name, .Tooltip = exporter.Description, .Tag = exporter, .Enabled = exporter.IsAvailable}
                AddHandler item.Click, Sub(s, e) ExportDocument(CType(CType(s, DevComponents.DotNetBar.BaseItem).Tag, Exporters.IFileExporter))
                Me.ExportButton.SubItems.Add(item)
            Next
            Me.ExportButton.Enabled = App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.FileExporters.Count > 0
        End Sub
    End Class

End Namespace
