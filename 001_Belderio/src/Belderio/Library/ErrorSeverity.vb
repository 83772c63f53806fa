Namespace Belderio.Library

    ''' <summary>
    ''' How serious a design, heat loss or materials error is, from a plain message up to a stop
    ''' of the design. Names that mean the same level share a value (Err and Error, Warning and
    ''' Error_Warning, Halt and Error_HardStop), so code comparing with either name agrees.
    ''' </summary>
    Public Enum ErrorSeverity
        Messaging = 0
        Suggestion = 1
        Tertiary = 2
        Warning = 3
        Error_Warning = 3
        ActionRequired = 4
        Err = 5
        [Error] = 5
        Severe = 6
        Halt = 7
        Error_HardStop = 7
    End Enum

End Namespace
