Option Explicit On

'Decrit le style d'une zone de Texte
Public Class StyleTxt

    'Attributs Prives
    Private mTextFont As Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular) 'font de caractere
    ''' <summary>
    ''' Kept beside the font; the TextFont setter and the copy constructor keep both in step.
    ''' </summary>
    Private mFontStyle As FontStyle = FontStyle.Regular     'font de caractere
    Private mFormat As StringFormat = New StringFormat      'Align de caractere
    Private mTextColor As Color = Color.Black               'Couleur

    'Constructeur Par defaut
    Public Sub New()

        mFormat.Alignment = StringAlignment.Near         'gauche -> droite
        Return

    End Sub

    'Constructeur par Copie
    Public Sub New(ByVal Style As StyleTxt)

        ' New Font and StringFormat objects are made so the copy shares none with Style. A missing
        ' font becomes Courier New, not the default Microsoft Sans Serif.
        mTextFont = Nothing
        'controle les proprietes
        If IsNothing(Style.mTextFont) Then : mTextFont = New Font("Courier New", 8.25, FontStyle.Regular) : Else : mTextFont = New Font(Style.mTextFont, Style.mTextFont.Style) : End If
        If IsNothing(Style.mFontStyle) Then : mFontStyle = FontStyle.Regular : Else : mFontStyle = Style.mFontStyle : End If
        mTextColor = Style.mTextColor
        mFormat = New StringFormat(Style.mFormat)             'Align de caractere

        Return

    End Sub

#Region "Accesseurs Publics"

    Public Property TextFont As Font

        Get
            Return mTextFont
        End Get
        Set(value As Font)
            ' Stores the given Font itself. value must not be Nothing, since its Style is read.
            mTextFont = value
            mFontStyle = value.Style
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type, so it returns the FontStyle as Object.
    ''' </summary>
    Public ReadOnly Property GetFontStyle
        Get
            Return mFontStyle
        End Get
    End Property

    Public Property TextColor As Color
        Get
            Return mTextColor
        End Get
        Set(value As Color)
            mTextColor = value
        End Set
    End Property

    'control de l'alignement
    Public Property Align() As StringAlignment
        Get
            Return mFormat.Alignment
        End Get
        Set(ByVal value As StringAlignment)
            mFormat.Alignment = value
        End Set
    End Property

#End Region 'Accesseurs Publics

End Class
