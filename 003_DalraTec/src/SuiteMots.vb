Option Explicit On

''' <summary>
''' A run of words within one line. Its style may be Nothing, and then the line, section or zone
''' style applies.
''' </summary>
Public Class SuiteMots
    'Represente une suite de Mots

    Public mParentLigne As LigneTxt 'Ligne parente
    Public Mots As String           'Mots
    Public mStyle As StyleTxt       'Style des Mots
    Public StartX As Integer        'postion de départ
    Public StartY As Integer
    Public Width As Integer         'Largeur de la suite de Mots
    Public Height As Integer        'Hauteur de la suite de Mots
    Public PosMotX As Integer       'Position dans le texte
    Public PosMotY As Integer


    'Constructeur par defaut
    Public Sub New(ByVal Lgn As LigneTxt)

        Mots = ""               'Liste des car vides
        PosMotX = 0             'pas de car
        PosMotY = 0
        Me.mParentLigne = Lgn   'Ligne parente

    End Sub

    'Constructeur detainillé
    Public Sub New(ByVal Lgn As LigneTxt, ByVal Mot As String)

        Mots = ""               'Liste des car vides
        PosMotX = 0             'pas de car
        PosMotY = 0
        Me.mParentLigne = Lgn   'Ligne parente
        Mots = Mot              'Liste de car = car

    End Sub

    'Constructeur detainillé
    Public Sub New(ByVal Lgn As LigneTxt, ByVal Mot As String, ByVal Styl As StyleTxt)

        Mots = ""               'Liste des car vides
        PosMotX = 0             'pas de car
        PosMotY = 0
        Me.mParentLigne = Lgn   'Ligne parente
        ' The style is copied, so later changes to Styl do not reach this run. Styl must not be
        ' Nothing.
        mStyle = New StyleTxt(Styl)
        Mots = Mot              'Liste de car = car

    End Sub

    'Constructeur detainillé
    Public Sub New(ByVal Lgn As LigneTxt, ByVal Mot As String, ByVal Pos As Drawing.Point)

        Mots = ""               'Liste des car vides
        PosMotX = 0             'pas de car
        PosMotY = 0
        mParentLigne = Lgn
        Mots = Mot              'Liste de car = car
        ' Only the Point constructors set the start position; the others leave it at 0. Width and
        ' Height always start at 0.
        StartX = Pos.X
        StartY = Pos.Y

    End Sub

    'Constructeur detainillé
    Public Sub New(ByVal Lgn As LigneTxt, ByVal Mot As String, ByVal Pos As Drawing.Point, ByVal Styl As StyleTxt)

        Mots = ""               'Liste des car vides
        PosMotX = 0             'pas de car
        PosMotY = 0
        mParentLigne = Lgn
        mStyle = New StyleTxt(Styl)
        Mots = Mot              'Liste de car = car
        StartX = Pos.X
        StartY = Pos.Y

    End Sub

#Region "Methodes Privees"

    'Retourner le Style utilisé par la suite de Mots
    Public Function GetStyleText() As StyleTxt


        'utiliser le style de la suite de Mots sauf si nothing=Style Ligne sauf si nothing=Style Section sauf si Nothing =Style Zone
        If Not IsNothing(mStyle) Then
            ' Returns the stored instance, not a copy, so changes to the result alter the run,
            ' line, section or zone that owns it.
            Return mStyle
        ElseIf Not IsNothing(mParentLigne.mStyle) Then
            Return mParentLigne.mStyle
        ElseIf Not IsNothing(mParentLigne.mParentSect.mStyle) Then
            Return mParentLigne.mParentSect.mStyle
        ElseIf Not IsNothing(mParentLigne.mParentSect.mParentZone.mStyle) Then
            Return mParentLigne.mParentSect.mParentZone.mStyle
        Else
            ' A fresh default on each call; changes made to it are not kept.
            Return New StyleTxt()
        End If

    End Function

#End Region 'Methodes Privees

End Class
