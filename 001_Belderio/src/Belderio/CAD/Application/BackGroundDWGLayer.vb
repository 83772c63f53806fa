Imports System.Drawing
Imports Belderio.CAD.Document
Imports Belderio.CAD.AutoCAD
Imports Belderio.CAD.Geometry
Imports System.ComponentModel
Imports Belderio.CAD.MainSheet
Imports Belderio.Units



Namespace Belderio.CAD.Application
<LicenseProvider(GetType(Belderio.Licensing.BelderioLicenseProvider))> Public Class BackgroundDWGLayer

#Region "Variables"
    Private m_cadTool As CADViewer2
#End Region
    ''' <summary>
    ''' Runs once before the first use of the type, so no instance is created without a valid
    ''' licence.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(BackgroundDWGLayer))
    End Sub
    Friend Sub New(ByVal cadtool As CADViewer2)
        m_cadTool = cadtool
    End Sub
#Region "Private Functions"
    ''' <summary>
    ''' Places the loaded drawing at insert point e in length unit m, rotated by r, and stores these
    ''' in the floor plan settings. With no file name set it only refreshes.
    ''' </summary>
    Friend Sub InitializeDrawingBackground(ByVal e As Drawing.PointF, ByVal m As UnitLengthEnum, ByVal r As Double)

        'read background settings from document
        If CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.Filename <> String.Empty Then

            ' The length of one drawing unit in inches. For example, feet give 12, so a 10-unit
            ' line is drawn 120 inches long.
            Dim scale As Double = UnitLength.UnitFromEnum(m).Convert(1.0, UnitLength.Inches)

            m_cadTool.SetBackgroundDrawingTransform(e, scale, r)
            With CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings
                .InsertPoint = New Geometry.PointG(e)
                .Rotation = r
                .LengthUnit = m
                .Scale = scale
                ' Vectors are read after the viewer transform is set, so they follow the new
                ' insert point, scale and rotation.
                .Vectors = DWGSnapVectors()
            End With

        End If
        m_cadTool.Refresh()

    End Sub
    Public Function SetNewBackgroundDrawing(ByVal filename As String) As Belderio.CAD.AutoCAD.DWGInfo
        'a background drawing was selected

        CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).ClearBackgroundFile()

        'if a dwg with the same filename exists from a different path in current drawing
        'it might corrupt the dwgs
        'copy all dwgs to temp folder
        Dim newfile As String = App.AW.CurrentDocument.TempDrawingFolder & "\" & IO.Path.GetFileName(filename)
        ' File.Copy without overwrite throws if the target exists, so an older copy with the same
        ' name is deleted first.
        If IO.File.Exists(newfile) Then
            IO.File.Delete(newfile)
        End If
        IO.File.Copy(filename, newfile)

        'now set the file in the drawing and indicate that is it set with this new path
        CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.SetDrawingFile(newfile)

        'set the insertion point to origin
        'leave anchor and rotation the same
        CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.InsertPoint = Geometry.PointG.Origin

        'clear max extents
        CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.MaxExtents = Nothing
        Dim inf As DWGInfo = m_cadTool.SetBackgroundDrawing(newfile)

        ' Taken only after the drawing is loaded into the viewer, since the vectors come from it.
        CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.Vectors = DWGSnapVectors()
        'initialize layer parameters
        InitializeDWGLayerColors()

        Return inf
    End Function
    Friend Sub ClearDrawingBackground()

        'clear the background
        CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.Clear()

        'clear max extents
        CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.MaxExtents = Nothing

        'clear the backgound image
        m_cadTool.SetBackgroundDrawing("")

        App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.Image = Nothing

        'clear the vectors
        CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.Vectors.Clear()

    End Sub
    Friend Sub SetLayerVisibilityChanged(ByVal layername As String, ByVal value As Boolean)

        'called when a layer's visibility is changed. reflect that click here
        'collection is updated by the main system
        m_cadTool.SetLayerVisible(layername, value)

        'if visible remove from the list of hidden layers
        If value Then
            ' The Contains checks keep each layer name in the hidden list at most once.
            If App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.HiddenLayers.Contains(layername) Then App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.HiddenLayers.Remove(layername)
        Else ' Its set to invisible!
            ' Add the layer to the Hidden layers list 
            If (Not App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.HiddenLayers.Contains(layername)) Then App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.HiddenLayers.Add(layername)
        End If

    End Sub
    ''' <summary>
    ''' The hidden layers list decides. Every layer is set explicitly, both shown and hidden, so no
    ''' state from an earlier drawing remains.
    ''' </summary>
    Private Sub InitializeLayerVisibility()

        'set the visibilities based on hidden layers

        Dim layername As String
        Dim layernames As Collection(Of String) = m_cadTool.GetLayerNames

        'loop and set visibility for all layers of all dwg's

        For Each layername In layernames
            If App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.HiddenLayers.Contains(layername) Then
                m_cadTool.SetLayerVisible(layername, False)
            Else
                m_cadTool.SetLayerVisible(layername, True)
            End If
        Next layername

    End Sub

    Private Sub InitializeDWGLayerColors()
        'put all layers in the dwgs into the list

        Dim layername As String
        Dim layernames As Collection(Of String) = m_cadTool.GetLayerNames

        ' Cleared first so that layers from a previous drawing do not stay listed. The list then
        ' matches the layers the new file itself hides.
        App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.HiddenLayers.Clear()
        For Each layername In layernames


            If m_cadTool.GetLayerVisible(layername) = False Then
                'set the hidden layers list
                App.AW.CurrentDocument.CurrentDrawing.BackgroundSettings.HiddenLayers.Add(layername)
            End If

        Next layername

    End Sub
    Private Sub SetDrawingBackground(ByVal filename As String)
        'sets and initializes the background drawing based on filename

        m_cadTool.SetBackgroundDrawing(filename)

    End Sub
    Friend Sub SetDocumentBackgroundDrawing()
        'this function sets the drawing background based
        'on definition in the current drawing settings

        With CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings
            'determine if we have a background set in the drawing document
            If .IsBackgroundSet And .BackgroundType = BackgroundType.Drawing_File Then
                SetDrawingBackground(.Filename)
                ' Order matters: the file must be loaded before the transform, layer visibility
                ' and palette can be applied to it.
                InitializeDrawingBackground(.InsertPoint.ToPointF, .LengthUnit, .Rotation)
                InitializeLayerVisibility()
                UpdateColorSettings()
            Else
                m_cadTool.SetBackgroundDrawing("")


                ' An image background is kept; clearing would also remove the stored image.
                If Not .BackgroundType = BackgroundType._Image Then
                    ClearDrawingBackground()
                End If
            End If


        End With


    End Sub
    Friend Sub RefreshBackGroundDrawing()
        'this function refreshes background settings (does not reset filenames etc.)

        With CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings
            If .IsBackgroundSet Then
                If .BackgroundType = BackgroundType.Drawing_File Then
                    InitializeDrawingBackground(.InsertPoint.ToPointF, .LengthUnit, .Rotation)
                    InitializeLayerVisibility()
                    UpdateColorSettings()
                End If
            Else
                ' Only the drawing-file type is re-initialised when a background is set. An image
                ' background is left untouched.
                ClearDrawingBackground()
            End If
        End With


    End Sub
    Public Sub UpdateColorSettings()
        'this function sets the color settings in both the DWG layers and the image layer

        With CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings
            m_cadTool.SetDrawingVisible(.Visible)
            ' Monochrome takes precedence; the colour factor is used only when monochrome is off.
            If .Monochrome Then
                m_cadTool.SetMonochromePalette(.MonochromeColor)
            Else
                m_cadTool.SetMutedPalette(.ColorFactor)
            End If
            m_cadTool.Refresh()
        End With

    End Sub
    ''' <summary>
    ''' Returns Nothing when the nearest drawing snap point is maxdistance or farther from (x, y).
    ''' </summary>
    Friend Function GetDwgSnapPoint(ByVal x As Double, ByVal y As Double, ByVal maxdistance As Double) As Geometry.PointG
    
        Dim p = m_cadTool.SnapToDWG(x, y)
            Dim p1 As New PointG(p)
            If p1.DistancePointToXY(x, y) < maxdistance Then
            Return p1
        End If
            Return Nothing
    End Function
    Public Function DWGSnapPoints() As System.Collections.Generic.List(Of PointF)

        'this function needs an initial snap to set the scales right
        m_cadTool.SnapToDWG(0, 0)


        Return m_cadTool.DWGSnapPoints()

    End Function
    Public Function DWGSnapVectors() As VectorCollection

        'this function needs an initial snap to set the scales right
        m_cadTool.SnapToDWG(0, 0)

        Return m_cadTool.DWGSnapVectors()

    End Function
#End Region
#Region "Public Properties"
    Public Property Monochrome() As Boolean
        Get
            Return CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.Monochrome
        End Get
        Set(ByVal Value As Boolean)
            CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.Monochrome = Value

            ' Turning monochrome off reapplies all stored settings, including visibility and
            ' refresh. Turning it on only swaps the palette.
            If Value Then
                m_cadTool.SetMonochromePalette(CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.MonochromeColor)
            Else
                UpdateColorSettings()
            End If
        End Set
    End Property
    Public Property ShowDrawing() As Boolean
        Get
            Return CType(App.AW.CurrentDocument.CurrentFloorplan, CADDrawing).BackgroundSettings.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' Only the viewer changes here. BackgroundSettings.Visible is not written, so the
            ' getter and the next UpdateColorSettings use the stored value.
            m_cadTool.SetDrawingVisible(Value)
        End Set
    End Property
#End Region


End Class
End Namespace
