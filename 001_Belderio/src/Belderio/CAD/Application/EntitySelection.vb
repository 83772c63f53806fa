Imports System.Reflection
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The selection in a drawing view: the entity a click picks, the editor of the selected
    ''' entities and their highlight.
    ''' </summary>
    Public NotInheritable Class EntitySelection

        Private Sub New()
        End Sub

#Region "Pick"
        ''' <summary>
        ''' The entity of drawing under point, as the views draw it: the one whose drawn lines pass
        ''' nearest, within aperture; else the smallest outline holding the point (of equal ones the one drawn last, on top), leaving
        ''' out those on a disabled layer (Layer.Enabled). A circuit is picked as its segment under the point. Nothing when none is.
        ''' </summary>
        Public Shared Function PickEntity(ByVal drawing As CADDrawing, ByVal point As PointG, ByVal aperture As Double, ByVal views As IEnumerable(Of IRenderView)) As CADEntity
            If drawing Is Nothing OrElse point Is Nothing Then Return Nothing
            Dim viewList = If(views, Enumerable.Empty(Of IRenderView)()).ToList()
            Dim best As CADEntity = Nothing
            Dim bestDistance = aperture, bestArea = Double.MaxValue
            For Each entity As CADEntity In drawing.Entities
                If viewList.Any(Function(v) Not CBool(v.IsEntityVisible(entity))) Then Continue For
                Dim layerID = PickLayerID(entity)
                If layerID IsNot Nothing AndAlso drawing.Layers.Any(Function(l) String.Equals(l.ID, layerID, StringComparison.OrdinalIgnoreCase) AndAlso Not l.Enabled) Then Continue For
                Dim own As New EntityList2D
                entity.DoRender2D(own, EntityRenderingContext.Normal)
                For Each item In own
                    Dim pts = item.Points
                    If pts.Length = 0 Then Continue For
                    Dim closed = TypeOf item Is CADPolygon OrElse TypeOf item Is CADFilledPolygon
                    Dim d = DistanceToPoints(pts, closed, point)
                    Dim area = 0.0
                    If d > aperture AndAlso closed AndAlso pts.Length > 2 AndAlso New Polygon(pts.Select(Function(p) New PointG(p.X, p.Y))).IsPointInside(point) Then
                        d = aperture
                        area = Math.Abs(SignedArea(pts))
                    End If
                    If d < bestDistance OrElse (d = bestDistance AndAlso area <= bestArea) Then
                        best = entity
                        bestDistance = d
                        bestArea = area
                    End If
                Next
            Next
            Dim circuit = TryCast(best, Circuit)
            If circuit IsNot Nothing AndAlso circuit.Polyline IsNot Nothing AndAlso circuit.Polyline.Points.Count > 1 Then
                Dim segment = circuit.Polyline.SequentialVectorization.Cast(Of Vector)().OrderBy(Function(v) v.DistanceToPoint(point)).First()
                Return New CircuitVector(segment, circuit)
            End If
            Return best
        End Function

        ''' <summary>True when entity is in selection (a circuit segment: one on the same points of the same circuit).</summary>
        Public Shared Function IsSelected(ByVal selection As EntityCollection, ByVal entity As CADEntity) As Boolean
            If selection Is Nothing OrElse entity Is Nothing Then Return False
            If selection.Contains(entity) Then Return True
            Dim segment = TryCast(entity, CircuitVector)
            Return segment IsNot Nothing AndAlso selection.OfType(Of CircuitVector)().Any(Function(s) s.Circuit Is segment.Circuit AndAlso s.Vector.Point1 Is segment.Vector.Point1 AndAlso s.Vector.Point2 Is segment.Vector.Point2)
        End Function

        ' The layer that says whether entity can be picked: the radiant layer its drawing greys it on
        ' while disabled (a manifold its own); Nothing for the others, picked as the views show them.
        Private Shared Function PickLayerID(ByVal entity As CADEntity) As String
            If TypeOf entity Is Circuit Then Return LayerIDs.RADIANT_CIRCUITS
            If TypeOf entity Is CircuitEntry Then Return LayerIDs.RADIANT_CIRCUITENTRY
            If TypeOf entity Is Manifold Then Return LayerIDs.RADIANT_MANIFOLDS
            If TypeOf entity Is CircuitArea Then Return LayerIDs.RADIANT
            Return Nothing
        End Function

        Private Shared Function DistanceToPoints(ByVal pts As PointF(), ByVal closed As Boolean, ByVal p As PointG) As Double
            If pts.Length = 1 Then Return Math.Sqrt((pts(0).X - p.X) ^ 2 + (pts(0).Y - p.Y) ^ 2)
            Dim best = Double.MaxValue
            Dim last = If(closed, pts.Length - 1, pts.Length - 2)
            For i = 0 To last
                Dim a = pts(i), b = pts((i + 1) Mod pts.Length)
                best = Math.Min(best, New Vector(New PointG(a.X, a.Y), New PointG(b.X, b.Y)).DistanceToPoint(p))
            Next
            Return best
        End Function

        Private Shared Function SignedArea(ByVal pts As PointF()) As Double
            Dim sum = 0.0
            For i = 0 To pts.Length - 1
                Dim a = pts(i), b = pts((i + 1) Mod pts.Length)
                sum += CDbl(a.X) * b.Y - CDbl(b.X) * a.Y
            Next
            Return sum / 2
        End Function
