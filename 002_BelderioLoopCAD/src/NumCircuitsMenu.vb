' Provides a text box that overrides the number of circuits in the circuit layout area given to
' the constructor. The box starts with the area's current count. Pressing Enter parses the entry
' and works inside an undo transaction. A positive count fixes the number and regenerates the
' area's circuits. Zero, negative or blank input switches the area back to automatic circuit
' counting.
Imports DevComponents.DotNetBar
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.Library
Imports System.Globalization

Public Class NumCircuitsMenu
    Inherits MenuItemBase

    Private m_OverrideCircuitLayoutArea As ICircuitLayoutArea
    Private WithEvents m_TextBox As TextBoxItem

    Public Sub New(area As ICircuitLayoutArea)
        m_OverrideCircuitLayoutArea = area
    End Sub

    Public Overloads Overrides ReadOnly Property Control() As BaseItem
        Get
            If Me.m_TextBox Is Nothing Then
                Dim tbi As New TextBoxItem
                tbi.Caption = "# Circuits"
                tbi.AlwaysShowCaption = True
                tbi.TextBox.Text = CStr(Me.m_OverrideCircuitLayoutArea.LayoutSettings.NumCircuits)
                tbi.TextBox.TextAlign = HorizontalAlignment.Right
                Me.m_TextBox = tbi
            End If
            Return m_TextBox
        End Get
    End Property

    Private Sub TextBoxItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_TextBox.KeyDown
        If (e.KeyCode = Keys.Return) Then
            Dim numCircuits As Integer
            ' NumberStyles.Float accepts a sign, decimal point and exponent, but the parse still
            ' fails on a fractional value such as 2.5. Such input falls through to the ElseIf
            ' below and is ignored.
            If Integer.TryParse(Me.m_TextBox.TextBox.Text, NumberStyles.Float, CultureInfo.CurrentCulture, numCircuits) Then
                App.AW.HidePopup()
                If numCircuits > 0 Then
                    App.AW.BeginTransaction("Refresh Circuits")
                    ' OpenForWrite follows BeginTransaction, so the settings change is recorded in
                    ' this undoable step.
                    CType(Me.m_OverrideCircuitLayoutArea, IUndoSupport).OpenForWrite()
                    Dim initFunction As CircuitsCollection = Nothing
                    ' Leaders are disconnected before the count changes, and the returned circuits
                    ' are handed to GenerateCircuits to rebuild the layout. Without a circuit
                    ' entry, only the settings change.
                    If Me.m_OverrideCircuitLayoutArea.CircuitEntry IsNot Nothing Then

                        initFunction = m_OverrideCircuitLayoutArea.CircuitEntry.DisconnectLeaders
                    End If
                    Me.m_OverrideCircuitLayoutArea.LayoutSettings.AutoCalculateNumCircuits = False
                    Me.m_OverrideCircuitLayoutArea.LayoutSettings.NumCircuits = numCircuits
                    If Me.m_OverrideCircuitLayoutArea.CircuitEntry IsNot Nothing Then

                        CircuitLayoutFunctions.GenerateCircuits(initFunction, Me.m_OverrideCircuitLayoutArea.CircuitEntry)
                        App.AW.CurrentView.RefreshView()
                    End If
                    App.AW.CommitTransaction()
                Else
                    App.AW.BeginTransaction("Refresh Circuits")
                    CType(Me.m_OverrideCircuitLayoutArea, IUndoSupport).OpenForWrite()
                    Me.m_OverrideCircuitLayoutArea.LayoutSettings.AutoCalculateNumCircuits = True
                    App.AW.CommitTransaction()
                End If
            ElseIf m_TextBox.TextBox.Text = String.Empty Or m_TextBox.TextBox.Text = "0" Then
                App.AW.BeginTransaction("Refresh Circuits")
                CType(Me.m_OverrideCircuitLayoutArea, IUndoSupport).OpenForWrite()
                Me.m_OverrideCircuitLayoutArea.LayoutSettings.AutoCalculateNumCircuits = True
                App.AW.CommitTransaction()
            End If

        End If
    End Sub

End Class
