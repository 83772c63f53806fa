' Always-enabled command that opens the head loss calculator, feeding it the add-on's fluid types,
' the provider's tube types and the add-on's head loss and Reynolds number functions before
' showing it modally.
Imports Belderio.CAD.Application
Imports Belderio.Radiant

Public Class ShowHeadlossDialogCommand
    Implements ICommand

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    Public Sub Execute() Implements ICommand.Execute
        Using dlg As New HeadlossCalculatorDialog
        ' A new collection is assigned first because the Add below puts the provider's tube types
        ' into whatever Tubetypes holds.
        dlg.Tubetypes = New TubeTypeCollection
        dlg.FluidTypeList = LoopCADAddOnBase.Instance.FluidTypeList
        dlg.Tubetypes.Add(LoopCADAddOnBase.RadiantProvider.HeadLossCalculaterTubeTypes)
        ' Both functions are passed as delegates, so the dialog runs the add-on's calculations
        ' itself whenever it needs a value.
        dlg.HeadlossFunction = AddressOf LoopCADAddOnBase.RadiantCalculations.PipeHeadloss
        dlg.ReynoldsFunction = AddressOf LoopCADAddOnBase.RadiantCalculations.ReynoldsNumber
        dlg.Logo = Nothing
        dlg.ShowDialog()
        End Using
    End Sub

    Private ReadOnly Property ICommand_LargeImage As System.Drawing.Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' With no Return, this getter yields eShortcut's default zero value.
    ''' </summary>
    Private ReadOnly Property ICommand_Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get

        End Get
    End Property

    Private ReadOnly Property ICommand_SmallImage As System.Drawing.Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICommand_Text As String Implements ICommand.Text
        Get
            Return "Head Loss Calculator"
        End Get
    End Property

    Private ReadOnly Property ICommand_ToolTipText As String Implements ICommand.ToolTipText
        Get
            Return "Show Head Loss Calculator"
        End Get
    End Property
End Class
