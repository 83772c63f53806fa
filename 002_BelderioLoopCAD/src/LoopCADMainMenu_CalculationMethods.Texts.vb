' The texts of the calculation methods panel's Manual J message; the label shows them as markup,
' whose links the panel's MJ8ModelLink_MarkupLinkClick follows (MANUALJ, WEBSITE, UPGRADE).
Partial Public Class LoopCADMainMenu_CalculationMethods

#Region "Constants"
    ''' <summary>Shown when the edition calculates with Manual J 8th Edition.</summary>
    Private Const MJ8EnabledText As String =
        "Residential heat loss and heat gain by <a href=""MANUALJ"">ACCA Manual J 8th Edition</a> is enabled in this edition."

    ''' <summary>Shown when the edition does not calculate with Manual J; offers the upgrade.</summary>
    Private Const MJ8UpgradeText As String =
        "ACCA Manual J 8th Edition heat loss and heat gain is part of the Professional edition. " &
        "<a href=""UPGRADE"">Upgrade your licence</a> or <a href=""WEBSITE"">visit the website</a>."

    ''' <summary>The standard's own page, opened by the MANUALJ link.</summary>
    Private Const ManualJWebsiteLink As String = "https://www.acca.org/standards/technical-manuals/manual-j"
#End Region

End Class
