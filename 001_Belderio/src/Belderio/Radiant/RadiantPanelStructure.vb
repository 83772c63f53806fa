Imports System.Collections.ObjectModel
Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' The build-up of a radiant panel: its layers (PanelAssembly, top first) with one tubing layer,
    ''' and how the tubes are attached.
    ''' </summary>
    Public Class RadiantPanelStructure

#Region " Types "
        ''' <summary>
        ''' Kind of radiant panel.
        ''' </summary>
        Public Enum RadiantPanelType
            Embedded = 0
            Slab = 1
            InFloorSlab = 2
            InFloorTubing = 3
            GrooveInSlab = 4
            Overpour = 5
            PreFabPanel = 6
            Suspended = 7
            SuspendedCeiling = 8
            NoControlConcreteSleeper = 9
            AuxFurringGroove = 10
            AuxFurringPanel = 11
            LooseRadiantMat = 12
        End Enum
#End Region

#Region " Properties "
        ''' <summary>
        ''' Identifier.
        ''' </summary>
        Public Property ID As String = String.Empty

        ''' <summary>
        ''' Display name.
        ''' </summary>
        Public Property Name As String = String.Empty

        ''' <summary>
        ''' Category (for example Slab, Suspended, Snow Melt).
        ''' </summary>
        Public Property Category As String = String.Empty

        ''' <summary>
        ''' Description.
        ''' </summary>
        Public Property Description As String = String.Empty

        ''' <summary>
        ''' ID of the attachment method of the tubes.
        ''' </summary>
        Public Property AttachmentMethod As String = String.Empty

        ''' <summary>
        ''' ID of the attachment method of the tubes, or Nothing when the structure names none.
        ''' </summary>
        Public ReadOnly Property CircuitAttachmentMethodID As String
            Get
                If String.IsNullOrEmpty(AttachmentMethod) Then Return Nothing
                Return AttachmentMethod
            End Get
        End Property

        ''' <summary>
        ''' ID of the fastener type.
        ''' </summary>
        Public Property FastenerTypeID As String = String.Empty

        ''' <summary>
        ''' True for structures the user made or imported (not from the catalogue).
        ''' </summary>
        Public Property IsCustom As Boolean

        ''' <summary>
        ''' IDs of the tube types the structure takes when not all of them.
        ''' </summary>
        Public Property CompatibleTubeTypeIDs As New List(Of String)

        ''' <summary>
        ''' True when any tube type fits (no list of compatible tube types).
        ''' </summary>
        Public ReadOnly Property CompatibleWithAllTubeTypes As Boolean
            Get
                Return CompatibleTubeTypeIDs.Count = 0
            End Get
        End Property

        ''' <summary>
        ''' Kind of panel.
        ''' </summary>
        Public Property PanelType As RadiantPanelType

        ''' <summary>
        ''' Largest spacing used when working out water temperatures.
        ''' </summary>
        Public Property MaxSpacingForWaterTempCalculation As Measure(Of UnitLength)

        ''' <summary>
        ''' The layers, top (room side) first.
        ''' </summary>
        Public Property PanelAssembly As BuildingCompositeLayer = New BuildingCompositeLayer

        ''' <summary>
        ''' The layer that holds the tubes (Nothing when the assembly has none).
        ''' </summary>
        Public ReadOnly Property TubingLayer As TubingLayer
            Get
                Return PanelAssembly.Layers.OfType(Of TubingLayer)().FirstOrDefault()
            End Get
        End Property

        ''' <summary>
        ''' The tubing layer's spacing.
        ''' </summary>
        Public ReadOnly Property DefaultSpacing As Measure(Of UnitLength)
            Get
                Return If(TubingLayer Is Nothing, Nothing, TubingLayer.Spacing)
            End Get
        End Property

        ''' <summary>
        ''' True when the tubes hang in the joist spaces (suspended panels).
        ''' </summary>
        Public ReadOnly Property IsTubingInJoists As Boolean
            Get
                Return PanelType = RadiantPanelType.Suspended
            End Get
        End Property

        ''' <summary>
        ''' Resistance of the layers above the tubing layer plus the tubing layer's material above
        ''' the tubes.
        ''' </summary>
        Public ReadOnly Property RvAboveTubingLayer As Measure(Of UnitRValue)
            Get
                Dim t As TubingLayer = RequireTubingLayer()
                Return SumRv(LayersAbove(t)) + t.RvAboveTubes
            End Get
        End Property

        ''' <summary>
        ''' Resistance of the tubing layer's material below the tubes plus the layers below it.
        ''' </summary>
        Public ReadOnly Property RvBelowTubingLayer As Measure(Of UnitRValue)
            Get
                Dim t As TubingLayer = RequireTubingLayer()
                Return SumRv(LayersBelow(t)) + t.RvBelowTubes
            End Get
        End Property

        ''' <summary>
        ''' Resistance of the layers below the tubing layer only (the slab that holds the tubes is
        ''' not counted).
        ''' </summary>
        Public ReadOnly Property RvBelowTubingLayer_NotIncludingSlabLayers As Measure(Of UnitRValue)
            Get
                Return SumRv(LayersBelow(RequireTubingLayer()))
            End Get
        End Property

        ''' <summary>
        ''' Insulation under the slab as entered in manual heat loss mode: the layers below the
        ''' tubing layer.
        ''' </summary>
        Public ReadOnly Property ManualModePanelInsulation As Measure(Of UnitRValue)
            Get
                Return RvBelowTubingLayer_NotIncludingSlabLayers
            End Get
        End Property

        ''' <summary>
        ''' The layers above the tubing layer, top first.
        ''' </summary>
        Public ReadOnly Property LayersAboveTubingLayer As BuildingLayerCollection
            Get
                Dim result As New BuildingLayerCollection
                For Each l As BuildingLayer In LayersAbove(RequireTubingLayer())
                    result.Add(l)
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' The most insulating layer below the tubing layer, or Nothing.
        ''' </summary>
        Public ReadOnly Property PrimaryInsulationLayer As InsulationLayer
            Get
                Dim t As TubingLayer = TubingLayer
                If t Is Nothing Then Return Nothing
                Dim best As BuildingLayer = Nothing
                For Each l As BuildingLayer In LayersBelow(t)
                    If best Is Nothing OrElse l.Rv > best.Rv Then best = l
                Next
                Return If(best Is Nothing, Nothing, New InsulationLayer(best))
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' True when other has the same name, attachment, type and thermally equal layers.
        ''' </summary>
        Public Function IsEqualTo(ByVal other As RadiantPanelStructure) As Boolean
            If other Is Nothing Then Return False
            If other.Name <> Name OrElse other.AttachmentMethod <> AttachmentMethod OrElse other.PanelType <> PanelType Then Return False
            Dim a As BuildingLayerCollection = PanelAssembly.Layers
            Dim b As BuildingLayerCollection = other.PanelAssembly.Layers
            If a.Count <> b.Count Then Return False
            For i As Integer = 0 To a.Count - 1
                If a(i).GetType() IsNot b(i).GetType() OrElse Not a(i).Rv.ApproxEqualTo(b(i).Rv) Then Return False
                If TypeOf a(i) Is TubingLayer AndAlso Not DirectCast(a(i), TubingLayer).ApproxEqualTo(DirectCast(b(i), TubingLayer)) Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Reads the structure from a file holding its export form (the JSON that the export of
        ''' custom panel structures writes) or one PanelStructure element (the catalogue's form)
        ''' and marks it custom. Returns an empty string, or the reason the file could not be read.
        ''' </summary>
        Public Function LoadFromFile(ByVal path As String) As String
            Try
                Dim text As String = IO.File.ReadAllText(path)
                Dim read As RadiantPanelStructure = If(text.TrimStart().StartsWith("{"), ReadExportForm(text), GenericMaterials.LoopCADData.ReadPanelStructure(XElement.Parse(text)))
                ID = read.ID
                Name = read.Name
                Category = read.Category
                Description = read.Description
                AttachmentMethod = read.AttachmentMethod
                PanelType = read.PanelType
                MaxSpacingForWaterTempCalculation = read.MaxSpacingForWaterTempCalculation
                PanelAssembly = read.PanelAssembly
                CompatibleTubeTypeIDs = read.CompatibleTubeTypeIDs
                Notes = read.Notes
                IsCustom = True
                Return String.Empty
            Catch ex As Exception
                Return "The panel structure file '" & path & "' could not be read: " & ex.Message & vbCrLf
            End Try
        End Function

        ' The structure in its export form: JSON with its identity, type, tube types, notes and
        ' layers (top first, lengths in inches, resistances and conductivities in SI).
        Private Shared Function ReadExportForm(ByVal json As String) As RadiantPanelStructure
            Dim j As XElement
            Using reader = Runtime.Serialization.Json.JsonReaderWriterFactory.CreateJsonReader(Text.Encoding.UTF8.GetBytes(json), Xml.XmlDictionaryReaderQuotas.Max)
                j = XElement.Load(reader)
            End Using
            Dim p As New RadiantPanelStructure With {
                .ID = j.<ID>.Value, .Name = j.<Name>.Value, .Category = j.<Category>.Value, .Description = j.<Description>.Value,
                .AttachmentMethod = j.<AttachmentMethod>.Value, .Notes = If(j.<Notes>.Value, String.Empty),
                .PanelType = CType([Enum].Parse(GetType(RadiantPanelType), j.<PanelType>.Value), RadiantPanelType),
                .CompatibleTubeTypeIDs = j.<CompatibleTubeTypeIDs>.<item>.Select(Function(i) i.Value).ToList()}
            If j.<MaxSpacingInches>.Value IsNot Nothing Then p.MaxSpacingForWaterTempCalculation = Number(j.<MaxSpacingInches>.Value) * UnitLength.Inches
            p.PanelAssembly.Name = p.Name
            p.PanelAssembly.StructureType = StructureConstructionTypes.Radiant
            For Each l As XElement In j.<Layers>.<item>
                Dim thickness = Number(l.<ThicknessInches>.Value) * UnitLength.Inches
                Dim material = If(l.<Material>.Value Is Nothing, Nothing, New BuildingMaterial(l.<Material>.Value, Number(l.<Conductivity>.Value) * UnitThermalConductivity.k_SI))
                Dim layer As BuildingLayer
                Select Case l.<LayerType>.Value
                    Case "TubingLayer"
                        Dim tubing As New TubingLayer With {.Material = material, .TubeOffset = Number(l.<TubeOffsetInches>.Value) * UnitLength.Inches, .AllowEditThickness = True, .AllowEditTubeOffset = True}
                        If l.<TubeOffsetFrom>.Value IsNot Nothing Then tubing.TubeOffSetMode = CType([Enum].Parse(GetType(TubingLayer.avTubeOffsetLocation), l.<TubeOffsetFrom>.Value), TubingLayer.avTubeOffsetLocation)
                        If l.<SpacingInches>.Value IsNot Nothing Then tubing.Spacing = Number(l.<SpacingInches>.Value) * UnitLength.Inches
                        layer = tubing
                    Case "BuildingLayerMaterial"
                        layer = New BuildingLayerMaterial(material, thickness)
                    Case Else
                        layer = New BuildingLayerSimple(l.<Name>.Value, thickness, Number(l.<RSI>.Value) * UnitRValue.RSI)
                End Select
                layer.Name = l.<Name>.Value
                layer.Thickness = thickness
                p.PanelAssembly.Layers.Add(layer)
            Next
            Return p
        End Function

        ' A number of the export form (0 where the form leaves it out).
        Private Shared Function Number(ByVal text As String) As Double
            Return If(text Is Nothing, 0, Double.Parse(text, Globalization.CultureInfo.InvariantCulture))
        End Function

        ''' <summary>
        ''' A copy with copies of the layers.
        ''' </summary>
        Public Function Clone() As RadiantPanelStructure
            Dim c As RadiantPanelStructure = DirectCast(MemberwiseClone(), RadiantPanelStructure)
            c.PanelAssembly = DirectCast(PanelAssembly.Clone(), BuildingCompositeLayer)
            c.CompatibleTubeTypeIDs = New List(Of String)(CompatibleTubeTypeIDs)
            Return c
        End Function

        ''' <summary>
        ''' The name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

        Private Function RequireTubingLayer() As TubingLayer
            Dim t As TubingLayer = TubingLayer
            If t Is Nothing Then Throw New InvalidOperationException("Panel structure '" & Name & "' has no tubing layer.")
            Return t
        End Function

        Private Function LayersAbove(ByVal t As TubingLayer) As IEnumerable(Of BuildingLayer)
            Return PanelAssembly.Layers.TakeWhile(Function(l) l IsNot t)
        End Function

        Private Function LayersBelow(ByVal t As TubingLayer) As IEnumerable(Of BuildingLayer)
            Return PanelAssembly.Layers.SkipWhile(Function(l) l IsNot t).Skip(1)
        End Function

        Private Shared Function SumRv(ByVal layers As IEnumerable(Of BuildingLayer)) As Measure(Of UnitRValue)
            Dim rsi As Double = 0
            For Each l As BuildingLayer In layers
                rsi += l.Rv.ConvertTo(UnitRValue.RSI)
            Next
            Return rsi * UnitRValue.RSI
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Panel structures keyed by ID.
    ''' </summary>
    Public Class PanelStructureCollection
        Inherits KeyedCollection(Of String, RadiantPanelStructure)

        Protected Overrides Function GetKeyForItem(ByVal item As RadiantPanelStructure) As String
            Return item.ID
        End Function

        ''' <summary>
        ''' The structures for slabs on grade.
        ''' </summary>
        Public Function FilterSlab() As PanelStructureCollection
            Return Filter(Function(p) IsSlab(p) AndAlso Not IsSnowMelt(p))
        End Function

        ''' <summary>
        ''' The structures for floors above grade (neither slab nor snow melt).
        ''' </summary>
        Public Function FilterAboveGrade() As PanelStructureCollection
            Return Filter(Function(p) Not IsSlab(p) AndAlso Not IsSnowMelt(p))
        End Function

        ''' <summary>
        ''' The snow melt structures.
        ''' </summary>
        Public Function FilterSnowMelt() As PanelStructureCollection
            Return Filter(AddressOf IsSnowMelt)
        End Function

        Private Shared Function IsSlab(ByVal p As RadiantPanelStructure) As Boolean
            Return p.PanelType = RadiantPanelStructure.RadiantPanelType.Slab OrElse p.PanelType = RadiantPanelStructure.RadiantPanelType.InFloorSlab
        End Function

        Private Shared Function IsSnowMelt(ByVal p As RadiantPanelStructure) As Boolean
            Return p.Category IsNot Nothing AndAlso p.Category.IndexOf("snow", StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        Private Function Filter(ByVal predicate As Func(Of RadiantPanelStructure, Boolean)) As PanelStructureCollection
            Dim result As New PanelStructureCollection
            For Each p As RadiantPanelStructure In Me
                If predicate(p) Then result.Add(p)
            Next
            Return result
        End Function
    End Class

End Namespace
