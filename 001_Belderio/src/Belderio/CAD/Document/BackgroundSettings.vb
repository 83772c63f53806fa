Imports System.IO
Imports Belderio.CAD.Geometry
Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>What is shown under a drawing.</summary>
    Public Enum BackgroundType
        ''' <summary>Nothing.</summary>
        None = 0
        ''' <summary>A drawing file (DWG or DXF).</summary>
        Drawing_File = 1
        ''' <summary>Same as Drawing_File.</summary>
        <ComponentModel.Browsable(False)> DWG = Drawing_File
        ''' <summary>A picture.</summary>
        _Image = 2
    End Enum

    ''' <summary>
    ''' Where and how the background of a drawing is shown: the drawing file placed at an insert
    ''' point, in a length unit, rotated; or a picture; shown or hidden, in one colour or faded.
    ''' Kept with the drawing when the project is saved (the snap vectors are read from the file
    ''' again when it is shown).
    ''' </summary>
    Partial Public Class BackgroundSettings
        Implements IObjectState

#Region "Fields"
        Private m_BackgroundType As BackgroundType = BackgroundType.None
        Private m_InsertPoint As PointG = PointG.Origin
        Private m_Vectors As New VectorCollection
#End Region

#Region "Properties"
        ''' <summary>What the background is.</summary>
        Public Property BackgroundType As BackgroundType
            Get
                Return m_BackgroundType
            End Get
            Set(value As BackgroundType)
                m_BackgroundType = value
            End Set
        End Property

        ''' <summary>True when there is something to show: a drawing file, or a picture.</summary>
        Public ReadOnly Property IsBackgroundSet As Boolean
            Get
                Select Case m_BackgroundType
                    Case BackgroundType.Drawing_File
                        Return Not String.IsNullOrEmpty(FileName)
                    Case BackgroundType._Image
                        Return Image IsNot Nothing
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>Where the drawing file's origin is placed in the drawing (world coordinates).</summary>
        Public Property InsertPoint As PointG
            Get
                Return m_InsertPoint
            End Get
            Set(value As PointG)
                m_InsertPoint = If(value, PointG.Origin)
            End Set
        End Property

        ''' <summary>The drawing file's rotation.</summary>
        Public Property Rotation As Double
        ''' <summary>The length unit of one drawing file unit.</summary>
        Public Property LengthUnit As UnitLengthEnum = UnitLengthEnum.Inches
        ''' <summary>Inches per drawing file unit.</summary>
        Public Property Scale As Double = 1.0
        ''' <summary>The largest extents of the background, or Nothing when not known.</summary>
        Public Property MaxExtents As RectangleG
        ''' <summary>The picture shown when the background is a picture.</summary>
        Public Property Image As System.Drawing.Image
        ''' <summary>Whether the background is shown.</summary>
        Public Property Visible As Boolean = True
        ''' <summary>True to show the drawing file in MonochromeColor only.</summary>
        Public Property Monochrome As Boolean
        ''' <summary>The one colour of a monochrome background.</summary>
        Public Property MonochromeColor As Color = Color.Gray
        ''' <summary>How much of its colours the drawing file keeps (1 all, 0 white).</summary>
        Public Property ColorFactor As Double = 1.0
        ''' <summary>Set to have the views read the background again on their next refresh.</summary>
        Public Property ForceRefresh As Boolean

        ''' <summary>The lines of the placed drawing file the pointer snaps to.</summary>
        Public Property Vectors As VectorCollection
            Get
                Return m_Vectors
            End Get
            Set(value As VectorCollection)
                m_Vectors = If(value, New VectorCollection)
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>Makes fileName (a drawing file) the background.</summary>
        Public Sub SetDrawingFile(ByVal fileName As String)
            Me.FileName = fileName
            m_BackgroundType = BackgroundType.Drawing_File
        End Sub

        ''' <summary>Removes the background: no file, picture, hidden layers, vectors or extents.</summary>
        Public Sub Clear()
            FileName = ""
            Image = Nothing
            m_BackgroundType = BackgroundType.None
            HiddenLayers.Clear()
            m_Vectors.Clear()
            MaxExtents = Nothing
        End Sub
#End Region

#Region "State"
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("BackgroundType", CInt(m_BackgroundType))
            s.WriteValue("FileName", FileName)
            s.WriteValue("HiddenLayers", String.Join("|", HiddenLayers))
            s.WriteValue("InsertX", m_InsertPoint.X)
            s.WriteValue("InsertY", m_InsertPoint.Y)
            s.WriteValue("Rotation", Rotation)
            s.WriteValue("LengthUnit", CInt(LengthUnit))
            s.WriteValue("Scale", Scale)
            s.WriteValue("Visible", Visible)
            s.WriteValue("Monochrome", Monochrome)
            s.WriteValue("MonochromeColor", MonochromeColor.ToArgb())
            s.WriteValue("ColorFactor", ColorFactor)
            If Image IsNot Nothing Then
                Using ms As New MemoryStream
                    Image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    s.WriteValue("Image", ms.ToArray())
                End Using
            End If
            Return s
        End Function

        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            With storage
                m_BackgroundType = CType(.ReadInteger("BackgroundType", CInt(m_BackgroundType)), BackgroundType)
                FileName = .ReadString("FileName", FileName)
                HiddenLayers.Clear()
                Dim hidden = .ReadString("HiddenLayers", "")
                If hidden <> "" Then HiddenLayers.AddRange(hidden.Split("|"c))
                m_InsertPoint = New PointG(.ReadDouble("InsertX", m_InsertPoint.X), .ReadDouble("InsertY", m_InsertPoint.Y))
                Rotation = .ReadDouble("Rotation", Rotation)
                LengthUnit = CType(.ReadInteger("LengthUnit", CInt(LengthUnit)), UnitLengthEnum)
                Scale = .ReadDouble("Scale", Scale)
                Visible = .ReadBoolean("Visible", Visible)
                Monochrome = .ReadBoolean("Monochrome", Monochrome)
                MonochromeColor = Color.FromArgb(.ReadInteger("MonochromeColor", MonochromeColor.ToArgb()))
                ColorFactor = .ReadDouble("ColorFactor", ColorFactor)
                If .ContainsKey("Image") Then
                    ' A copy, as a bitmap read from a stream needs the stream while it lives.
                    Using ms As New MemoryStream(CType(.ReadValue("Image"), Byte())), read As New System.Drawing.Bitmap(ms)
                        Image = New System.Drawing.Bitmap(read)
                    End Using
                End If
            End With
        End Sub
#End Region

    End Class

End Namespace
