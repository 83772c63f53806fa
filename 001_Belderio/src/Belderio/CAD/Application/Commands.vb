Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A job the user can start from a menu, a tool bar or a popup: its text, images, shortcut and
    ''' whether it can run now.
    ''' </summary>
    Public Interface ICommand
        ''' <summary>True when the command can run in the program's present state.</summary>
        Function CanExecute() As Boolean
        ''' <summary>Runs the command.</summary>
        Sub Execute()
        ''' <summary>The text on the menu item or button.</summary>
        ReadOnly Property Text As String
        ''' <summary>The tooltip text.</summary>
        ReadOnly Property ToolTipText As String
        ''' <summary>The 16 pixel image, or Nothing.</summary>
        ReadOnly Property SmallImage As System.Drawing.Image
        ''' <summary>The 32 pixel image, or Nothing.</summary>
        ReadOnly Property LargeImage As System.Drawing.Image
        ''' <summary>The keyboard shortcut, or None.</summary>
        ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut
    End Interface

    ''' <summary>
    ''' Base of the commands: a command runs always unless it says otherwise, has no images nor
    ''' shortcut and shows its text as its tooltip.
    ''' </summary>
    Public MustInherit Class CommandBase
        Implements ICommand

        ''' <summary>The text on the menu item or button.</summary>
        Public MustOverride ReadOnly Property Text As String Implements ICommand.Text

        ''' <summary>Runs the command.</summary>
        Public MustOverride Sub Execute() Implements ICommand.Execute

        ''' <summary>True unless a command overrides it.</summary>
        Public Overridable Function CanExecute() As Boolean Implements ICommand.CanExecute
            Return True
        End Function

        ''' <summary>The tooltip; the command's text unless overridden.</summary>
        Public Overridable ReadOnly Property ToolTipText As String Implements ICommand.ToolTipText
            Get
                Return Me.Text
            End Get
        End Property

        ''' <summary>The 16 pixel image; none unless overridden.</summary>
        Public Overridable ReadOnly Property SmallImage As System.Drawing.Image Implements ICommand.SmallImage
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The 32 pixel image; none unless overridden.</summary>
        Public Overridable ReadOnly Property LargeImage As System.Drawing.Image Implements ICommand.LargeImage
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The keyboard shortcut; none unless overridden.</summary>
        Public Overridable ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
            Get
                Return DevComponents.DotNetBar.eShortcut.None
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The commands a step or add-on puts on a menu.
    ''' </summary>
    Public Class CommandCollection
        Inherits System.Collections.ObjectModel.Collection(Of ICommand)
    End Class

    ''' <summary>
    ''' A command made of a text, an image and a routine to call, or wrapping another command under
    ''' its own text.
    ''' </summary>
    Public Class ButtonCommand
        Inherits CommandBase

        ''' <summary>The routine a button command calls.</summary>
        Public Delegate Sub CommandExecute()

#Region "Fields"
        Private ReadOnly m_Text As String
        Private ReadOnly m_Image As System.Drawing.Image
        Private ReadOnly m_Execute As CommandExecute
        Private ReadOnly m_Command As ICommand
#End Region

        ''' <summary>A command showing text and image that calls execute.</summary>
        Public Sub New(ByVal text As String, Optional ByVal image As System.Drawing.Image = Nothing, Optional ByVal execute As CommandExecute = Nothing)
            m_Text = text
            m_Image = image
            m_Execute = execute
        End Sub

        ''' <summary>A command that runs command under command's own text and image.</summary>
        Public Sub New(ByVal command As ICommand)
            m_Command = command
            m_Text = command.Text
            m_Image = command.SmallImage
        End Sub

        Public Overrides ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

        Public Overrides ReadOnly Property SmallImage As System.Drawing.Image
            Get
                Return m_Image
            End Get
        End Property

        ''' <summary>A wrapped command decides; a routine can always run.</summary>
        Public Overrides Function CanExecute() As Boolean
            If m_Command IsNot Nothing Then Return m_Command.CanExecute()
            Return m_Execute IsNot Nothing
        End Function

        Public Overrides Sub Execute()
            If m_Command IsNot Nothing Then
                m_Command.Execute()
            ElseIf m_Execute IsNot Nothing Then
                m_Execute()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A command that routes its execution to a routine of the object that made it.
    ''' </summary>
    Public Class CommandRouter
        Inherits CommandBase

        ''' <summary>The routine the command calls.</summary>
        Public Delegate Sub RoutedCommand()

        Private ReadOnly m_Text As String
        Private ReadOnly m_Handler As RoutedCommand

        Public Sub New(ByVal text As String, ByVal handler As RoutedCommand)
            m_Text = text
            m_Handler = handler
        End Sub

        Public Overrides ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

        Public Overrides Sub Execute()
            m_Handler()
        End Sub
    End Class

    ''' <summary>
    ''' A command that calls a routine with the data it was made with (a tube family, a tube type
    ''' ...), so one routine serves many menu items.
    ''' </summary>
    Public Class CommandRouterWithData
        Inherits CommandBase

        ''' <summary>The routine the command calls with its data.</summary>
        Public Delegate Sub RoutedCommandWithData(ByVal data As Object)

        Private ReadOnly m_Text As String
        Private ReadOnly m_Handler As RoutedCommandWithData
        Private ReadOnly m_Data As Object

        ''' <summary>handler is a Sub taking one argument; data is handed to it.</summary>
        Public Sub New(ByVal text As String, ByVal handler As RoutedCommandWithData, ByVal data As Object)
            m_Text = text
            m_Handler = handler
            m_Data = data
        End Sub

        Public Overrides ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

        ''' <summary>The data handed to the routine.</summary>
        Public ReadOnly Property Data As Object
            Get
                Return m_Data
            End Get
        End Property

        Public Overrides Sub Execute()
            m_Handler(m_Data)
        End Sub
    End Class

    ''' <summary>
    ''' Shows the step or view with the given ID in the main window.
    ''' </summary>
    Public Class ShowStepCommand
        Inherits CommandBase

        Private ReadOnly m_ID As String

        Public Sub New(ByVal stepID As String)
            m_ID = stepID
        End Sub

        Public Overrides ReadOnly Property Text As String
            Get
                Return "Show " & m_ID
            End Get
        End Property

        Public Overrides Function CanExecute() As Boolean
            Return App.AW.MainForm IsNot Nothing
        End Function

        Public Overrides Sub Execute()
            App.AW.MainForm.ShowViewByName(m_ID)
        End Sub
    End Class

End Namespace
