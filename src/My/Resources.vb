' A stand-in: the picture ixriro is missing from the project, so My\ixriro.png is a blank
' placeholder image.
Namespace My.Resources

    ''' <summary>
    ''' The project's resources: ixriro, the picture a PictureBox shows until a picture is chosen.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly Property ixriro() As Bitmap
            Get
                Return New Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("ixriro.png"))
            End Get
        End Property
    End Module
End Namespace
