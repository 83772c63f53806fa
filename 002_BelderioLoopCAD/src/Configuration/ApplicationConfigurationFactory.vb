' Copies the add-on's edition and feature availability flags, plus the application's prototype
' mode, into a plain ApplicationConfiguration object. Make reads each value once, so the result is
' a snapshot that does not follow later changes.
Imports Belderio.CAD.Application

Namespace Configuration

    Public Class ApplicationConfigurationFactory
        ''' <summary>
        ''' Each call returns a new instance. The quick-design, manual-quote and spreadsheet flags
        ''' come from add-on members whose names say "Enabled" rather than "Available".
        ''' </summary>
        Public Function Make() As ApplicationConfiguration
            Dim result As New ApplicationConfiguration
            With result
                .ApplicationEdition = LoopCADAddOnBase.Instance.Edition
                .IsManualQuoteModeAvailable = LoopCADAddOnBase.Instance.IsManualQuoteModeEnabled
                .IsQuickDesignModeAvailable = LoopCADAddOnBase.Instance.IsQuickDesignModeEnabled
                .IsCommercialModeAvailable = LoopCADAddOnBase.Instance.IsCommercialModeAvailable
                .IsRadiantCoolingAvailable = LoopCADAddOnBase.Instance.IsRadiantCoolingAvailable
                .IsSpreadSheetModeAvailable = LoopCADAddOnBase.Instance.IsSpreadsheetEnabled
                .SpreadSheetModeHasHeatloss = LoopCADAddOnBase.Instance.IsSpreadsheetHeatlossEnabled
                .SpreadSheetSnowMeltHasLoadCalcs = LoopCADAddOnBase.Instance.IsSpreadsheetSnowMeltLoadEnabled
                .InApplicationPrototypeMode = App.AW.PrototypeMode
            End With
            Return result
        End Function
    End Class

    ''' <summary>
    ''' Plain holder of settable auto-properties, with no validation or defaults beyond those of the
    ''' types.
    ''' </summary>
    Public Class ApplicationConfiguration
        Public Property ApplicationEdition() As LoopCADEditions
        Public Property IsCommercialModeAvailable As Boolean
        Public Property IsRadiantCoolingAvailable As Boolean
        Public Property IsSpreadSheetModeAvailable As Boolean
        Public Property SpreadSheetModeHasHeatloss As Boolean
        Public Property SpreadSheetSnowMeltHasLoadCalcs As Boolean
        Public Property IsManualQuoteModeAvailable As Boolean
        Public Property IsQuickDesignModeAvailable As Boolean

        ''' <summary>
        ''' Filled from App.AW.PrototypeMode rather than from the add-on instance.
        ''' </summary>
        Public Property InApplicationPrototypeMode As Boolean

    End Class

End Namespace
