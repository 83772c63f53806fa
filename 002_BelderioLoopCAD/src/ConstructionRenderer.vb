' Builds a 3D cutaway model of a layered building assembly as a list of entities: plain layers
' become stacked boxes, framed layers become members with their inside layers between them, and
' tubing layers become parallel tubes with half-torus return bends and optional heat transfer
' plates. Render resets the shared working state (current length and width, running height, layer
' counter, entity lists) and walks the layers from last to first, and the draw methods recurse
' through DrawLayers while changing that state. Each drawn layer shortens the working length by 4
' in, so upper layers step back and lower ones stay visible. The helper methods rely on fields
' that only Render initialises, so it must be the entry point.
Imports Belderio.CAD
Imports Belderio.CAD.Rendering
Imports Belderio.Units
Imports Belderio.HeatLoss
Imports Belderio.Radiant

''' <summary>
''' One instance keeps its texture cache and random palette across calls to Render; only the working
''' dimensions, height, counter and entity lists are reset each time.
''' </summary>
Public Class ConstructionRenderer

    ''' <summary>
    ''' Nominal plan size, 60 by 60 in; Render copies these into dBuildWidth and dBuildLength, which
    ''' the draw methods then change.
    ''' </summary>
    Dim m_buildWidth As Measure(Of UnitLength) = 60 * UnitLength.Inches
    Dim m_buildLength As Measure(Of UnitLength) = 60 * UnitLength.Inches
    Public Property TubingColor As Color = Color.Red

    ''' <summary>
    ''' Render halves this value, so 0.625 in acts as the tube's outside diameter and dTubeRadius
    ''' becomes 0.3125 in.
    ''' </summary>
    Dim tubeRadius As Measure(Of UnitLength) = 0.625 * UnitLength.Inches
    ''' <summary>
    ''' Slots 1 to 20 hold the palette; slot 0 is never filled or read.
    ''' </summary>
    Dim colors(20) As Color

    ''' <summary>
    ''' Working dimensions in inches, reset by Render; dBuildLength drops 4 in per drawn layer to
    ''' produce the stepped cutaway.
    ''' </summary>
    Dim dBuildLength As Double
    Dim dBuildWidth As Double
    Dim dTubeRadius As Double

    Dim layerCount As Short
    ''' <summary>
    ''' Set only while DrawFramingLayer draws a frame's inside layers, so a tubing layer found there
    ''' is split into bays between members.
    ''' </summary>
    Dim framedLayer As FramedLayer = Nothing

    ''' <summary>
    ''' Running z elevation in inches where the next layer's bottom is placed.
    ''' </summary>
    Dim assemblyHeight As Double

    Dim entities As New EntityList3D
    ''' <summary>
    ''' Tubes, bends, plate models and tubing-layer fill are collected here and appended after the
    ''' layer boxes at the end of Render.
    ''' </summary>
    Dim HTPentities As New EntityList3D

    Dim m_textures As New Entities3D.TextureCollection()


    Public Sub New()
        GenerateColors()
    End Sub

    ''' <summary>
    ''' Returns a cached texture by name, or builds it from an embedded image on first use; the
    ''' third constructor argument sets its scale. Matching is on the upper-cased name, while the
    ''' cache key is the name as passed.
    ''' </summary>
    Private Function GetTexture(textureName As String)
        If Not m_textures.Contains(textureName) Then
            Select Case textureName.ToUpper
                Case "PLYWOOD"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.plywood, 0.1)
                    m_textures.Add(texture)
                    Return texture
                Case "BRICK"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.brick, 0.1)
                    m_textures.Add(texture)
                    Return texture
                Case "PAVERS"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.pavers, 0.1)
                    m_textures.Add(texture)
                    Return texture
                Case "ROCK"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.rock, 0.1)
                    m_textures.Add(texture)
                    Return texture
                Case "SAND"
                    ' Sand reuses the rock image at a finer 0.02 scale.
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.rock, 0.02)
                    m_textures.Add(texture)
                    Return texture
                Case "CONCRETE"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.concrete2, 1)
                    m_textures.Add(texture)
                    Return texture
                Case "WOOD"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.wood, 0.1)
                    m_textures.Add(texture)
                    Return texture
                Case "OSB"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.OSB, 0.1)
                    m_textures.Add(texture)
                    Return texture
                Case "HARDWOOD"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.hardwood, 0.1)
                    m_textures.Add(texture)
                    Return texture
                Case "CARPET"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.carpet, 0.1)
                    m_textures.Add(texture)
                    Return texture
                Case "ASPHALT"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.asphalt, 0.1)
                    m_textures.Add(texture)
                    Return texture
                Case "INSULATION"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.insulation2, 0.3)
                    m_textures.Add(texture)
                    Return texture
                Case "FOIL"
                    Dim texture As New Entities3D.Texture(textureName, My.Resources.Textures.FoilTexture, 0.1)
                    m_textures.Add(texture)
                    Return texture
            End Select
            ' Unknown names are not cached and yield Nothing, which the caller assigns as the
            ' texture.
            Return Nothing
        Else
            Return m_textures.Item(textureName)
        End If

    End Function

    ''' <summary>
    ''' Returns every entity for the assembly: layer boxes first, then all tubing-related entities.
    ''' A Nothing assembly yields an empty list.
    ''' </summary>
    Public Function Render(assembly As BuildingCompositeLayer) As EntityList3D
        dBuildLength = m_buildLength.ConvertTo(UnitLength.Inches)
        dBuildWidth = m_buildWidth.ConvertTo(UnitLength.Inches)
        dTubeRadius = tubeRadius.ConvertTo(UnitLength.Inches) / 2

        layerCount = 1
        entities = New EntityList3D
        HTPentities = New EntityList3D
        assemblyHeight = 0.0#
        assemblyHeight = 0.0#


        If Not assembly Is Nothing Then
            ' Walking from the last index down places the last layer at the bottom of the stack.
            For i = assembly.Layers.Count - 1 To 0 Step -1
                Dim layer = assembly.Layers(i)
                DrawLayers(layer)
            Next
        End If
        For Each item In HTPentities
            entities.Add(item)
        Next
        Return entities
    End Function


    ''' <summary>
    ''' Dispatches one layer to the matching draw method and advances layerCount, which picks
    ''' palette colours for untextured layers.
    ''' </summary>
    Private Sub DrawLayers(ByRef buildingLayer As BuildingLayer)

        Dim Curve As Boolean = True


        If TypeOf (buildingLayer) Is TubingLayer Then
            ' The width becomes the span the tubes are spaced across, and the length plus 4
            ' becomes the tube run, so tubes extend 4 in past the current length.
            DrawTubingLayer(dBuildWidth, dBuildLength + 4, CType(buildingLayer, TubingLayer))
        ElseIf Curve = TypeOf (buildingLayer) Is BuildingCompositeLayer Then
            DrawBuildingCompositeLayer(CType(buildingLayer, BuildingCompositeLayer))
        ElseIf Curve = TypeOf (buildingLayer) Is FramedLayer Then
            DrawFramingLayer(dBuildWidth, dBuildLength, CType(buildingLayer, FramedLayer))
            ' Applied after the frame and its inside layers, so the frame steps back like a plain
            ' layer.
            dBuildLength -= 4
        ElseIf Curve = TypeOf (buildingLayer) Is BuildingLayer Then
            ' A zero or thin layer is drawn at least 0.25 in thick, and that clamped value is what
            ' raises assemblyHeight.
            Dim thickness = Math.Max(buildingLayer.Thickness.ConvertTo(UnitLength.Inches), 0.25)
            Dim constructionMaterial As New BuildingLayerMaterial()

            Dim box As New Entities3D.Box3D(dBuildWidth, dBuildLength, thickness)
            box.ApplyTransform(Entities3D.MatrixTransform.TranslationMatrix(0, 0, assemblyHeight))

            If buildingLayer.TextureName <> "" Then
                box.Texture = GetTexture(buildingLayer.TextureName)
                If Not buildingLayer.Color.A = 0 Then
                    box.Color = buildingLayer.Color
                Else
                    box.Color = Color.White
                End If
            Else
                If buildingLayer.Color.A = 0 Then
                    ' Cycles the palette: layer 1 uses colors(1), layer 20 uses colors(20), layer
                    ' 21 wraps back to colors(1).
                    box.Color = colors(((layerCount - 1) Mod 20) + 1)
                Else
                    box.Color = buildingLayer.Color
                End If
            End If

            If buildingLayer.TopTextureName <> String.Empty Then
                box.TopTexture = GetTexture(buildingLayer.TopTextureName)
            End If

            If buildingLayer.BottomTextureName <> String.Empty Then
                box.BottomTexture = GetTexture(buildingLayer.BottomTextureName)
            End If

            box.Regen()
            ' Only layers with a nonzero R-value or that are not editable get a box and add
            ' height; skipped layers still step the length back and advance layerCount.
            If buildingLayer.Rv.RawValue <> 0 Or Not buildingLayer.AllowEdit Then
                entities.Add(box)
                assemblyHeight += thickness
            End If
            dBuildLength -= 4
        End If
        layerCount += 1
    End Sub

    Private Sub DrawBuildingCompositeLayer(ByRef buildingCompositeLayer As BuildingCompositeLayer)
        For i = buildingCompositeLayer.Layers.Count - 1 To 0 Step -1
            Dim layer = buildingCompositeLayer.Layers(i)
            DrawLayers(layer)
        Next
    End Sub

    ''' <summary>
    ''' buildLength receives dBuildWidth and buildWidth receives dBuildLength, both ByRef, so writes
    ''' to those fields inside this method show through the parameters.
    ''' </summary>
    Private Sub DrawFramingLayer(ByRef buildLength As Double, ByRef buildWidth As Double, ByRef framedLayer As FramedLayer)

        Dim baseLine As Double = assemblyHeight

        Dim framing = framedLayer.Framing

        Dim spacing As Double = framedLayer.Framing.Spacing.ConvertTo(UnitLength.Inches)
        Dim width As Double = framedLayer.Framing.FramingMember.Width.ConvertTo(UnitLength.Inches)
        ' One member per spacing plus one, at least two: 60 in at 16 in spacing gives Int(3.75) +
        ' 1 = 4 members at x = 0, 16, 32, 48.
        Dim framingCount As Short = Math.Max(Int(buildLength / spacing), 1) + 1

        Dim framingBaseLength As Short = 0

        ' Because buildWidth aliases dBuildLength, each member is lengthened by 4 in per inside
        ' layer; the subtraction after the loop restores the field.
        dBuildLength += 4 * framedLayer.InsideLayer.Layers.Count
        Dim i As Short
        For i = 0 To framingCount - 1

            ' Members are 0.2 in longer and taller than the layer, shifted -0.1 in x and y, so
            ' they overhang the length by 0.1 in at each end.
            Dim framingMember As New Entities3D.Box3D(width, buildWidth + 0.2, framedLayer.Thickness.ConvertTo(UnitLength.Inches) + 0.2)
            framingMember.ApplyTransform(Entities3D.MatrixTransform.TranslationMatrix(i * spacing + framingBaseLength - 0.1, -0.1, assemblyHeight))
            If framedLayer.Color.A = 0 Then
                framingMember.Color = Color.BlanchedAlmond
            Else
                framingMember.Color = framedLayer.Color
            End If

            If framedLayer.TextureName <> "" Then
                framingMember.Texture = GetTexture(framedLayer.TextureName)
            End If

            framingMember.Regen()
            entities.Add(framingMember)
        Next
        dBuildLength -= 4 * framedLayer.InsideLayer.Layers.Count
        assemblyHeight = baseLine
        ' Together with the increment in DrawLayers, a framed layer advances layerCount twice.
        layerCount += 1

        Me.framedLayer = framedLayer


        ' Top alignment raises the inside layers so their top is flush with the frame's top;
        ' otherwise they sit 0.1 in above the frame's base.
        If framedLayer.InsideLayerAlignment = FrameInsideLayerAlignment.Top Then
            assemblyHeight += framedLayer.Thickness.ConvertTo(UnitLength.Inches) - framedLayer.InsideLayer.Thickness.ConvertTo(UnitLength.Inches)
        Else
            assemblyHeight += 0.1
        End If
        ' Inside layers are drawn 1 in narrower than the frame while they are drawn.
        dBuildWidth -= 1
        DrawLayers(framedLayer.InsideLayer)
        dBuildWidth += 1
        Me.framedLayer = Nothing
        ' Height is rebuilt from the baseline, so the inside layers add nothing and only the
        ' frame's thickness moves the stack up.
        assemblyHeight = baseLine
        assemblyHeight += framedLayer.Thickness.ConvertTo(UnitLength.Inches)
    End Sub

    ''' <summary>
    ''' Draws the tubes, then the optional fill and foil boxes, and raises the height by the layer
    ''' thickness, which is clamped to at least 0.1 in.
    ''' </summary>
    Private Sub DrawTubingLayer(ByRef buildLength As Double, ByRef buildWidth As Double, ByRef tubingLayer As TubingLayer)
        Dim thickness As Double = Math.Max(tubingLayer.Thickness.ConvertTo(UnitLength.Inches), 0.1)


        If Me.framedLayer Is Nothing Then
            DrawNoFrame(buildLength, buildWidth, tubingLayer, 0)
            ' Taken after the tubes are drawn, so the tubes keep the longer run while the boxes
            ' below use the shortened length.
            dBuildLength -= 4
        Else
            DrawFrame(buildLength, buildWidth, tubingLayer)
        End If

        If tubingLayer.Material IsNot Nothing Then
            ' The fill is inset 0.05 in at top and bottom; adding 4 back restores the length used
            ' before the step-back, while a framed layer's 6 in cut leaves the fill 2 in shorter.
            Dim material As New Entities3D.Box3D(buildLength, dBuildLength + 4, thickness - 0.1)
            material.ApplyTransform(Entities3D.MatrixTransform.TranslationMatrix(0, 0, assemblyHeight + 0.05))
            material.Transparency = 0.1
            If Not tubingLayer.TextureName = String.Empty Then
                material.Color = Color.White
                material.Texture = GetTexture(tubingLayer.TextureName)
            Else
                material.Color = tubingLayer.Color
            End If
            material.Regen()
            HTPentities.Add(material)
        End If


        If tubingLayer.HasAluminumLayer Then
            ' The foil sits in the top 0.05 in of the layer and uses the already shortened length,
            ' then steps the length back again.
            Dim aluminum As New Entities3D.Box3D(buildLength, dBuildLength, 0.05)
            dBuildLength -= 4
            aluminum.ApplyTransform(Entities3D.MatrixTransform.TranslationMatrix(0, 0, assemblyHeight + thickness - 0.05))
            aluminum.Color = Color.Silver
            aluminum.Transparency = 0.2
            aluminum.Regen()
            HTPentities.Add(aluminum)
        End If

        assemblyHeight += thickness
    End Sub

    ''' <summary>
    ''' Splits tubing into one bay per framing member, each starting just past its member, using the
    ''' same member count as DrawFramingLayer.
    ''' </summary>
    Private Sub DrawFrame(ByRef buildLength As Double, ByRef buildWidth As Double, ByRef tubingLayer As TubingLayer)
        Dim spacing As Double = framedLayer.Framing.Spacing.ConvertTo(UnitLength.Inches)
        Dim width As Double = framedLayer.Framing.FramingMember.Width.ConvertTo(UnitLength.Inches)
        Dim framingCount As Short = Math.Max(Int(buildLength / spacing), 1) + 1

        'The offset at the beginning of the shape
        Dim framingBaseLength As Short = 0

        dBuildLength -= 6
        For i As Short = 0 To framingCount - 1
            ' With 16 in spacing and 1.5 in members, each bay is 14.5 in wide and starts at x =
            ' 1.5, 17.5, 33.5 and so on.
            DrawNoFrame(spacing - width, buildWidth, tubingLayer, i * spacing + framingBaseLength + width)
        Next

    End Sub

    ''' <summary>
    ''' Lays tubes across a span of buildLength starting at offset x, each running buildWidth along
    ''' y, with plates and return bends.
    ''' </summary>
    Private Sub DrawNoFrame(ByRef buildLength As Double, ByRef buildWidth As Double, ByRef tubingLayer As TubingLayer, x As Double)

        Dim htpLength As Double
        Dim htpSpacing As Double
        Dim htpNumber As Short

        If tubingLayer.HasHeatTransferPlates Then

            ' Plates are never longer than the current working length.
            htpLength = Math.Min(tubingLayer.HeatTransferPlate.Length.ConvertTo(UnitLength.Inches), dBuildLength)
            Dim htpWidth As Double = tubingLayer.HeatTransferPlate.Width.ConvertTo(UnitLength.Inches)
            htpSpacing = 0.5
            ' The count is rounded down. With a 64-inch run and 24-inch plates, 64 / 24.25 = 2.64
            ' gives 2 plates.
            htpNumber = CShort(Math.Max(Math.Floor(buildWidth / (htpLength + 0.25F)), 1))
        End If


        ' The tube centre is measured down from the layer's top by TubeDepth, then moved one
        ' radius down or up by the offset mode; other modes keep it at that depth.
        Dim tubeElevation As Double = assemblyHeight + tubingLayer.Thickness.ConvertTo(UnitLength.Inches) - tubingLayer.TubeDepth.ConvertTo(UnitLength.Inches)

        Select Case tubingLayer.TubeOffSetMode
            Case TubingLayer.avTubeOffsetLocation.Bottom
                tubeElevation -= dTubeRadius
            Case TubingLayer.avTubeOffsetLocation.Top
                tubeElevation += dTubeRadius
        End Select


        Dim tubespacing As Double = tubingLayer.Spacing.ConvertTo(UnitLength.Inches)

        ' Rounds the count down to an even number so tubes pair into loops: span 60 at 12 in gives
        ' Int(66 / 12) = 5, then Int(2.5) * 2 = 4; a span too small for two tubes yields 1.
        Dim tubingCount As Short = Math.Max(Int(Int((buildLength + (tubespacing / 2)) / tubespacing) / 2) * 2, 1)
        ' Centres the tubes in the span and rounds to a whole inch: (60 - 3 * 12) / 2 = 12 puts
        ' tubes at 12, 24, 36 and 48.
        Dim tubeStart As Short = CShort(((buildLength - ((tubingCount - 1) * tubespacing)) / 2) + x)

        Dim i As Short
        For i = 0 To tubingCount - 1
            Dim x1 = tubeStart + (tubespacing * i)

            Dim tube As New Entities3D.Pipe3D(New Entities3D.Point3D(x1, 0, tubeElevation), New Entities3D.Point3D(x1, buildWidth, tubeElevation), dTubeRadius, 8)
            tube.Color = tubingLayer.DefaultTubingColor
            HTPentities.Add(tube)
            If tubingLayer.HasHeatTransferPlates Then
                For j = 1 To htpNumber
                    ' Plates are placed back from the far end of the run, each 0.25 in more than a
                    ' plate length from the previous.
                    Dim point As Entities3D.Point3D = New Entities3D.Point3D(x1, buildWidth - (j * (htpLength + htpSpacing / 2)), tubeElevation)
                    ' Odd-numbered tubes get mirrored plates, alternating orientation along each
                    ' loop; 4 is passed as the plate width.
                    DrawHeatTransferPlate(point, 4, htpLength, tubingLayer.HeatTransferPlate.Color, tubingLayer, i Mod 2 > 0)

                Next
            End If
        Next

        If tubingCount > 1 Then
            ' One half-torus bend per tube pair: 4 tubes give CShort(1), so the loop runs for i =
            ' 0 and 1.
            Dim returnTubeCount As Short = CShort(tubingCount / 2 - 1)
            For i = 0 To returnTubeCount

                Dim tube As New Entities3D.Torus3D(tubespacing / 2, dTubeRadius, Math.PI, 12, 8)
                tube.Color = tubingLayer.DefaultTubingColor
                tube.StartAngle = -Math.PI
                ' Each bend is centred midway between a tube pair, e.g. 18 and 42 for tubes at 12,
                ' 24, 36, 48, passed with the x and y coordinates negated.
                tube.Center = New Entities3D.Point3D(-(tubeStart + tubespacing / 2 + (i * tubespacing * 2)), -buildWidth, tubeElevation)
                tube.Regen()
                HTPentities.Add(tube)
            Next
        End If

    End Sub


    ''' <summary>
    ''' Inserts one plate model at point3D; htpLength is clamped again to the current working
    ''' length.
    ''' </summary>
    Private Sub DrawHeatTransferPlate(point3D As Entities3D.Point3D, htpWidth As Double, htpLength As Double, plateColor As Color, tubingLayer As TubingLayer, flip As Boolean)


        Dim blockWidth As Double = htpWidth / 2 - 1
        htpLength = Math.Min(htpLength, dBuildLength)


        Dim lp1 = point3D.Transform(Entities3D.MatrixTransform.TranslationMatrix(-1 - blockWidth, 0, 0.5))
        Dim lt1 As New Entities3D.Quad3D
        lt1.P1 = lp1
        lt1.P2 = lp1.Transform(Entities3D.MatrixTransform.TranslationMatrix(blockWidth, 0, 0))
        lt1.P3 = lp1.Transform(Entities3D.MatrixTransform.TranslationMatrix(blockWidth, htpLength, 0))
        lt1.P4 = lp1.Transform(Entities3D.MatrixTransform.TranslationMatrix(0, htpLength, 0))

        Dim rp1 = point3D.Transform(Entities3D.MatrixTransform.TranslationMatrix(1, 0, 0.5))
        Dim rt1 As New Entities3D.Quad3D
        rt1.P1 = rp1
        rt1.P2 = rp1.Transform(Entities3D.MatrixTransform.TranslationMatrix(blockWidth, 0, 0))
        rt1.P3 = rp1.Transform(Entities3D.MatrixTransform.TranslationMatrix(blockWidth, htpLength, 0))
        rt1.P4 = rp1.Transform(Entities3D.MatrixTransform.TranslationMatrix(0, htpLength, 0))

        lt1.Color = Color.LightGray
        rt1.Color = Color.LightGray


        Dim model As EntityList3D = Nothing
        If tubingLayer.HasHeatTransferPlates Then
            ' A plate model supplied by the add-on takes precedence; otherwise the embedded OBJ
            ' resource is parsed, once for each plate drawn.
            model = LoopCADAddOnBase.Instance.GetCustomHTPModel(tubingLayer.HeatTransferPlate)
            If model Is Nothing Then
                model = ObjImporter.LoadFromStream(New IO.MemoryStream(My.Resources.HeatTransferPlateModel))
            End If
        End If
        ' The model is turned 90 degrees about x, mirrored in x when flip is set, then turned 180
        ' degrees about y.
        Dim blockTransformation As Entities3D.MatrixTransform = Entities3D.MatrixTransform.RotationXMatrix(Math.PI / 2)

        If flip Then
            blockTransformation = blockTransformation.Multiply(Entities3D.MatrixTransform.ScalingMatrix(-1, 1, 1))
        End If
        blockTransformation = blockTransformation.Multiply(Entities3D.MatrixTransform.RotationYMatrix(Math.PI))

        ' The y scale factor is htpLength / 12, e.g. 2 for a 24-in plate.
        blockTransformation.Scale(1, htpLength / 12, 1)

        ' Moves the block to the tube position, 0.1 in lower.
        blockTransformation = blockTransformation.Multiply(Entities3D.MatrixTransform.TranslationMatrix(point3D.X, point3D.Y, point3D.Z - 0.1))

        If Not model Is Nothing Then
            ' Color.Empty keeps the model's own colours.
            If plateColor <> Color.Empty Then
                model.ApplyColor(plateColor)
            End If
            HTPentities.Add(New Entities3D.BlockInsert3D("HTP", model, blockTransformation))
        End If

    End Sub

    ''' <summary>
    ''' Fills slots 1 to 20 with random opaque colours from Rnd and resets layerCount to 1.
    ''' </summary>
    Private Sub GenerateColors()
        For i As Short = 1 To 20
            Dim createdColor = Color.FromArgb(255, CInt(Rnd() * 255F), CInt(Rnd() * 255F), CInt(Rnd() * 255F))
            colors(i) = createdColor
        Next
        layerCount = 1
    End Sub

End Class
