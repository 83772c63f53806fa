' Edits the unit-load settings of a snow-melt area in a modal dialog and can undo the changes.
' AlterSnowMelt stores the area and the method-specific field control, copies the area's saved
' state into a separate snapshot object, then shows the dialog. On OK the dialog commits the
' control's values; any other result loads the snapshot back into the area.
Imports Belderio.CAD.Document

Namespace SnowMeltMethod
Public Class SnowMeltUnitLoadEditor
    Private m_snowMelt As QuickSnowMeltArea
    Private m_editor As ISnowMeltUnitLoadProperties
    Private m_beforeEditSnapShot As QuickSnowMeltArea

    Public Sub AlterSnowMelt(ByVal snowMelt As QuickSnowMeltArea, editorFields As ISnowMeltUnitLoadProperties)
        m_snowMelt = snowMelt
        m_editor = editorFields
        TakeBeforeEditSnapShot()
        ShowUI()
    End Sub

    ''' <summary>
    ''' The snapshot is a fresh QuickSnowMeltArea filled from Save(), kept apart from the area being
    ''' edited so that RestoreBeforeEditSnapshot can reload it.
    ''' </summary>
    Private Sub TakeBeforeEditSnapShot()
        m_beforeEditSnapShot = New QuickSnowMeltArea
        m_beforeEditSnapShot.Load(m_snowMelt.Save())
    End Sub

    Private Sub ShowUI()
        Using dialog As SnowMeltUnitLoadPropertiesDialog = GetDialog()
            dialog.ShowDialog()
            ' Closing the dialog any way other than OK, such as Cancel or the window's close box,
            ' counts as a rollback.
            If dialog.DialogResult <> DialogResult.OK Then
                RestoreBeforeEditSnapshot()
            Else
                dialog.CommitChangesToSnowMelt()
            End If
        End Using
    End Sub

    Private Function GetDialog() As SnowMeltUnitLoadPropertiesDialog
        Dim ret As New SnowMeltUnitLoadPropertiesDialog
        ret.Initialize(m_snowMelt, m_editor)
        Return ret
    End Function

    Private Sub RestoreBeforeEditSnapshot()
        m_snowMelt.Load(m_beforeEditSnapShot.Save())
    End Sub
End Class
End Namespace
