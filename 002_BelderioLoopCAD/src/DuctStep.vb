' Defines the duct design drawing step: its fixed ID, title and icon, the render views layered
' over the default DuctDesignView, the layer states it sets and its tool palettes. The step
' reports itself visible only for floorplan documents that are neither snow melt projects nor in
' commercial mode.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.Radiant.GenericMaterials.Radiant.Manifolds
Public Class DuctStep
    Inherits DrawingViewBase

    Public Overrides ReadOnly Property ID() As String
        Get
            Return "DUCTDESIGN"
        End Get
    End Property
    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return ToolIcons.CircuitsTitle
        End Get
    End Property

    Public Overrides ReadOnly Property Title() As String
        Get
            Return "Duct Design"
        End Get
    End Property

    Public Overrides ReadOnly Property HelpTopicID() As String
        Get
            Return String.Empty
        End Get
    End Property

    Public Overrides ReadOnly Property RenderingViews() As RenderViewCollection
        Get
            Dim renderingCollection As New RenderViewCollection
            ' A new collection is built on each read and also stored in m_RenderViews, so the base
            ' class holds the same set that was returned.
            Me.m_RenderViews = renderingCollection
            renderingCollection.Add(New AirGrillConnectionView)
            renderingCollection.Add(New OverlappingDuctsRenderView)
            Return renderingCollection
        End Get
    End Property

    Public Overrides ReadOnly Property IsVisible() As Boolean
        Get
            'if commercial mode, the radiant panel rendering will not be enabled.
            If App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.DocumentType = DocumentType.Floorplan AndAlso Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject AndAlso Not App.AW.CurrentDocument.DesignSettings.IsCommercialMode Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultRenderView as EntityViewBase
        get
            Return New DuctDesignView
        End Get
    End Property

    Public Overrides Sub PreRenderEntity(ByVal entity As CADEntity)
        ' This handles the interaction between rendering styles and toolpalette selections.
        Dim defaultView As New DuctDesignView
        ' A new DuctDesignView is created on each call and only sets the entity's label text for
        ' the Screen context.
        defaultView.SetEntityLabelText(entity, Belderio.CAD.Document.DrawingEntities.EntityRenderingContext.Screen)
    End Sub

    Protected Overrides Sub SetLayerState()

        Dim fpDoc As FloorplanDrawing = App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan

        ' The default render order is reset first and the layer groups are then set in sequence,
        ' so any layer touched twice keeps the later setting.
        fpDoc.Layers.SetDefaultRenderOrder()

        'Start with all layers in Screen(Render with white background) layers ON.
        fpDoc.Layers.Filter(LayerIDs.BUILDING).SetLayerState(True, True, EnititySelectionMode.FilterModule2)
        'Turn off JOISTS LAYER AND RADIANT TUBING.
        fpDoc.Layers.SafeGetLayer(LayerIDs.BUILDING_JOISTS).Enabled = False
        fpDoc.Layers.EnableLayerGroup(LayerIDs.GENERAL)
       
        With fpDoc.Layers.Filter(LayerIDs.RADIANT)
            .SetEnabled(False)
            .SetVisible(True)
        End With

        fpDoc.Layers.EnableLayerGroup(LayerIDs.HVAC)
    End Sub

    Private toolPaletteCollection As New ToolPaletteCollection

    Private commandCollection As New CommandCollection

    Public Overrides ReadOnly Property ToolPalettes() As ToolPaletteCollection
        Get
            Return toolPaletteCollection
        End Get
    End Property
    Public Sub New()
        toolPaletteCollection.Add(New DuctDesignTools)
        ' PrototypeMode is read once here, so the property side bar is added only if prototype
        ' mode is on when the step is constructed.
        If App.AW.PrototypeMode = True Then
            toolPaletteCollection.Add(New PropertyViewSideBarControl)
        End If
    End Sub
End Class
