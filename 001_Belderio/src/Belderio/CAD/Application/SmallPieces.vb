Imports DevComponents.DotNetBar
Imports Belderio.CAD.Document
Imports Belderio.Units

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A popup entry to type a length: a captioned text box showing the value in the template's
    ''' unit. Enter with text the template accepts calls the handler with the length typed (closing
    ''' the popup when asked); other text shows what may be typed.
    ''' </summary>
    Public Class LengthButtonMenu
        Inherits MenuItemBase

        ''' <summary>The routine given the length typed.</summary>
        Public Delegate Sub LengthEntered(ByVal value As Measure(Of UnitLength))

        Private ReadOnly m_Caption As String
        Private ReadOnly m_Value As Measure(Of UnitLength)
        Private ReadOnly m_Template As MeasureInputTemplate(Of UnitLength)
        Private ReadOnly m_Handler As LengthEntered
        Private ReadOnly m_ClosePopup As Boolean
        Private WithEvents m_TextBox As TextBoxItem

        Public Sub New(ByVal caption As String, ByVal value As Measure(Of UnitLength), ByVal template As MeasureInputTemplate(Of UnitLength), ByVal handler As LengthEntered, Optional ByVal closePopupOnEnter As Boolean = True)
            m_Caption = caption
            m_Value = value
            m_Template = template
            m_Handler = handler
            m_ClosePopup = closePopupOnEnter
        End Sub

        Public Overrides ReadOnly Property Control As BaseItem
            Get
                If m_TextBox Is Nothing Then
                    m_TextBox = New TextBoxItem With {.Caption = m_Caption, .AlwaysShowCaption = True}
                    If m_Value IsNot Nothing Then m_TextBox.TextBox.Text = m_Template.Format(m_Value)
                    m_TextBox.TextBox.TextAlign = HorizontalAlignment.Right
                End If
                Return m_TextBox
            End Get
        End Property

        ''' <summary>Takes text as typed; True when the template accepted it and the handler ran.</summary>
        Public Function Enter(ByVal text As String) As Boolean
            If Not m_Template.Validate(text) Then
                If m_TextBox IsNot Nothing Then m_TextBox.Tooltip = m_Template.ValidationText
                Return False
            End If
            If m_ClosePopup Then App.AW.HidePopup()
            m_Handler(m_Template.Parse(text))
            Return True
        End Function

        Private Sub m_TextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles m_TextBox.KeyDown
            If e.KeyCode = Keys.Return Then Enter(m_TextBox.TextBox.Text)
        End Sub
    End Class

    ''' <summary>A page shown and hidden in turn within a view.</summary>
    Public Interface IPageControl
        ''' <summary>Called when the page is shown.</summary>
        Sub ShowStep()
        ''' <summary>Called when the page is hidden.</summary>
        Sub HideStep()
    End Interface

    ''' <summary>
    ''' Validates documents for the workspace. Validation reads the document under m_lock's reader
    ''' lock; work that rewrites the design (the materials list) takes the writer lock, so the two
    ''' do not overlap.
    ''' </summary>
    Public NotInheritable Class DocumentValidator

        ''' <summary>Keeps validation and design rewrites apart.</summary>
        Public Shared ReadOnly m_lock As New System.Threading.ReaderWriterLock

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The errors addOn finds in document, read under the reader lock (waiting at most
        ''' timeoutMilliseconds for a writer to finish; an empty collection when it does not).
        ''' </summary>
        Public Shared Function Validate(ByVal addOn As IApplicationAddOn, ByVal document As CADDocument, Optional ByVal timeoutMilliseconds As Integer = 5000) As DesignValidation.DesignErrorCollection
            Try
                m_lock.AcquireReaderLock(timeoutMilliseconds)
            Catch ex As ApplicationException
                Return New DesignValidation.DesignErrorCollection
            End Try
            Try
                Return If(addOn.ValidateDocument(document), New DesignValidation.DesignErrorCollection)
            Finally
                m_lock.ReleaseReaderLock()
            End Try
        End Function
    End Class

End Namespace
