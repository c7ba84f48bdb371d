' The channel stores read by the TV channels window. Each standard has one list of its channels
' (item i is channel i + 2, the list the options page saves, GlobalVariables.CanauxXXX) and a list
' of its official (PAL B/G), selected (PAL I) or masked (SECAM L) channels.

Public Class CanauxData
    Public Class PALBG
        ''' <summary>Official PAL B/G channels (active zone).</summary>
        Public Shared CanauxOfficiels As New List(Of CanalTV_PALBG_Item)
        ''' <summary>All PAL B/G channels.</summary>
        Public Shared CanauxListe As List(Of CanalTV_PALBG_Item) = GlobalVariables.CanauxPALBG
    End Class

    Public Class PALI
        Public Shared CanauxSelection As New List(Of CanalTV_PALI_Item)
        Public Shared CanauxListe As List(Of CanalTV_PALI_Item) = GlobalVariables.CanauxPALI
    End Class
End Class

Public Module ModuleGeneral
    Public Class Parametres
        Public Shared CanauxTVMasques As New List(Of CanalTV_SECAML_Item)
        Public Shared CanauxTV_SECAML_Selection As List(Of CanalTV_SECAML_Item) = GlobalVariables.CanauxSECAML

        Public Class Langue
            Public Shared ReadOnly Property LangueCourante As Integer
                Get
                    Return ModuleLangue.NumLangue
                End Get
            End Property
        End Class
    End Class
End Module

''' <summary>Colours of the channel buttons.</summary>
Public Class CouleursCanaux
    Public Shared Selectionne As Color = Color.LightSteelBlue
    Public Shared NonSelectionne As Color = Color.WhiteSmoke
    Public Shared Local As Color = Color.DarkOrange
End Class
