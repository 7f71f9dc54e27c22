' Stand-in for the Krypton Toolkit: the value and state objects that the controls expose
' (Values, ValuesPrimary, StateCommon ...). Each keeps what is set; the controls draw from the
' few that change what is seen (texts, images, fonts).

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>Text, extra text and image of a label, check box, radio button or button.</summary>
    Public Class ContentValues
        Private ReadOnly _owner As Control
        Private _extraText As String = ""
        Private _image As Image
        Friend Changed As Action

        Friend Sub New(owner As Control)
            _owner = owner
        End Sub

        ''' <summary>The owner's Text: the two stay the same.</summary>
        Public Property Text As String
            Get
                Return _owner.Text
            End Get
            Set(value As String)
                _owner.Text = value
            End Set
        End Property

        Public Property ExtraText As String
            Get
                Return _extraText
            End Get
            Set(value As String)
                _extraText = If(value, "")
                Changed?.Invoke()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                Changed?.Invoke()
            End Set
        End Property

        Public Property ImageTransparentColor As Color
    End Class

    Public Class ButtonValues
        Inherits ContentValues
        Friend Sub New(owner As Control)
            MyBase.New(owner)
        End Sub
        Public ReadOnly Property ImageStates As New ButtonImageStates
    End Class

    Public Class ButtonImageStates
        Public Property ImageCheckedNormal As Image
        Public Property ImageCheckedPressed As Image
        Public Property ImageCheckedTracking As Image
    End Class

    ''' <summary>Heading, description and image of a header.</summary>
    Public Class HeaderValues
        Private _heading As String = ""
        Private _description As String = ""
        Private _image As Image
        Friend Changed As Action

        Public Property Heading As String
            Get
                Return _heading
            End Get
            Set(value As String)
                _heading = If(value, "")
                Changed?.Invoke()
            End Set
        End Property

        Public Property Description As String
            Get
                Return _description
            End Get
            Set(value As String)
                _description = If(value, "")
                Changed?.Invoke()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                Changed?.Invoke()
            End Set
        End Property

        Public Property ImageTransparentColor As Color
    End Class

    ''' <summary>Back colours; the first, where the state belongs to a control, is its back colour.</summary>
    Public Class PaletteBack
        Private ReadOnly _owner As Control
        Private _color1 As Color
        Friend Sub New(owner As Control)
            _owner = owner
        End Sub
        Public Property Color1 As Color
            Get
                Return _color1
            End Get
            Set(value As Color)
                _color1 = value
                If _owner Is Nothing Then Return
                If value.IsEmpty Then _owner.ResetBackColor() Else _owner.BackColor = value
            End Set
        End Property
        Public Property Color2 As Color
        Public Property ColorAngle As Single
        Public Property ColorStyle As PaletteColorStyle
        Public Property ColorAlign As PaletteRectangleAlign
    End Class

    Public Class PaletteBorder
        ''' <summary>
        ''' Setting these here only stores the value, since PaletteBorder has no owner and no
        ''' Changed callback, whereas in Krypton a border's colour, width and rounding change how
        ''' the control is painted.
        ''' </summary>
        Public Property Color1 As Color
        Public Property DrawBorders As PaletteDrawBorders
        Public Property ImageStyle As PaletteImageStyle
        Public Property Rounding As Integer
        Public Property Width As Integer
    End Class

    Public Class PaletteText
        Friend Changed As Action
        Private _multiLine As InheritBool
        Public Property MultiLine As InheritBool
            Get
                Return _multiLine
            End Get
            Set(value As InheritBool)
                _multiLine = value
                Changed?.Invoke()
            End Set
        End Property
        Public Property TextH As PaletteRelativeAlign
        Public Property TextV As PaletteRelativeAlign
    End Class

    ''' <summary>Content look; a font set here is the owner's font.</summary>
    Public Class PaletteContent
        Private ReadOnly _owner As Control
        Private _font As Font
        Friend Sub New(owner As Control)
            _owner = owner
        End Sub
        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                If value IsNot Nothing AndAlso _owner IsNot Nothing Then _owner.Font = value
            End Set
        End Property
        Public ReadOnly Property ShortText As New PaletteText
        Public ReadOnly Property LongText As New PaletteText
    End Class

    ''' <summary>Back, border and content of an input control, a header or a combo box.</summary>
    Public Class PaletteTriple
        Friend Sub New(owner As Control)
            Back = New PaletteBack(owner)
            Content = New PaletteContent(owner)
        End Sub
        Public ReadOnly Property Back As PaletteBack
        Public ReadOnly Property Border As New PaletteBorder
        Public ReadOnly Property Content As PaletteContent
    End Class

    Public Class PaletteComboBoxState
        Friend Sub New(owner As Control)
            ComboBox = New PaletteTriple(owner)
        End Sub
        Public ReadOnly Property ComboBox As PaletteTriple
    End Class

    Public Class PaletteHeaderGroupState
        Public ReadOnly Property HeaderPrimary As New PaletteTriple(Nothing)
    End Class

    Public Class PaletteGridState
        Public Property BackStyle As PaletteBackStyle
    End Class

End Namespace
