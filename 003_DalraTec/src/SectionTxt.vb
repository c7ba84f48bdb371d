''' <summary>
''' Représente une section de texte au sein d'un texte formaté
''' </summary>
Public Class SectionTxt
    ''' <summary>
    ''' La zone de texte contenant cette section
    ''' </summary>
    Public mParentZone As ZoneTexte

    ''' <summary>
    ''' Description des lignes composant cette section
    ''' </summary>
    Public mLignes As List(Of LigneTxt)

    ''' <summary>
    ''' Description du style de la section
    ''' </summary>
    Public mStyle As StyleTxt

    Public StartX As Integer
    Public StartY As Integer

    ''' <summary>
    ''' La position de la ligne en cours
    ''' </summary>
    Public ReadLgnPos As Integer

#Region "Constructeur"
    Public Sub New()
        mLignes = New List(Of LigneTxt)
        ReadLgnPos = 0
    End Sub

    Public Sub New(ByVal Zone As ZoneTexte)
        mLignes = New List(Of LigneTxt)
        mParentZone = Zone
        ReadLgnPos = 0
    End Sub

    Public Sub New(ByVal Zone As ZoneTexte, ByVal Styl As StyleTxt)
        mLignes = New List(Of LigneTxt)
        mParentZone = Zone
        mStyle = New StyleTxt(Styl)
        ReadLgnPos = 0
    End Sub
#End Region

#Region "AddLigneText"
    Public Function AddLigneText() As LigneTxt
        Dim NewLine As New LigneTxt(Me)
        mLignes.Add(NewLine)
        Return NewLine
    End Function

    Public Function AddLigneText(ByVal Txt As String) As LigneTxt
        Dim NewLine As New LigneTxt(Me, Txt)
        mLignes.Add(NewLine)
        Return NewLine
    End Function

    Public Function AddLigneText(ByVal Txt As String, ByVal Styl As StyleTxt) As LigneTxt
        Dim NewLine As New LigneTxt(Me, Txt, Styl)
        mLignes.Add(NewLine)
        Return NewLine
    End Function
#End Region

#Region "AddSuite"
    ''' <summary>
    ''' Ajoute une suite de mot à la dernière ligne de la section
    ''' </summary>
    ''' <returns>La suite de mot créée</returns>
    Public Function AddSuite() As SuiteMots
        Dim LastLgn As LigneTxt
        ' There must already be at least one line, so call AddLigneText first; with no lines this
        ' index is -1 and the list access throws.
        LastLgn = mLignes(mLignes.Count - 1)
        AddSuite = LastLgn.AddSuite
    End Function

    ''' <summary>
    ''' Ajoute une suite de mot à la dernière ligne de la section
    ''' </summary>
    ''' <param name="Mot">Les mots à mettre</param>
    ''' <returns>La suite de mot créée</returns>
    Public Function AddSuite(ByVal Mot As String) As SuiteMots
        Dim LastLgn As LigneTxt
        LastLgn = mLignes(mLignes.Count - 1)
        AddSuite = LastLgn.AddSuite(Mot)
    End Function

    ''' <summary>
    ''' Ajoute une suite de mot à la dernière ligne de la section avec un style
    ''' </summary>
    ''' <param name="Mot">Les mots à mettre</param>
    ''' <param name="Styl">Le style à utiliser pour cette section de ligne</param>
    ''' <returns>La suite de mot créée</returns>
    Public Function AddSuite(ByVal Mot As String, ByVal Styl As StyleTxt) As SuiteMots
        Dim LastLgn As LigneTxt
        LastLgn = mLignes(mLignes.Count - 1)
        AddSuite = LastLgn.AddSuite(Mot, Styl)
    End Function
#End Region

