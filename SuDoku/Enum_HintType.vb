''' <summary>
''' Names the kinds of hint, from a cell with a single option through to a guess.
''' </summary>
Public Enum Enum_HintType
    SingleOption
    AreaRow
    AreaCol
    AreaBox
    Must
    Guess
End Enum
