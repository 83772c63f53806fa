Namespace Belderio.Units

    ''' <summary>
    ''' The system of units a document or the application shows and takes values in. The files
    ''' name the US customary (inch-pound) system several ways; these are one value.
    ''' </summary>
    Public Enum UnitSystem
        ''' <summary>US customary units: ft, °F, Btu/h, US gpm.</summary>
        Imperial = 0
        ''' <summary>Same as Imperial.</summary>
        IMP = Imperial
        ''' <summary>Same as Imperial.</summary>
        ImperialUS = Imperial
        ''' <summary>Same as Imperial.</summary>
        US = Imperial
        ''' <summary>Same as Imperial.</summary>
        AmericanEngineering = Imperial
        ''' <summary>Same as Imperial.</summary>
        BritishImperial = Imperial
        ''' <summary>Same as Imperial (inch, pound mass).</summary>
        Imperial_INCH_LBMASS = Imperial
        ''' <summary>SI units: m, °C, W, L/s.</summary>
        Metric = 1
        ''' <summary>Same as Metric.</summary>
        SI = Metric
    End Enum

End Namespace
