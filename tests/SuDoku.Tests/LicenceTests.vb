' Checks the product-key verifier and the trial countdown kept in the registry under
' RegistryLicenseKey. The key test builds keys with WithCheckSum, so that each refusal comes from
' length, checksum or key content in turn. The trial test reads the two registry values first. In
' Finally it writes them back, or deletes them where they were absent, so the machine's licence
' state is restored.
Imports Microsoft.Win32

Public Class LicenceTests
    ''' <summary>
    ''' The checksum alphabet has 32 characters, and WithCheckSum indexes it by sum Mod 32.
    ''' </summary>
    Private Const KeyChars As String = "0123456789ABCDEFGHJKLMNPQRTUVWXY"

    ''' <summary>
    ''' Gives a 25-character key whose last character is the checksum of the first 24.
    ''' </summary>
    Private Shared Function WithCheckSum(ByVal sFirst24 As String) As String
        ' Sums the characters' UTF-16 code values. For example, a sum of 1000 gives 1000 Mod 32 =
        ' 8, which is the character 8.
        Dim nSum As Integer = 0
        For Each ch As Char In sFirst24
            nSum += AscW(ch)
        Next
        Return sFirst24 & KeyChars.Chars(nSum Mod 32)
    End Function

    <Fact>
    Public Sub MalformedAndWrongKeysAreRefused()
        Dim id As New clsProductId
        Dim wellFormed As String = WithCheckSum("ABCDE12345FGHJK67890LMNP")
        Dim lastChar As Char = wellFormed.Chars(24)
        ' Swaps in the next alphabet character, wrapping at 32, so only the checksum is wrong.
        Dim badCheckSum As String = wellFormed.Substring(0, 24) & KeyChars.Chars((KeyChars.IndexOf(lastChar) + 1) Mod 32)

        Assert.False(id.ReVerifyProductID("SuDoku Version 1.0", ""))
        Assert.False(id.ReVerifyProductID("SuDoku Version 1.0", wellFormed.Substring(0, 20)))
        Assert.False(id.ReVerifyProductID("SuDoku Version 1.0", badCheckSum))
        ' Even a key with a correct checksum is refused, so verification checks more than the
        ' checksum.
        Assert.False(id.ReVerifyProductID("SuDoku Version 1.0", wellFormed))
    End Sub

    <Fact>
    Public Sub TrialCountsDownFromTheRecordedDate()
        Dim sOldDate As String = GetRegKey("InstallDate")
        Dim sOldProgId As String = GetRegKey("ProgId")
        Try
            Dim rk As RegistryKey = Registry.LocalMachine.CreateSubKey(RegistryLicenseKey)
            rk.DeleteValue("InstallDate", False)
            rk.DeleteValue("ProgId", False)

            ' With no recorded date, the first check records today and reports 15; a second check
            ' keeps that date and reports 15 again.
            Assert.Equal(15, CkeckTrialDate())
            Assert.Equal(Date.Today.ToShortDateString, GetRegKey("InstallDate"))
            Assert.Equal(15, CkeckTrialDate())

            ' One day is taken off per elapsed day: 4 days back gives 15 - 4 = 11, and 20 days
            ' back gives 15 - 20 = -5.
            SetTrialDate(Date.Today.AddDays(-4).ToShortDateString)
            Assert.Equal(11, CkeckTrialDate())
            SetTrialDate(Date.Today.AddDays(-20).ToShortDateString)
            Assert.Equal(-5, CkeckTrialDate())

            ' Any other ProgId value in 0 to 99 makes the check report 0.
            SetRegKey("ProgId", CStr((CInt(GetRegKey("ProgId")) + 1) Mod 100))
            Assert.Equal(0, CkeckTrialDate())
        Finally
            Dim rk As RegistryKey = Registry.LocalMachine.CreateSubKey(RegistryLicenseKey)
            If String.IsNullOrEmpty(sOldDate) Then rk.DeleteValue("InstallDate", False) Else SetRegKey("InstallDate", sOldDate)
            If String.IsNullOrEmpty(sOldProgId) Then rk.DeleteValue("ProgId", False) Else SetRegKey("ProgId", sOldProgId)
        End Try
    End Sub
End Class
