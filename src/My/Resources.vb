Namespace My.Resources

    ''' <summary>
    ''' The project's resources: ixriro, the placeholder picture a PictureBox shows until a picture
    ''' is chosen, embedded from My\ixriro.png.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly Property ixriro() As Bitmap
            Get
                Return New Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("ixriro.png"))
            End Get
        End Property
    End Module
End Namespace
