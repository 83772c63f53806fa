' Property page that loads a CAD document's header into form controls and writes the edited values
' back. Initialize must run first with a non-null document, because it stores the document that
' FinalizeProject and DefineProjectType later read. Outside simple mode it also shows a project
' type derived from two document flags.
Imports Belderio.LoopCAD.Configuration

Namespace PropertyControls
Public Class ProjectInformationControl
  Implements IPropertyPageUserControl

  Private project As CAD.Document.CADDocument
  Private configuration As ApplicationConfiguration

  Public Sub Initialize(project As CAD.Document.CADDocument, config As ApplicationConfiguration, simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
    ' A Nothing document leaves every control and the stored document untouched.
    If project IsNot Nothing Then
      Me.project = project
      configuration = config
      LabelProjectType.Visible = Not simpleMode
      LabelValueProjectType.Visible = Not simpleMode
      If Not simpleMode Then
        LabelValueProjectType.Text = DefineProjectType()
      End If

      ProjectNumberTextBox.Text = project.Header.Number
      ProjectNameTextBox.Text = project.Header.Name

      Dim headerDate As Date = Now
      ' An unset header date falls back to the current time. For example, a new document with no
      ' date shows today in the picker, and FinalizeProject then saves that value.
      If project.Header.DocumentDate <> CType(Nothing, Date) Then
        headerDate = project.Header.DocumentDate
      End If
      ProjectDataPicker.Value = headerDate
      ProjectLocationTextbox.Text = project.Header.Location
      NotesTextBox.Text = project.Header.Notes
    End If
  End Sub

  Private Function DefineProjectType() As String
    Dim snowMelt As Boolean = True
    Dim type As String = String.Empty
    Dim commercial As Boolean = True

    ' Snow melt is tested first, so a document flagged both snow melt and commercial shows "Snow
    ' Melt". Comparing with the True locals is the same as testing each flag directly.
    If snowMelt = project.RadiantDesignDefaults.IsSnowMeltProject Then
      type = "Snow Melt"
    ElseIf commercial = project.DesignSettings.IsCommercialMode Then
      type = "Commercial"
    Else
      type = "Residential"
    End If

    Return type
  End Function

  ''' <summary>
  ''' This returns the same document instance that Initialize stored, with the five header fields
  ''' overwritten from the controls.
  ''' </summary>
  Public Function FinalizeProject() As CAD.Document.CADDocument Implements IPropertyPageUserControl.FinalizeProject

    project.Header.Number = ProjectNumberTextBox.Text
    project.Header.Name = ProjectNameTextBox.Text
    project.Header.DocumentDate = ProjectDataPicker.Value
    project.Header.Location = ProjectLocationTextbox.Text
    project.Header.Notes = NotesTextBox.Text

    Return project
  End Function

  Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
    Get
      Return ProjectInformationPage
    End Get
  End Property

  Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
    Get
      Return True
    End Get
  End Property

  Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
    Get
      Return Nothing
    End Get
  End Property

  Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished
End Class
End Namespace
