Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Namespace Belderio.UI

    ''' <summary>
    ''' Stops and restarts a control's painting while many of its children change, so it repaints
    ''' once. Calls nest: painting resumes with the last ResumeDrawing.
    ''' </summary>
    Public Module ControlDrawingExtensions

        Private ReadOnly s_Counts As New Dictionary(Of Control, Integer)
        Private Const WM_SETREDRAW As Integer = &HB

        <DllImport("user32.dll")>
        Private Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function

        ''' <summary>Stops the control painting (and laying out) until ResumeDrawing.</summary>
        <Extension()>
        Public Sub SuspendDrawing(ByVal control As Control)
            Dim count As Integer
            s_Counts.TryGetValue(control, count)
            s_Counts(control) = count + 1
            If count > 0 Then Exit Sub
            control.SuspendLayout()
            SetRedraw(control, False)
        End Sub

        ''' <summary>Lets the control paint and lay out again and repaints it with its children.</summary>
        <Extension()>
        Public Sub ResumeDrawing(ByVal control As Control)
            Dim count As Integer
            If Not s_Counts.TryGetValue(control, count) Then Exit Sub
            If count > 1 Then
                s_Counts(control) = count - 1
                Exit Sub
            End If
            s_Counts.Remove(control)
            SetRedraw(control, True)
            control.ResumeLayout(True)
            control.Invalidate(True)
            control.Update()
        End Sub

        ''' <summary>Switches the window's painting where Windows messages exist; elsewhere the layout suspension does the work.</summary>
        Private Sub SetRedraw(ByVal control As Control, ByVal redraw As Boolean)
            If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Not control.IsHandleCreated Then Exit Sub
            SendMessage(control.Handle, WM_SETREDRAW, New IntPtr(If(redraw, 1, 0)), IntPtr.Zero)
        End Sub

    End Module

End Namespace
