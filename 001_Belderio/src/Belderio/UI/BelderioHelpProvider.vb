Imports System.IO

Namespace Belderio.UI

    ''' <summary>
    ''' A help provider that points at the program's help file (the .chm named after the program,
    ''' beside it), so each form only sets the topic of its controls.
    ''' </summary>
    Public Class BelderioHelpProvider
        Inherits HelpProvider

        Public Sub New()
            MyBase.New()
            HelpNamespace = DefaultHelpFile()
        End Sub

        ''' <summary>
        ''' The help file beside the running program, with the program's name and .chm extension.
        ''' </summary>
        Public Shared Function DefaultHelpFile() As String
            Dim exe As String = Nothing
            Dim entry = Reflection.Assembly.GetEntryAssembly
            If entry IsNot Nothing Then exe = entry.Location
            If String.IsNullOrEmpty(exe) Then exe = Application.ExecutablePath
            Return Path.ChangeExtension(exe, ".chm")
        End Function

    End Class

End Namespace
