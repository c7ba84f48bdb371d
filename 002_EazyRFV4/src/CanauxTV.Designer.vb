Partial Class CanauxTV
    Inherits System.Windows.Forms.Form

    Public CanauxTVChkBox() As RegisControlLibrary.GradientButton
    Public CanauxTVPALBGChkBox() As RegisControlLibrary.GradientButton
    Public CanauxTVPALIChkBox() As RegisControlLibrary.GradientButton
    Public CanauxTVSECAMLChkBox() As RegisControlLibrary.GradientButton

    Friend WithEvents PanelNTSC As System.Windows.Forms.Panel
    Friend WithEvents PanelPALBG As System.Windows.Forms.Panel
    Friend WithEvents PanelPALI As System.Windows.Forms.Panel
    Friend WithEvents PanelSECAML As System.Windows.Forms.Panel
    Friend WithEvents PanelCanauxNTSC As MyControls.MyGroupBox
    Friend WithEvents CheckBloquerNTSC As System.Windows.Forms.CheckBox
    Friend WithEvents BtnOptionsCanaux As System.Windows.Forms.Button
    Public mGlobalForm As GlobalForm
    Private TooltipAide As DalraTec.Tooltip

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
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
        Me.BtnNTSC = New RegisControlLibrary.TextButton()
        Me.BtnPALBG = New RegisControlLibrary.TextButton()
        Me.BtnPALI = New RegisControlLibrary.TextButton()
        Me.BtnSECAML = New RegisControlLibrary.TextButton()
        Me.StandardTextBand = New RegisControlLibrary.TextBand()
        Me.PanelNTSC = New System.Windows.Forms.Panel()
        Me.PanelCanauxNTSC = New MyControls.MyGroupBox()
        Me.CheckBloquerNTSC = New System.Windows.Forms.CheckBox()
        Me.PanelPALBG = New System.Windows.Forms.Panel()
        Me.PanelCanauxPALBG = New MyControls.MyGroupBox()
        Me.CheckBloquerPALBG = New System.Windows.Forms.CheckBox()
        Me.PanelPALI = New System.Windows.Forms.Panel()
        Me.PanelCanauxPALI = New MyControls.MyGroupBox()
        Me.CheckBloquerPALI = New System.Windows.Forms.CheckBox()
        Me.PanelSECAML = New System.Windows.Forms.Panel()
        Me.PanelCanauxSECAML = New MyControls.MyGroupBox()
        Me.CheckBloquerSECAML = New System.Windows.Forms.CheckBox()
        Me.CheckDuplexGapSECAML = New System.Windows.Forms.CheckBox()
        Me.CheckDuplexGap10MHzSECAML = New System.Windows.Forms.CheckBox()
        Me.CheckBloquerSECAML700 = New System.Windows.Forms.CheckBox()
        Me.CheckDuplexGapSECAML700 = New System.Windows.Forms.CheckBox()
        Me.BtnOptionsCanaux = New System.Windows.Forms.Button()
        Me.OnSave = New System.Windows.Forms.Button()
        Me.OnCancel = New System.Windows.Forms.Button()
        Me.CH02GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 2)
        Me.CH03GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 3)
        Me.CH04GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 4)
        Me.CH05GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 5)
        Me.CH06GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 6)
        Me.CH07GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 7)
        Me.CH08GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 8)
        Me.CH09GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 9)
        Me.CH10GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 10)
        Me.CH11GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 11)
        Me.CH12GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 12)
        Me.CH13GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 13)
        Me.CH14GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 14)
        Me.CH15GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 15)
        Me.CH16GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 16)
        Me.CH17GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 17)
        Me.CH18GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 18)
        Me.CH19GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 19)
        Me.CH20GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 20)
        Me.CH21GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 21)
        Me.CH22GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 22)
        Me.CH23GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 23)
        Me.CH24GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 24)
        Me.CH25GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 25)
        Me.CH27GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 27)
        Me.CH28GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 28)
        Me.CH29GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 29)
        Me.CH30GrdBtn = Me.BoutonCanal(Me.PanelCanauxNTSC, 30)
        Me.CH02GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 2)
        Me.CH03GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 3)
        Me.CH04GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 4)
        Me.CH05GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 5)
        Me.CH06GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 6)
        Me.CH07GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 7)
        Me.CH08GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 8)
        Me.CH09GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 9)
        Me.CH10GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 10)
        Me.CH11GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 11)
        Me.CH12GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 12)
        Me.CH13GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 13)
        Me.CH14GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 14)
        Me.CH15GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 15)
        Me.CH16GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 16)
        Me.CH17GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 17)
        Me.CH18GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 18)
        Me.CH19GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 19)
        Me.CH20GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 20)
        Me.CH21GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 21)
        Me.CH22GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 22)
        Me.CH23GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 23)
        Me.CH24GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 24)
        Me.CH25GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 25)
        Me.CH26GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 26)
        Me.CH27GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 27)
        Me.CH28GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 28)
        Me.CH29GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 29)
        Me.CH30GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 30)
        Me.CH31GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 31)
        Me.CH32GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 32)
        Me.CH33GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 33)
        Me.CH34GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 34)
        Me.CH35GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 35)
        Me.CH36GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 36)
        Me.CH37GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 37)
        Me.CH38GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 38)
        Me.CH39GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 39)
        Me.CH40GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 40)
        Me.CH41GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 41)
        Me.CH42GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 42)
        Me.CH43GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 43)
        Me.CH44GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 44)
        Me.CH45GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 45)
        Me.CH46GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 46)
        Me.CH47GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 47)
        Me.CH48GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 48)
        Me.CH49GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 49)
        Me.CH50GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 50)
        Me.CH51GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 51)
        Me.CH52GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 52)
        Me.CH53GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 53)
        Me.CH54GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 54)
        Me.CH55GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 55)
        Me.CH56GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 56)
        Me.CH57GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 57)
        Me.CH58GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 58)
        Me.CH59GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 59)
        Me.CH60GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 60)
        Me.CH61GrdBtnPalBG = Me.BoutonCanal(Me.PanelCanauxPALBG, 61)
        Me.CH02GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 2)
        Me.CH03GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 3)
        Me.CH04GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 4)
        Me.CH05GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 5)
        Me.CH06GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 6)
        Me.CH07GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 7)
        Me.CH08GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 8)
        Me.CH09GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 9)
        Me.CH10GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 10)
        Me.CH11GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 11)
        Me.CH12GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 12)
        Me.CH13GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 13)
        Me.CH14GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 14)
        Me.CH15GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 15)
        Me.CH16GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 16)
        Me.CH17GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 17)
        Me.CH18GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 18)
        Me.CH19GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 19)
        Me.CH20GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 20)
        Me.CH21GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 21)
        Me.CH22GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 22)
        Me.CH23GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 23)
        Me.CH24GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 24)
        Me.CH25GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 25)
        Me.CH26GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 26)
        Me.CH27GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 27)
        Me.CH28GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 28)
        Me.CH29GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 29)
        Me.CH30GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 30)
        Me.CH31GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 31)
        Me.CH32GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 32)
        Me.CH33GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 33)
        Me.CH34GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 34)
        Me.CH35GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 35)
        Me.CH36GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 36)
        Me.CH37GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 37)
        Me.CH38GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 38)
        Me.CH39GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 39)
        Me.CH40GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 40)
        Me.CH41GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 41)
        Me.CH42GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 42)
        Me.CH43GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 43)
        Me.CH44GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 44)
        Me.CH45GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 45)
        Me.CH46GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 46)
        Me.CH47GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 47)
        Me.CH48GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 48)
        Me.CH49GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 49)
        Me.CH50GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 50)
        Me.CH51GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 51)
        Me.CH52GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 52)
        Me.CH53GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 53)
        Me.CH54GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 54)
        Me.CH55GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 55)
        Me.CH56GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 56)
        Me.CH57GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 57)
        Me.CH58GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 58)
        Me.CH59GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 59)
        Me.CH60GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 60)
        Me.CH61GrdBtnPalI = Me.BoutonCanal(Me.PanelCanauxPALI, 61)
        Me.CH02GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 2)
        Me.CH03GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 3)
        Me.CH04GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 4)
        Me.CH05GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 5)
        Me.CH06GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 6)
        Me.CH07GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 7)
        Me.CH08GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 8)
        Me.CH09GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 9)
        Me.CH10GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 10)
        Me.CH11GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 11)
        Me.CH12GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 12)
        Me.CH13GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 13)
        Me.CH14GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 14)
        Me.CH15GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 15)
        Me.CH16GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 16)
        Me.CH17GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 17)
        Me.CH18GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 18)
        Me.CH19GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 19)
        Me.CH20GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 20)
        Me.CH21GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 21)
        Me.CH22GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 22)
        Me.CH23GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 23)
        Me.CH24GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 24)
        Me.CH25GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 25)
        Me.CH26GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 26)
        Me.CH27GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 27)
        Me.CH28GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 28)
        Me.CH29GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 29)
        Me.CH30GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 30)
        Me.CH31GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 31)
        Me.CH32GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 32)
        Me.CH33GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 33)
        Me.CH34GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 34)
        Me.CH35GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 35)
        Me.CH36GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 36)
        Me.CH37GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 37)
        Me.CH38GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 38)
        Me.CH39GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 39)
        Me.CH40GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 40)
        Me.CH41GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 41)
        Me.CH42GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 42)
        Me.CH43GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 43)
        Me.CH44GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 44)
        Me.CH45GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 45)
        Me.CH46GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 46)
        Me.CH47GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 47)
        Me.CH48GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 48)
        Me.CH49GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 49)
        Me.CH50GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 50)
        Me.CH51GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 51)
        Me.CH52GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 52)
        Me.CH53GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 53)
        Me.CH54GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 54)
        Me.CH55GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 55)
        Me.CH56GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 56)
        Me.CH57GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 57)
        Me.CH58GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 58)
        Me.CH59GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 59)
        Me.CH60GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 60)
        Me.CH61GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 61)
        Me.CH62GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 62)
        Me.CH63GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 63)
        Me.CH64GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 64)
        Me.CH65GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 65)
        Me.CH66GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 66)
        Me.CH67GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 67)
        Me.CH68GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 68)
        Me.CH69GrdBtnSecamL = Me.BoutonCanal(Me.PanelCanauxSECAML, 69)
        ' Channels without a declared field: NTSC 26 and 31 to 69.
        For Canal As Integer = 2 To 69
            If Not Me.PanelCanauxNTSC.Controls.ContainsKey("CH" & Format(Canal, "00") & "GrdBtn") Then Me.BoutonCanal(Me.PanelCanauxNTSC, Canal)
        Next
        Me.SuspendLayout()
        '
        'BtnNTSC
        '
        Me.BtnNTSC.Location = New System.Drawing.Point(12, 6)
        Me.BtnNTSC.Name = "BtnNTSC"
        Me.BtnNTSC.Size = New System.Drawing.Size(90, 26)
        Me.BtnNTSC.Text = "NTSC"
        '
        'BtnPALBG
        '
        Me.BtnPALBG.Location = New System.Drawing.Point(106, 6)
        Me.BtnPALBG.Name = "BtnPALBG"
        Me.BtnPALBG.Size = New System.Drawing.Size(90, 26)
        Me.BtnPALBG.Text = "PAL B/G"
        '
        'BtnPALI
        '
        Me.BtnPALI.Location = New System.Drawing.Point(200, 6)
        Me.BtnPALI.Name = "BtnPALI"
        Me.BtnPALI.Size = New System.Drawing.Size(90, 26)
        Me.BtnPALI.Text = "PAL I"
        '
        'BtnSECAML
        '
        Me.BtnSECAML.Location = New System.Drawing.Point(294, 6)
        Me.BtnSECAML.Name = "BtnSECAML"
        Me.BtnSECAML.Size = New System.Drawing.Size(90, 26)
        Me.BtnSECAML.Text = "SECAM L"
        '
        'StandardTextBand
        '
        Me.StandardTextBand.Location = New System.Drawing.Point(400, 6)
        Me.StandardTextBand.Name = "StandardTextBand"
        Me.StandardTextBand.Size = New System.Drawing.Size(396, 26)
        '
        'PanelNTSC
        '
        Me.PanelNTSC.Controls.Add(Me.PanelCanauxNTSC)
        Me.PanelNTSC.Controls.Add(Me.CheckBloquerNTSC)
        Me.PanelNTSC.Location = New System.Drawing.Point(12, 37)
        Me.PanelNTSC.Name = "PanelNTSC"
        Me.PanelNTSC.Size = New System.Drawing.Size(784, 390)
        '
        'PanelCanauxNTSC
        '
        Me.PanelCanauxNTSC.Location = New System.Drawing.Point(0, 0)
        Me.PanelCanauxNTSC.Name = "PanelCanauxNTSC"
        Me.PanelCanauxNTSC.Size = New System.Drawing.Size(784, 300)
        Me.PanelCanauxNTSC.Text = "NTSC"
        '
        'CheckBloquerNTSC
        '
        Me.CheckBloquerNTSC.AutoSize = True
        Me.CheckBloquerNTSC.Location = New System.Drawing.Point(6, 306)
        Me.CheckBloquerNTSC.Name = "CheckBloquerNTSC"
        Me.CheckBloquerNTSC.Text = "Bloquer canaux"
        '
        'PanelPALBG
        '
        Me.PanelPALBG.Controls.Add(Me.PanelCanauxPALBG)
        Me.PanelPALBG.Controls.Add(Me.CheckBloquerPALBG)
        Me.PanelPALBG.Location = New System.Drawing.Point(12, 37)
        Me.PanelPALBG.Name = "PanelPALBG"
        Me.PanelPALBG.Size = New System.Drawing.Size(784, 390)
        '
        'PanelCanauxPALBG
        '
        Me.PanelCanauxPALBG.Location = New System.Drawing.Point(0, 0)
        Me.PanelCanauxPALBG.Name = "PanelCanauxPALBG"
        Me.PanelCanauxPALBG.Size = New System.Drawing.Size(784, 300)
        Me.PanelCanauxPALBG.Text = "PAL B/G"
        '
        'CheckBloquerPALBG
        '
        Me.CheckBloquerPALBG.AutoSize = True
        Me.CheckBloquerPALBG.Location = New System.Drawing.Point(6, 306)
        Me.CheckBloquerPALBG.Name = "CheckBloquerPALBG"
        Me.CheckBloquerPALBG.Text = "Bloquer canaux"
        '
        'PanelPALI
        '
        Me.PanelPALI.Controls.Add(Me.PanelCanauxPALI)
        Me.PanelPALI.Controls.Add(Me.CheckBloquerPALI)
        Me.PanelPALI.Location = New System.Drawing.Point(12, 37)
        Me.PanelPALI.Name = "PanelPALI"
        Me.PanelPALI.Size = New System.Drawing.Size(784, 390)
        '
        'PanelCanauxPALI
        '
        Me.PanelCanauxPALI.Location = New System.Drawing.Point(0, 0)
        Me.PanelCanauxPALI.Name = "PanelCanauxPALI"
        Me.PanelCanauxPALI.Size = New System.Drawing.Size(784, 300)
        Me.PanelCanauxPALI.Text = "PAL I"
        '
        'CheckBloquerPALI
        '
        Me.CheckBloquerPALI.AutoSize = True
        Me.CheckBloquerPALI.Location = New System.Drawing.Point(6, 306)
        Me.CheckBloquerPALI.Name = "CheckBloquerPALI"
        Me.CheckBloquerPALI.Text = "Bloquer canaux"
        '
        'PanelSECAML
        '
        Me.PanelSECAML.Controls.Add(Me.PanelCanauxSECAML)
        Me.PanelSECAML.Controls.Add(Me.CheckBloquerSECAML)
        Me.PanelSECAML.Controls.Add(Me.CheckDuplexGapSECAML)
        Me.PanelSECAML.Controls.Add(Me.CheckDuplexGap10MHzSECAML)
        Me.PanelSECAML.Controls.Add(Me.CheckBloquerSECAML700)
        Me.PanelSECAML.Controls.Add(Me.CheckDuplexGapSECAML700)
        Me.PanelSECAML.Location = New System.Drawing.Point(12, 37)
        Me.PanelSECAML.Name = "PanelSECAML"
        Me.PanelSECAML.Size = New System.Drawing.Size(784, 390)
        '
        'PanelCanauxSECAML
        '
        Me.PanelCanauxSECAML.Location = New System.Drawing.Point(0, 0)
        Me.PanelCanauxSECAML.Name = "PanelCanauxSECAML"
        Me.PanelCanauxSECAML.Size = New System.Drawing.Size(784, 300)
        Me.PanelCanauxSECAML.Text = "SECAM L"
        '
        'CheckBloquerSECAML
        '
        Me.CheckBloquerSECAML.AutoSize = True
        Me.CheckBloquerSECAML.Location = New System.Drawing.Point(6, 306)
        Me.CheckBloquerSECAML.Name = "CheckBloquerSECAML"
        Me.CheckBloquerSECAML.Text = "Bloquer canaux"
        '
        'CheckDuplexGapSECAML
        '
        Me.CheckDuplexGapSECAML.AutoSize = True
        Me.CheckDuplexGapSECAML.Location = New System.Drawing.Point(6, 330)
        Me.CheckDuplexGapSECAML.Name = "CheckDuplexGapSECAML"
        Me.CheckDuplexGapSECAML.Text = "Duplex gap"
        '
        'CheckDuplexGap10MHzSECAML
        '
        Me.CheckDuplexGap10MHzSECAML.AutoSize = True
        Me.CheckDuplexGap10MHzSECAML.Location = New System.Drawing.Point(6, 354)
        Me.CheckDuplexGap10MHzSECAML.Name = "CheckDuplexGap10MHzSECAML"
        Me.CheckDuplexGap10MHzSECAML.Text = "Duplex gap 10 MHz"
        '
        'CheckBloquerSECAML700
        '
        Me.CheckBloquerSECAML700.AutoSize = True
        Me.CheckBloquerSECAML700.Location = New System.Drawing.Point(400, 306)
        Me.CheckBloquerSECAML700.Name = "CheckBloquerSECAML700"
        Me.CheckBloquerSECAML700.Text = "Bloquer canaux SECAM L 700"
        '
        'CheckDuplexGapSECAML700
        '
        Me.CheckDuplexGapSECAML700.AutoSize = True
        Me.CheckDuplexGapSECAML700.Location = New System.Drawing.Point(400, 330)
        Me.CheckDuplexGapSECAML700.Name = "CheckDuplexGapSECAML700"
        Me.CheckDuplexGapSECAML700.Text = "Duplex gap SECAM L 700"
        Me.CheckBloquerSECAML700.Enabled = False
        Me.CheckDuplexGapSECAML700.Enabled = False
        '
        'BtnOptionsCanaux
        '
        Me.BtnOptionsCanaux.Location = New System.Drawing.Point(12, 435)
        Me.BtnOptionsCanaux.Name = "BtnOptionsCanaux"
        Me.BtnOptionsCanaux.Size = New System.Drawing.Size(120, 26)
        Me.BtnOptionsCanaux.Text = "Options"
        '
        'OnSave
        '
        Me.OnSave.Location = New System.Drawing.Point(584, 435)
        Me.OnSave.Name = "OnSave"
        Me.OnSave.Size = New System.Drawing.Size(100, 26)
        Me.OnSave.Text = "Enregistrer"
        '
        'OnCancel
        '
        Me.OnCancel.Location = New System.Drawing.Point(696, 435)
        Me.OnCancel.Name = "OnCancel"
        Me.OnCancel.Size = New System.Drawing.Size(100, 26)
        Me.OnCancel.Text = "Annuler"
        '
        'CanauxTV
        '
        Me.ClientSize = New System.Drawing.Size(808, 470)
        Me.Controls.Add(Me.BtnNTSC)
        Me.Controls.Add(Me.BtnPALBG)
        Me.Controls.Add(Me.BtnPALI)
        Me.Controls.Add(Me.BtnSECAML)
        Me.Controls.Add(Me.StandardTextBand)
        Me.Controls.Add(Me.PanelNTSC)
        Me.Controls.Add(Me.PanelPALBG)
        Me.Controls.Add(Me.PanelPALI)
        Me.Controls.Add(Me.PanelSECAML)
        Me.Controls.Add(Me.BtnOptionsCanaux)
        Me.Controls.Add(Me.OnSave)
        Me.Controls.Add(Me.OnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "CanauxTV"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Lays out the button of channel Canal in its channel panel, twelve to a row: named as its
    ''' field, Tag = channel number, image 0 in its image list.
    ''' </summary>
    Private Function BoutonCanal(ByVal Panneau As Control, ByVal Canal As Integer) As RegisControlLibrary.GradientButton
        Dim Bouton As New RegisControlLibrary.GradientButton()
        Dim Suffixe As String = ""
        If Panneau Is Me.PanelCanauxPALBG Then Suffixe = "PalBG"
        If Panneau Is Me.PanelCanauxPALI Then Suffixe = "PalI"
        If Panneau Is Me.PanelCanauxSECAML Then Suffixe = "SecamL"
        Bouton.Name = "CH" & Format(Canal, "00") & "GrdBtn" & Suffixe
        Bouton.Tag = Canal
        Bouton.Location = New System.Drawing.Point(8 + ((Canal - 2) Mod 12) * 64, 20 + ((Canal - 2) \ 12) * 46)
        Bouton.Size = New System.Drawing.Size(60, 42)
        Bouton.mImagesList.Add(New RegisControlLibrary.ImageDefinition())
        Panneau.Controls.Add(Bouton)
        Return Bouton
    End Function
End Class
