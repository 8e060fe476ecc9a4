''' <summary>
''' Checks a 25-character licence key against an application string using a checksum character, four
''' rotated five-character parts tied to the digits of an app id, and a product id encoded in the
''' last part.
''' </summary>
Public Class clsProductId
    ''' <summary>
    ''' Holds 32 characters, so each key character is read as a base-32 digit from 0 to 31 by its
    ''' position here.
    ''' </summary>
    Private Const m_ValidKeyCharacters As String = "0123456789ABCDEFGHJKLMNPQRTUVWXY"
    Private Const MaxAppId As Integer = 10000

    ''' <summary>
    ''' Sums the character codes and keeps the result below 10000; for "AB" the sum is 65 + 66 =
    ''' 131.
    ''' </summary>
    Private Function CreateAppID(ByVal sAppId As String) As Integer
        Dim Sum As Integer
        Dim n As Integer
        Sum = 0
        For n = 0 To sAppId.Length - 1
            Sum = Sum + AscW(sAppId.Chars(n))
        Next
        Return (Sum Mod MaxAppId)
    End Function

    ''' <summary>
    ''' Turns each decimal digit of the app id into 32 minus that digit, giving values from 23 to
    ''' 32; app id 1234 gives 31, 30, 29, 28.
    ''' </summary>
    Private Sub CreateAppGroups(ByVal AppId As Integer, ByRef Group() As Integer)
        Group(0) = 32 - AppId \ 1000
        Group(1) = 32 - (AppId Mod 1000) \ 100
        Group(2) = 32 - (AppId Mod 100) \ 10
        Group(3) = 32 - (AppId Mod 10)
    End Sub

    ''' <summary>
    ''' Returns 0 for a character not in the set, the same value as for the first valid character.
    ''' </summary>
    Private Function GetKeyCharVal(ByVal ach As Char) As Integer
        Dim n As Integer
        For n = 0 To m_ValidKeyCharacters.Length - 1
            If m_ValidKeyCharacters.Chars(n) = ach Then
                Return n
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The first 24 character codes, summed modulo 32, must equal the digit value of the 25th
    ''' character.
    ''' </summary>
    Private Function VerifyCheckSum(ByVal Key As String) As Boolean
        Dim inSum As Integer
        Dim n As Integer
        For n = 0 To 23
            inSum = inSum + AscW(Key.Chars(n))
        Next
        inSum = inSum Mod 32
        Return (inSum = GetKeyCharVal(Key.Chars(24)))
    End Function

    ''' <summary>
    ''' Reads four base-32 digits weighted 32^3, 32^2, 32 and 1, so the part's fifth character, the
    ''' checksum, is not used.
    ''' </summary>
    Private Function GetProductId(ByVal Key As String) As Long
        Dim prodid As Long
        prodid = GetKeyCharVal(Key.Chars(0)) * 32768
        prodid = prodid + (GetKeyCharVal(Key.Chars(1)) * 1024)
        prodid = prodid + (GetKeyCharVal(Key.Chars(2)) * 32)
        prodid = prodid + (GetKeyCharVal(Key.Chars(3)))
        Return prodid
    End Function

    Private Function ConvertKeyToID(ByVal Key As String, ByVal Rotate As Integer) As Long
        Dim lngSum As Long
        Key = UnRotateKey(Key, Rotate)
        lngSum = GetKeyCharVal(Key.Chars(0)) * 1048576
        lngSum = lngSum + GetKeyCharVal(Key.Chars(1)) * 32768
        lngSum = lngSum + GetKeyCharVal(Key.Chars(2)) * 1024
        lngSum = lngSum + GetKeyCharVal(Key.Chars(3)) * 32
        lngSum = lngSum + GetKeyCharVal(Key.Chars(4))
        Return lngSum
    End Function

    ''' <summary>
    ''' Moves the last RotateNum characters to the front; "ABCDE" with 2 gives "DEABC".
    ''' </summary>
    Private Function UnRotateKey(ByVal Key As String, ByVal RotateNum As Integer) As String
        Dim res As String
        Dim PartA As String
        Dim PartB As String
        Dim num As Integer
        If RotateNum = 0 Then Return Key
        num = Key.Length - RotateNum
        PartA = Key.Substring(num)
        PartB = Key.Substring(0, num)
        res = PartA & PartB
        Return res
    End Function

    ''' <summary>
    ''' AppId here receives one group value; the five-digit value of the unrotated part is divided
    ''' by it, subtracted from 2^20 - 1, reduced by an offset chosen by the part's position and
    ''' compared with the product id.
    ''' </summary>
    Private Function CheckKeyId(ByVal Key As String, ByVal AppId As Integer, _
        ByVal num As Integer, ByVal TargetId As Long) As Boolean
        Dim lngSum As Long
        lngSum = ConvertKeyToID(Key, num)
        lngSum = 1048576 - (lngSum / AppId) - 1
        Select Case num
            Case 1
                lngSum = lngSum - 32
            Case 2
                lngSum = lngSum - 1024
            Case 3
                lngSum = lngSum - 32768
        End Select
        Return (lngSum = TargetId)
    End Function

    Private Function ReverseKey(ByVal Key As String, ByVal sAppId As String, ByRef ProdKey As Long) As Boolean
        Dim AppId As Integer
        Dim n As Integer
        Dim parts(4) As String
        Dim group(3) As Integer
        Dim lngSum As Long
        AppId = CreateAppID(sAppId)
        If Not Key.Length = 25 Then
            Return False
        End If
        If Not VerifyCheckSum(Key) Then
            Return False
        End If
        CreateAppGroups(AppId, group)
        For n = 0 To 4
            parts(n) = Key.Substring(n * 5, 5)
        Next
        lngSum = GetProductId(parts(4))
        ' ProdKey is 2^20 - 1 minus the decoded last part, and each of the first four parts must
        ' reproduce this value.
        ProdKey = 1048576 - lngSum - 1

        For n = 0 To 3
            If Not CheckKeyId(parts(n), group(n), n, ProdKey) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Tries the stored key first and returns at once when it passes; a missing, empty or failing
    ''' key opens the licence dialog, whose Canceled and Verified results become bCanceled and the
    ''' return value.
    ''' </summary>
    Public Function VerifyProductID(ByVal AppString As String, ByRef bCanceled As Boolean) As Boolean
        Dim Key As String
        ' Cleared at the start so it holds a key only after a successful check here.
        g_LicenseKey = ""
        bCanceled = False
        Dim ProductId As Long
        Key = GetLicenseKey()
        If IsNothing(Key) Then
            VerifyProductID = False
        ElseIf Key.Length = 0 Then
            VerifyProductID = False
        ElseIf ReverseKey(Key, AppString, ProductId) Then
            Debug.WriteLine("Valid License")
            g_LicenseKey = Key
            Return True
        Else
            VerifyProductID = False
        End If
        If Not VerifyProductID Then
            Dim frm As New frmGetLicense
            frm.AppId = AppString
            frm.ShowDialog()
            bCanceled = frm.Canceled
            VerifyProductID = frm.Verified
            frm.Dispose()
        End If
    End Function

    ''' <summary>
    ''' Checks a given key by the same rules but without the dialog and without touching
    ''' g_LicenseKey.
    ''' </summary>
    Public Function ReVerifyProductID(ByVal AppString As String, ByVal sKey As String) As Boolean
        Dim ProductId As Long
        If sKey.Length = 0 Then Return False
        If ReverseKey(sKey, AppString, ProductId) Then
            Return True
        Else
            Return False
        End If
    End Function
End Class

''' <summary>
''' Plain record of a level, a size and the time and game totals kept for them.
''' </summary>
Public Class clsOneStat
    Public Level As Integer
    Public Size As Integer
    Public TotalTime As Long
    Public BestTime As Long
    Public TotalGames As Long
End Class
