' Supplies fixed layout sizes for field columns, a width of 120 and a spacing of 10, through
' read-only module properties that return private constants.
Imports DevComponents.DotNetBar.Controls

Namespace PropertyControls.SnowMeltLoadCalculation
Public Module SnowMeltLoadMethodControlsSettingsValues
    ''' <summary>
    ''' Editing these constants changes what every caller of the properties below receives, since
    ''' nothing else sets them.
    ''' </summary>
    Private Const DefaultFieldColumnWidth As Integer = 120
    Private Const DefaultFieldColumnSpacing As Integer = 10

    Public ReadOnly Property FieldColumnWidth As Integer
        Get
            Return DefaultFieldColumnWidth
        End Get
    End Property

    Public ReadOnly Property FieldColumnSpacing As Integer
        Get
            Return DefaultFieldColumnSpacing
        End Get
    End Property
End Module
End Namespace
