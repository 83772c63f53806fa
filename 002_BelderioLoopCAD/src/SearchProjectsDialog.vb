' Scans the default project folder for large project files, loads each one and shows a card with
' its name, date, OEM text and floor plan thumbnails. Button1 starts BackgroundWorker1, whose
' DoWork runs Execute on a worker thread. Each finished ProjectThumbnail is passed through
' ReportProgress, and the ProgressChanged handler adds it to ProjectList and builds its controls.
' Files that fail to load, or that are not snow melt projects, produce no card.
Imports System.IO
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering.Renderers
Imports Belderio.Units
Imports DevComponents.DotNetBar

Public Class SearchProjectsDialog

    ''' <summary>
    ''' Grows by one entry per reported project, and nothing in this class clears it, so a second
    ''' search appends to earlier results.
    ''' </summary>
    Public ProjectList As New List(Of ProjectThumbnail)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub SearchProjectsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Function GetHTGFiles(ByVal directory As String) As FileInfo()
        Dim di As New DirectoryInfo(directory)
        Dim allFiles = di.GetFiles("*.htg", System.IO.SearchOption.AllDirectories)
        ' Keeps only files larger than 2 MiB (1024 * 1024 * 2 = 2,097,152 bytes), and the search
        ' covers all subfolders.
        Return allFiles.Where(Function(x) x.Length > 1024 * 1024 * 2).ToArray
    End Function

    Public Sub AsyncProcessFie(files As FileInfo())
        For Each file In files
            Dim pt = ProceseHTGFile(file)
            If pt IsNot Nothing Then
                ' The progress percentage is unused; the thumbnail travels as UserState so the UI
                ' work happens in the ProgressChanged handler rather than on this worker thread.
                BackgroundWorker1.ReportProgress(0, pt)
            End If
        Next
    End Sub

    Private Sub AddProjectThumbnail(projectThumbnail As ProjectThumbnail)
        ProjectList.Add(projectThumbnail)
        ShowProjectThumbnail(projectThumbnail)
    End Sub

    Private Sub ShowProjectThumbnail(projectThumbnail As ProjectThumbnail)
        Dim lb As New DevComponents.DotNetBar.LabelX
        lb.Text = $"<b>{projectThumbnail.FileName}</b><br/><font color=""#C0C0C0"">{projectThumbnail.LastModified.ToString}</font><br/>{projectThumbnail.OEMID}"
        lb.Width = 300
        lb.Height = 150
        lb.BackColor = Color.White
        FlowLayoutPanel1.Controls.Add(lb)
        Dim pictureBox As New PictureBox()
        ' Reset so the flow break below is skipped when the project has no thumbnails; otherwise
        ' it ends up holding the last picture box, which pushes the next card onto a new row.
        pictureBox = Nothing
        For Each tn In projectThumbnail.Thumbnails
            pictureBox = New PictureBox()
            pictureBox.Image = tn
            pictureBox.Width = 200
            pictureBox.Height = 150
            FlowLayoutPanel1.Controls.Add(pictureBox)
        Next

        If pictureBox IsNot Nothing Then
            FlowLayoutPanel1.SetFlowBreak(pictureBox, True)
        End If

    End Sub
    Private Function GetOEMIDfromCreatedUsingstring(createdUsingString As String) As String

        Dim parts = createdUsingString.Split(",")
        ' Takes the third comma-separated field: "a,b,c" gives "c", and fewer than three fields
        ' give "Unknown".
        If parts.Count > 2 Then
            Return parts(2)
        End If
        Return $"Unknown"
    End Function

    Private Function ProceseHTGFile(fileInfo As FileInfo) As ProjectThumbnail

        Dim pt As New ProjectThumbnail
        Try
            Dim doc As New CADDocument
            doc.Load(fileInfo.FullName, True)
            pt.FileName = fileInfo.Name
            pt.Path = fileInfo.DirectoryName
            pt.LastModified = fileInfo.LastWriteTime
            pt.OEMID = GetOEMIDfromCreatedUsingstring(doc.CreatedUsing)
            pt.Edition = doc.HeaderValues("Created Using")

            If doc.RadiantDesignDefaults.IsSnowMeltProject = False Then
                ' Non-snow-melt projects are dropped before any floor plan is rendered, which
                ' avoids the thumbnail cost.
                Return Nothing
            End If

            For Each fp In doc.Floorplans
                Dim el = New EntityList2D
                fp.Render2D(el, Nothing, Nothing)
                Dim img = GDIPlusRenderer.GenerateThumbnail(el, 200, 150)
                pt.Thumbnails.Add(img)
            Next
        Catch ex As Exception
            ' Any load or render failure discards the partly filled record, so the file is skipped
            ' without a message.
            pt = Nothing
        End Try


        Return pt

    End Function


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The IsBusy guard keeps a second click from starting an overlapping scan.
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Execute()

    End Sub
    Public Sub Execute()
        Dim files = GetHTGFiles(App.AW.Settings.DefaultProjectPath)
        Dim sw As New Stopwatch
        sw.Start()
        AsyncProcessFie(files)
        sw.Stop()
        MsgBox(sw.Elapsed.TotalSeconds)
        ' files.Count counts every file that passed the size filter, including those that produced
        ' no card.
        MsgBox(files.Count)
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        AddProjectThumbnail(e.UserState)
    End Sub

    Private Sub FlowLayoutPanel1_Paint(sender As Object, e As PaintEventArgs) Handles FlowLayoutPanel1.Paint

    End Sub


#Region "Inner classes"

    Public Class ProjectThumbnail
        Public Property FileName As String
        Public Property Path As String
        Public Property Header As DocumentFileHeader
        Public Property OEMID As String
        Public Property LastModified As DateTime
        Public Property Edition As String
        Public Property Thumbnails As List(Of Image)


        Public Sub New()
            Me.Thumbnails = New List(Of Image)
        End Sub
    End Class

#End Region

End Class
