' Checks the command that turns automatic calculations back on. It can run only with an open
' document whose DisableAutoCalcs flag is set. Running it clears the flag and leads to exactly one
' design update on the add-on, logged as True, after which the command is disabled again.
Imports Belderio.CAD.Application

Namespace Application

    ''' <summary>
    ''' Runs the first commit's ReEnableAutoCalculationsCommand through the workspace on a
    ''' document.
    ''' </summary>
    <Collection("Workspace")>
    Public Class FirstCommitCommandTests

        <Fact>
        Public Sub Re_enabling_automatic_calculations_clears_the_flag_and_updates_the_design()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim addOn As New TestAddOn
            aw.LoadMainAddon(addOn)
            Dim command As New Belderio.LoopCAD.ReEnableAutoCalculationsCommand
            aw.CloseDocument()
            Assert.False(command.CanExecute())

            Dim doc = aw.NewDocument()
            Assert.False(command.CanExecute())
            doc.DesignSettings.DisableAutoCalcs = True
            Assert.True(command.CanExecute())
            command.Execute()
            Assert.False(doc.DesignSettings.DisableAutoCalcs)
            Assert.Equal({True}, addOn.Updates)
            Assert.False(command.CanExecute())
            aw.CloseDocument()
        End Sub

    End Class

End Namespace
