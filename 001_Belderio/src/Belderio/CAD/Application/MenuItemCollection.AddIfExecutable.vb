Namespace Belderio.CAD.Application

    ' Popups offer a command only where it can run.
    Partial Public Class MenuItemCollection

        ''' <summary>Adds a button running command when the command can run now (CanExecute); else adds nothing.</summary>
        Public Sub AddIfExecutable(ByVal command As ICommand)
            If command IsNot Nothing AndAlso command.CanExecute() Then Add(command)
        End Sub

    End Class

End Namespace
