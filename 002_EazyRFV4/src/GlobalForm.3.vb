Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports WinSCP
Imports System.Security.AccessControl
Imports Microsoft.Win32
Imports System.Reflection.Emit
Imports Npgsql
Imports RegisMdiTabCtrl
Imports RegisControlLibrary
Imports RegisControlLibrary.Schema
Imports RegisControlLibrary.Common
Imports RegisControlLibrary.Data
Imports RegisControlLibrary.My
Imports RegisControlLibrary.Drawing2D
Imports System.Net.Mail

Partial Public Class GlobalForm
    Inherits System.Windows.Forms.Form

    Partial Public Class GroupeBand

        Public mGlobalForm As GlobalForm
        Public DefautBackgroundColor As System.Drawing.Color

        ''' <summary>
        ''' Sets up the band's header button. e is its width in pixels; the height is always 21, so
        ''' only the width follows the band.
        ''' </summary>
        Private Sub InitGroupeGradientButton(ByVal e As Integer)

            With Me.GroupeGradientButton
                ' Without AllowDrop the DragEnter and DragDrop handlers attached below would never
                ' be raised.
                .AllowDrop = True
                .TabIndex = 0
                ' Keeps the button out of the tab order. Keyboard input goes to the band's KeyDown
                ' handler.
                .TabStop = False
                .Location = New System.Drawing.Point(0, 0)
                .Margin = New System.Windows.Forms.Padding(0)
                .Size = New System.Drawing.Size(e, 21)
                .DisabledStartColor = System.Drawing.Color.Transparent
                .DisabledEndColor = System.Drawing.Color.Transparent
                .DisabledBorderColor = System.Drawing.Color.Transparent
                .FocusBorderColor = System.Drawing.Color.Transparent
                .Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .HDivide = RegisControlLibrary.GeneralButton.HowDivide.Vertical
                .MultiLigne = True
                .RoundedCorners = True
                .GradientFillMode = RegisControlLibrary.GeneralButton.GradientFillMode.VerticalCenter
                .CornerRadius = 6
                .ImageHeight = 18
                .ForeColor = System.Drawing.Color.Black
                .GradientStartColor = Color.FromArgb(233, 233, 233)
                .GradientEndColor = Color.FromArgb(243, 243, 243)
                .BorderColor = Color.FromArgb(168, 188, 167)
                .DrawTextGlyph = False
                .DrawDeepUpImage = False
                .HoverStartColor = Color.FromArgb(228, 228, 228)
                .HoverEndColor = Color.FromArgb(243, 243, 243)
                .HoverBorderColor = Color.FromArgb(151, 199, 147)
                .PressedStartColor = Color.FromArgb(228, 228, 228)
                .PressedEndColor = Color.FromArgb(253, 253, 253)
                .PressedBorderColor = Color.FromArgb(168, 188, 167)
                .TextColor = System.Drawing.Color.Blue
                .TextColorPressed = System.Drawing.Color.Navy
                .TextColorDisabled = System.Drawing.Color.Gray
                .TextImageColor = System.Drawing.Color.Blue
                .TextImageColorHover = System.Drawing.Color.DarkBlue
                .TextImageColorDisabled = System.Drawing.Color.Gray
                .ShadowColor = System.Drawing.Color.White
                .GlowColor = System.Drawing.Color.Silver
                .FocusColor = System.Drawing.Color.DimGray
                .SelectedColor = System.Drawing.Color.LightGray
                .ImageDsp = True
                .PrettyPadding = 2
                .ImageAlign = System.Drawing.ContentAlignment.TopRight
                .AutoEllipsis = False
                ' The number comes from the current child count of PanelBandeaux. With 3 children
                ' the name is "4". Calling this before or after the band is added to that panel
                ' shifts the number by one.
                .Name = "" & CStr(mGlobalForm.PanelBandeaux.Controls.Count + 1)
                If ModuleLangue.NumLangue <> 0 Then
                    .Text = "" & CStr(mGlobalForm.PanelBandeaux.Controls.Count + 1)
                Else
                    .Text = "" & CStr(mGlobalForm.PanelBandeaux.Controls.Count + 1)
                End If
                .TextAlign = System.Drawing.ContentAlignment.TopLeft
                .ImageMarginH = 0
                .ImageMarginV = 7
                .TextMarginH = 2

                Dim g As New RegisControlLibrary.ImageDefinition() ' Instanciate an Image
                g.ImageX = My.Resources.ImageBandeauDroite
                g.ImagePos = RegisControlLibrary.GeneralButton.ImgPosition.Right
                g.ImageAllwaysEnabled = True
                g.ImageDsp = False
                g.ImageMarginH = 0
                g.ImageMarginV = 0
                ' Each call appends to mImagesList without clearing it, so running this setup
                ' twice leaves duplicate images.
                .mImagesList.Add(g)

                Dim i As New RegisControlLibrary.ImageDefinition() ' Instanciate an Image
                i.ImageX = My.Resources.ImageBandeauGauche
                i.ImagePos = RegisControlLibrary.GeneralButton.ImgPosition.Left
                i.ImageAllwaysEnabled = True
                i.ImageDsp = False
                i.ImageMarginH = 6
                i.ImageMarginV = 3
                .mImagesList.Add(i)
            End With

            ' AddHandler does not replace earlier subscriptions. A second call would make every
            ' handler run twice per event.
            AddHandler Me.GroupeGradientButton.ImageClicked, AddressOf GroupeGradientButton_ImageClicked
            AddHandler Me.GroupeGradientButton.Click, AddressOf GroupeGradientButton_Click
            AddHandler Me.GroupeGradientButton.DoubleClick, AddressOf GroupeGradientButton_DoubleClick
            AddHandler Me.GroupeGradientButton.MouseDown, AddressOf GroupeGradientButton_MouseDown
            AddHandler Me.GroupeGradientButton.MouseUp, AddressOf GroupeGradientButton_MouseUp
            AddHandler Me.GroupeGradientButton.MouseMove, AddressOf GroupeGradientButton_MouseMove
            AddHandler Me.GroupeGradientButton.MouseEnter, AddressOf GroupeGradientButton_MouseEnter
            AddHandler Me.GroupeGradientButton.MouseLeave, AddressOf GroupeGradientButton_MouseLeave
            ' GiveFeedback is raised on the control that starts a drag, so this only matters while
            ' the button is a drag source.
            AddHandler Me.GroupeGradientButton.GiveFeedback, AddressOf GroupeGradientButton_GiveFeedback
            AddHandler Me.GroupeGradientButton.DragEnter, AddressOf GroupeGradientButton_DragEnter
            AddHandler Me.GroupeGradientButton.DragDrop, AddressOf GroupeGradientButton_DragDrop

        End Sub

        ''' <summary>
        ''' e is the band width in pixels and g becomes its TabIndex.
        ''' </summary>
        Private Sub InitGroupGrad(ByVal e As Integer, ByVal g As Integer)

            With Me.GroupGrad1
                ' AllowDrop must be set for the band's own DragEnter and DragDrop handlers to
                ' fire.
                .AllowDrop = True
                ' The button is placed inside the band at (0,0), so its position is relative to
                ' the band.
                .Controls.Add(Me.GroupeGradientButton)
                .MultiLigne = True
                .EnableButtonMode = True
                .HeaderHeight = 15
                ' The left and right margins come from the form so every band lines up the same
                ' way. Top and bottom are fixed at 12.
                .MarginLeft = mGlobalForm.GrpMrgLeft
                .MarginTop = 12
                .MarginRight = mGlobalForm.GrpMrgRight
                .MarginBottom = 12
                .RoundedCorners = True
                .BorderColor = System.Drawing.Color.FromArgb(92, 172, 92)
                .GradientStartColor = Color.FromArgb(80, 150, 80)
                .ForeColor = System.Drawing.Color.Black
                .BackColor = Me.DefautBackgroundColor
                .HeaderStartColor = Color.FromArgb(244, 244, 244)
                .HeaderEndColor = Color.FromArgb(244, 244, 244)
                .ColumnIndex = DGV_COL_NBESSAI
                .GradientEndColor = Color.FromArgb(245, 250, 245)
                .ButtonBackColor = Color.FromArgb(244, 244, 244)
                .ButtonBorderColor = Color.FromArgb(80, 150, 80)
                .HDivide = RegisControlLibrary.GeneralBand.HowDivide.Both
                .GradientFillMode = RegisControlLibrary.GeneralBand.GradientFillMode.HorizontalCenter
                .CaptionWidth = 95
                .BorderWidth = 5
                .ShowCaption = True
                .TabIndex = g
                .Rectangularise = False
                ' Tag points back to this GroupeBand, so code that only has the control can reach
                ' its owner.
                .Tag = Me
                .Width = e
                .ButtonWidth = 70
                .TreeWidth = 150
            End With

            AddHandler Me.GroupGrad1.KeyDown, AddressOf GroupeBand_KeyDown
            AddHandler Me.GroupGrad1.Click, AddressOf GroupeBand_Click
            AddHandler Me.GroupGrad1.DoubleClick, AddressOf GroupeBand_DoubleClick
            AddHandler Me.GroupGrad1.DragEnter, AddressOf GroupeBand_DragEnter
            AddHandler Me.GroupGrad1.DragDrop, AddressOf GroupeBand_DragDrop
            AddHandler Me.GroupGrad1.MouseDown, AddressOf GroupeBand_MouseDown
            AddHandler Me.GroupGrad1.MouseMove, AddressOf GroupeBand_MouseMove
            AddHandler Me.GroupGrad1.MouseUp, AddressOf GroupeBand_MouseUp

        End Sub
    End Class

End Class
