' Stand-in for the drawing engine's 3D model: the solids the panel construction pictures are
' built from (boxes, pipes, torus segments, quads, imported meshes and block inserts) with
' their placement matrices. Each keeps its corner points, placed by its matrix, after Regen;
' nothing here draws them (see EyeshotBitmapRenderer3D).
Imports System.Collections.ObjectModel

Namespace Belderio.CAD.Rendering.Entities3D

    ''' <summary>A 4 x 4 affine matrix acting on column vectors (p' = M p).</summary>
    Public Class MatrixTransform

        Private m As Double(,)

        ''' <summary>The identity.</summary>
        Public Sub New()
            m = New Double(3, 3) {}
            For i As Integer = 0 To 3
                m(i, i) = 1
            Next
        End Sub

        Private Shared Function FromRows(ParamArray values As Double()) As MatrixTransform
            Dim t As New MatrixTransform
            For i As Integer = 0 To 11
                t.m(i \ 4, i Mod 4) = values(i)
            Next
            Return t
        End Function

        ''' <summary>Moves by x, y, z.</summary>
        Public Shared Function TranslationMatrix(ByVal x As Double, ByVal y As Double, ByVal z As Double) As MatrixTransform
            Return FromRows(1, 0, 0, x, 0, 1, 0, y, 0, 0, 1, z)
        End Function

        ''' <summary>Scales along the axes about the origin.</summary>
        Public Shared Function ScalingMatrix(ByVal x As Double, ByVal y As Double, ByVal z As Double) As MatrixTransform
            Return FromRows(x, 0, 0, 0, 0, y, 0, 0, 0, 0, z, 0)
        End Function

        ''' <summary>Turns by the angle (radians, right hand) about the x axis.</summary>
        Public Shared Function RotationXMatrix(ByVal angle As Double) As MatrixTransform
            Dim c As Double = Math.Cos(angle), s As Double = Math.Sin(angle)
            Return FromRows(1, 0, 0, 0, 0, c, -s, 0, 0, s, c, 0)
        End Function

        ''' <summary>Turns by the angle (radians, right hand) about the y axis.</summary>
        Public Shared Function RotationYMatrix(ByVal angle As Double) As MatrixTransform
            Dim c As Double = Math.Cos(angle), s As Double = Math.Sin(angle)
            Return FromRows(c, 0, s, 0, 0, 1, 0, 0, -s, 0, c, 0)
        End Function

        ''' <summary>Turns by the angle (radians, right hand) about the z axis.</summary>
        Public Shared Function RotationZMatrix(ByVal angle As Double) As MatrixTransform
            Dim c As Double = Math.Cos(angle), s As Double = Math.Sin(angle)
            Return FromRows(c, -s, 0, 0, s, c, 0, 0, 0, 0, 1, 0)
        End Function

        ''' <summary>This transform followed by the other: other x this.</summary>
        Public Function Multiply(ByVal other As MatrixTransform) As MatrixTransform
            Dim r As New MatrixTransform
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    Dim sum As Double = 0
                    For k As Integer = 0 To 3
                        sum += other.m(i, k) * m(k, j)
                    Next
                    r.m(i, j) = sum
                Next
            Next
            Return r
        End Function

        ''' <summary>Follows this transform with a scaling along the axes, in place.</summary>
        Public Sub Scale(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            m = Multiply(ScalingMatrix(x, y, z)).m
        End Sub

        ''' <summary>The point moved by the transform.</summary>
        Public Function Apply(ByVal p As Point3D) As Point3D
            Return New Point3D(m(0, 0) * p.X + m(0, 1) * p.Y + m(0, 2) * p.Z + m(0, 3),
                               m(1, 0) * p.X + m(1, 1) * p.Y + m(1, 2) * p.Z + m(1, 3),
                               m(2, 0) * p.X + m(2, 1) * p.Y + m(2, 2) * p.Z + m(2, 3))
        End Function
    End Class

    ''' <summary>A point in space.</summary>
    Public Class Point3D
        ''' <summary>The coordinates.</summary>
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        ''' <summary>The point x, y, z.</summary>
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        ''' <summary>A new point moved by the transform.</summary>
        Public Function Transform(ByVal matrix As MatrixTransform) As Point3D
            Return matrix.Apply(Me)
        End Function
    End Class

    ''' <summary>An image laid on faces, repeating every Scale units.</summary>
    Public Class Texture
        ''' <summary>The name the texture is found under.</summary>
        Public ReadOnly Property Name As String
        ''' <summary>The image.</summary>
        Public ReadOnly Property Image As Image
        ''' <summary>The image's size in drawing units.</summary>
        Public ReadOnly Property Scale As Double

        ''' <summary>A named texture.</summary>
        Public Sub New(ByVal name As String, ByVal image As Image, ByVal scale As Double)
            _Name = name
            _Image = image
            _Scale = scale
        End Sub
    End Class

    ''' <summary>Textures by name.</summary>
    Public Class TextureCollection
        Inherits KeyedCollection(Of String, Texture)

        Protected Overrides Function GetKeyForItem(ByVal item As Texture) As String
            Return item.Name
        End Function
    End Class

    ''' <summary>
    ''' A solid placed by a matrix. Regen rebuilds its corner points from its sizes; they are
    ''' kept placed by the matrix.
    ''' </summary>
    Public MustInherit Class Entity3D
        Private m_placement As New MatrixTransform
        Private m_vertices As New List(Of Point3D)

        ''' <summary>The colour.</summary>
        Public Property Color As Color = Drawing.Color.Gray
        ''' <summary>0 opaque to 1 invisible.</summary>
        Public Property Transparency As Double

        ''' <summary>The corner points, placed.</summary>
        Public ReadOnly Property Vertices As List(Of Point3D)
            Get
                Return m_vertices
            End Get
        End Property

        ''' <summary>The corner points before placement.</summary>
        Protected MustOverride Function LocalVertices() As IEnumerable(Of Point3D)

        ''' <summary>Follows the placement with the transform.</summary>
        Public Overridable Sub ApplyTransform(ByVal matrix As MatrixTransform)
            m_placement = m_placement.Multiply(matrix)
            Regen()
        End Sub

        ''' <summary>Sets the colour.</summary>
        Public Overridable Sub ApplyColor(ByVal color As Color)
            Me.Color = color
        End Sub

        ''' <summary>Rebuilds the placed corner points.</summary>
        Public Sub Regen()
            m_vertices = LocalVertices.Select(Function(p) m_placement.Apply(p)).ToList
        End Sub
    End Class

    ''' <summary>A box from the origin to width, length, height.</summary>
    Public Class Box3D
        Inherits Entity3D

        Private m_w, m_l, m_h As Double

        ''' <summary>The texture on the sides.</summary>
        Public Property Texture As Texture
        ''' <summary>The texture on top.</summary>
        Public Property TopTexture As Texture
        ''' <summary>The texture underneath.</summary>
        Public Property BottomTexture As Texture

        ''' <summary>A box of the sizes along x, y, z.</summary>
        Public Sub New(ByVal width As Double, ByVal length As Double, ByVal height As Double)
            m_w = width : m_l = length : m_h = height
            Regen()
        End Sub

        Protected Overrides Function LocalVertices() As IEnumerable(Of Point3D)
            Dim pts As New List(Of Point3D)
            For Each z As Double In {0, m_h}
                pts.AddRange({New Point3D(0, 0, z), New Point3D(m_w, 0, z), New Point3D(m_w, m_l, z), New Point3D(0, m_l, z)})
            Next
            Return pts
        End Function
    End Class

    ''' <summary>A round pipe between two points, drawn with the number of sides.</summary>
    Public Class Pipe3D
        Inherits Entity3D

        Private m_p1, m_p2 As Point3D
        Private m_radius As Double
        Private m_sides As Integer

        ''' <summary>A pipe of the radius from p1 to p2.</summary>
        Public Sub New(ByVal p1 As Point3D, ByVal p2 As Point3D, ByVal radius As Double, ByVal sides As Integer)
            m_p1 = p1 : m_p2 = p2 : m_radius = radius : m_sides = Math.Max(3, sides)
            Regen()
        End Sub

        Protected Overrides Function LocalVertices() As IEnumerable(Of Point3D)
            ' Two unit vectors square to the axis span each end ring.
            Dim ax As Double = m_p2.X - m_p1.X, ay As Double = m_p2.Y - m_p1.Y, az As Double = m_p2.Z - m_p1.Z
            Dim len As Double = Math.Sqrt(ax * ax + ay * ay + az * az)
            If len = 0 Then Return {m_p1}
            ax /= len : ay /= len : az /= len
            Dim ux, uy, uz As Double
            If Math.Abs(az) < 0.9 Then
                ux = -ay : uy = ax : uz = 0
            Else
                ux = 0 : uy = -az : uz = ay
            End If
            Dim ul As Double = Math.Sqrt(ux * ux + uy * uy + uz * uz)
            ux /= ul : uy /= ul : uz /= ul
            Dim vx As Double = ay * uz - az * uy, vy As Double = az * ux - ax * uz, vz As Double = ax * uy - ay * ux
            Dim pts As New List(Of Point3D)
            For Each c As Point3D In {m_p1, m_p2}
                For i As Integer = 0 To m_sides - 1
                    Dim a As Double = 2 * Math.PI * i / m_sides
                    Dim cs As Double = Math.Cos(a) * m_radius, sn As Double = Math.Sin(a) * m_radius
                    pts.Add(New Point3D(c.X + cs * ux + sn * vx, c.Y + cs * uy + sn * vy, c.Z + cs * uz + sn * vz))
                Next
            Next
            Return pts
        End Function
    End Class

    ''' <summary>
    ''' Part of a torus in the xy plane about Center: the ring of the major radius swept from
    ''' StartAngle through the sweep, with a tube of the minor radius.
    ''' </summary>
    Public Class Torus3D
        Inherits Entity3D

        Private m_major, m_minor, m_sweep As Double
        Private m_segments, m_sides As Integer

        ''' <summary>Where the sweep starts (radians from the x axis).</summary>
        Public Property StartAngle As Double
        ''' <summary>The centre of the ring.</summary>
        Public Property Center As New Point3D(0, 0, 0)

        ''' <summary>A torus segment.</summary>
        Public Sub New(ByVal majorRadius As Double, ByVal minorRadius As Double, ByVal sweep As Double, ByVal segments As Integer, ByVal sides As Integer)
            m_major = majorRadius : m_minor = minorRadius : m_sweep = sweep
            m_segments = Math.Max(1, segments) : m_sides = Math.Max(3, sides)
            Regen()
        End Sub

        Protected Overrides Function LocalVertices() As IEnumerable(Of Point3D)
            Dim pts As New List(Of Point3D)
            For i As Integer = 0 To m_segments
                Dim a As Double = StartAngle + m_sweep * i / m_segments
                For j As Integer = 0 To m_sides - 1
                    Dim b As Double = 2 * Math.PI * j / m_sides
                    Dim r As Double = m_major + m_minor * Math.Cos(b)
                    pts.Add(New Point3D(Center.X + r * Math.Cos(a), Center.Y + r * Math.Sin(a), Center.Z + m_minor * Math.Sin(b)))
                Next
            Next
            Return pts
        End Function
    End Class

    ''' <summary>A flat four-cornered face.</summary>
    Public Class Quad3D
        Inherits Entity3D

        ''' <summary>The corners in order.</summary>
        Public Property P1 As New Point3D(0, 0, 0)
        Public Property P2 As New Point3D(0, 0, 0)
        Public Property P3 As New Point3D(0, 0, 0)
        Public Property P4 As New Point3D(0, 0, 0)

        Protected Overrides Function LocalVertices() As IEnumerable(Of Point3D)
            Return {P1, P2, P3, P4}
        End Function
    End Class

    ''' <summary>A mesh of triangles given by vertices and index triples.</summary>
    Public Class Mesh3D
        Inherits Entity3D

        Private m_points As List(Of Point3D)

        ''' <summary>The triangles, three vertex indices each.</summary>
        Public ReadOnly Property Triangles As New List(Of Integer())

        ''' <summary>A mesh over the points.</summary>
        Public Sub New(ByVal points As List(Of Point3D))
            m_points = points
            Regen()
        End Sub

        Protected Overrides Function LocalVertices() As IEnumerable(Of Point3D)
            Return m_points
        End Function
    End Class

    ''' <summary>A named model placed by a matrix.</summary>
    Public Class BlockInsert3D
        Inherits Entity3D

        ''' <summary>The block name.</summary>
        Public ReadOnly Property Name As String
        ''' <summary>The model placed.</summary>
        Public ReadOnly Property Block As EntityList3D

        ''' <summary>The model placed by the transform.</summary>
        Public Sub New(ByVal name As String, ByVal block As EntityList3D, ByVal transform As MatrixTransform)
            _Name = name
            _Block = block
            ApplyTransform(transform)
        End Sub

        Protected Overrides Function LocalVertices() As IEnumerable(Of Point3D)
            If _Block Is Nothing Then Return New Point3D() {}
            Return _Block.SelectMany(Function(e) e.Vertices)
        End Function
    End Class

End Namespace
