''' <summary>
''' Language choices: two named languages plus an OperatingSystem option.
''' </summary>
Public Enum Language
    English
    Deutsch
    OperatingSystem
End Enum
