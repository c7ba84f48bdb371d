''' <summary>Data of a document: its groups.</summary>
Public Class EzRFData
    Public mGroupes As New List(Of EzRFGrpData)
End Class

''' <summary>A group of the document: its sections, its band in the global view and its timeline.</summary>
Public Class EzRFGrpData
    Public Title As String = ""
    Public HorsFonction As Boolean
    Public GrpRapportPrintSelect As Boolean = True
    Public mSections As New List(Of EzRFSectData)
    Public GrpBnd As GlobalForm.GroupeBand
    Public CurrentEvent As Integer
    Public MaxEvent As Integer
    Public NbSectPerm As Integer
    Public MyInterférencesList As New List(Of InterférenceData)
End Class

''' <summary>A section of a group: its devices, its timeline positions and its state.</summary>
Public Class EzRFSectData
    Public Title As String = ""
    Public HorsFonction As Boolean
    Public SectRapportPrintSelect As Boolean = True
    Public TimelinePos As New List(Of Integer)
    Public SectTerminé As Boolean
    ''' <summary>Day the section is active on; 0 = every day.</summary>
    Public Jour As Integer
    Public mAppareils As New List(Of EzRFAppData)
    Public SectBnd As GlobalForm.SectionBand
End Class

''' <summary>A device of a section.</summary>
Public Class EzRFAppData
    Public Title As String = ""
    Public Fréquence As Double
    Public AppTerminé As Boolean
End Class

''' <summary>An interference between two devices (read from a file or found by the program).</summary>
Public Class InterférenceData
    Public Title As String = ""
    Public Selected As Boolean
End Class
