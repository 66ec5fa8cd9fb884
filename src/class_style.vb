''' <summary>
''' Holds a control's appearance as plain values: position, back and fore color, text, width,
''' height, a font name and a font size. The eight-argument constructor fills all of these in one
''' call, and the parameterless one leaves every field at its default. Each property just reads or
''' writes its own field, with no checks, so any value is accepted.
''' </summary>
Public Class class_style

    Private _location As Point
    Private _backcolor As Color
    Private _forecolor As Color
    Private _name As String
    Private _text As String
    Private _width As Integer
    Private _height As Integer
    Private _font As String
    Private _size As Integer

#Region " Constructors "
        ''' <summary>
        ''' Arguments are stored unchanged. The name field is not among the parameters, so it keeps
        ''' its default.
        ''' </summary>
        Sub New( _
        ByVal pos As Point, _
        ByVal bc As Color, _
        ByVal fc As Color, _
        ByVal text As String, _
        ByVal width As Integer, _
        ByVal height As Integer, _
        ByVal font As String, _
        ByVal size As Integer)

            Me._location = pos
            Me._backcolor = bc
            Me._forecolor = fc
            Me._text = text
            Me._width = width
            Me._height = height
            Me._font = font
            Me._size = size

        End Sub

    ''' <summary>
    ''' Leaves the location as an empty Point, the colors as Color.Empty, the strings as Nothing and
    ''' the integers as 0 until the properties are set.
    ''' </summary>
    Sub New()
        ' Leave this constructor 
        ' in order for me to create it upon a presentation layer
        MyBase.New()
    End Sub
#End Region

#Region " Properties "
    Public Property location() As Point
        Get
            Return Me._location
        End Get
        Set(ByVal Value As Point)
            Me._location = Value
        End Set
    End Property

    Public Property BackColor() As Color
        Get
            Return Me._backcolor
        End Get
        Set(ByVal Value As Color)
            Me._backcolor = Value
        End Set
    End Property

    Public Property ForeColor() As Color
        Get
            Return Me._forecolor
        End Get
        Set(ByVal Value As Color)
            Me._forecolor = Value
        End Set
    End Property


    Public Property Text() As String
        Get
            Return Me._text
        End Get
        Set(ByVal Value As String)
            Me._text = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return Me._width
        End Get
        Set(ByVal Value As Integer)
            Me._width = Value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return Me._height
        End Get
        Set(ByVal Value As Integer)
            Me._height = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the font's name is stored as a string; its size is kept separately in Size rather than
    ''' in a Font object.
    ''' </summary>
    Public Property Font() As String
        Get
            Return Me._font
        End Get
        Set(ByVal Value As String)
            Me._font = Value
        End Set
    End Property

    ''' <summary>
    ''' An Integer, so fractional sizes such as 8.25 cannot be stored here.
    ''' </summary>
    Public Property Size() As Integer
        Get
            Return Me._size
        End Get
        Set(ByVal Value As Integer)
            Me._size = Value
        End Set
    End Property

#End Region


End Class
