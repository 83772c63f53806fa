Imports System.IO
Imports System.Reflection
Imports Belderio.Units
Imports Belderio.Units.Templates

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The workspace the program runs in: the main add-on, the main window, the user's settings,
    ''' the units values are shown and typed in, popups, progress and help. There is one, reached
    ''' as App.AW.
    ''' </summary>
    Partial Public Class ApplicationWorkspaceClass

#Region "Fields"
        Private Shared ReadOnly s_Lock As New Object
        Private Shared s_Instance As ApplicationWorkspaceClass

        Private m_MainAddOn As IApplicationAddOn
        Private m_MainForm As Desktop
        Private ReadOnly m_Settings As New ApplicationSettings
        Private ReadOnly m_EquipmentSettings As New EquipmentSettings
        Private ReadOnly m_Info As New ApplicationInfo(Me)
        Private m_UnitSystem As UnitSystem = UnitSystem.Imperial
        Private m_DisplayTemplates As UnitTemplates
        Private m_InputTemplates As InputTemplates
        Private m_ProgressForm As Belderio.UI.ProgressWindow
        Private m_CommandLine As String = ""
        Private m_PrototypeMode As Boolean
        Private m_RootHelpTopic As String
        Private m_PopupItems As MenuItemCollection
        Private m_Popup As DevComponents.DotNetBar.ButtonItem
        Private ReadOnly m_TestVectors As New Belderio.CAD.Geometry.VectorCollection
        Private m_LastDrawingCommand As ICommand
#End Region

#Region "Instance"
        ''' <summary>Made by Instance only.</summary>
        Protected Sub New()
        End Sub

        ''' <summary>The one workspace, made on first call.</summary>
        Public Shared Function Instance() As ApplicationWorkspaceClass
            SyncLock s_Lock
                If s_Instance Is Nothing Then s_Instance = New ApplicationWorkspaceClass
                Return s_Instance
            End SyncLock
        End Function
#End Region

#Region "Add-on"
        ''' <summary>The add-on the program runs.</summary>
        Public ReadOnly Property MainAddOn As IApplicationAddOn
            Get
                Return m_MainAddOn
            End Get
        End Property

        ''' <summary>
        ''' Makes addOn the main add-on. False (keeping the add-on loaded before) when addOn is
        ''' Nothing. The input templates are made again by the new add-on.
        ''' </summary>
        Public Function LoadMainAddon(ByVal addOn As IApplicationAddOn) As Boolean
            If addOn Is Nothing Then Return False
            m_MainAddOn = addOn
            m_InputTemplates = Nothing
            Return True
        End Function

        ''' <summary>
        ''' Loads the assembly fileName and makes the first public class in it that implements
        ''' IApplicationAddOn (and has a constructor without parameters) the main add-on. False,
        ''' keeping the add-on loaded before, when the file is missing, cannot be loaded or holds no
        ''' such class.
        ''' </summary>
        Public Function LoadMainAddon(ByVal fileName As String) As Boolean
            If String.IsNullOrEmpty(fileName) OrElse Not File.Exists(fileName) Then Return False
            Dim asm As [Assembly]
            Try
                asm = [Assembly].LoadFrom(fileName)
            Catch ex As Exception When TypeOf ex Is BadImageFormatException OrElse TypeOf ex Is FileLoadException
                Return False
            End Try
            Dim types As Type()
            Try
                types = asm.GetExportedTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            End Try
            For Each t As Type In types
                If t.IsClass AndAlso Not t.IsAbstract AndAlso GetType(IApplicationAddOn).IsAssignableFrom(t) AndAlso
                   t.GetConstructor(Type.EmptyTypes) IsNot Nothing Then
                    Return LoadMainAddon(CType(Activator.CreateInstance(t), IApplicationAddOn))
                End If
            Next
            Return False
        End Function

        ''' <summary>The program's name: the main add-on's, or the executable's without one.</summary>
        Public ReadOnly Property AppName As String
            Get
                If m_MainAddOn IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_MainAddOn.ApplicationName) Then Return m_MainAddOn.ApplicationName
                Return Path.GetFileNameWithoutExtension(If([Assembly].GetEntryAssembly()?.Location, "Application"))
            End Get
        End Property

        ''' <summary>The installation and licence facts of the program.</summary>
        Public ReadOnly Property Info As ApplicationInfo
            Get
                Return m_Info
            End Get
        End Property
#End Region

