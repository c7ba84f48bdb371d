''' <summary>Video standard of the TV channel lists (order as the code lists them, as stored in My.Settings).</summary>
Public Enum StandardVideo
    NTSC = 0
    PALBG = 1
    PALI = 2
    SECAML = 3
End Enum
