Imports System.IO
Imports System.Xml

''' <summary>
''' Holds one set of game preferences in memory, and ToXML writes that set either as the global
''' settings or under one player's element in Config.Xml.
''' </summary>
Public Class clsGameSettings
    Public AutoSave As Boolean
    Public ShowInitialHelp As Boolean
    Public GridSize As Integer
    Public Difficulty As Integer
    Public ShowPossibles As Boolean
    Public StartTimeWhenCreated As Boolean
    Public HighlightRowCol As Boolean
    ''' <summary>
    ''' Twelve colours at indices 0 to 11, indexed by Enum_ColorTypes through SysColors and saved as
    ''' attributes Color0 to Color11.
    ''' </summary>
    Private m_Colors(11) As Drawing.Color
    Public PrintScaleOption As Enum_PrintScale
    Public PrintScalePct As Single

    ''' <summary>
    ''' Twenty-six symbol strings at indices 0 to 25, saved as attributes Sym0 to Sym25.
    ''' </summary>
    Private m_Symbols(g_MaxGridSize) As String

    ''' <summary>
    ''' Because this is the default property, an instance can be indexed directly by a colour type
    ''' to read or set that colour.
    ''' </summary>
    Default Public Property SysColors(ByVal ColorType As Enum_ColorTypes) As Drawing.Color
        Get
            Return m_Colors(ColorType)
        End Get

        Set(ByVal value As Drawing.Color)
            m_Colors(ColorType) = value
        End Set
    End Property


    Public Property Symbols(ByVal index As Integer) As String
        Get
            ' Any index above 25 reads as an empty string and never touches the array.
            If index > g_MaxGridSize Then
                Return ""
            Else
                Return m_Symbols(index)
            End If
        End Get

        Set(ByVal Value As String)
            ' Writes with an index above 25 are dropped silently.
            If index > g_MaxGridSize Then
            Else
                m_Symbols(index) = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Loads the existing file if there is one, finds or creates each element on the path,
    ''' overwrites the attributes of the chosen settings element and saves the whole document back,
    ''' so other players' entries are kept as they were.
    ''' </summary>
    Public Sub ToXML(ByVal PlayerId As Integer)
        Try
            Dim strFile As String
            ' The file always sits in the program's startup folder.
            strFile = Application.StartupPath & "/" & SettingsFile

            Dim doc As New XmlDocument
            ' With no resolver, loading will not fetch external DTDs or entities that the file
            ' refers to.
            doc.XmlResolver = Nothing
            If Not File.Exists(strFile) Then
                Debug.WriteLine("Saved file does not exist " & strFile)
            Else
                doc.Load(strFile)
            End If

            Dim rootName As String
            rootName = "GameSettings"

            Dim aXMLRoot As XmlElement
            aXMLRoot = doc.SelectSingleNode("/" & rootName)

            ' When the file is missing or has no GameSettings root, a new root is built in the
            ' empty document.
            If IsNothing(aXMLRoot) Then
                Debug.WriteLine("No path " & rootName & " in " & strFile)
                aXMLRoot = doc.CreateElement(rootName)
                doc.AppendChild(aXMLRoot)
            End If

            Dim aXMLPlayers As XmlElement
            aXMLPlayers = doc.SelectSingleNode("/GameSettings/Players")
            If IsNothing(aXMLPlayers) Then
                aXMLPlayers = doc.CreateElement("Players")
                aXMLRoot.AppendChild(aXMLPlayers)
            End If


            Dim aXMLSettings As XmlElement
            ' PlayerId -1 puts the settings on the root itself, so global Colors and Symbols
            ' become siblings of Players; PlayerId 3 gives /GameSettings/Players/Player3 instead.
            If PlayerId = -1 Then
                aXMLSettings = aXMLRoot
            Else
                aXMLSettings = doc.SelectSingleNode("/GameSettings/Players/Player" & PlayerId)
                If IsNothing(aXMLSettings) Then
                    aXMLSettings = doc.CreateElement("Player" & PlayerId)
                    aXMLPlayers.AppendChild(aXMLSettings)
                End If
            End If

            Dim aXMLColors As XmlElement
            ' The XPath is relative, so only a Colors child of the chosen settings element is
            ' matched, not one belonging to another player.
            aXMLColors = aXMLSettings.SelectSingleNode("Colors")
            If IsNothing(aXMLColors) Then
                aXMLColors = doc.CreateElement("Colors")
                aXMLSettings.AppendChild(aXMLColors)
            End If


            Dim aXMLSymbols As XmlElement
            aXMLSymbols = aXMLSettings.SelectSingleNode("Symbols")
            If IsNothing(aXMLSymbols) Then
                aXMLSymbols = doc.CreateElement("Symbols")
                aXMLSettings.AppendChild(aXMLSymbols)
            End If

            Dim aXMLAttribute As XmlAttribute
            ' Reusing an existing attribute makes repeated saves overwrite the value in place
            ' rather than add a duplicate.
            If aXMLSettings.HasAttribute("AutoSave") Then aXMLAttribute = aXMLSettings.Attributes("AutoSave") Else aXMLAttribute = doc.CreateAttribute("AutoSave") : aXMLSettings.Attributes.Append(aXMLAttribute)
            ' The Boolean is turned into its string form, True or False, by VB's implicit
            ' conversion.
            aXMLAttribute.Value = AutoSave

            If aXMLSettings.HasAttribute("ShowInitialHelp") Then aXMLAttribute = aXMLSettings.Attributes("ShowInitialHelp") Else aXMLAttribute = doc.CreateAttribute("ShowInitialHelp") : aXMLSettings.Attributes.Append(aXMLAttribute)
            aXMLAttribute.Value = ShowInitialHelp

            If aXMLSettings.HasAttribute("GridSize") Then aXMLAttribute = aXMLSettings.Attributes("GridSize") Else aXMLAttribute = doc.CreateAttribute("GridSize") : aXMLSettings.Attributes.Append(aXMLAttribute)
            aXMLAttribute.Value = GridSize

            If aXMLSettings.HasAttribute("Difficulty") Then aXMLAttribute = aXMLSettings.Attributes("Difficulty") Else aXMLAttribute = doc.CreateAttribute("Difficulty") : aXMLSettings.Attributes.Append(aXMLAttribute)
            aXMLAttribute.Value = Difficulty

            If aXMLSettings.HasAttribute("ShowPossibles") Then aXMLAttribute = aXMLSettings.Attributes("ShowPossibles") Else aXMLAttribute = doc.CreateAttribute("ShowPossibles") : aXMLSettings.Attributes.Append(aXMLAttribute)
            aXMLAttribute.Value = ShowPossibles

            If aXMLSettings.HasAttribute("StartTimeWhenCreated") Then aXMLAttribute = aXMLSettings.Attributes("StartTimeWhenCreated") Else aXMLAttribute = doc.CreateAttribute("StartTimeWhenCreated") : aXMLSettings.Attributes.Append(aXMLAttribute)
            aXMLAttribute.Value = StartTimeWhenCreated

            If aXMLSettings.HasAttribute("HighlightRowCol") Then aXMLAttribute = aXMLSettings.Attributes("HighlightRowCol") Else aXMLAttribute = doc.CreateAttribute("HighlightRowCol") : aXMLSettings.Attributes.Append(aXMLAttribute)
            aXMLAttribute.Value = HighlightRowCol

            If aXMLSettings.HasAttribute("PrintScaleOption") Then aXMLAttribute = aXMLSettings.Attributes("PrintScaleOption") Else aXMLAttribute = doc.CreateAttribute("PrintScaleOption") : aXMLSettings.Attributes.Append(aXMLAttribute)
            aXMLAttribute.Value = PrintScaleOption

            If aXMLSettings.HasAttribute("PrintScalePct") Then aXMLAttribute = aXMLSettings.Attributes("PrintScalePct") Else aXMLAttribute = doc.CreateAttribute("PrintScalePct") : aXMLSettings.Attributes.Append(aXMLAttribute)
            aXMLAttribute.Value = PrintScalePct


            For i As Integer = 0 To 11
                If aXMLColors.HasAttribute("Color" & i) Then aXMLAttribute = aXMLColors.Attributes("Color" & i) Else aXMLAttribute = doc.CreateAttribute("Color" & i) : aXMLColors.Attributes.Append(aXMLAttribute)
                ' ToArgb packs alpha, red, green and blue into one signed Integer, so opaque
                ' colours are stored as negative numbers, for example white as -1.
                aXMLAttribute.Value = m_Colors(i).ToArgb

            Next

            For i As Integer = 0 To g_MaxGridSize
                If aXMLSymbols.HasAttribute("Sym" & i) Then aXMLAttribute = aXMLSymbols.Attributes("Sym" & i) Else aXMLAttribute = doc.CreateAttribute("Sym" & i) : aXMLSymbols.Attributes.Append(aXMLAttribute)
                aXMLAttribute.Value = m_Symbols(i)

            Next

            ' The whole document is rewritten, including nodes this call did not change.
            doc.Save(strFile)
        Catch ex As Exception
            ' Any failure while loading, editing or saving is reported to the user; the caller
            ' gets no error back.
            MsgBox("Error Saving Game settings " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Reads back what ToXML writes: the root element for PlayerId -1, otherwise that player's
    ''' element. Where the file, the element or an attribute is absent, the value is the default
    ''' that frmGameConfig.ResetToDefault gives, and printing is As Is at 100 percent.
    ''' </summary>
    Public Sub FromXML(ByVal PlayerId As Integer)
        AutoSave = True
        ShowInitialHelp = True
        GridSize = 9
        Difficulty = 5
        ShowPossibles = True
        StartTimeWhenCreated = True
        HighlightRowCol = False
        PrintScaleOption = Enum_PrintScale.Standard
        PrintScalePct = 100
        m_Colors = New Drawing.Color() {Drawing.Color.White, Drawing.Color.Cyan, Drawing.Color.DarkRed, _
            Drawing.Color.LightGray, Drawing.Color.Beige, Drawing.Color.Aquamarine, Drawing.Color.Black, _
            Drawing.Color.SlateBlue, Drawing.Color.Red, Drawing.Color.Gray, Drawing.Color.DarkGray, Drawing.Color.Black}
        For i As Integer = 0 To g_MaxGridSize
            If i < 10 Then m_Symbols(i) = CStr(i) Else m_Symbols(i) = GetLetterStr(i - 9)
        Next

        Try
            Dim strFile As String = Application.StartupPath & "/" & SettingsFile
            If Not File.Exists(strFile) Then
                Debug.WriteLine("Settings file does not exist " & strFile)
                Exit Sub
            End If

            Dim doc As New XmlDocument
            doc.XmlResolver = Nothing
            doc.Load(strFile)

            Dim aXMLSettings As XmlElement
            If PlayerId = -1 Then
                aXMLSettings = doc.SelectSingleNode("/GameSettings")
            Else
                aXMLSettings = doc.SelectSingleNode("/GameSettings/Players/Player" & PlayerId)
            End If
            If IsNothing(aXMLSettings) Then Exit Sub

            AutoSave = GetAttribute(aXMLSettings, "AutoSave", AutoSave)
            ShowInitialHelp = GetAttribute(aXMLSettings, "ShowInitialHelp", ShowInitialHelp)
            GridSize = GetAttribute(aXMLSettings, "GridSize", GridSize)
            Difficulty = GetAttribute(aXMLSettings, "Difficulty", Difficulty)
            ShowPossibles = GetAttribute(aXMLSettings, "ShowPossibles", ShowPossibles)
            StartTimeWhenCreated = GetAttribute(aXMLSettings, "StartTimeWhenCreated", StartTimeWhenCreated)
            HighlightRowCol = GetAttribute(aXMLSettings, "HighlightRowCol", HighlightRowCol)
            PrintScaleOption = CInt(GetAttribute(aXMLSettings, "PrintScaleOption", CInt(PrintScaleOption)))
            PrintScalePct = GetAttribute(aXMLSettings, "PrintScalePct", PrintScalePct)

            Dim aXMLColors As XmlElement = aXMLSettings.SelectSingleNode("Colors")
            Dim aXMLSymbols As XmlElement = aXMLSettings.SelectSingleNode("Symbols")
            For i As Integer = 0 To 11
                m_Colors(i) = Drawing.Color.FromArgb(GetAttribute(aXMLColors, "Color" & i, m_Colors(i).ToArgb))
            Next
            For i As Integer = 0 To g_MaxGridSize
                m_Symbols(i) = GetAttribute(aXMLSymbols, "Sym" & i, m_Symbols(i))
            Next
        Catch ex As Exception
            Debug.WriteLine("Error Loading Game settings " & ex.ToString)
        End Try
    End Sub

    Private Function GetAttribute(ByVal aNode As XmlElement, ByVal sName As String, ByVal sDefault As String) As String
        If IsNothing(aNode) OrElse Not aNode.HasAttribute(sName) Then Return sDefault
        Return aNode.Attributes(sName).Value
    End Function

End Class

Public Class clsLegalItem
    Public Num As Integer
    Public NumPossible As Integer
    Public Used As Boolean
End Class

Public Class clsCellProperties

    Public MyPossibilities() As Integer
    Public Comment As String
End Class

Public Class clsGridItem
    Public Num As Integer
    Public Assigned As Boolean

    Public Possibilities() As Integer
    Public CellProps As clsCellProperties

    Public NumType As ctlCell.Enum_NumType
    Public bError As Boolean

    ''' <summary>
    ''' Starts the cell with an empty possibilities list and an empty comment so code can read the
    ''' Length and the text without checking for Nothing; the Possibilities field itself stays
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        CellProps = New clsCellProperties
        CellProps.MyPossibilities = New Integer() {}
        CellProps.Comment = ""
    End Sub
End Class

Public Class clsAddedItem

    Public Row As Integer
    Public Col As Integer
    Public Num As Integer
End Class

''' <summary>
''' Records the cells filled during generation as a stack, so the last move can be undone.
''' </summary>
Public Class clsGenerateHistory
    Public NextItem As Integer
    Public Items() As clsAddedItem

    Public Sub InitHistory(ByVal nSize As Integer)
        ' ReDim uses an upper bound, so a size of 9 gives indices 0 to 81, which is 82 slots and
        ' covers every one of the 81 cells; all slots start as Nothing.
        ReDim Items(nSize * nSize)
        NextItem = 0
    End Sub

    ''' <summary>
    ''' InitHistory must run first so that Items exists; each new move goes into slot NextItem, and
    ''' then the counter moves past it.
    ''' </summary>
    Public Sub AddItem(ByVal Row As Integer, ByVal Col As Integer, ByVal Num As Integer)
        Dim NewItem As New clsAddedItem

        NewItem.Col = Col
        NewItem.Row = Row
        NewItem.Num = Num
        Items(NextItem) = NewItem
        NextItem = NextItem + 1
    End Sub

    Public Sub RemoveLastItem()
        ' The entry stays in the array with its fields zeroed, and the next AddItem replaces it
        ' with a new object.
        NextItem = NextItem - 1
        Items(NextItem).Col = 0
        Items(NextItem).Row = 0
        Items(NextItem).Num = 0

    End Sub

End Class
