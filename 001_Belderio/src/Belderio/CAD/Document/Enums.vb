Namespace Belderio.CAD.Document

    ''' <summary>The kind of project a document holds.</summary>
    Public Enum DocumentType
        Floorplan
        Radiant
        QuickDesign
        Spreadsheet
        Heatloss
        SNOWMELTDOC
        Template
    End Enum

    ''' <summary>Whether a radiant design is worked out for heating or for cooling.</summary>
    Public Enum RadiantDesignMode
        Heating
        Cooling
    End Enum

    ''' <summary>The kind of building a radiant project is for.</summary>
    Public Enum RadiantProjectType
        Residential
        Commercial
        SnowMelt
    End Enum

    ''' <summary>The system a connector belongs to.</summary>
    Public Enum ConnectorSystemDomain
        Radiant
        SupplyReturn
        Plumbing
        Ducting
    End Enum

End Namespace
