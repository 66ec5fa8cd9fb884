''' <summary>
''' Wraps the standard font picker: the constructor takes a starting font and color, and
''' oeffneFontDialog opens the picker with those values and with the color, apply, effects and help
''' options enabled. When the user clicks OK, the chosen font and color replace the stored fields
''' and come back as a new fontUndFarbe pair. On any other result it returns Nothing and the fields
''' stay unchanged. Because the fields are updated, reopening the same instance starts from the last
''' accepted choice.
''' </summary>
Public Class class_fontDialog
    Implements IDisposable
    Private _font As Font
    Private _color As Color
    Sub New(ByVal _fontI As Object, ByVal _colorI As Object)
        _font = _fontI
        _color = _colorI
    End Sub
    Public Function oeffneFontDialog() As Object
        Dim fd As New FontDialog
        ' A Nothing font leaves the dialog on its default font.
        If Not _font Is Nothing Then
            fd.Font = _font
        End If
        fd.Color = _color
        fd.ShowColor = True
        fd.ShowApply = True
        fd.ShowEffects = True
        fd.ShowHelp = True
        If (fd.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            _font = fd.Font
            _color = fd.Color
            fd.Dispose()
            Return New fontUndFarbe(_font, _color)
        Else
            fd.Dispose()
            Return Nothing
        End If

    End Function

#Region "Eigenschaft"

    Private disposedValue As Boolean ' Pour détecter les appels redondants

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


#Region " IDisposable Support "
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region


End Class

Public Class fontUndFarbe

#Region "Eigenschaft"

    Private _font As Font
    Private _color As Color
    ''' <summary>
    ''' Both arguments arrive as Object and are converted on assignment, so an argument that is not
    ''' a Font or Color fails at runtime.
    ''' </summary>
    Sub New(ByVal _fontI As Object, ByVal _colorI As Object)
        _font = _fontI
        _color = _colorI
    End Sub
    Public Property Font() As Font
        Get
            Return Me._font
        End Get
        Set(ByVal Value As Font)
            Me._font = Value
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return Me._color
        End Get
        Set(ByVal Value As Color)
            Me._color = Value
        End Set
    End Property
#End Region


End Class
