''' <summary>
''' Document window: the menus of the program around the global view of the document's groups.
''' </summary>
Public Class EazyRFDoc

    ''' <summary>
    ''' MajMenusUndo starts each menu item from this text, appends the command name looked up by its
    ''' number, then trims the end. With an empty look-up the item reads just the base text, and the
    ''' ampersand sets the access key.
    ''' </summary>
    Public Const UndoTexte As String = "&Undo"
    Public Const RedoTexte As String = "&Redo"

    ''' <summary>
    ''' Created in the constructor and hosted inside this window. Undo, Redo and add-group commands
    ''' are forwarded to it.
    ''' </summary>
    Public mGlobalForm As GlobalForm
    ''' <summary>
    ''' Stays Nothing until the multi-scene menu item first opens it. It is rebuilt once the form
    ''' has been disposed.
    ''' </summary>
    Public mMultiScenesForm As MultiScenesForm

    Public Sub New()
        InitializeComponent()
        ' mEazyRFDoc must be set before MajMenusUndo runs, because that method exits without
        ' touching the menus while it is Nothing.
        mGlobalForm = New GlobalForm
        mGlobalForm.mEazyRFDoc = Me
        mGlobalForm.InterférencesFrm.mEazyRFDoc = Me
        ' TopLevel must be False before the form is added to Controls, because Windows Forms
        ' refuses to parent a top-level form.
        mGlobalForm.TopLevel = False
        mGlobalForm.FormBorderStyle = FormBorderStyle.None
        mGlobalForm.Dock = DockStyle.Fill
        Me.Controls.Add(mGlobalForm)
        mGlobalForm.BringToFront()
        mGlobalForm.Show()
        mGlobalForm.MajMenusUndo()
        ' The channel selections saved by the options page come back at the start.
        Using Page As New CanauxTV
            Page.InitialiserEtatCanaux()
        End Using
    End Sub

    Private Sub UndoMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UndoMenuItem.Click
        ' Commands are ignored while SetBusy(True) is in effect.
        If mGlobalForm.Busy Then Exit Sub
        mGlobalForm.UndoMenuItem_Click(sender, e)
        MajMultiScenes()
    End Sub

    Private Sub RedoMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RedoMenuItem.Click
        If mGlobalForm.Busy Then Exit Sub
        mGlobalForm.RedoMenuItem_Click(sender, e)
        MajMultiScenes()
    End Sub

    ''' <summary>An open multi-scene view follows what the document's commands changed.</summary>
    Friend Sub MajMultiScenes()
        If mMultiScenesForm IsNot Nothing AndAlso Not mMultiScenesForm.IsDisposed Then mMultiScenesForm.MajDepuisDocument()
    End Sub

    Private Sub AjouterGroupeMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AjouterGroupeMenuItem.Click
        If mGlobalForm.Busy Then Exit Sub
        mGlobalForm.AjouterGroupe()
        MajMultiScenes()
    End Sub

    Private Sub RapportMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RapportMenuItem.Click
        ' The default RapportForm instance is reused, so mGlobalForm is assigned again before
        ' every modal show.
        My.Forms.RapportForm.mGlobalForm = mGlobalForm
        My.Forms.RapportForm.ShowDialog(Me)
    End Sub

    Private Sub FichiersPdfMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FichiersPdfMenuItem.Click
        My.Forms.FichiersPdfForm.Show()
        My.Forms.FichiersPdfForm.Activate()
    End Sub

    Private Sub MultiScenesMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MultiScenesMenuItem.Click
        ' One multi-scene view per document. The view is reused while alive and wired to this
        ' document's data when it is created.
        If mMultiScenesForm Is Nothing OrElse mMultiScenesForm.IsDisposed Then
            mMultiScenesForm = New MultiScenesForm
            mMultiScenesForm.mGlobalForm = mGlobalForm
            mMultiScenesForm.mEazyRFDoc = Me
            mMultiScenesForm.mEzRFData = mGlobalForm.mEzRFData
        End If
        mMultiScenesForm.Show()
        mMultiScenesForm.Activate()
    End Sub

    Private Sub InterferencesMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InterferencesMenuItem.Click
        mGlobalForm.InterférencesFrm.Show()
        mGlobalForm.InterférencesFrm.Activate()
    End Sub

    Private Sub ChTVMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChTVMenuItem.Click
        ' A new channel form opens on every click. mGlobalForm is set before Show because the
        ' channel display code reads mGlobalForm.CanauxTVLocal.
        Dim c As New ChTVForm
        c.mGlobalForm = mGlobalForm
        c.Show()
    End Sub

    Private Sub OptionsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OptionsMenuItem.Click
        Dim f As New OptionsForm
        f.mGlobalForm = mGlobalForm
        f.ShowDialog(Me)
    End Sub

    Private Sub QuitterMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles QuitterMenuItem.Click
        Me.Close()
    End Sub

End Class
