Partial Class ChTVForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents CH02GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH03GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH04GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH05GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH06GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH07GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH08GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH09GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH10GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH11GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH12GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH13GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH14GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH15GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH16GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH17GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH18GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH19GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents RadioActivityLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityPublicLabel As System.Windows.Forms.Label
    Friend WithEvents CliquezANLabelNTSC As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CH69GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH68GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH67GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH66GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH65GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH64GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH63GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH62GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH61GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH60GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH59GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH58GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH57GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH56GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH55GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH54GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH53GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH52GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH51GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH50GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH49GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH48GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH47GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH46GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH45GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH44GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH43GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH42GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH41GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH40GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH39GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH38GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH37GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH36GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH35GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH34GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH33GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH32GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH31GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH30GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH29GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH28GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH27GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH26GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH25GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH24GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH23GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH22GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH21GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents CH20GrdBtn As RegisControlLibrary.GradientButton
    Friend WithEvents OnOk As System.Windows.Forms.Button
    Friend WithEvents OnCancel As System.Windows.Forms.Button
    Friend WithEvents Btn_CanauxLocaux2 As System.Windows.Forms.Button
    Friend WithEvents Btn_CanauxLocaux1 As System.Windows.Forms.Button
    Friend WithEvents Chk_TousLesCanaux As System.Windows.Forms.CheckBox
    Friend WithEvents LabelFichierLocal As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CH37GrdBtnSecamL As RegisControlLibrary.GradientButton
    Friend WithEvents CH37GrdBtnPalI As RegisControlLibrary.GradientButton
    Friend WithEvents CH37GrdBtnPalBG As RegisControlLibrary.GradientButton
    Friend WithEvents Chk_DuplexGap10MHzSECAML As System.Windows.Forms.CheckBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents InfosOptions As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TagWin As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox_PALBG As MyControls.MyGroupBox
    Friend WithEvents Chk_BloquerCanauxPALBG As System.Windows.Forms.CheckBox
    Friend WithEvents CliquezANLabelPALBG As System.Windows.Forms.Label
    Friend WithEvents GroupBox_NTSC As MyControls.MyGroupBox
    Friend WithEvents Chk_BloquerCanauxNTSC As System.Windows.Forms.CheckBox
    Friend WithEvents CH02GrdBtnPalBG As RegisControlLibrary.GradientButton
    Friend WithEvents CH19GrdBtnPalBG As RegisControlLibrary.GradientButton
    Friend WithEvents CH03GrdBtnPalBG As RegisControlLibrary.GradientButton
    Friend WithEvents CH04GrdBtnPalBG As RegisControlLibrary.GradientButton
    Friend WithEvents CH05GrdBtnPalBG As RegisControlLibrary.GradientButton
    Friend WithEvents CH61GrdBtnPalBG As RegisControlLibrary.GradientButton
    Friend WithEvents CH06GrdBtnPalBG As RegisControlLibrary.GradientButton
    Friend WithEvents CH60GrdBtnPalBG As RegisControlLibrary.GradientButton

    Friend WithEvents CanauxTVNTSCButtonsPan As System.Windows.Forms.Panel
    Friend WithEvents CanauxTVPALBGButtonsPan As System.Windows.Forms.Panel
    Friend WithEvents CanauxTVPALIButtonsPan As System.Windows.Forms.Panel
    Friend WithEvents CanauxTVSECAMLButtonsPan As System.Windows.Forms.Panel
    Friend WithEvents GroupBox_PALI As MyControls.MyGroupBox
    Friend WithEvents Chk_OptionNTSC1 As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_OptionNTSC2 As System.Windows.Forms.CheckBox
    Friend WithEvents VerrouChkBox As System.Windows.Forms.CheckBox
    Friend WithEvents Panel_Options As System.Windows.Forms.Panel
    Friend WithEvents CanauxLocauxBtn As System.Windows.Forms.Button
    Friend WithEvents Btn_CanauxLocaux4 As System.Windows.Forms.Button

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
        ReDim CanauxTVChkBox(67)
        ReDim CanauxTVPALBGChkBox(59)
        ReDim CanauxTVPALIChkBox(59)
        ReDim CanauxTVSECAMLChkBox(67)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Btn_NTSC = New RegisControlLibrary.TextButton()
        Me.Btn_PALBG = New RegisControlLibrary.TextButton()
        Me.Btn_PALI = New RegisControlLibrary.TextButton()
        Me.Btn_SECAML = New RegisControlLibrary.TextButton()
        Me.StandardVideoLbl = New RegisControlLibrary.TextBand()
        Me.CanauxTVNTSCButtonsPan = New System.Windows.Forms.Panel()
        Me.GroupBox_NTSC = New MyControls.MyGroupBox()
        Me.Chk_BloquerCanauxNTSC = New System.Windows.Forms.CheckBox()
        Me.Chk_OptionNTSC1 = New System.Windows.Forms.CheckBox()
        Me.Chk_OptionNTSC2 = New System.Windows.Forms.CheckBox()
        Me.CanauxTVPALBGButtonsPan = New System.Windows.Forms.Panel()
        Me.GroupBox_PALBG = New MyControls.MyGroupBox()
        Me.Chk_BloquerCanauxPALBG = New System.Windows.Forms.CheckBox()
        Me.CanauxTVPALIButtonsPan = New System.Windows.Forms.Panel()
        Me.GroupBox_PALI = New MyControls.MyGroupBox()
        Me.Chk_BloquerCanauxPALI = New System.Windows.Forms.CheckBox()
        Me.CanauxTVSECAMLButtonsPan = New System.Windows.Forms.Panel()
        Me.GroupBox_SECAML = New MyControls.MyGroupBox()
        Me.Chk_BloquerCanauxSECAML = New System.Windows.Forms.CheckBox()
        Me.Chk_DuplexGapSECAML = New System.Windows.Forms.CheckBox()
        Me.Chk_DuplexGap10MHzSECAML = New System.Windows.Forms.CheckBox()
        Me.Chk_BloquerCanauxSECAML700 = New System.Windows.Forms.CheckBox()
        Me.Chk_DuplexGapSECAML700 = New System.Windows.Forms.CheckBox()
        Me.Panel_Options = New System.Windows.Forms.Panel()
        Me.CanauxLocauxBtn = New System.Windows.Forms.Button()
        Me.Chk_TousLesCanaux = New System.Windows.Forms.CheckBox()
        Me.VerrouChkBox = New System.Windows.Forms.CheckBox()
        Me.Btn_CanauxLocaux1 = New System.Windows.Forms.Button()
        Me.Btn_CanauxLocaux2 = New System.Windows.Forms.Button()
        Me.Btn_CanauxLocaux3 = New System.Windows.Forms.Button()
        Me.Btn_CanauxLocaux4 = New System.Windows.Forms.Button()
        Me.LabelFichierLocal = New System.Windows.Forms.Label()
        Me.OnOk = New System.Windows.Forms.Button()
        Me.OnCancel = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.InfosOptions = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TagWin = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CH02GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 2)
        Me.CH03GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 3)
        Me.CH04GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 4)
        Me.CH05GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 5)
        Me.CH06GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 6)
        Me.CH07GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 7)
        Me.CH08GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 8)
        Me.CH09GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 9)
        Me.CH10GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 10)
        Me.CH11GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 11)
        Me.CH12GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 12)
        Me.CH13GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 13)
        Me.CH14GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 14)
        Me.CH15GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 15)
        Me.CH16GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 16)
        Me.CH17GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 17)
        Me.CH18GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 18)
        Me.CH19GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 19)
        Me.CH20GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 20)
        Me.CH21GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 21)
        Me.CH22GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 22)
        Me.CH23GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 23)
        Me.CH24GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 24)
        Me.CH25GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 25)
        Me.CH26GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 26)
        Me.CH27GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 27)
        Me.CH28GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 28)
        Me.CH29GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 29)
        Me.CH30GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 30)
        Me.CH31GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 31)
        Me.CH32GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 32)
        Me.CH33GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 33)
        Me.CH34GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 34)
        Me.CH35GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 35)
        Me.CH36GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 36)
        Me.CH37GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 37)
        Me.CH38GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 38)
        Me.CH39GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 39)
        Me.CH40GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 40)
        Me.CH41GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 41)
        Me.CH42GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 42)
        Me.CH43GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 43)
        Me.CH44GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 44)
        Me.CH45GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 45)
        Me.CH46GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 46)
        Me.CH47GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 47)
        Me.CH48GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 48)
        Me.CH49GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 49)
        Me.CH50GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 50)
        Me.CH51GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 51)
        Me.CH52GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 52)
        Me.CH53GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 53)
        Me.CH54GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 54)
        Me.CH55GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 55)
        Me.CH56GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 56)
        Me.CH57GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 57)
        Me.CH58GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 58)
        Me.CH59GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 59)
        Me.CH60GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 60)
        Me.CH61GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 61)
        Me.CH62GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 62)
        Me.CH63GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 63)
        Me.CH64GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 64)
        Me.CH65GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 65)
        Me.CH66GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 66)
        Me.CH67GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 67)
        Me.CH68GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 68)
        Me.CH69GrdBtn = Me.BoutonCanal(Me.CanauxTVNTSCButtonsPan, 69)
        Me.CH02GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 2)
        Me.CH03GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 3)
        Me.CH04GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 4)
        Me.CH05GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 5)
        Me.CH06GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 6)
        Me.CH19GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 19)
        Me.CH26GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 26, New RegisControlLibrary.RegisButton())
        Me.CH30GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 30, New RegisControlLibrary.RegisButton())
        Me.CH31GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 31, New RegisControlLibrary.RegisButton())
        Me.CH32GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 32, New RegisControlLibrary.RegisButton())
        Me.CH33GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 33, New RegisControlLibrary.RegisButton())
        Me.CH34GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 34, New RegisControlLibrary.RegisButton())
        Me.CH35GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 35, New RegisControlLibrary.RegisButton())
        Me.CH36GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 36, New RegisControlLibrary.RegisButton())
        Me.CH37GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 37)
        Me.CH38GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 38, New RegisControlLibrary.RegisButton())
        Me.CH60GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 60)
        Me.CH61GrdBtnPalBG = Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, 61)
        Me.CH02GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 2, New RegisControlLibrary.RegisButton())
        Me.CH03GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 3, New RegisControlLibrary.RegisButton())
        Me.CH04GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 4, New RegisControlLibrary.RegisButton())
        Me.CH05GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 5, New RegisControlLibrary.RegisButton())
        Me.CH06GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 6, New RegisControlLibrary.RegisButton())
        Me.CH07GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 7, New RegisControlLibrary.RegisButton())
        Me.CH08GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 8, New RegisControlLibrary.RegisButton())
        Me.CH09GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 9, New RegisControlLibrary.RegisButton())
        Me.CH10GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 10, New RegisControlLibrary.RegisButton())
        Me.CH11GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 11, New RegisControlLibrary.RegisButton())
        Me.CH12GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 12, New RegisControlLibrary.RegisButton())
        Me.CH13GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 13, New RegisControlLibrary.RegisButton())
        Me.CH14GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 14, New RegisControlLibrary.RegisButton())
        Me.CH15GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 15, New RegisControlLibrary.RegisButton())
        Me.CH16GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 16, New RegisControlLibrary.RegisButton())
        Me.CH17GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 17, New RegisControlLibrary.RegisButton())
        Me.CH18GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 18, New RegisControlLibrary.RegisButton())
        Me.CH19GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 19, New RegisControlLibrary.RegisButton())
        Me.CH20GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 20, New RegisControlLibrary.RegisButton())
        Me.CH21GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 21, New RegisControlLibrary.RegisButton())
        Me.CH22GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 22, New RegisControlLibrary.RegisButton())
        Me.CH23GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 23, New RegisControlLibrary.RegisButton())
        Me.CH24GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 24, New RegisControlLibrary.RegisButton())
        Me.CH25GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 25)
        Me.CH26GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 26)
        Me.CH27GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 27)
        Me.CH28GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 28)
        Me.CH29GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 29)
        Me.CH30GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 30)
        Me.CH31GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 31)
        Me.CH32GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 32)
        Me.CH33GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 33)
        Me.CH34GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 34)
        Me.CH35GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 35)
        Me.CH36GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 36)
        Me.CH37GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 37)
        Me.CH38GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 38)
        Me.CH39GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 39)
        Me.CH40GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 40)
        Me.CH41GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 41)
        Me.CH42GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 42)
        Me.CH43GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 43)
        Me.CH44GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 44, New RegisControlLibrary.RegisButton())
        Me.CH45GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 45, New RegisControlLibrary.RegisButton())
        Me.CH46GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 46, New RegisControlLibrary.RegisButton())
        Me.CH47GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 47, New RegisControlLibrary.RegisButton())
        Me.CH48GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 48, New RegisControlLibrary.RegisButton())
        Me.CH49GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 49, New RegisControlLibrary.RegisButton())
        Me.CH50GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 50, New RegisControlLibrary.RegisButton())
        Me.CH51GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 51, New RegisControlLibrary.RegisButton())
        Me.CH52GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 52, New RegisControlLibrary.RegisButton())
        Me.CH53GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 53, New RegisControlLibrary.RegisButton())
        Me.CH54GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 54, New RegisControlLibrary.RegisButton())
        Me.CH55GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 55, New RegisControlLibrary.RegisButton())
        Me.CH56GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 56, New RegisControlLibrary.RegisButton())
        Me.CH57GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 57, New RegisControlLibrary.RegisButton())
        Me.CH58GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 58, New RegisControlLibrary.RegisButton())
        Me.CH59GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 59, New RegisControlLibrary.RegisButton())
        Me.CH60GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 60, New RegisControlLibrary.RegisButton())
        Me.CH61GrdBtnPalI = Me.BoutonCanal(Me.CanauxTVPALIButtonsPan, 61, New RegisControlLibrary.RegisButton())
        Me.CH02GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 2)
        Me.CH03GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 3)
        Me.CH04GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 4)
        Me.CH05GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 5)
        Me.CH06GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 6)
        Me.CH07GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 7)
        Me.CH08GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 8)
        Me.CH09GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 9)
        Me.CH10GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 10)
        Me.CH11GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 11)
        Me.CH12GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 12)
        Me.CH13GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 13)
        Me.CH14GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 14)
        Me.CH15GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 15)
        Me.CH16GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 16)
        Me.CH17GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 17)
        Me.CH18GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 18)
        Me.CH19GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 19)
        Me.CH20GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 20)
        Me.CH21GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 21)
        Me.CH22GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 22)
        Me.CH23GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 23)
        Me.CH24GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 24)
        Me.CH25GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 25)
        Me.CH26GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 26)
        Me.CH27GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 27)
        Me.CH28GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 28)
        Me.CH29GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 29)
        Me.CH30GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 30)
        Me.CH31GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 31)
        Me.CH32GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 32)
        Me.CH33GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 33)
        Me.CH34GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 34)
        Me.CH35GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 35)
        Me.CH36GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 36)
        Me.CH37GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 37)
        Me.CH38GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 38)
        Me.CH39GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 39)
        Me.CH40GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 40)
        Me.CH41GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 41)
        Me.CH42GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 42)
        Me.CH43GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 43)
        Me.CH44GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 44)
        Me.CH45GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 45)
        Me.CH46GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 46)
        Me.CH47GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 47)
        Me.CH48GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 48)
        Me.CH49GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 49)
        Me.CH50GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 50)
        Me.CH51GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 51)
        Me.CH52GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 52)
        Me.CH53GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 53)
        Me.CH54GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 54)
        Me.CH55GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 55)
        Me.CH56GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 56)
        Me.CH57GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 57)
        Me.CH58GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 58)
        Me.CH59GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 59)
        Me.CH60GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 60)
        Me.CH61GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 61)
        Me.CH62GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 62)
        Me.CH63GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 63)
        Me.CH64GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 64)
        Me.CH65GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 65)
        Me.CH66GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 66)
        Me.CH67GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 67)
        Me.CH68GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 68)
        Me.CH69GrdBtnSecamL = Me.BoutonCanal(Me.CanauxTVSECAMLButtonsPan, 69)
        ' PAL B/G channels without a declared field.
        For Canal As Integer = 2 To 61
            If Not Me.CanauxTVPALBGButtonsPan.Controls.ContainsKey(CStr(Canal)) Then Me.BoutonCanal(Me.CanauxTVPALBGButtonsPan, Canal)
        Next
        Me.SuspendLayout()
        '
        'Btn_NTSC
        '
        Me.Btn_NTSC.Location = New System.Drawing.Point(21, 4)
        Me.Btn_NTSC.Name = "Btn_NTSC"
        Me.Btn_NTSC.Size = New System.Drawing.Size(90, 26)
        Me.Btn_NTSC.Text = "NTSC"
        '
        'Btn_PALBG
        '
        Me.Btn_PALBG.Location = New System.Drawing.Point(115, 4)
        Me.Btn_PALBG.Name = "Btn_PALBG"
        Me.Btn_PALBG.Size = New System.Drawing.Size(90, 26)
        Me.Btn_PALBG.Text = "PAL B/G"
        '
        'Btn_PALI
        '
        Me.Btn_PALI.Location = New System.Drawing.Point(209, 4)
        Me.Btn_PALI.Name = "Btn_PALI"
        Me.Btn_PALI.Size = New System.Drawing.Size(90, 26)
        Me.Btn_PALI.Text = "PAL I"
        '
        'Btn_SECAML
        '
        Me.Btn_SECAML.Location = New System.Drawing.Point(303, 4)
        Me.Btn_SECAML.Name = "Btn_SECAML"
        Me.Btn_SECAML.Size = New System.Drawing.Size(90, 26)
        Me.Btn_SECAML.Text = "SECAM L"
        '
        'StandardVideoLbl
        '
        Me.StandardVideoLbl.Location = New System.Drawing.Point(400, 4)
        Me.StandardVideoLbl.Name = "StandardVideoLbl"
        Me.StandardVideoLbl.Size = New System.Drawing.Size(421, 26)
        '
        'CanauxTVNTSCButtonsPan
        '
        Me.CanauxTVNTSCButtonsPan.Controls.Add(Me.GroupBox_NTSC)
        Me.CanauxTVNTSCButtonsPan.Location = New System.Drawing.Point(21, 34)
        Me.CanauxTVNTSCButtonsPan.Name = "CanauxTVNTSCButtonsPan"
        Me.CanauxTVNTSCButtonsPan.Size = New System.Drawing.Size(800, 395)
        '
        'GroupBox_NTSC
        '
        Me.GroupBox_NTSC.Controls.Add(Me.Chk_BloquerCanauxNTSC)
        Me.GroupBox_NTSC.Controls.Add(Me.Chk_OptionNTSC1)
        Me.GroupBox_NTSC.Controls.Add(Me.Chk_OptionNTSC2)
        Me.GroupBox_NTSC.Location = New System.Drawing.Point(0, 290)
        Me.GroupBox_NTSC.Name = "GroupBox_NTSC"
        Me.GroupBox_NTSC.Size = New System.Drawing.Size(190, 100)
        Me.GroupBox_NTSC.Text = "NTSC"
        '
        'Chk_BloquerCanauxNTSC
        '
        Me.Chk_BloquerCanauxNTSC.AutoSize = True
        Me.Chk_BloquerCanauxNTSC.Location = New System.Drawing.Point(8, 20)
        Me.Chk_BloquerCanauxNTSC.Name = "Chk_BloquerCanauxNTSC"
        Me.Chk_BloquerCanauxNTSC.Text = "Bloquer canaux"
        '
        'Chk_OptionNTSC1
        '
        Me.Chk_OptionNTSC1.AutoSize = True
        Me.Chk_OptionNTSC1.Location = New System.Drawing.Point(8, 44)
        Me.Chk_OptionNTSC1.Name = "Chk_OptionNTSC1"
        Me.Chk_OptionNTSC1.Text = "Option 1"
        '
        'Chk_OptionNTSC2
        '
        Me.Chk_OptionNTSC2.AutoSize = True
        Me.Chk_OptionNTSC2.Location = New System.Drawing.Point(8, 68)
        Me.Chk_OptionNTSC2.Name = "Chk_OptionNTSC2"
        Me.Chk_OptionNTSC2.Text = "Option 2"
        '
        'CanauxTVPALBGButtonsPan
        '
        Me.CanauxTVPALBGButtonsPan.Controls.Add(Me.GroupBox_PALBG)
        Me.CanauxTVPALBGButtonsPan.Location = New System.Drawing.Point(21, 34)
        Me.CanauxTVPALBGButtonsPan.Name = "CanauxTVPALBGButtonsPan"
        Me.CanauxTVPALBGButtonsPan.Size = New System.Drawing.Size(800, 395)
        '
        'GroupBox_PALBG
        '
        Me.GroupBox_PALBG.Controls.Add(Me.Chk_BloquerCanauxPALBG)
        Me.GroupBox_PALBG.Location = New System.Drawing.Point(0, 290)
        Me.GroupBox_PALBG.Name = "GroupBox_PALBG"
        Me.GroupBox_PALBG.Size = New System.Drawing.Size(190, 100)
        Me.GroupBox_PALBG.Text = "PAL B/G"
        '
        'Chk_BloquerCanauxPALBG
        '
        Me.Chk_BloquerCanauxPALBG.AutoSize = True
        Me.Chk_BloquerCanauxPALBG.Location = New System.Drawing.Point(8, 20)
        Me.Chk_BloquerCanauxPALBG.Name = "Chk_BloquerCanauxPALBG"
        Me.Chk_BloquerCanauxPALBG.Text = "Bloquer canaux"
        '
        'CanauxTVPALIButtonsPan
        '
        Me.CanauxTVPALIButtonsPan.Controls.Add(Me.GroupBox_PALI)
        Me.CanauxTVPALIButtonsPan.Location = New System.Drawing.Point(21, 34)
        Me.CanauxTVPALIButtonsPan.Name = "CanauxTVPALIButtonsPan"
        Me.CanauxTVPALIButtonsPan.Size = New System.Drawing.Size(800, 395)
        '
        'GroupBox_PALI
        '
        Me.GroupBox_PALI.Controls.Add(Me.Chk_BloquerCanauxPALI)
        Me.GroupBox_PALI.Location = New System.Drawing.Point(0, 290)
        Me.GroupBox_PALI.Name = "GroupBox_PALI"
        Me.GroupBox_PALI.Size = New System.Drawing.Size(190, 100)
        Me.GroupBox_PALI.Text = "PAL I"
        '
        'Chk_BloquerCanauxPALI
        '
        Me.Chk_BloquerCanauxPALI.AutoSize = True
        Me.Chk_BloquerCanauxPALI.Location = New System.Drawing.Point(8, 20)
        Me.Chk_BloquerCanauxPALI.Name = "Chk_BloquerCanauxPALI"
        Me.Chk_BloquerCanauxPALI.Text = "Bloquer canaux"
        '
        'CanauxTVSECAMLButtonsPan
        '
        Me.CanauxTVSECAMLButtonsPan.Controls.Add(Me.GroupBox_SECAML)
        Me.CanauxTVSECAMLButtonsPan.Location = New System.Drawing.Point(21, 34)
        Me.CanauxTVSECAMLButtonsPan.Name = "CanauxTVSECAMLButtonsPan"
        Me.CanauxTVSECAMLButtonsPan.Size = New System.Drawing.Size(800, 395)
        '
        'GroupBox_SECAML
        '
        Me.GroupBox_SECAML.Controls.Add(Me.Chk_BloquerCanauxSECAML)
        Me.GroupBox_SECAML.Controls.Add(Me.Chk_DuplexGapSECAML)
        Me.GroupBox_SECAML.Controls.Add(Me.Chk_DuplexGap10MHzSECAML)
        Me.GroupBox_SECAML.Controls.Add(Me.Chk_BloquerCanauxSECAML700)
        Me.GroupBox_SECAML.Controls.Add(Me.Chk_DuplexGapSECAML700)
        Me.GroupBox_SECAML.Location = New System.Drawing.Point(0, 290)
        Me.GroupBox_SECAML.Name = "GroupBox_SECAML"
        Me.GroupBox_SECAML.Size = New System.Drawing.Size(334, 100)
        Me.GroupBox_SECAML.Text = "SECAM L"
        '
        'Chk_BloquerCanauxSECAML
        '
        Me.Chk_BloquerCanauxSECAML.AutoSize = True
        Me.Chk_BloquerCanauxSECAML.Location = New System.Drawing.Point(8, 20)
        Me.Chk_BloquerCanauxSECAML.Name = "Chk_BloquerCanauxSECAML"
        Me.Chk_BloquerCanauxSECAML.Text = "Bloquer canaux"
        '
        'Chk_DuplexGapSECAML
        '
        Me.Chk_DuplexGapSECAML.AutoSize = True
        Me.Chk_DuplexGapSECAML.Location = New System.Drawing.Point(8, 44)
        Me.Chk_DuplexGapSECAML.Name = "Chk_DuplexGapSECAML"
        Me.Chk_DuplexGapSECAML.Text = "Duplex gap"
        '
        'Chk_DuplexGap10MHzSECAML
        '
        Me.Chk_DuplexGap10MHzSECAML.AutoSize = True
        Me.Chk_DuplexGap10MHzSECAML.Location = New System.Drawing.Point(8, 68)
        Me.Chk_DuplexGap10MHzSECAML.Name = "Chk_DuplexGap10MHzSECAML"
        Me.Chk_DuplexGap10MHzSECAML.Text = "Duplex gap 10 MHz"
        '
        'Chk_BloquerCanauxSECAML700
        '
        Me.Chk_BloquerCanauxSECAML700.AutoSize = True
        Me.Chk_BloquerCanauxSECAML700.Location = New System.Drawing.Point(170, 20)
        Me.Chk_BloquerCanauxSECAML700.Name = "Chk_BloquerCanauxSECAML700"
        Me.Chk_BloquerCanauxSECAML700.Text = "Bloquer 700"
        '
        'Chk_DuplexGapSECAML700
        '
        Me.Chk_DuplexGapSECAML700.AutoSize = True
        Me.Chk_DuplexGapSECAML700.Location = New System.Drawing.Point(170, 44)
        Me.Chk_DuplexGapSECAML700.Name = "Chk_DuplexGapSECAML700"
        Me.Chk_DuplexGapSECAML700.Text = "Duplex gap 700"
        '
        'Panel_Options
        '
        Me.Panel_Options.Controls.Add(Me.CanauxLocauxBtn)
        Me.Panel_Options.Location = New System.Drawing.Point(21, 436)
        Me.Panel_Options.Name = "Panel_Options"
        Me.Panel_Options.Size = New System.Drawing.Size(160, 30)
        '
        'CanauxLocauxBtn
        '
        Me.CanauxLocauxBtn.Location = New System.Drawing.Point(0, 0)
        Me.CanauxLocauxBtn.Name = "CanauxLocauxBtn"
        Me.CanauxLocauxBtn.Size = New System.Drawing.Size(150, 26)
        Me.CanauxLocauxBtn.Text = "Canaux locaux"
        '
        'Chk_TousLesCanaux
        '
        Me.Chk_TousLesCanaux.AutoSize = True
        Me.Chk_TousLesCanaux.Location = New System.Drawing.Point(200, 440)
        Me.Chk_TousLesCanaux.Name = "Chk_TousLesCanaux"
        Me.Chk_TousLesCanaux.Text = "Tous les canaux"
        '
        'VerrouChkBox
        '
        Me.VerrouChkBox.AutoSize = True
        Me.VerrouChkBox.Location = New System.Drawing.Point(360, 440)
        Me.VerrouChkBox.Name = "VerrouChkBox"
        Me.VerrouChkBox.Text = "Verrouiller"
        '
        'Btn_CanauxLocaux1
        '
        Me.Btn_CanauxLocaux1.Location = New System.Drawing.Point(21, 474)
        Me.Btn_CanauxLocaux1.Name = "Btn_CanauxLocaux1"
        Me.Btn_CanauxLocaux1.Size = New System.Drawing.Size(100, 26)
        Me.Btn_CanauxLocaux1.Text = "Ouvrir"
        '
        'Btn_CanauxLocaux2
        '
        Me.Btn_CanauxLocaux2.Location = New System.Drawing.Point(125, 474)
        Me.Btn_CanauxLocaux2.Name = "Btn_CanauxLocaux2"
        Me.Btn_CanauxLocaux2.Size = New System.Drawing.Size(100, 26)
        Me.Btn_CanauxLocaux2.Text = "Enregistrer"
        '
        'Btn_CanauxLocaux3
        '
        Me.Btn_CanauxLocaux3.Location = New System.Drawing.Point(229, 474)
        Me.Btn_CanauxLocaux3.Name = "Btn_CanauxLocaux3"
        Me.Btn_CanauxLocaux3.Size = New System.Drawing.Size(100, 26)
        Me.Btn_CanauxLocaux3.Text = "Noms"
        '
        'Btn_CanauxLocaux4
        '
        Me.Btn_CanauxLocaux4.Location = New System.Drawing.Point(333, 474)
        Me.Btn_CanauxLocaux4.Name = "Btn_CanauxLocaux4"
        Me.Btn_CanauxLocaux4.Size = New System.Drawing.Size(100, 26)
        Me.Btn_CanauxLocaux4.Text = ""
        Me.Btn_CanauxLocaux4.Visible = False
        '
        'LabelFichierLocal
        '
        Me.LabelFichierLocal.AutoSize = True
        Me.LabelFichierLocal.Location = New System.Drawing.Point(340, 480)
        Me.LabelFichierLocal.Name = "LabelFichierLocal"
        '
        'OnOk
        '
        Me.OnOk.Location = New System.Drawing.Point(625, 474)
        Me.OnOk.Name = "OnOk"
        Me.OnOk.Size = New System.Drawing.Size(96, 26)
        Me.OnOk.Text = "OK"
        '
        'OnCancel
        '
        Me.OnCancel.Location = New System.Drawing.Point(725, 474)
        Me.OnCancel.Name = "OnCancel"
        Me.OnCancel.Size = New System.Drawing.Size(96, 26)
        Me.OnCancel.Text = "Annuler"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfosOptions, Me.TagWin})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'InfosOptions
        '
        Me.InfosOptions.Name = "InfosOptions"
        '
        'TagWin
        '
        Me.TagWin.Name = "TagWin"
        '
        'ChTVForm
        '
        Me.ClientSize = New System.Drawing.Size(842, 532)
        Me.Controls.Add(Me.Btn_NTSC)
        Me.Controls.Add(Me.Btn_PALBG)
        Me.Controls.Add(Me.Btn_PALI)
        Me.Controls.Add(Me.Btn_SECAML)
        Me.Controls.Add(Me.StandardVideoLbl)
        Me.Controls.Add(Me.CanauxTVNTSCButtonsPan)
        Me.Controls.Add(Me.CanauxTVPALBGButtonsPan)
        Me.Controls.Add(Me.CanauxTVPALIButtonsPan)
        Me.Controls.Add(Me.CanauxTVSECAMLButtonsPan)
        Me.Controls.Add(Me.Panel_Options)
        Me.Controls.Add(Me.Chk_TousLesCanaux)
        Me.Controls.Add(Me.VerrouChkBox)
        Me.Controls.Add(Me.Btn_CanauxLocaux1)
        Me.Controls.Add(Me.Btn_CanauxLocaux2)
        Me.Controls.Add(Me.Btn_CanauxLocaux3)
        Me.Controls.Add(Me.Btn_CanauxLocaux4)
        Me.Controls.Add(Me.LabelFichierLocal)
        Me.Controls.Add(Me.OnOk)
        Me.Controls.Add(Me.OnCancel)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "ChTVForm"
        Me.Text = "Canaux TV"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Lays out the button of channel Canal in its channel panel, twelve to a row, under the name
    ''' the display routine looks it up by, its Click wired to CanauxTVChkBox_Click.
    ''' </summary>
    Private Function BoutonCanal(ByVal Panneau As Control, ByVal Canal As Integer, Optional ByVal Bouton As RegisControlLibrary.GradientButton = Nothing) As RegisControlLibrary.GradientButton
        If Bouton Is Nothing Then Bouton = New RegisControlLibrary.GradientButton()
        If Panneau Is Me.CanauxTVNTSCButtonsPan Then
            Bouton.Name = "CH" & Format(Canal, "00") & "GrdBtn"
        ElseIf Panneau Is Me.CanauxTVSECAMLButtonsPan And Canal >= 10 Then
            Bouton.Name = "btn_ChTV_" & Canal & "_A"
        Else
            Bouton.Name = CStr(Canal)
        End If
        Bouton.LabelStr1 = CStr(Canal)
        Bouton.Location = New System.Drawing.Point(4 + ((Canal - 2) Mod 12) * 64, 4 + ((Canal - 2) \ 12) * 46)
        Bouton.Size = New System.Drawing.Size(60, 42)
        AddHandler Bouton.Click, AddressOf Me.CanauxTVChkBox_Click
        Panneau.Controls.Add(Bouton)
        Return Bouton
    End Function
End Class