#Region "ReadSuiteMots"
    ''' <summary>
    ''' Réinitialise la position de lecture des sections
    ''' </summary>
    Public Sub ResetReadSuitePos()
        ' The line and the position inside each line are set back to 0, so reading starts again
        ' from the first line.
        ReadLgnPos = 0
        For i As Integer = 0 To mLignes.Count - 1
            mLignes(i).ReadSuitePos = 0
        Next
    End Sub

    ''' <summary>
    ''' Returns the runs of the whole section in order and moves on to the next line when the
    ''' current one has none left. Returns Nothing once the last line is used up.
    ''' </summary>
    Public Function ReadSuiteMots() As SuiteMots
        'On vérifie si on arrive à lire dans la ligne en cours
        Dim TmpLgn As LigneTxt
        Dim TmpSuite As SuiteMots

        Do
            If ReadLgnPos >= mLignes.Count Then
                Return Nothing
            End If

            'On lit la ligne en cours
            TmpLgn = mLignes(ReadLgnPos)
            TmpSuite = TmpLgn.ReadSuiteMots

            'On vérifie si on arrive à lire la suite de mot
            If IsNothing(TmpSuite) Then
                'Impossible on change de ligne
                If ReadLgnPos + 1 >= mLignes.Count Then
                    Return Nothing
                Else
                    ' This moves forward by one line per call at most. The new line's result is
                    ' returned as it is, so it is Nothing only if that line's own read position is
                    ' already past its runs.
                    ReadLgnPos += 1

                    'On lit la ligne en cours
                    TmpLgn = mLignes(ReadLgnPos)
                    TmpSuite = TmpLgn.ReadSuiteMots
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        ReadSuiteMots = TmpSuite
    End Function
#End Region

End Class

''' <summary>
''' Représente une ligne de texte
''' </summary>
Public Class LigneTxt
#Region "Déclarateur"
    ''' <summary>
    ''' Le parent (la section qui contient cette ligne)
    ''' </summary>
    Public mParentSect As SectionTxt

    ''' <summary>
    ''' Description de la ligne (avec différent type de style)
    ''' </summary>
    Public mSuite As List(Of SuiteMots)

    ''' <summary>
    ''' Description du style pour la ligne
    ''' </summary>
    Public mStyle As StyleTxt

    Public StartX As Integer
    Public StartY As Integer

    ''' <summary>
    ''' Défini l'interligne à effectuer en pixels
    ''' </summary>
    Public Interligne As Integer

    ''' <summary>
    ''' Position en cours pour la lecture
    ''' </summary>
    Public ReadSuitePos As Integer

    ''' <summary>
    ''' Largeur calculer lors de paint par la mise en page
    ''' </summary>
    Public Width As Integer = 0

    ''' <summary>
    ''' Hauteur calculer lors de paint par la mise en page
    ''' </summary>
    Public Height As Integer = 0

    ''' <summary>
    ''' Permet de déterminer la hauteur a ajouter pour chaque cellule afin d'uniformiser la hauteur des cellules
    ''' </summary>
    Public CellDescent As Integer = 0
#End Region

#Region "Constructeur"
    Public Sub New()
        mSuite = New List(Of SuiteMots)
        ' Default line spacing is 14 pixels for every constructor.
        Interligne = 14
        ReadSuitePos = 0
        ' Every constructor adds one run at the start, so a new line is never empty. Example:
        ' AddLigneText() followed by AddSuite("a") gives two runs, the first one empty.
        mSuite.Add(New SuiteMots(Me))
    End Sub

    Public Sub New(ByVal Sect As SectionTxt)
        mSuite = New List(Of SuiteMots)
        mParentSect = Sect
        Interligne = 14
        ReadSuitePos = 0
        mSuite.Add(New SuiteMots(Me))
    End Sub

    Public Sub New(ByVal Sect As SectionTxt, ByVal Txt As String)
        mSuite = New List(Of SuiteMots)
        mParentSect = Sect
        mSuite.Add(New SuiteMots(Me, Txt))
        Interligne = 14
        ReadSuitePos = 0
    End Sub

    Public Sub New(ByVal Sect As SectionTxt, ByVal Txt As String, ByVal Styl As StyleTxt)
        mSuite = New List(Of SuiteMots)
        mParentSect = Sect
        ' A new StyleTxt built from Styl is stored here, not the caller's object.
        mStyle = New StyleTxt(Styl)
        ' The run gets only the text. Styl is kept on the line and is not passed to this first
        ' run.
        mSuite.Add(New SuiteMots(Me, Txt))
        Interligne = 14
        ReadSuitePos = 0
    End Sub
#End Region

#Region "AddSuite"
    Public Function AddSuite() As SuiteMots
        AddSuite = New SuiteMots(Me)
        mSuite.Add(AddSuite)
    End Function

    Public Function AddSuite(ByVal Mot As String) As SuiteMots
        AddSuite = New SuiteMots(Me, Mot)
        mSuite.Add(AddSuite)
    End Function

    Public Function AddSuite(ByVal Mot As String, ByVal Styl As StyleTxt) As SuiteMots
        AddSuite = New SuiteMots(Me, Mot, Styl)
        mSuite.Add(AddSuite)
    End Function

    Public Function AddSuite(ByVal Mot As String, ByVal Pos As Point) As SuiteMots
        AddSuite = New SuiteMots(Me, Mot, Pos)
        mSuite.Add(AddSuite)
    End Function

    Public Function AddSuite(ByVal Mot As String, ByVal Pos As Point, ByVal Styl As StyleTxt) As SuiteMots
        AddSuite = New SuiteMots(Me, Mot, Pos, Styl)
        mSuite.Add(AddSuite)
    End Function
#End Region

#Region "ReadSuiteMots"
    Public Function ReadSuiteMots() As SuiteMots
        ' The position is increased before the return, so it points to the next run. Once it
        ' reaches the count, every later call returns Nothing until the position is set back to 0.
        If ReadSuitePos < mSuite.Count Then
            ReadSuitePos += 1
            Return mSuite(ReadSuitePos - 1)
        Else
            Return Nothing
        End If
    End Function
#End Region

End Class
