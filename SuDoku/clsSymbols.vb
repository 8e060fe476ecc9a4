''' <summary>
''' One symbol table entry: Index is the value kept for a cell and Symbol is the text shown for it.
''' </summary>
Public Class clsOneSymbol
    Public Index As Integer
    Public Symbol As String
End Class

Public Class clsSymbols
    ''' <summary>
    ''' Upper index of Symbols, set by InitSymbols; the array holds NumSyms + 1 entries.
    ''' </summary>
    Public NumSyms As Integer
    Public Symbols() As clsOneSymbol

    Private m_UseNumbers As Boolean = True

    Public Property UseNumbers() As Boolean
        Get
            Return m_UseNumbers
        End Get
        Set(ByVal value As Boolean)
            m_UseNumbers = value
        End Set
    End Property

    ''' <summary>
    ''' Needs g_Settings loaded with at least TotalSyms + 1 symbol strings. ReDim gives indices 0
    ''' through TotalSyms, so a TotalSyms of 9 builds 10 entries.
    ''' </summary>
    Public Sub InitSymbols(ByVal TotalSyms As Integer)
        'Need to create symbol array
        NumSyms = TotalSyms
        ReDim Symbols(TotalSyms)

        For I As Integer = 0 To TotalSyms
            Symbols(I) = New clsOneSymbol
            Symbols(I).Index = I
            Symbols(I).Symbol = g_Settings.Symbols(I)
        Next
    End Sub
    Public Function IsValidSymbol(ByVal sText As String) As Boolean
        If IsNothing(Symbols) Then Return False

        For Each oSym As clsOneSymbol In Symbols
            If oSym.Symbol = sText Then Return True
        Next

        Return False
    End Function

    Public Function SymText(ByVal sym As Integer) As String
        If sym > NumSyms Then Return ""
        If IsNothing(Symbols) Then Return ""
        If IsNothing(Symbols(sym)) Then Return ""

        Return Symbols(sym).Symbol
    End Function

    ''' <summary>
    ''' Text that is not found returns 0, the same as the symbol at index 0, so callers cannot tell
    ''' the two apart.
    ''' </summary>
    Public Function SymIndex(ByVal sText As String) As Integer
        If IsNothing(Symbols) Then Return 0

        For Each oSym As clsOneSymbol In Symbols
            If oSym.Symbol = sText Then Return oSym.Index
        Next
        Return 0
    End Function
End Class
