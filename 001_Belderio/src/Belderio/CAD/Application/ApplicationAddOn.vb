Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The main add-on the shell runs: it names the product, makes new documents, carries settings
    ''' over from an older version and fills the main window when started.
    ''' </summary>
    Partial Public Interface IApplicationAddOn
        ''' <summary>The add-on's key (for example "LOOPCAD").</summary>
        ReadOnly Property ID As String
        ''' <summary>The key of the program the add-on makes (price lists, update checks).</summary>
        ReadOnly Property AppID As String
        ''' <summary>The program name shown to the user.</summary>
        ReadOnly Property ApplicationName As String
        ''' <summary>The product, edition and version texts.</summary>
        ReadOnly Property Info As AddOnInfo
        ''' <summary>The folder the user's settings and templates are kept in.</summary>
        ReadOnly Property SettingsPath As String
        ''' <summary>Called once the main window exists: adds the steps, commands and tabs.</summary>
        Sub Start()
        ''' <summary>Copies the settings of an earlier version into this one's folder.</summary>
        Sub CarryForwardSettings()
        ''' <summary>The input templates in the units of displayTemplates.</summary>
        Function CreateInputTemplates(ByVal displayTemplates As Belderio.Units.Templates.UnitTemplates) As Belderio.Units.Templates.InputTemplates
    End Interface

    ''' <summary>
    ''' The texts that name the product an add-on makes.
    ''' </summary>
    Public Class AddOnInfo
        ''' <summary>The product title (window caption, report footers).</summary>
        Public Property Title As String = ""
        ''' <summary>The line under the title (edition).</summary>
        Public Property SubTitle As String = ""
        ''' <summary>"Created using ..." text of reports.</summary>
        Public Property CreatedUsingText As String = ""
        ''' <summary>The version, for example "2024".</summary>
        Public Property Version As String = ""
        ''' <summary>The version with build, as quotes show it.</summary>
        Public Property FullVersionText As String = ""
        ''' <summary>The year the settings folder is named after.</summary>
        Public Property Year As String = ""
        ''' <summary>The maker whose products the program lists.</summary>
        Public Property OEMID As String = ""
        ''' <summary>The product line of the maker.</summary>
        Public Property ProductLineID As String = ""
        ''' <summary>The currency of prices.</summary>
        Public Property CurrencyID As String = ""
        ''' <summary>True when the user may put own logo on reports.</summary>
        Public Property AllowReportLogoCustomization As Boolean
    End Class

End Namespace
