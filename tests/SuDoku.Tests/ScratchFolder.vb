<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: each test starts with no Config.Xml or Players.Xml beside the program and no
''' loaded settings, and runs in an empty scratch working folder that Dispose removes.
''' </summary>
Public MustInherit Class ScratchFolder
    Implements IDisposable

    Private ReadOnly m_OldDir As String = Environment.CurrentDirectory
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        DeleteStartupFiles()
        g_Settings = Nothing
    End Sub

    ''' <summary>
    ''' The main form as its constructor leaves it, before Load, with its splash screen closed.
    ''' </summary>
    Protected Shared Function NewMainForm() As frmMain
        Dim frm As New frmMain
        CType(GetType(frmMain).GetField("m_SplashScreen", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), Form).Close()
        Return frm
    End Function

    Private Shared Sub DeleteStartupFiles()
        File.Delete(Application.StartupPath & "/Config.Xml")
        File.Delete(Application.StartupPath & "/Players.Xml")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = m_OldDir
        Directory.Delete(Folder, True)
        DeleteStartupFiles()
    End Sub
End Class
