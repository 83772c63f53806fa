Imports DevComponents.DotNetBar

Namespace Belderio.CAD.Application

    ' A button command put straight into a bar or menu as an item of its own.
    Partial Public Class ButtonCommand

        ''' <summary>
        ''' A new menu or bar item (a CommandMenuItem's control) that shows this command and runs it
        ''' when clicked, if it can then: the item stays enabled, as a palette made before any project
        ''' is opened holds it and nothing asks the command again.
        ''' </summary>
        Public ReadOnly Property Control As BaseItem
            Get
                Dim item = New CommandMenuItem(Me).Control
                item.Enabled = True
                Return item
            End Get
        End Property

    End Class

End Namespace
