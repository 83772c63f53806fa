' Provides the floorplan drawing step for snow melt areas, built on DrawingViewBase. The
' constructor registers the snow melt tool palette. ShowStep adds a render-options toolbar item
' under the key "RENDEROPTIONS" and sets layers, and LeaveStep removes that same key, so the two
' must stay paired. Before entities are drawn, PreRenderEntity rewrites the label text of snow
' melt areas, manifolds and circuits. What it shows depends on whether the document is
' drawing-only, the label detail setting and whether the radiant design is valid.
Option Explicit On

Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Imports Belderio.Units

Public Class SnowMeltStep
    Inherits DrawingViewBase

    Public Sub New()
        MyBase.New()
        _toolPalettes.Add(New SnowMeltTools())
    End Sub

    ''' <summary>
    ''' VB runs this initializer after MyBase.New and before the rest of the constructor, so the Add
    ''' in New finds the collection already created.
    ''' </summary>
    Private _toolPalettes As New ToolPaletteCollection


    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return ToolIcons.SnowFlake
        End Get
    End Property


    Public Overrides ReadOnly Property IsVisible() As Boolean
        Get
            ' Guards the document access below. With no open document, the step is hidden.
            If App.AW.CurrentDocument Is Nothing Then Return False

            Return (App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject _
                    And App.AW.CurrentDocument.DocumentType = DocumentType.Floorplan)
        End Get
    End Property

    Public Overrides Sub ShowStep()
        Me.SetHelpTopic("Snowmelt/Drawing_a_Snow_Melt_Area.htm")

        MyBase.ShowStep()

        ' The key must match the one removed in LeaveStep, or the item would stay on the toolbar.
        App.AW.MainForm.MenuSites.ToolBar.AddItem(New RenderingOptionsMenu, "RENDEROPTIONS")
        Me.SetLayerState()
    End Sub

    Public Overrides ReadOnly Property HelpTopicID As String
        Get
            Return "Snowmelt/Drawing_a_Snow_Melt_Area.htm"
        End Get
    End Property

    Protected Overrides Sub SetLayerState()
        ' Building and general layer groups become active. Radiant layers stay visible but
        ' disabled, so they show as context while snow melt areas are drawn.
        With App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan
            .Layers.SetDefaultRenderOrder()
            .Layers.EnableLayerGroup(LayerIDs.BUILDING)
            .Layers.EnableLayerGroup(LayerIDs.GENERAL)
            With .Layers.Filter("RADIANT")
                .SetEnabled(False)
                .SetVisible(True)
            End With
        End With
    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return "Snow Melt Areas"
        End Get
    End Property


    Public Overrides Function ValidateStep() As Boolean
        'Do nothing. The Area Assignment Step handles this
        Return True
    End Function

    Public Overrides Sub LeaveStep()
        MyBase.LeaveStep()

        App.AW.MainForm.MenuSites.ToolBar.RemoveItemAndDispose("RENDEROPTIONS")
    End Sub

    Public Overrides ReadOnly Property ToolPalettes() As ToolPaletteCollection
        Get
            Return _toolPalettes
        End Get
    End Property

    Public Overrides Sub HideStep()
        Me.ParentForm.Hide()
    End Sub

    Public Overrides Sub PreRenderEntity(ByVal entity As Document.DrawingEntities.CADEntity)
        Dim showUnitSpacing As Boolean = True
        ' The label gets load, flow and spacing details unless the document is drawing-only. In
        ' that case areas show their size instead.
        showUnitSpacing = Not App.AW.CurrentDocument.DesignSettings.DrawingOnly

        ' Entities without a label object are left untouched.
        If Not entity.Label Is Nothing Then
            If TypeOf entity Is SnowMeltArea Then
                Dim sm = CType(entity, SnowMeltArea)
                Dim labelText As String = sm.Name
                If showUnitSpacing Then
                    labelText &= vbCrLf & LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(sm.UnitLoad)

                    ' Report lines are added only for calculated loads at Minimal label detail.
                    ' Each line reads "Name:Value Suffix", for example "Depth:2 in".
                    If Not sm.IsUserUnitLoad And sm.Document.RadiantDesignDefaults.LabelSettings.LabelDetail = LabelDetail.Minimal Then
                        Dim smMeth = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(sm.Document)

                        Dim reportItems = smMeth.ReportSummary(sm)
                        For Each rptItem In reportItems
                            labelText &= String.Concat(vbCrLf & rptItem.Name & ":", rptItem.Value & " ", rptItem.Suffix)
                        Next
                    End If

                    ' Both values are nullable and checked first. The warning appears only when
                    ' back loss exceeds the snow melt load.
                    If Not sm.UnitLoad Is Nothing AndAlso Not sm.Backloss Is Nothing AndAlso sm.Backloss > sm.SnowMeltLoad Then
                        labelText &= vbCrLf & "High Backloss Warning!"
                    End If

                Else
                    labelText &= vbCrLf & App.AW.MeasureDisplayTemplates.AreaTemplate.ValueUnitsText(sm.Area)
                End If

                sm.Label.Text = labelText
                ' An unheated area discards the composed text and shows only "Not heated".
                If Not sm.IsHeated Then
                    sm.Label.Text = "Not heated"
                End If
            ElseIf TypeOf entity Is Manifold Then
                Dim mf = CType(entity, Manifold)
                mf.Label.Text = mf.Name
            ElseIf TypeOf entity Is Circuit Then
                Dim cir = CType(entity, Circuit)

                Dim sb As New Text.StringBuilder
                Dim spacing As String = String.Empty

                'Heating
                If Not cir.DisplayDesignSpacing1 Is Nothing And cir.ShowSpacing Then
                    ' With spacings 6 and 9 and unit symbol "in", this builds "6/9 in". Equal
                    ' spacings show a single value.
                    spacing = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(cir.DisplayDesignSpacing1)
                    If (Not cir.DisplayDesignSpacing2 Is Nothing) AndAlso cir.DisplayDesignSpacing2 <> cir.DisplayDesignSpacing1 Then
                        spacing &= "/" & LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueText(cir.DisplayDesignSpacing2)
                    End If
                    spacing &= " " & LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Unit.Symbol
                End If

                ' Only circuits attached to a manifold show their name. Unattached ones start with
                ' their length.
                If cir.IsManifoldConnected Then
                    sb.AppendLine(cir.Name)
                End If

                If spacing <> String.Empty Then
                    sb.AppendLine(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(cir.Length) & " @ " & spacing)
                Else
                    sb.AppendLine(LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(cir.Length))
                End If

                ' Flow and ΔT appear only for manifold-connected circuits outside drawing-only
                ' mode. When the radiant design is not valid, they show "?" placeholders and the
                ' last line has no trailing line break.
                If Not (cir.IsManifoldConnected = False Or showUnitSpacing = False) Then
                    If cir.Document.RadiantHeatingSystem.IsRadiantDesignValid Then
                        sb.AppendLine("Flow: " & LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(cir.FlowRate))
                        sb.AppendLine("ΔT: " & LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate.ValueUnitsText(cir.Heating_ActualDeltaT))
                    Else
                        sb.AppendLine("Flow: ?")
                        sb.Append("ΔT: ?")
                    End If
                End If

                cir.Label.Text = sb.ToString
            End If
        End If
    End Sub


    Public Overrides ReadOnly Property [ID]() As String
        Get
            Return "SNOWMELT"
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every access, so callers receive fresh render view instances each
    ''' time.
    ''' </summary>
    Public Overrides ReadOnly Property RenderingViews() As Application.RenderViewCollection
        Get
            Dim rv As New Application.RenderViewCollection
            rv.Add(New OverlappingWallsRenderView())
            rv.Add(New DrawingExtentsView())
            Return rv
        End Get
    End Property
End Class
