' Checks the update helpers. IsVersionGreater compares against Application.ProductVersion;
' CheckUpdaterFile swaps a downloaded Updater.exe in and backs up the old one; the Updater's
' private CopyDir installs a downloaded folder. All paths are relative to the scratch working
' folder.
Imports System.Reflection

Public Class UpdateTests
    Inherits ScratchFolder

    <Fact>
    Public Sub VersionIsGreaterOnlyWhenAboveTheProgramsVersion()
        ' ProductVersion must split into four numbers for the comparisons below.
        Dim parts() As Integer = Array.ConvertAll(Application.ProductVersion.Split("."c), AddressOf Integer.Parse)
        Assert.Equal(4, parts.Length)
        For i As Integer = 0 To 3
            Dim above() As Integer = CType(parts.Clone(), Integer())
            above(i) += 1
            Assert.True(IsVersionGreater(String.Join(".", above)))
        Next
        Dim below() As Integer = CType(parts.Clone(), Integer())
        below(0) -= 1
        below(3) += 5
        Assert.False(IsVersionGreater(String.Join(".", below)))
        Assert.False(IsVersionGreater(Application.ProductVersion))
        ' A three-part string is not greater even with a higher first part, and neither is an
        ' empty string.
        Assert.False(IsVersionGreater((parts(0) + 1) & "." & parts(1) & "." & parts(2)))
        Assert.False(IsVersionGreater(""))
    End Sub

    <Fact>
    Public Sub DownloadedUpdaterIsSwappedInAndTheOldOneKept()
        Directory.CreateDirectory("Downloads")
        Directory.CreateDirectory("Backups")
        File.WriteAllText("Updater.exe", "first")
        ' Over two rounds, each swap backs up the Updater.exe it replaces, overwriting the earlier
        ' backup, and removes the download.
        For Each sNew As String In {"second", "third"}
            Dim sOld As String = File.ReadAllText("Updater.exe")
            File.WriteAllText("Downloads/Updater.exe", sNew)
            CheckUpdaterFile()
            Assert.Equal(sNew, File.ReadAllText("Updater.exe"))
            Assert.Equal(sOld, File.ReadAllText("Backups/Updater.exe"))
            Assert.False(File.Exists("Downloads/Updater.exe"))
        Next
    End Sub

    ''' <summary>
    ''' The Updater's install of one downloaded folder, for the package pkg.exe.
    ''' </summary>
    Private Shared Sub CopyDir(ByVal SourceDir As String, ByVal destDir As String)
        Dim frm As New Global.Updater.frmMain
        ' The third argument is the package address, and its file name pkg gives the backup folder
        ' Backups/pkg.
        GetType(Global.Updater.frmMain).GetMethod("CopyDir", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(frm, New Object() {SourceDir, destDir, "http://updates.example/user/pkg.exe"})
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub UpdaterInstallsDownloadsWithBackupsAndLeavesItself()
        Directory.CreateDirectory("Downloads")
        File.WriteAllText("SuDoku.exe.config", "old")
        File.WriteAllText("Downloads/SuDoku.exe.config", "new")
        File.WriteAllText("Downloads/Help.txt", "help")
        File.WriteAllText("Downloads/Updater.exe", "updater")
        File.WriteAllText("Downloads/pkg.exe", "package")

        ' An empty destination installs straight into the working folder.
        CopyDir("Downloads", "")

        Assert.Equal("new", File.ReadAllText("SuDoku.exe.config"))
        Assert.Equal("old", File.ReadAllText("Backups/pkg/SuDoku.exe.config"))
        Assert.Equal("help", File.ReadAllText("Help.txt"))
        ' Downloads ends with only Updater.exe in it; pkg.exe is neither installed nor left
        ' behind.
        Assert.False(File.Exists("pkg.exe"))
        Assert.False(File.Exists("Updater.exe"))
        Assert.Equal({"Downloads/Updater.exe"}, Directory.GetFiles("Downloads"))
    End Sub

    <Fact>
    Public Sub UpdaterInstallsASubfolderWithItsBackups()
        Directory.CreateDirectory("Downloads/Help")
        Directory.CreateDirectory("Help")
        File.WriteAllText("Help/Tips.txt", "old")
        File.WriteAllText("Downloads/Help/Tips.txt", "new")
        File.WriteAllText("Downloads/Help/More.txt", "more")

        ' Backups keep the Help subfolder under Backups/pkg, and More.txt, new to the install,
        ' replaces nothing.
        CopyDir("Downloads/Help", "Help/")

        Assert.Equal("new", File.ReadAllText("Help/Tips.txt"))
        Assert.Equal("more", File.ReadAllText("Help/More.txt"))
        Assert.Equal("old", File.ReadAllText("Backups/pkg/Help/Tips.txt"))
        Assert.Empty(Directory.GetFiles("Downloads/Help"))
    End Sub
End Class
