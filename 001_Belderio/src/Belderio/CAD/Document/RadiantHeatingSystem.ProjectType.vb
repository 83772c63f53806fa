Namespace Belderio.CAD.Document

    Partial Public Class RadiantHeatingSystem

        ''' <summary>
        ''' The kind of building the project is for: Commercial in commercial mode, else SnowMelt for a
        ''' snow melt project, else Residential.
        ''' </summary>
        Public ReadOnly Property ProjectType As RadiantProjectType
            Get
                If m_Document.DesignSettings.IsCommercialMode Then Return RadiantProjectType.Commercial
                If m_Document.RadiantDesignDefaults.IsSnowMeltProject Then Return RadiantProjectType.SnowMelt
                Return RadiantProjectType.Residential
            End Get
        End Property

    End Class

End Namespace
