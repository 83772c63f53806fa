Imports Belderio.CAD.Application

''' <summary>
''' The main add-on as its settings page shows it: the application add-on's information plus the
''' logo its reports carry and its version.
''' </summary>
Public Interface ILoopCADAddOn
    Inherits IApplicationAddOn

    ''' <summary>The logo printed on reports.</summary>
    ReadOnly Property ReportLogo As Image

    ''' <summary>The add-on's version (major.minor.build).</summary>
    ReadOnly Property Version As String

End Interface
