Option Explicit On
Option Strict On

Namespace Belderio.CAD.Application
Public Interface IReportOptionControl

    ''' <summary>
    ''' sender identifies the panel that raised the event, so one handler can serve several panels.
    ''' </summary>
    Event ReportOptionsChanged(ByVal sender As IReportOptionControl, ByVal val As Boolean)

    Sub ReportOptionsEnabled(ByVal val As Boolean)


End Interface
End Namespace
