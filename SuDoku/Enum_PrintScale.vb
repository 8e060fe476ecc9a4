''' <summary>
''' Print sizing choices: standard size, fitted to the page, or set by hand.
''' </summary>
Public Enum Enum_PrintScale
    Standard
    FitToPage
    Manual
End Enum
