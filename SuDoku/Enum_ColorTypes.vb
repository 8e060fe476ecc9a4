''' <summary>
''' Names every colour the board uses: cell backgrounds, the border of the active cell, symbol text
''' colours and both weights of grid line.
''' </summary>
Public Enum Enum_ColorTypes
    NormalBack
    ActiveBack
    ActiveBorder
    MouseOverBack
    ActiveRowColBack
    HighlightBack
    BaseSymFore
    UserSymFore
    ErrorSymFore
    PossibleSymFore
    SmallGridLine
    BigGridLine
End Enum
