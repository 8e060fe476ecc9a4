Imports Microsoft.Win32
Imports System.Security.Cryptography
Module Common
    Public Const g_MaxGridSize As Integer = 25
    ''' <summary>
    ''' Symbol index 0, the blank row's symbol: a cell holding it has no number.
    ''' </summary>
    Public Const BLANK As Integer = 0
    ''' <summary>
    ''' Created on first use by GetRandomNumber and reused for every later call.
    ''' </summary>
    Dim m_Rnd As RandomNumberGenerator

    ''' <summary>
    ''' Set by GetSymbols. Until then the wrappers below return empty defaults: an empty string,
    ''' index 0 or False.
    ''' </summary>
    Public g_Symbols As clsSymbols
    Public g_Settings As clsGameSettings
    Public g_LicenseKey As String
    Public g_DemoMode As Boolean

    Public Const SettingsFile As String = "Config.Xml"
    Public Const PlayerFile As String = "Players.Xml"
    Public Const SavedGameDir As String = "SavedGames"
    Public Const SupportEMail As String = "Support@puzzleworks.example"
    Public Const WebSiteAddress As String = "http://www.puzzleworks.example"
    Public Const WebSiteDownloadAddress As String = "http://www.puzzleworks.example/user"

    Public Const RegistryLicenseKey As String = "SOFTWARE\BrameVio\SuDoku"

    Public MainHelpFile As String

    ''' <summary>
    ''' Creates the shared settings object on first use, then reloads it from the given player's
    ''' data, so the same instance stays shared when the player changes.
    ''' </summary>
    Public Sub LoadGameSettings(ByVal PlayerID As Integer)
        If IsNothing(g_Settings) Then g_Settings = New clsGameSettings

        g_Settings.FromXML(PlayerID)
    End Sub

    ''' <summary>
    ''' Does nothing until LoadGameSettings has created the settings object.
    ''' </summary>
    Public Sub SaveGameSettings(ByVal PlayerID As Integer)
        If IsNothing(g_Settings) Then Exit Sub

        g_Settings.ToXML(PlayerID)
    End Sub

    ''' <summary>
    ''' Sounds Beep 100 times in a row.
    ''' </summary>
    Public Sub ErrorSound()
        For I As Integer = 1 To 100
            Beep()
        Next
    End Sub

    ''' <summary>
    ''' Replaces the shared symbol table with a new one of upper index sTotal, so settings must
    ''' already be loaded.
    ''' </summary>
    Public Sub GetSymbols(ByVal sTotal As Integer)
        g_Symbols = New clsSymbols
        g_Symbols.InitSymbols(sTotal)
    End Sub

    Public Function GetSymbolText(ByVal sym As Integer) As String
        If IsNothing(g_Symbols) Then Return ""

        Return g_Symbols.SymText(sym)
    End Function

    Public Function GetSymbolIndex(ByVal sText As String) As Integer
        If IsNothing(g_Symbols) Then Return 0

        Return g_Symbols.SymIndex(sText)
    End Function

    Public Function IsValidSymbol(ByVal sText As String) As Boolean
        If IsNothing(g_Symbols) Then Return False

        Return g_Symbols.IsValidSymbol(sText)
    End Function

    ''' <summary>
    ''' Maps 1 to "A", 2 to "B" and so on, counting character codes from 65; 0 means no letter and
    ''' gives an empty string.
    ''' </summary>
    Public Function GetLetterStr(ByVal Index As Integer) As String
        If Index = 0 Then Return ""
        Return Chr(65 + Index - 1)
    End Function

    ''' <summary>
    ''' Draws random bytes from the cryptographic generator and turns the first four into an Int32.
    ''' It takes the absolute value modulo the range width and adds MinVal, so the result lies from
    ''' MinVal to MaxVal inclusive. With the defaults, a remainder of 0 gives 1 and a remainder of
    ''' 99 gives 100.
    ''' </summary>
    Public Function GetRandomNumber(Optional ByVal MinVal As Integer = 1, Optional ByVal MaxVal As Integer = 100) As Integer
        Dim NoBytes() As Byte
        Dim OneInt As Integer
        Dim RndNum As Integer

        If IsNothing(m_Rnd) Then
            m_Rnd = RandomNumberGenerator.Create
        End If
        ' An upper bound of 4 gives five bytes; ToInt32 reads only the first four.
        ReDim NoBytes(4)

        m_Rnd.GetBytes(NoBytes)
        OneInt = BitConverter.ToInt32(NoBytes, 0)

        RndNum = Math.Abs(OneInt) Mod (MaxVal - MinVal + 1) 'Get int between 0 and MaxVal - MinVal
        RndNum += MinVal

        Return RndNum
    End Function

    ''' <summary>
    ''' Splits whole seconds into hours, minutes and seconds, each padded to two digits, so 3725
    ''' gives 01:02:05. Hours do not wrap at 24.
    ''' </summary>
    Public Function TimeString(ByVal Elapsed As Integer) As String
        Dim Hrs As Integer
        Dim Min As Integer
        Dim Sec As Integer

        Hrs = Elapsed \ 3600
        Elapsed = Elapsed Mod 3600
        Min = Elapsed \ 60
        Elapsed = Elapsed Mod 60
        Sec = Elapsed

        Return Hrs.ToString.PadLeft(2, "0") & ":" & _
               Min.ToString.PadLeft(2, "0") & ":" & _
               Sec.ToString.PadLeft(2, "0")
    End Function

    ''' <summary>
    ''' Does the same split for milliseconds and adds a three-digit fraction, so 3723004 gives
    ''' 01:02:03.004.
    ''' </summary>
    Public Function TimeStringMS(ByVal Elapsed As Integer) As String
        Dim Hrs As Integer
        Dim Min As Integer
        Dim Sec As Integer
        Dim MS As Integer

        Hrs = Elapsed \ 3600000
        Elapsed = Elapsed Mod 3600000
        Min = Elapsed \ 60000
        Elapsed = Elapsed Mod 60000
        Sec = Elapsed \ 1000
        Elapsed = Elapsed Mod 1000
        MS = Elapsed

        Return Hrs.ToString.PadLeft(2, "0") & ":" & _
               Min.ToString.PadLeft(2, "0") & ":" & _
               Sec.ToString.PadLeft(2, "0") & "." & _
               MS.ToString.PadLeft(3, "0")
    End Function

    Public Sub TraceTimeMS(ByVal sMsg As String, ByVal StartTime As DateTime)
        Dim Elapsed As Integer

        ' Whole milliseconds between the start time and now.
        Elapsed = CInt(Now.Subtract(StartTime).TotalMilliseconds)

        Debug.WriteLine(sMsg & " TotalTime :" & TimeStringMS(Elapsed))
    End Sub

    Public Sub TraceTime(ByVal sMsg As String, ByVal StartTime As DateTime)
        Dim Elapsed As Integer

        ' Whole seconds only, so TimeString formats it.
        Elapsed = DateDiff(DateInterval.Second, StartTime, Now)

        Debug.WriteLine(sMsg & " TotalTime :" & TimeString(Elapsed))
    End Sub

    ''' <summary>
    ''' Copies size, difficulty and cell contents from src into an existing grid. dest.Items must
    ''' already hold a non-null item for every src row and column, as CopyGrid arranges. The history
    ''' of dest is cleared before copying.
    ''' </summary>
    Public Sub MoveGrid(ByVal src As clsGrid, ByVal dest As clsGrid, ByVal bDoPossibles As Boolean)
        Dim Num As Integer

        dest.Difficultity = src.Difficultity
        dest.ColGroup = src.ColGroup
        dest.Cols = src.Cols
        dest.RowGroup = src.RowGroup
        dest.Rows = src.Rows


        dest.ResetHistory()
        For R As Integer = 0 To src.Rows - 1
            For C As Integer = 0 To src.Cols - 1

                dest.Items(R, C).Assigned = src.Items(R, C).Assigned
                dest.Items(R, C).Num = src.Items(R, C).Num
                dest.Items(R, C).NumType = src.Items(R, C).NumType

                ' Cell properties are created on demand. The possibility list is rebuilt element
                ' by element, so dest gets its own array instead of sharing the one in src. When
                ' src has no properties, dest keeps whatever it had.
                If Not IsNothing(src.Items(R, C).CellProps) Then
                    If IsNothing(dest.Items(R, C).CellProps) Then
                        dest.Items(R, C).CellProps = New clsCellProperties
                    End If

                    dest.Items(R, C).CellProps.Comment = src.Items(R, C).CellProps.Comment
                    Num = UBound(src.Items(R, C).CellProps.MyPossibilities)
                    ReDim dest.Items(R, C).CellProps.MyPossibilities(Num)

                    Num = 0
                    For Each Val As Integer In src.Items(R, C).CellProps.MyPossibilities
                        dest.Items(R, C).CellProps.MyPossibilities(Num) = Val
                        Num += 1
                    Next
                End If

                ' Skips only the Possibilities copy for this cell and moves on to the next column.
                ' With bDoPossibles False, the Possibilities arrays of dest stay as they were.
                If Not bDoPossibles Then Continue For

                ' A source cell without Possibilities leaves the destination's array untouched.
                If Not IsNothing(src.Items(R, C).Possibilities) Then
                    ReDim dest.Items(R, C).Possibilities(UBound(src.Items(R, C).Possibilities))

                    For J As Integer = 0 To UBound(dest.Items(R, C).Possibilities)
                        dest.Items(R, C).Possibilities(J) = src.Items(R, C).Possibilities(J)
                    Next
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Sizes a new Items array from src and fills it with empty items, which MoveGrid needs before
    ''' it can copy into each cell. It then copies everything, possibilities included.
    ''' </summary>
    Public Function CopyGrid(ByVal src As clsGrid) As clsGrid
        Dim Dest As New clsGrid


        ReDim Dest.Items(src.Rows - 1, src.Cols - 1)
        For R As Integer = 0 To src.Rows - 1
            For C As Integer = 0 To src.Cols - 1
                Dest.Items(R, C) = New clsGridItem
            Next
        Next

        MoveGrid(src, Dest, True)

        Return Dest
    End Function

    ''' <summary>
    ''' Reads a value under the program's key in HKEY_LOCAL_MACHINE. If the key is absent,
    ''' OpenSubKey returns Nothing and GetValue throws, which is caught and returns an empty string.
    ''' An absent value gives Nothing from CStr, so callers check for both.
    ''' </summary>
    Public Function GetRegKey(ByVal sKey As String) As String
        Try
            'Attempt to read the specified reg key
            Dim rkApp As RegistryKey = Registry.LocalMachine.OpenSubKey(RegistryLicenseKey)

            Dim Val As String = CStr(rkApp.GetValue(sKey))
            Debug.WriteLine("Read registry key " & sKey)

            Return Val
        Catch ex As Exception
            Debug.WriteLine("Error getting Registry Key " & sKey)
            Return ""
        End Try
    End Function

    Public Function GetLicenseKey() As String
        Return GetRegKey("LicenseKey")
    End Function

    ''' <summary>
    ''' Opens the key for writing, or creates it if it does not exist, and stores the value as a
    ''' string. Any failure, such as lacking rights under HKEY_LOCAL_MACHINE, returns False.
    ''' </summary>
    Public Function SetRegKey(ByVal sKey As String, ByVal sVal As String) As Boolean
        Try
            Dim rkApp As RegistryKey = Registry.LocalMachine.OpenSubKey(RegistryLicenseKey, True)
            If IsNothing(rkApp) Then rkApp = Registry.LocalMachine.CreateSubKey(RegistryLicenseKey)

            rkApp.SetValue(sKey, sVal)
            rkApp.Flush()
            Return True
        Catch ex As Exception
            Debug.WriteLine("Error setting reg key " & sKey)
            Return False
        End Try
    End Function

    Public Function SetLicenseKey(ByVal sLicenseKey As String) As Boolean
        Return SetRegKey("LicenseKey", sLicenseKey)
    End Function

    ''' <summary>
    ''' Stores the date text with a checksum, the sum of its character codes modulo 100. For
    ''' example, "AB" gives 65 + 66 = 131 and stores 31.
    ''' </summary>
    Public Function SetTrialDate(ByVal sDate As String) As Boolean
        Dim IVal As Integer

        'Generate a checsum
        For J As Integer = 0 To sDate.Length - 1
            IVal += AscW(sDate.Chars(J))
        Next
        IVal = IVal Mod 100


        ' Uses And, not AndAlso, so both values are written even if the first write fails. The
        ' result is True only when both succeed.
        SetTrialDate = SetRegKey("InstallDate", sDate) And _
                       SetRegKey("ProgId", CStr(IVal))
    End Function

    ''' <summary>
    ''' Returns the days left in a 15-day trial. With no stored date it records today and returns
    ''' 15. It returns 0 when ProgId is missing, is not numeric, or does not match the checksum
    ''' recomputed from the stored date. Otherwise it subtracts the days since install from 15, so
    ''' 20 days after install gives -5.
    ''' </summary>
    Public Function CkeckTrialDate() As Integer
        Dim InstallDateStr As String
        Dim ProgId As String
        Dim sKeyId As String
        Dim IVal As Integer
        Dim InstallDate As Date
        Dim ToDay As Date
        Dim TimeUsed As TimeSpan
        Dim DaysRemaining As Integer

        InstallDateStr = GetRegKey("InstallDate")
        If IsNothing(InstallDateStr) OrElse InstallDateStr.Length = 0 Then
            'First time the program has been run
            ToDay = Date.Today
            ' The short date text uses the current culture, and CDate reads it back later in the
            ' current culture too.
            InstallDateStr = ToDay.ToShortDateString
            SetTrialDate(InstallDateStr)

            Return 15
        End If

        ProgId = GetRegKey("ProgId")

        If IsNumeric(ProgId) Then
            sKeyId = CInt(ProgId)
        Else
            Return 0
        End If


        'Generate a checsum
        For J As Integer = 0 To InstallDateStr.Length - 1
            IVal += AscW(InstallDateStr.Chars(J))
        Next
        IVal = IVal Mod 100

        If IVal <> sKeyId Then Return 0

        ToDay = DateTime.Today
        InstallDate = CDate(InstallDateStr)

        TimeUsed = ToDay.Subtract(InstallDate)
        DaysRemaining = 15 - TimeUsed.Days


        Return DaysRemaining
    End Function

    Public Function IsVersionGreater(ByVal sCheckVersion As String) As Boolean
        Dim Ver1() As String

        Dim Ver2() As String

        IsVersionGreater = True

        Try
            If sCheckVersion.Length = 0 Then Return False


            Ver1 = sCheckVersion.Split(".")
            Ver2 = Application.ProductVersion.Split(".")

            If Ver1.Length <> Ver2.Length Then Return False

            If CInt(Ver2(0)) < CInt(Ver1(0)) Then Return True
            If CInt(Ver2(0)) > CInt(Ver1(0)) Then Return False
            If CInt(Ver2(1)) < CInt(Ver1(1)) Then Return True
            If CInt(Ver2(1)) > CInt(Ver1(1)) Then Return False
            If CInt(Ver2(2)) < CInt(Ver1(2)) Then Return True
            If CInt(Ver2(2)) > CInt(Ver1(2)) Then Return False
            If CInt(Ver2(3)) < CInt(Ver1(3)) Then Return True
        Catch ex As Exception
            Debug.WriteLine("Error checkign version " & ex.ToString)
        End Try


        Return False
    End Function

    ''' <summary>
    ''' Swaps in a downloaded Updater. The current file is copied to Backups, replaced by the one in
    ''' Downloads, and the download is removed; the pdb file gets the same steps. All paths are
    ''' relative to the current working directory.
    ''' </summary>
    Public Sub CheckUpdaterFile()
        Try
            'The Updater file is a bit special, it is a runtime program that will replace the main Updater. NEed to copy it ove properly
            If IO.File.Exists("Downloads/Updater.exe") Then
                ' File.Copy without the overwrite flag fails when the target exists, so the old
                ' backup and the current file are deleted before each copy.
                If IO.File.Exists("Backups/Updater.exe") Then IO.File.Delete("Backups/Updater.exe")
                IO.File.Copy("Updater.exe", "Backups/Updater.exe")
                IO.File.Delete("Updater.exe")

                IO.File.Copy("Downloads/Updater.exe", "Updater.exe")
                IO.File.Delete("Downloads/Updater.exe")
            End If

            'Make a copy of the pdb file as well (used in debugging). (Note: may be invalid at this point
            If IO.File.Exists("Downloads/Updater.pdb") Then
                If IO.File.Exists("Backups/Updater.pdb") Then IO.File.Delete("Backups/Updater.pdb")
                IO.File.Copy("Updater.pdb", "Backups/Updater.pdb")
                IO.File.Delete("Updater.pdb")

                IO.File.Copy("Downloads/Updater.pdb", "Updater.pdb")
                IO.File.Delete("Downloads/Updater.pdb")
            End If

        Catch ex As Exception
            ' Any failure, such as a missing current Updater.exe, lands here and skips every
            ' remaining step in the block.
            Debug.WriteLine("Error updating updater file " & ex.ToString)
        End Try
    End Sub
End Module
