''' <summary>
''' Holds a single code, 2301, for the RTF preview edition.
''' </summary>
Public Enum EditeurRTF
    ApercuRTF                                       = 2301
End Enum
