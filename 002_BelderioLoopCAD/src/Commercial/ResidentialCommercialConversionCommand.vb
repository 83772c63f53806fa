' Converts the open project between residential and commercial modes as one undoable command, then
' tells the user which settings the switch invalidated. The command asks for confirmation, opens a
' transaction, puts the document on the undo stack and passes it to the converter. The converter
' flips the mode flag and re-runs project validation. The returned errors are shown in a dialog. A
' further warning appears when a project that is now commercial still uses a load calculation
' method other than manual.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation



Namespace Commercial
    ''' <summary>
    ''' Command object exposed through ICommand: CanExecute decides whether the conversion is
    ''' offered, and Execute carries it out.
    ''' </summary>
    Public Class ResidentialCommercialConversionCommand
        Implements ICommand

        ''' <summary>
        ''' Returns early when there is no document or the user answers anything but Yes, so no
        ''' transaction is opened in those cases.
        ''' </summary>
        Public Sub Execute() Implements ICommand.Execute
            If App.AW.CurrentDocument Is Nothing Then
                Exit Sub
            End If

            ' The confirmation must run before ConvertProject, because it reads the current mode
            ' to word the from/to direction and the converter then flips that mode.
            If ConversionConfirmationMessage() <> DialogResult.Yes Then
                Exit Sub
            End If

            App.AW.BeginTransaction("Convert Project")
            ' The whole document goes onto the undo stack before the mode flag changes, so an undo
            ' can bring back the state from before the conversion.
            App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument)

            Dim converter As New ResidentialCommercialConverter
            Dim results As DesignErrorCollection = converter.ConvertProject(App.AW.CurrentDocument)

            ' The commit happens before any dialog is shown, so the conversion stays applied
            ' whatever the user does with the error list.
            App.AW.CurrentDocument.CommitTransaction()

            ' DisplayConversionErrorMessageBox repeats this count check and also requires a main
            ' form before it shows anything.
            If results.Count > 0 Then
                ResidentialCommercialConverter.DisplayConversionErrorMessageBox(results)
            End If

            ' If the user converted to commercial and the current heat loss calculation is residential, display a message to warn them.
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode AndAlso
                    App.AW.CurrentDocument.DesignSettings.HeatlossMethodID <> Belderio.Heatloss.Manual.Manual.MethodID Then

                ' Create a string for the method name.
                Dim unavailableMethodName = LoopCADAddOnBase.HeatlossMethods(True)(App.AW.CurrentDocument.DesignSettings.HeatlossMethodID).Name

                ' Display warning message.
                Dim message As String =
                    "Your project has been converted to commercial, however the load calculations are currently set to " & unavailableMethodName &
                    " which is a residential calculation method." & vbCrLf & vbCrLf &
                    ResidentialCommercialConverter.ResidentialHeatLossMessage & vbCrLf & vbCrLf &
                    "Manual load inputs are recommended for commercial applications."

                ' Reached only when the new mode is commercial, so converting back to residential
                ' never shows this warning. The method name comes from looking up the current
                ' method ID in the list returned by HeatlossMethods(True).
                MessageBox.Show(message, "Commercial Loads Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If


        End Sub

        Private Function ConversionConfirmationMessage() As DialogResult

            ' The wording defaults to a residential-to-commercial conversion, and both words swap
            ' when the project is already commercial, matching the toggle in ConvertProject.
            Dim toType = "Commercial"
            Dim fromType = "Residential"
            If App.AW.CurrentDocument.DesignSettings.IsCommercialMode Then
                toType = "Residential"
                fromType = "Commercial"
            End If

            Dim Message As String = "This process will convert your project from " & fromType &
            " to " & toType & "." & vbCrLf & vbCrLf &
            "During this process, changes may occur to make the project better suited for " & toType &
            " applications. Be sure to check your project carefully afterwards." & vbCrLf & vbCrLf &
            "Would you like to continue with the conversion to a " & toType & " project?"

            ' Execute treats any result other than Yes as a cancel.
            Dim dResults As DialogResult = MessageBox.Show(Message, "Project Type Conversion", MessageBoxButtons.YesNo)

            Return dResults


        End Function


        Private ReadOnly Property Image As Drawing.Image Implements ICommand.LargeImage
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
            Get
            End Get
        End Property

        Private ReadOnly Property SmallImage As Drawing.Image Implements ICommand.SmallImage
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Text As String Implements ICommand.Text
            Get
                Return "Convert Project..."
            End Get
        End Property

        Private ReadOnly Property ToolTipText As String Implements ICommand.ToolTipText
            Get
                Return Nothing
            End Get
        End Property

        Public Function CanExecute() As Boolean Implements ICommand.CanExecute
            ' The command is enabled only when all five conditions hold: a document is open,
            ' commercial mode is available, the edition is not HeatCAD, the project is not a snow
            ' melt project and the document is not a component definition.
            Return App.AW.CurrentDocument IsNot Nothing AndAlso LoopCADAddOnBase.Instance.IsCommercialModeAvailable AndAlso LoopCADAddOnBase.Instance.Edition <> LoopCADEditions.HeatCAD AndAlso Not App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject AndAlso Not App.AW.CurrentDocument.DocumentType = Belderio.CAD.Document.DocumentType.ComponentDefinition
        End Function
    End Class


    ''' <summary>
    ''' Holds the conversion step together with the shared texts and the dialog used to report its
    ''' outcome.
    ''' </summary>
    Public Class ResidentialCommercialConverter

        Public Shared ResidentialHeatLossMessage As String = "The heating and cooling load calculations are only to be used for residential applications, as specified by the relevant code publisher. These calculations are not valid for commercial buildings."
        ''' <summary>
        ''' Same wording as ResidentialHeatLossMessage, minus the closing sentence about commercial
        ''' buildings.
        ''' </summary>
        Public Shared ResidentialHeatLossReportMessage As String = "The heating and cooling load calculations are only to be used for residential applications, as specified by the relevant code publisher."

        ''' <summary>
        ''' Sets the document into commercial mode and fixes settings that are not valid in commercial mode.
        ''' </summary>
        ''' <param name="documentToConvert">The document to be converted to commercial</param>
        ''' <returns>A collection of errors that resulted from changes.</returns>
        Public Function ConvertProject(documentToConvert As Belderio.CAD.Document.CADDocument) As DesignErrorCollection

            ' Toggles the flag rather than setting it, so the same call also converts commercial
            ' back to residential, and two calls restore the original mode.
            documentToConvert.DesignSettings.IsCommercialMode = Not documentToConvert.DesignSettings.IsCommercialMode

            ' Validation runs after the toggle, so it checks the settings against the new mode.
            ' Its errors are handed back to the caller unchanged.
            Dim results As DesignErrorCollection = LoopCADAddOnBase.Instance.ValidateProjectSettings(documentToConvert)

            Return results
        End Function

        ''' <summary>
        ''' Use after conversion to show the list of changes made during the conversion.
        ''' </summary>
        ''' <param name="designErrorResults">The error results returned from the conversion.</param>
        Public Shared Sub DisplayConversionErrorMessageBox(designErrorResults As DesignErrorCollection)
            ' Does nothing when the collection is empty or no main form exists, so callers may
            ' invoke it without checking first.
            If designErrorResults.Count > 0 AndAlso App.AW.MainForm IsNot Nothing Then
                Dim message = "Some of the settings In this project are no longer valid and have been reset to default values. Please review the project settings carefully."
                ' The sentence about the materials list is added only when a component database is
                ' present.
                If LoopCADAddOnBase.Instance.HasComponentDatabase Then
                    message &= vbCrLf & vbCrLf & "The materials list may also need to be updated to reflect these changes."
                End If
                Dim ui As New SettingsChangedDialog
                ui.WrappedDisplayMessage(message, designErrorResults)

            End If
        End Sub


    End Class




End Namespace
