Namespace My.Resources

    ''' <summary>
    ''' The App assembly's own images. The first commit ships no image files, so each is a blank
    ''' 16 x 16 placeholder, made once.
    ''' </summary>
    Friend NotInheritable Class Resources

        Private Shared s_Error As System.Drawing.Bitmap

        ''' <summary>The error mark of the drawing's error list.</summary>
        Friend Shared ReadOnly Property _error As System.Drawing.Bitmap
            Get
                If s_Error Is Nothing Then s_Error = New System.Drawing.Bitmap(16, 16)
                Return s_Error
            End Get
        End Property
    End Class

End Namespace
