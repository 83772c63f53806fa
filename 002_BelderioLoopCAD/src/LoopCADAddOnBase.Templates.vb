Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.Radiant
Imports Belderio.LoopCAD.Configuration
Imports Belderio.LoopCAD.PropertyControls

' The part of the add-on base that holds the program's input templates and the user's
' preferences.
Partial Public MustInherit Class LoopCADAddOnBase

#Region "Fields"
    Private Shared s_Settings As LoopCADSettings
#End Region

#Region "Templates and preferences"
    ''' <summary>The program's input templates, with the ones only it knows.</summary>
    Private Sub MakeInputTemplates(displayTemplates As Belderio.Units.Templates.UnitTemplates, ByRef templates As Belderio.Units.Templates.InputTemplates)
        templates = New LoopCADInputTemplates(displayTemplates)
    End Sub

    ''' <summary>The templates values are typed with: the add-on's own.</summary>
    Public Shared ReadOnly Property MeasureInputTemplates As LoopCADInputTemplates
        Get
            Return CType(App.AW.MeasureInputTemplates, LoopCADInputTemplates)
        End Get
    End Property

    ''' <summary>The user's preferences, loaded from their file on first use.</summary>
    Public Shared ReadOnly Property Settings As LoopCADSettings
        Get
            If s_Settings Is Nothing Then
                Dim loaded As New LoopCADSettings
                loaded.Load()
                s_Settings = loaded
            End If
            Return s_Settings
        End Get
    End Property
#End Region

#Region "Documents"
    ''' <summary>A new project takes the user's construction defaults and the maker's settings.</summary>
    Private Sub ApplyDocumentDefaults(doc As CADDocument)
        doc.ConstructionDefaults.RestoreState(Settings.ConstructionDefaults.SaveState())
        doc.RadiantDesignDefaults.OEMProjectSettings = GetNewOEMSettings(doc)
        ' The default manifolds are the catalogue's (once it is loaded), as the project validator puts them back.
        If m_RadiantProvider IsNot Nothing Then
            doc.RadiantDesignDefaults.DefaultManifoldSettings = m_RadiantProvider.GetDefaultRadiantManifoldType().ManifoldSettings
            doc.RadiantDesignDefaults.DefaultSnowMeltManifoldSettings = m_RadiantProvider.GetDefaultSnowMeltManifoldType().ManifoldSettings
        End If
        ' The design conditions need a location: the heat loss method's Chicago (as its checks fall back to), else its first.
        Dim method = SafeGetHeatlossMethod(doc)
        Dim locations = If(method Is Nothing, Nothing, method.DesignLocations)
        If doc.DesignSettings.DesignLocation Is Nothing AndAlso locations IsNot Nothing AndAlso locations.Count > 0 Then
            doc.DesignSettings.DesignLocation = locations.SafeFindEquivalentLocation(Nothing, "Chicago")
        End If
        ' Its settings are made valid for the method, as the wizard leaves them (the method's kinds of constructions the Construction tab edits).
        If method IsNot Nothing Then method.ValidateSettings(doc)
    End Sub
#End Region

End Class
