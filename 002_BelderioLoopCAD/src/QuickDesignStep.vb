' A workflow step, shown only when the current document has RadiantQuickDesign set, that supplies
' its ID, title, icon, help topic, tool palettes and a set of rendering views chosen from the
' document's project settings. SetLayerState resets and enables the floorplan layers, and
' PreRenderEntity labels entities through a QuickRadiantQuoteView. The constructor fills the
' palette collection once, while RenderingViews builds a new collection on each read and stores it
' in m_RenderViews.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application.App

Public Class QuickDesignStep
    Inherits CircuitStep
#Region "Private fields"
    ''' <summary>
    ''' Filled by the constructor; ToolPalettes hands back this same instance, so the palettes last
    ''' as long as the step.
    ''' </summary>
    Private m_ToolPalettes As New ToolPaletteCollection
    Private m_Commands As New CommandCollection
#End Region
#Region "Public properties"
    Public Overrides ReadOnly Property ID As String
        Get
            Return "QUICKQUOTE"
        End Get
    End Property

    Public Overrides ReadOnly Property Image As System.Drawing.Image
        Get
            Return ToolIcons.CircuitsTitle
        End Get
    End Property

    Public Overrides ReadOnly Property Title As String
        Get
            Return "Manifolds"
        End Get
    End Property

    Public Overrides ReadOnly Property HelpTopicID As String
        Get
            ' Snowmelt projects use a fixed path; other projects append the page name to
            ' RootHelpTopic.
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then Return "Snowmelt/Quick_Design_Mode_SM.htm"
            Return App.AW.RootHelpTopic & "/Quick_Design_Mode.htm"
        End Get
    End Property

    Public Overrides ReadOnly Property RenderingViews As RenderViewCollection
        Get
            Dim renders As New RenderViewCollection
            Dim isLoopedDesign As Boolean = True

            ' With no current document no views are added, so an empty collection is returned.
            If Not App.AW.CurrentDocument Is Nothing Then
                ' Drawing-only documents have no loops, so the surface temperature views are
                ' skipped for them.
                isLoopedDesign = Not App.AW.CurrentDocument.DesignSettings.DrawingOnly

                ' Snowmelt projects get only RoomGrossAreaView, and only in prototype mode;
                ' outside prototype mode their list stays empty.
                If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                    If App.AW.PrototypeMode Then
                        renders.Add(New RoomGrossAreaView)
                    End If
                Else
                    If isLoopedDesign Then
                        renders.Add(New RequiredSurfaceTempView)
                        If App.AW.CurrentDocument.RadiantDesignDefaults.IsCoolingEnabled Then
                            renders.Add(New CoolingSurfaceTemperatureView)
                        End If
                    End If
                    renders.Add(New ZoneView)
                    If Not isLoopedDesign Then
                    End If
                    renders.Add(New ExposedFloorAreasRenderView)
                    renders.Add(New ExposedCeilingAreasRenderView)

                    If App.AW.PrototypeMode Then
                        renders.Add(New RoomGrossAreaView)
                        renders.Add(New CircuitLayoutPolygonsView)
                        renders.Add(New TestRoomSubAreasView)
                        renders.Add(New DebugRenderingView)
                    End If
                End If
            End If
            ' Every read replaces m_RenderViews with new view instances. For example, a looped
            ' non-snowmelt design with cooling enabled and prototype mode off yields five views:
            ' required surface temperature, cooling surface temperature, zone, exposed floor and
            ' exposed ceiling.
            m_RenderViews = renders
            Return renders
        End Get
    End Property

    Public Overrides ReadOnly Property IsVisible As Boolean
        Get
            ' AndAlso stops the RadiantQuickDesign read when there is no document.
            If Not App.AW.CurrentDocument Is Nothing AndAlso App.AW.CurrentDocument.RadiantQuickDesign Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultRenderView As EntityViewBase
        Get
            ' A new view is created on each read.
            Return New QuickRadiantQuoteView
        End Get
    End Property

    Public Overrides Sub PreRenderEntity(entity As DrawingEntities.CADEntity)
        'Get the default view and use it to set the label text
        Dim view As New QuickRadiantQuoteView
        ' The label text is written for the EntityLabel context.
        view.SetEntityLabelText(entity, EntityRenderingContext.EntityLabel)
    End Sub

    Protected Overrides Sub SetLayerState()
        ' This needs a current document with a current floorplan.
        Dim floorplan As FloorPlanDrawing = App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan
        'reset to default rendering order before allowing the enabling process starts in the next method
        floorplan.Layers.SetDefaultRenderOrder()

        floorplan.Layers.EnableLayerGroup(LayerIDs.GENERAL)
        floorplan.Layers.EnableLayerGroup(LayerIDs.RADIANT)
        floorplan.Layers.EnableLayerGroup(LayerIDs.BUILDING)

        ' Applied after the group enables above, so this setting comes last for the joists layer.
        floorplan.Layers.SafeGetLayer(LayerIDs.BUILDING_JOISTS).Enabled = False
        ' Building entities stay on screen, but none of them can be selected.
        floorplan.Layers.Filter(LayerIDs.BUILDING).SetSelectionMode(EnititySelectionMode.None)
        floorplan.Layers.Filter(LayerIDs.HYDRONIC).SetLayerState(False, True, EnititySelectionMode.All)
        floorplan = Nothing
    End Sub

    Public Overrides ReadOnly Property ToolPalettes As ToolPaletteCollection
        Get
            Return m_ToolPalettes
        End Get
    End Property
#End Region
#Region "Constructor"
    Public Sub New()
        MyBase.New()

        ' In VB, field initializers run right after MyBase.New, so m_ToolPalettes already exists
        ' at this point.
        ToolPalettes.Add(New QuickDesignTools)
        ' PrototypeMode is read only once, here, so changing it later does not add or remove this
        ' palette.
        If App.AW.PrototypeMode Then ToolPalettes.Add(New CAD.Application.PropertyViewSideBarControl)
    End Sub
#End Region

End Class
