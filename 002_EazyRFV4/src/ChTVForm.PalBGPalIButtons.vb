Partial Public Class ChTVForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses. Assigning another button to one of
    ''' these fields moves those handlers to the new instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents CH30GrdBtnPalBG As RegisControlLibrary.RegisButton
    ''' <summary>
    ''' Fields are declared in no channel order (30, 38, 31, 32...), so their order says nothing
    ''' about layout. AfficherCanauxTV_PALI builds its slot array by looking up names in
    ''' CanauxTVPALIButtonsPan.Controls and casting to GradientButton, not through fields like
    ''' these.
    ''' </summary>
    Friend WithEvents CH38GrdBtnPalBG As RegisControlLibrary.RegisButton
    Friend WithEvents CH31GrdBtnPalBG As RegisControlLibrary.RegisButton
    Friend WithEvents CH32GrdBtnPalBG As RegisControlLibrary.RegisButton
    Friend WithEvents CH36GrdBtnPalBG As RegisControlLibrary.RegisButton
    Friend WithEvents CH26GrdBtnPalBG As RegisControlLibrary.RegisButton
    Friend WithEvents CH35GrdBtnPalBG As RegisControlLibrary.RegisButton
    Friend WithEvents CH33GrdBtnPalBG As RegisControlLibrary.RegisButton
    Friend WithEvents CH34GrdBtnPalBG As RegisControlLibrary.RegisButton
    ''' <summary>
    ''' The blocking applied in AfficherCanauxTV_PALI reads CurrentBloquerCanauxPALI, not this check
    ''' box's Checked state.
    ''' </summary>
    Friend WithEvents Chk_BloquerCanauxPALI As System.Windows.Forms.CheckBox
    Friend WithEvents CliquezANLabelPALI As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' The same channel numbers appear again here and in the SECAM L set as separate fields. A
    ''' channel number alone never picks one button; the grid suffix (PalBG, PalI, SecamL) is needed
    ''' too.
    ''' </summary>
    Friend WithEvents CH02GrdBtnPalI As RegisControlLibrary.RegisButton
    ''' <summary>
    ''' Low and high channel numbers are interleaved below, with CH19 placed out of sequence. In
    ''' CanauxTVPALIChkBox a channel sits at slot channel minus 2, so CH02 is slot 0 and CH19 is
    ''' slot 17.
    ''' </summary>
    Friend WithEvents CH19GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH03GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH04GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH05GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH61GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH06GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH60GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH07GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH59GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH08GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH58GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH09GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH57GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH10GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH56GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH11GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH55GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH12GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH54GrdBtnPalI As RegisControlLibrary.RegisButton
    ''' <summary>
    ''' Channel 13 is slot 11, below 19, so only the selection loop in AfficherCanauxTV_PALI ever
    ''' shows or ticks this button.
    ''' </summary>
    Friend WithEvents CH13GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH53GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH14GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH52GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH15GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH51GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH16GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH50GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH17GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH49GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH18GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH48GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH20GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH47GrdBtnPalI As RegisControlLibrary.RegisButton
    ''' <summary>
    ''' Channel 21 is slot 19, the first slot the CanauxListe refresh and the local-channels pass
    ''' touch.
    ''' </summary>
    Friend WithEvents CH21GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH46GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH22GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH45GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH23GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH44GrdBtnPalI As RegisControlLibrary.RegisButton
    Friend WithEvents CH24GrdBtnPalI As RegisControlLibrary.RegisButton
End Class