#End Region

#Region "Editor"
        ''' <summary>
        ''' The editor of the selection: for one entity the editor whose constructor takes that
        ''' entity's type (the nearest type; among equals the most derived editor; an entity shaped
        ''' by a Polygon the polygon editor); for several of one type the group editor named after
        ''' that type, else one editing them together. Nothing for no selection or no such editor.
        ''' </summary>
        Public Shared Function CreateEditor(ByVal selection As EntityCollection) As EntityEditor
            If selection Is Nothing OrElse selection.Count = 0 Then Return Nothing
            Dim editorTypes = LoadedEditorTypes()
            If selection.Count > 1 Then
                Dim types = selection.Cast(Of Object)().Select(Function(e) e.GetType()).Distinct().ToList()
                Dim group = If(types.Count = 1, editorTypes.FirstOrDefault(Function(t) t.Name = types(0).Name & "GroupEditor" AndAlso t.GetConstructor({GetType(EntityCollection)}) IsNot Nothing), Nothing)
                If group IsNot Nothing Then Return CType(Activator.CreateInstance(group, New Object() {selection.Clone()}), EntityEditor)
                Return New CompositeEntityEditor(selection.Clone())
            End If
            Dim entity = selection(0)
            Dim entityType = entity.GetType()
            Dim best As ConstructorInfo = Nothing, bestDepth = Integer.MaxValue
            For Each t In editorTypes
                For Each c In t.GetConstructors()
                    Dim ps = c.GetParameters()
                    If ps.Length <> 1 Then Continue For
                    Dim pt = ps(0).ParameterType
                    If pt Is GetType(Object) OrElse Not pt.IsAssignableFrom(entityType) Then Continue For
                    If pt Is GetType(CADEntity) AndAlso entityType.GetProperty("Polygon", GetType(Polygon)) Is Nothing Then Continue For
                    Dim depth = TypeDistance(entityType, pt)
                    If best Is Nothing OrElse depth < bestDepth OrElse (depth = bestDepth AndAlso best.DeclaringType.IsAssignableFrom(t)) Then
                        best = c
                        bestDepth = depth
                    End If
                Next
            Next
            If best Is Nothing Then Return Nothing
            Return CType(best.Invoke(New Object() {entity}), EntityEditor)
        End Function

        ' How many steps up from t its base or interface is (interfaces count past the classes).
        Private Shared Function TypeDistance(ByVal t As Type, ByVal base As Type) As Integer
            Dim n = 0
            Dim c = t
            While c IsNot Nothing
                If c Is base Then Return n
                c = c.BaseType
                n += 1
            End While
            Return n + 100
        End Function

        ' The editors the framework and the loaded add-on hold.
        Private Shared Function LoadedEditorTypes() As List(Of Type)
            Dim assemblies As New List(Of Assembly) From {GetType(EntityEditor).Assembly}
            If App.AW.MainAddOn IsNot Nothing AndAlso Not assemblies.Contains(App.AW.MainAddOn.GetType().Assembly) Then assemblies.Add(App.AW.MainAddOn.GetType().Assembly)
            Return assemblies.SelectMany(Function(a) a.GetTypes()).Where(Function(t) GetType(EntityEditor).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso t.IsPublic).ToList()
        End Function
#End Region

#Region "Highlight"
        ''' <summary>Draws the selected entities over the drawing in the highlight colour.</summary>
        Public Shared Sub RenderSelection(ByVal renderer As ViewRenderer, ByVal selection As EntityCollection)
            If selection Is Nothing OrElse selection.Count = 0 Then Exit Sub
            Dim list As New EntityList2D
            For Each entity As CADEntity In selection
                Dim segment = TryCast(entity, CircuitVector)
                If segment IsNot Nothing Then
                    list.Add(New CADLine(segment.Vector))
                Else
                    entity.DoRender2D(list, EntityRenderingContext.Selected)
                End If
            Next
            renderer.SetPen(Color.Magenta, 3)
            Dim target As New EntityRenderer(renderer)
            For Each item In list
                Dim outline = item.ToOutline()
                If outline Is Nothing Then Continue For
                target.SetPen(Color.Magenta, 3, Drawing2D.DashStyle.Solid)
                outline.Render(target)
            Next
        End Sub
#End Region

    End Class

End Namespace
