Imports System.Collections.ObjectModel
Imports Belderio.HeatLoss
Imports Belderio.Radiant
Imports Belderio.Units

''' <summary>
''' A user's own (custom) radiant panel structure in the plain form it is exported in, one file a
''' structure: its identity, type, tube types, notes and layers top (room side) first, lengths in
''' inches and resistances in RSI.
''' </summary>
Public Class CustomPanelStructure

#Region "Types"
    ''' <summary>One layer of the structure.</summary>
    Public Class Layer
        ''' <summary>The layer's name.</summary>
        Public Property Name As String
        ''' <summary>The kind of layer (TubingLayer, BuildingLayerMaterial, BuildingLayerSimple ...).</summary>
        Public Property LayerType As String
        ''' <summary>Thickness, inches.</summary>
        Public Property ThicknessInches As Double
        ''' <summary>Thermal resistance, m²·K/W.</summary>
        Public Property RSI As Double
        ''' <summary>The layer's material, when it has one.</summary>
        Public Property Material As String
        ''' <summary>The material's conductivity, W/(m·K), when it has a material.</summary>
        Public Property Conductivity As Double?
        ''' <summary>For the tubing layer: the tubes' offset from its face, inches.</summary>
        Public Property TubeOffsetInches As Double?
        ''' <summary>For the tubing layer: the face the offset is measured from (fromTop ...).</summary>
        Public Property TubeOffsetFrom As String
        ''' <summary>For the tubing layer: the tube spacing, inches.</summary>
        Public Property SpacingInches As Double?
    End Class
#End Region

#Region "Constructors"
    ''' <summary>An empty structure (for reading one back).</summary>
    Public Sub New()
    End Sub

    ''' <summary>The export form of panel.</summary>
    Public Sub New(ByVal panel As RadiantPanelStructure)
        ID = panel.ID
        Name = panel.Name
        Category = panel.Category
        Description = panel.Description
        AttachmentMethod = panel.AttachmentMethod
        PanelType = panel.PanelType.ToString()
        Notes = panel.Notes
        CompatibleTubeTypeIDs = New List(Of String)(panel.CompatibleTubeTypeIDs)
        If panel.MaxSpacingForWaterTempCalculation IsNot Nothing Then MaxSpacingInches = panel.MaxSpacingForWaterTempCalculation.ConvertTo(UnitLength.Inches)
        If panel.PanelAssembly IsNot Nothing Then
            For Each l As BuildingLayer In panel.PanelAssembly.Layers
                Dim item As New Layer With {.Name = l.Name, .LayerType = l.GetType().Name}
                If l.Thickness IsNot Nothing Then item.ThicknessInches = l.Thickness.ConvertTo(UnitLength.Inches)
                If l.Rv IsNot Nothing Then item.RSI = l.Rv.ConvertTo(UnitRValue.RSI)
                Dim material As BuildingMaterial = Nothing
                If TypeOf l Is TubingLayer Then
                    Dim t = DirectCast(l, TubingLayer)
                    material = t.Material
                    If t.TubeOffset IsNot Nothing Then item.TubeOffsetInches = t.TubeOffset.ConvertTo(UnitLength.Inches)
                    item.TubeOffsetFrom = t.TubeOffSetMode.ToString()
                    If t.Spacing IsNot Nothing Then item.SpacingInches = t.Spacing.ConvertTo(UnitLength.Inches)
                ElseIf TypeOf l Is BuildingLayerMaterial Then
                    material = DirectCast(l, BuildingLayerMaterial).Material
                End If
                If material IsNot Nothing Then
                    item.Material = material.Name
                    If material.Conductivity IsNot Nothing Then item.Conductivity = material.Conductivity.ConvertTo(UnitThermalConductivity.k_SI)
                End If
                Layers.Add(item)
            Next
        End If
    End Sub
#End Region

#Region "Properties"
    ''' <summary>The structure's ID.</summary>
    Public Property ID As String
    ''' <summary>The structure's name (also the export file's name).</summary>
    Public Property Name As String
    ''' <summary>Its category (Slab, Suspended ...).</summary>
    Public Property Category As String
    ''' <summary>Its description.</summary>
    Public Property Description As String
    ''' <summary>How the tubes are attached.</summary>
    Public Property AttachmentMethod As String
    ''' <summary>The kind of radiant panel.</summary>
    Public Property PanelType As String
    ''' <summary>The user's notes.</summary>
    Public Property Notes As String
    ''' <summary>The tube types the structure takes.</summary>
    Public Property CompatibleTubeTypeIDs As New List(Of String)
    ''' <summary>The widest spacing the water temperature calculation uses, inches.</summary>
    Public Property MaxSpacingInches As Double?
    ''' <summary>The layers, top first.</summary>
    Public Property Layers As New List(Of Layer)
#End Region

End Class

''' <summary>The custom structures of a set of panel structures, in their export form.</summary>
Public Class CustomPanelStructureCollection
    Inherits Collection(Of CustomPanelStructure)

    ''' <summary>The export forms of the custom structures among panels (the catalogue's own are left out).</summary>
    Public Sub New(ByVal panels As IEnumerable(Of RadiantPanelStructure))
        For Each p In panels
            If p.IsCustom Then Add(New CustomPanelStructure(p))
        Next
    End Sub

End Class
