''' <summary>
''' Drives the options dialog's TV channel page through a save and a reload, and checks the
''' CanauxXXX.txt files it writes and the settings it stores. Each test instance makes its own
''' temporary folder the current directory in the constructor, and Dispose restores the old
''' directory and deletes the folder, so files from one test never reach another. Ouvrir shows a
''' fresh OptionsForm tied to a new GlobalForm and pumps messages. Bouton finds a channel button on
''' a panel by control name. Shared GlobalVariables and My.Settings values are set before Ouvrir,
''' because the asserts on the freshly opened page depend on them.
''' </summary>
Public Class CanauxTVTests
    Implements IDisposable

    ''' <summary>
    ''' The "N" format gives 32 hex digits with no hyphens, so each instance gets a distinct folder
    ''' name.
    ''' </summary>
    Private ReadOnly mDossier As String = IO.Path.Combine(IO.Path.GetTempPath(), "CanauxTVTests" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Captured at construction so that Dispose can put it back, since the current directory is
    ''' process-wide.
    ''' </summary>
    Private ReadOnly mAncien As String = Environment.CurrentDirectory

    Public Sub New()
        ' The page writes and reads its CanauxXXX.txt files in the working directory.
        IO.Directory.CreateDirectory(mDossier)
        Environment.CurrentDirectory = mDossier
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' This is restored before the delete, because a folder that is still the current directory
        ' cannot be removed.
        Environment.CurrentDirectory = mAncien
        ' The recursive delete also removes the channel .txt files that the page wrote.
        IO.Directory.Delete(mDossier, True)
    End Sub

    Private Shared Function Ouvrir() As OptionsForm
        Dim f As New OptionsForm
        f.mGlobalForm = New GlobalForm
        f.Show()
        ' The 50 ms pump lets the show and load events run before the caller asserts on the page.
        Pomper(50)
        Return f
    End Function

    Private Shared Function Bouton(ByVal Panneau As Control, ByVal Nom As String) As RegisControlLibrary.GradientButton
        ' The lookup is by name among the panel's direct children; an absent name gives Nothing.
        Return CType(Panneau.Controls(Nom), RegisControlLibrary.GradientButton)
    End Function

    <Fact>
    Public Sub SavedSecamLOptionsAndChannelsComeBackOnNextLoad()
        EazyRF_V4.My.MySettings.Default.StandardVideo = StandardVideo.SECAML
        GlobalVariables.BloquerCanauxSECAML = False
        GlobalVariables.DuplexGapSECAML = False
        GlobalVariables.DuplexGap10MHzSECAML = False
        ' The SECAM L 700 band is not offered, so its stored options must survive a save.
        GlobalVariables.BloquerCanauxSECAML700 = True
        GlobalVariables.DuplexGapSECAML700 = False

        Dim f As OptionsForm = Ouvrir()
        Dim p As CanauxTV = f.PageCanauxTV
        Assert.True(p.PanelSECAML.Visible)
        Assert.False(p.PanelNTSC.Visible)
        Assert.True(p.BtnSECAML.Selected)
        Assert.False(p.CheckDuplexGap10MHzSECAML.Enabled)
        p.CheckBloquerSECAML.Checked = True
        p.CheckDuplexGapSECAML.Checked = True
        ' The 10 MHz box follows the duplex gap, not its own value.
        Assert.True(p.CheckDuplexGap10MHzSECAML.Enabled)
        ' Ticks the CH30 button by setting its first image flag directly.
        Bouton(p.PanelCanauxSECAML, "CH30GrdBtnSecamL").mImagesList(0).ImageDsp = True
        p.OnSave.PerformClick()
        f.Close()

        Dim Lignes() As String = IO.File.ReadAllLines("CanauxSECAML.txt")
        Assert.Equal(197, Lignes.Length)
        ' Channels take three lines each, so entries 27 to 29 are the tenth triple: channel 30,
        ' ticked, then 1.
        Assert.Equal({"30", "True", "1"}, Lignes.Skip(27).Take(3))
        ' Block, duplex gap, 10 MHz gap after the 49 triples; the 700 options last.
        Assert.Equal({"True", "True", "False"}, Lignes.Skip(147).Take(3))
        Assert.Equal({"True", "False"}, Lignes.Skip(195))
        Assert.True(EazyRF_V4.My.MySettings.Default.BloquerCanauxSECAML700)

        f = Ouvrir()
        p = f.PageCanauxTV
        Assert.True(p.CheckBloquerSECAML.Checked)
        Assert.True(p.CheckDuplexGapSECAML.Checked)
        ' Saved unticked, the 10 MHz box can still be ticked while block and duplex gap are on.
        Assert.True(p.CheckDuplexGap10MHzSECAML.Enabled)
        Assert.True(Bouton(p.PanelCanauxSECAML, "CH30GrdBtnSecamL").mImagesList(0).ImageDsp)
        Assert.False(Bouton(p.PanelCanauxSECAML, "CH31GrdBtnSecamL").mImagesList(0).ImageDsp)
        f.Close()

        ' At the next start the saved ticks are the channels' selection, in the TV channels window too.
        GlobalVariables.CanauxSECAML(28).Selected = False
        Dim doc As New EazyRFDoc
        Assert.True(GlobalVariables.CanauxSECAML(28).Selected)
        doc.ChTVMenuItem.PerformClick()
        Dim tv As ChTVForm = Ouverte(Of ChTVForm)()
        Assert.True(tv.CanauxTVSECAMLChkBox(28).mImagesList(0).ImageDsp)
        tv.Dispose()
        doc.Dispose()
    End Sub

    <Fact>
    Public Sub PalBGFileSkipsChannels13To20AndChannelsWithoutButton()
        EazyRF_V4.My.MySettings.Default.StandardVideo = StandardVideo.PALBG
        GlobalVariables.BloquerCanauxPALBG = False
        ' Each tooltip is set to "N" plus the channel number, so the tooltip lines at the end of
        ' the file can be matched channel by channel.
        For Each c As CanalTV_PALBG_Item In GlobalVariables.CanauxPALBG
            c.TooltipText = "N" & c.Canal
        Next

        Dim f As OptionsForm = Ouvrir()
        Dim p As CanauxTV = f.PageCanauxTV
        Assert.True(p.PanelPALBG.Visible)
        ' Removing the CH05 button shows that a channel without a button is left out of the file.
        p.PanelCanauxPALBG.Controls.Remove(Bouton(p.PanelCanauxPALBG, "CH05GrdBtnPalBG"))
        p.CheckBloquerPALBG.Checked = True
        p.OnSave.PerformClick()
        f.Close()

        Dim Attendus As New List(Of Integer)
        ' The expected channels are 2 to 61 without 5 and without 13 to 20, so 60 − 1 − 8 = 51
        ' channels.
        For c As Integer = 2 To 61
            If c <> 5 And Not (c > 12 And c < 21) Then Attendus.Add(c)
        Next
        Dim Lignes() As String = IO.File.ReadAllLines("CanauxPALBG.txt")
        ' With 51 channels the file holds 153 triple lines, the block flag at index 153, then 51
        ' tooltips, which gives 51 × 4 + 1 = 205 lines.
        Assert.Equal(Attendus.Count * 4 + 1, Lignes.Length)
        ' The first line of each triple is the channel number.
        Assert.Equal(Attendus, Enumerable.Range(0, Attendus.Count).Select(Function(i) CInt(Lignes(i * 3))))
        Assert.Equal("True", Lignes(Attendus.Count * 3))
        Assert.Equal(Attendus.Select(Function(c) "N" & c), Lignes.Skip(Attendus.Count * 3 + 1))
        Assert.True(EazyRF_V4.My.MySettings.Default.BloquerCanauxPALBG)
    End Sub

End Class
