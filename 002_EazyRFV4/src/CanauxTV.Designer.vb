Partial Class CanauxTV
    Inherits System.Windows.Forms.Form

    Public CanauxTVChkBox() As RegisControlLibrary.GradientButton
    Public CanauxTVPALBGChkBox() As RegisControlLibrary.GradientButton
    Public CanauxTVPALIChkBox() As RegisControlLibrary.GradientButton
    Public CanauxTVSECAMLChkBox() As RegisControlLibrary.GradientButton
End Class