#Region "Main window"
        ''' <summary>The main window; set by the window when it loads.</summary>
        Public Property MainForm As Desktop
            Get
                Return m_MainForm
            End Get
            Set(ByVal value As Desktop)
                m_MainForm = value
            End Set
        End Property

        ''' <summary>The view the main window shows, or Nothing before there is one.</summary>
        Public ReadOnly Property CurrentView As IViewInterface
            Get
                If m_MainForm Is Nothing Then Return Nothing
                Return m_MainForm.CurrentView
            End Get
        End Property

        ''' <summary>The drawing path given on the command line, opened when the main window loads.</summary>
        Public Property CommandLine As String
            Get
                Return m_CommandLine
            End Get
            Set(ByVal value As String)
                m_CommandLine = If(value, "")
            End Set
        End Property

        ''' <summary>True to offer the commands still being tried out.</summary>
        Public Property PrototypeMode As Boolean
            Get
                Return m_PrototypeMode
            End Get
            Set(ByVal value As Boolean)
                m_PrototypeMode = value
            End Set
        End Property

        ''' <summary>The last drawing command run, repeated on request.</summary>
        Public Property LastDrawingCommand As ICommand
            Get
                Return m_LastDrawingCommand
            End Get
            Set(ByVal value As ICommand)
                m_LastDrawingCommand = value
            End Set
        End Property

        ''' <summary>Vectors drawn over the drawing while testing.</summary>
        Public ReadOnly Property TestVectors As Belderio.CAD.Geometry.VectorCollection
            Get
                Return m_TestVectors
            End Get
        End Property

        ''' <summary>
        ''' Drawing units per screen pixel of the drawing view at its zoom; 1 until a drawing view
        ''' sets it.
        ''' </summary>
        Public Property WorldUnitsPerPixel As Double = 1.0

        ''' <summary>The part of the drawing the drawing view shows; empty until a drawing view sets it.</summary>
        Public Property VisibleWorldRectangle As RectangleF = RectangleF.Empty

        ''' <summary>The length in drawing units of pixels screen pixels at the drawing view's zoom.</summary>
        Public Function LengthInWorld(ByVal pixels As Double) As Double
            Return pixels * WorldUnitsPerPixel
        End Function

        ''' <summary>Shows text in the status bar of the main window.</summary>
        Public Sub UpdateStatusBarText(ByVal text As String)
            If m_MainForm IsNot Nothing Then m_MainForm.StatusText = text
        End Sub

        ''' <summary>Shows a message box, on the main window's thread when called from another.</summary>
        Public Sub InvokeShowMessage(ByVal text As String)
            If m_MainForm IsNot Nothing AndAlso m_MainForm.InvokeRequired Then
                m_MainForm.BeginInvoke(New Action(Of String)(AddressOf InvokeShowMessage), text)
                Exit Sub
            End If
            MessageBox.Show(m_MainForm, text, AppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        ''' <summary>Redraws the current view, on the main window's thread when called from another.</summary>
        Public Sub InvokeRefreshView()
            If m_MainForm Is Nothing Then Exit Sub
            If m_MainForm.InvokeRequired Then
                m_MainForm.BeginInvoke(New Action(AddressOf InvokeRefreshView))
                Exit Sub
            End If
            If m_MainForm.CurrentView IsNot Nothing Then m_MainForm.CurrentView.RefreshView()
        End Sub
#End Region

#Region "Popups and progress"
        ''' <summary>
        ''' Pops items up at point (screen), on the given side. An open popup is closed first.
        ''' </summary>
        Public Sub ShowPopup(ByVal items As MenuItemCollection, ByVal point As System.Drawing.Point, Optional ByVal side As DevComponents.DotNetBar.ePopupSide = DevComponents.DotNetBar.ePopupSide.Default)
            HidePopup()
            m_PopupItems = items
            m_Popup = New DevComponents.DotNetBar.ButtonItem
            m_Popup.PopupSide = side
            m_Popup.SubItems.AddRange(items.CreateItems())
            m_Popup.Popup(point)
        End Sub

        ''' <summary>True while a popup is open.</summary>
        Public ReadOnly Property IsPopupShown As Boolean
            Get
                Return m_Popup IsNot Nothing
            End Get
        End Property

        ''' <summary>Closes the open popup, if any, and disposes its entries.</summary>
        Public Sub HidePopup()
            If m_Popup Is Nothing Then Exit Sub
            m_Popup.ClosePopup()
            m_Popup.SubItems.Clear()
            m_Popup = Nothing
            For Each entry As MenuItemBase In m_PopupItems
                entry.Dispose()
            Next
            m_PopupItems = Nothing
        End Sub

        ''' <summary>The progress window of the calculation running now, or Nothing.</summary>
        Public Property ProgressForm As Belderio.UI.ProgressWindow
            Get
                Return m_ProgressForm
            End Get
            Set(ByVal value As Belderio.UI.ProgressWindow)
                m_ProgressForm = value
            End Set
        End Property
#End Region

#Region "Help"
        ''' <summary>The folder of the help file the program's topics are under.</summary>
        Public Property RootHelpTopic As String
            Get
                If m_RootHelpTopic Is Nothing Then Return AppName
                Return m_RootHelpTopic
            End Get
            Set(ByVal value As String)
                m_RootHelpTopic = value
            End Set
        End Property

        ''' <summary>Opens topic (a path under RootHelpTopic, starting with "/") in the help file.</summary>
        Public Sub ShowHelpTopic(ByVal topic As String)
            System.Windows.Forms.Help.ShowHelp(m_MainForm, Belderio.UI.BelderioHelpProvider.DefaultHelpFile(), HelpNavigator.Topic, RootHelpTopic & topic)
        End Sub
#End Region

#Region "Settings and units"
        ''' <summary>The user's preferences.</summary>
        Public ReadOnly Property Settings As ApplicationSettings
            Get
                Return m_Settings
            End Get
        End Property

        ''' <summary>The user's equipment choices.</summary>
        Public ReadOnly Property EquipmentSettings As EquipmentSettings
            Get
                Return m_EquipmentSettings
            End Get
        End Property

        ''' <summary>Writes the preferences and equipment choices to their files.</summary>
        Public Sub SaveSettings()
            m_Settings.Save()
            m_EquipmentSettings.Save()
        End Sub

        ''' <summary>
        ''' The unit system used when no document (and no override) sets one.
        ''' </summary>
        Public Property UnitSystem As UnitSystem
            Get
                Return m_UnitSystem
            End Get
            Set(ByVal value As UnitSystem)
                m_UnitSystem = value
            End Set
        End Property

        ''' <summary>The unit system values are shown and typed in now (see EffectiveUnitSystem).</summary>
        Private ReadOnly Property CurrentUnitSystem As UnitSystem
            Get
                Return EffectiveUnitSystem()
            End Get
        End Property

        ''' <summary>The templates values are shown with, in the present unit system.</summary>
        Public ReadOnly Property UnitSettings As UnitTemplates
            Get
                Return MeasureDisplayTemplates
            End Get
        End Property

        ''' <summary>The templates values are shown with, in the present unit system.</summary>
        Public ReadOnly Property MeasureDisplayTemplates As UnitTemplates
            Get
                Dim system = CurrentUnitSystem
                If m_DisplayTemplates Is Nothing OrElse m_DisplayTemplates.UnitSystem <> system Then
                    m_DisplayTemplates = New UnitTemplates(system)
                    m_InputTemplates = Nothing
                End If
                Return m_DisplayTemplates
            End Get
        End Property

        ''' <summary>
        ''' The templates values are typed with, in the present unit system: the main add-on's own
        ''' (with the templates only it knows), or the common ones without an add-on. Typed as
        ''' Object, so the add-on's own templates are reached by name.
        ''' </summary>
        Public ReadOnly Property MeasureInputTemplates As Object
            Get
                Dim display = MeasureDisplayTemplates
                If m_InputTemplates Is Nothing Then
                    If m_MainAddOn IsNot Nothing Then m_InputTemplates = m_MainAddOn.CreateInputTemplates(display)
                    If m_InputTemplates Is Nothing Then m_InputTemplates = New InputTemplates(display)
                End If
                Return m_InputTemplates
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' The installation and licence facts of the program: its install key, activation code and
    ''' licence state, read from the licensing SDK each time.
    ''' </summary>
    Public Class ApplicationInfo
        Private ReadOnly m_Workspace As ApplicationWorkspaceClass

        Friend Sub New(ByVal workspace As ApplicationWorkspaceClass)
            m_Workspace = workspace
        End Sub

        ''' <summary>This installation's key.</summary>
        Public ReadOnly Property InstallID As String
            Get
                Return m_Workspace.Settings.InstallID
            End Get
        End Property

        ''' <summary>The code the program was activated with, empty when not activated.</summary>
        Public ReadOnly Property ActivationCode As String
            Get
                Return m_Workspace.Settings.ActivationCode
            End Get
        End Property

        ''' <summary>The product and edition, for web requests.</summary>
        Public ReadOnly Property AppInfo As String
            Get
                Dim addOn = m_Workspace.MainAddOn
                If addOn Is Nothing Then Return m_Workspace.AppName
                Return (addOn.Info.Title & " " & addOn.Info.SubTitle & " " & addOn.Info.Version).Trim()
            End Get
        End Property

        Private ReadOnly Property Status As IntelliLock.Licensing.LicenseStatus
            Get
                Dim current = IntelliLock.Licensing.EvaluationMonitor.CurrentLicense
                If current Is Nothing Then Return IntelliLock.Licensing.LicenseStatus.NotChecked
                Return CType(current.LicenseStatus, IntelliLock.Licensing.LicenseStatus)
            End Get
        End Property

        ''' <summary>True when the licence is valid (the licensing SDK reports Licensed).</summary>
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Status = IntelliLock.Licensing.LicenseStatus.Licensed
            End Get
        End Property

        ''' <summary>True while the program runs on an evaluation licence, expired or not.</summary>
        Public ReadOnly Property IsTrial As Boolean
            Get
                Dim s = Status
                Return s = IntelliLock.Licensing.LicenseStatus.EvaluationMode OrElse s = IntelliLock.Licensing.LicenseStatus.EvaluationExpired
            End Get
        End Property

        ''' <summary>True when the evaluation period is over.</summary>
        Public ReadOnly Property IsTrialExpired As Boolean
            Get
                Return Status = IntelliLock.Licensing.LicenseStatus.EvaluationExpired
            End Get
        End Property
    End Class

End Namespace
