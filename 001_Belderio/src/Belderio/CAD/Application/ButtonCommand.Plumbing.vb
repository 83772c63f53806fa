Imports DevComponents.DotNetBar

Namespace Belderio.CAD.Application

    ' A button command put straight into a bar or menu as an item of its own.
    Partial Public Class ButtonCommand

        ''' <summary>A new menu or bar item (a CommandMenuItem's control) that shows this command and runs it when clicked.</summary>
        Public ReadOnly Property Control As BaseItem
            Get
                Return New CommandMenuItem(Me).Control
            End Get
        End Property

    End Class

End Namespace
