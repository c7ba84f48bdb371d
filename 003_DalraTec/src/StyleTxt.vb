Option Explicit On

'Decrit le style d'une zone de Texte
Public Class StyleTxt

    'Attributs Prives
    Private QIUI3ne7Oo As Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular) 'font de caractere
    ''' <summary>
    ''' Kept beside the font; the TextFont setter and the copy constructor keep both in step.
    ''' </summary>
    Private zcjIUejjAR As FontStyle = FontStyle.Regular                                    'font de caractere
    Private dypIG4bT4C As StringFormat = New StringFormat                                   'Align de caractere
    Private fkxI0bsOju As Color = Color.Black                                               'Couleur

    'Constructeur Par defaut
    Public Sub New()

        dypIG4bT4C.Alignment = StringAlignment.Near         'gauche -> droite
        Return

    End Sub

    'Constructeur par Copie
    Public Sub New(ByVal Style As StyleTxt)

        ' New Font and StringFormat objects are made so the copy shares none with Style. A missing
        ' font becomes Courier New, not the default Microsoft Sans Serif.
        QIUI3ne7Oo = Nothing
        'controle les proprietes
        If IsNothing(Style.QIUI3ne7Oo) Then : QIUI3ne7Oo = New Font("Courier New", 8.25, FontStyle.Regular) : Else : QIUI3ne7Oo = New Font(Style.QIUI3ne7Oo, Style.QIUI3ne7Oo.Style) : End If
        If IsNothing(CType(Style.zcjIUejjAR, Object)) Then : zcjIUejjAR = FontStyle.Regular : Else : zcjIUejjAR = Style.zcjIUejjAR : End If
        fkxI0bsOju = Style.fkxI0bsOju
        dypIG4bT4C = New StringFormat(Style.dypIG4bT4C)             'Align de caractere

        Return

    End Sub

#Region "Accesseurs Publics"

    Public Property TextFont As Font

        Get
            Return QIUI3ne7Oo
        End Get
        Set(value As Font)
            ' Stores the given Font itself. value must not be Nothing, since its Style is read.
            QIUI3ne7Oo = value
            zcjIUejjAR = value.Style
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type, so it returns the FontStyle as Object.
    ''' </summary>
    Public ReadOnly Property GetFontStyle
        Get
            Return zcjIUejjAR
        End Get
    End Property

    Public Property TextColor As Color
        Get
            Return fkxI0bsOju
        End Get
        Set(value As Color)
            fkxI0bsOju = value
        End Set
    End Property

    'control de l'alignement
    Public Property Align() As StringAlignment
        Get
            Return dypIG4bT4C.Alignment
        End Get
        Set(ByVal value As StringAlignment)
            dypIG4bT4C.Alignment = value
        End Set
    End Property

#End Region 'Accesseurs Publics

End Class
