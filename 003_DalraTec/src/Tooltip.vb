''' <summary>Where the tip opens relative to the control it belongs to.</summary>
Public Enum ToolTipLocation
    Bottom
End Enum

''' <summary>
''' A tooltip whose body is a ZoneTexte (mZoneTexte), with a title, colours, fonts and timing. It holds the
''' settings its users give it; nothing attaches it to a control.
''' </summary>
Public Class Tooltip

    Public Property InitialDelay As Integer = 500
    Public Property AutoPopDelay As Integer = 5000
    Public Property AutoHide As Boolean = True
    Public Property HideWhenClicked As Boolean = True
    Public Property GradientBeginColor As Color = SystemColors.Info
    Public Property GradientEndColor As Color = SystemColors.Info
    Public Property UseGradient As Boolean = True
    Public Property BorderColor As Color = SystemColors.ControlDark
    Public Property TitleForeColor As Color = SystemColors.InfoText
    Public Property TitleFont As Font = SystemFonts.DefaultFont
    Public Property TextColor As Color
    Public Property TextFont As Font
    Public Property Image As Image
    Public Property Location As ToolTipLocation
    Public Property CenterTitle As Boolean
    Public Property Shadow As Boolean
    Public Property DelayConstructionUntilNeedIt As Boolean

    Public mZoneTexte As ZoneTexte

End Class
