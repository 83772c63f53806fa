Option Explicit On
Option Strict On

Namespace Belderio.CAD.Application
Public Interface IReportOptionControl

    ''' <summary>
    ''' Raised when the user changes an option of the panel.
    ''' </summary>
    Event ReportOptionsChanged()

    Sub ReportOptionsEnabled(ByVal val As Boolean)

    ''' <summary>Stores the options, as the program's default when saveProgramDefault.</summary>
    Sub SaveSettings(Optional ByVal saveProgramDefault As Boolean = False)

    ''' <summary>Reads the stored options, the program's default when loadProgramDefault.</summary>
    Sub LoadSettings(Optional ByVal loadProgramDefault As Boolean = False)


End Interface
End Namespace
