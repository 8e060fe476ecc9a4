' Downloads the file named by the first command-line argument into a Downloads folder, runs it,
' and then moves the contents of Downloads over the working directory. Main does the whole job on
' one thread. It calls Application.DoEvents so the labels repaint and a Cancel click can set
' m_Canceled, which the read loop checks. CopyDir runs for Downloads itself and then for each of
' its direct subfolders, backing up every file it replaces. The Finally block starts SuDoku.exe
' whatever the outcome.
Imports System.Diagnostics.Debug
Imports System.IO
Imports System.Net

Public Class frmMain

    ' Used to exit the loop if the "Cancel" button is clicked.
    Private m_Canceled As Boolean

    ''' <summary>
    ''' Moves the files of SourceDir into destDir, which is either empty (the working directory) or
    ''' a relative path ending in a slash. Before an existing target is replaced, it is copied into
    ''' the backup folder, overwriting any older backup there. An error on one file is logged, and
    ''' the loop goes on to the next file.
    ''' </summary>
    Private Sub CopyDir(ByVal SourceDir As String, ByVal destDir As String, ByVal sBackupName As String)
        Dim files As String() = Directory.GetFiles(SourceDir)
        Dim destFileName As String = String.Empty
        Dim sBackupDir As String
        ' Example: a download ending in update.exe puts backups under Backups/update.
        sBackupDir = "Backups/" + Path.GetFileNameWithoutExtension(sBackupName)
        Directory.CreateDirectory(sBackupDir + "/" + destDir)
        ' Directory.CreateDirectory rejects an empty path, so the working-directory case skips
        ' this call.
        If destDir <> "" Then Directory.CreateDirectory(destDir)

        'every file in the directory
        For Each strFrom As String In files
            Try
                'if the target exists, delete it
                destFileName = destDir & Path.GetFileName(strFrom)
                ' Names beginning with UPDATER, in any letter case, are neither copied nor
                ' deleted, so they stay in the source folder.
                If Not destFileName.ToUpper().StartsWith("UPDATER", StringComparison.Ordinal) Then
                    If File.Exists(sBackupDir + "/" & destFileName) Then
                        Debug.WriteLine("Deleting file " + sBackupDir + "/" + destFileName)
                        File.Delete(sBackupDir + "/" & destFileName)
                    End If
                    If File.Exists(destFileName) Then
                        Debug.WriteLine("copy file " + destFileName + " to " + sBackupDir + "/" + destFileName)
                        File.Copy(destFileName, sBackupDir + "/" & destFileName)
                    End If
                    ' The downloaded file itself is backed up but not copied to the target. It is
                    ' still deleted from the source below.
                    If destFileName <> Path.GetFileName(sBackupName) Then
                        If File.Exists(destFileName) Then
                            Debug.WriteLine("delete file " + destFileName)
                            File.Delete(destFileName)
                        End If
                        Debug.WriteLine("copy file " + strFrom + " to " + destFileName)
                        File.Copy(strFrom, destFileName)
                    End If


                    Debug.WriteLine("detele file " + strFrom)
                    File.Delete(strFrom)
                Else
                    Debug.WriteLine("Update file, not copying " + destFileName)
                End If
            Catch ex As Exception
                Debug.WriteLine("Error updasting file " + destFileName)
            End Try
        Next strFrom
    End Sub

    ' Main entry point when executing from the command line.
    <STAThread()> _
    Public Shared Sub Main()
        ' Create the form.
        Dim frm As frmMain = Nothing

        Try

            frm = New frmMain

            Dim sCommand, sFile As String
            Dim sArray As String()

            ' Retrieve the command line arguments.
            sCommand = Command()
            Debug.WriteLine("Command Line " + sCommand)
            ' Command returns all the arguments as one string. Because it is split on spaces, only
            ' a location without spaces survives as the first token.
            If sCommand.Length > 0 Then
                sArray = sCommand.Split(" "c)
            Else
                sArray = New String() {}

            End If
            If sArray.Length = 0 Then
                MsgBox("This program must be run from Sapphire SuDoku")
                ' Exit Sub still passes through Finally, so SuDoku.exe is started and the form is
                ' closed here too.
                Exit Sub
            End If
            sFile = sArray(0)


            ' Show the form.
            frm.Show()
            frm.lblStatus.Text = "Downloading file " + sFile
            frm.lblStatus.Refresh()

            ' Force the form to be repainted.
            Application.DoEvents()

            ' If the directory doesn't exists, create it.
            If Directory.Exists("Downloads") = False Then
                Directory.CreateDirectory("Downloads")
            End If

            Dim total_bytes_read As Integer
            Dim byte_size As Integer = 1024

            'send a GET request to the specified file
            Dim req As WebRequest = WebRequest.Create(sFile)
            Dim response As WebResponse = req.GetResponse

            ' create file on hard drive
            Dim filestr As FileStream = New FileStream("Downloads/" + Path.GetFileName(sFile), FileMode.Create)
            Dim bin_writer As BinaryWriter = New BinaryWriter(filestr)

            ' open stream from net
            Dim netstream As Stream = response.GetResponseStream
            Dim bin_reader As BinaryReader = New BinaryReader(netstream)
            Dim total_bytes_to_read As Integer = CType(response.ContentLength, Integer)
            Dim bytes_read As Integer
            Dim buffer_size As Integer
            ' ContentLength is -1 when no length is sent. Example: 500 bytes gives a 500-byte
            ' buffer, while 5000 bytes or an unknown length gives 1024. A length of zero skips the
            ' loop entirely.
            If total_bytes_to_read >= 0 And total_bytes_to_read < byte_size Then
                buffer_size = total_bytes_to_read
            Else
                buffer_size = byte_size
            End If

            'create buffer
            Dim data As Byte() = New Byte(buffer_size - 1) {}

            frm.ProgressBar1.Minimum = 0
            ' Example: 5000 bytes gives a Maximum of 4 but takes five reads, and PerformStep stops
            ' at Maximum. An unknown length gives a Maximum of 0.
            frm.ProgressBar1.Maximum = total_bytes_to_read \ byte_size
            frm.ProgressBar1.Step = 1

            ' read first loop; with no length sent (-1) read until the stream ends
            Do While (total_bytes_read < total_bytes_to_read Or total_bytes_to_read < 0) And frm.m_Canceled = False
                bytes_read = bin_reader.Read(data, 0, buffer_size)
                ' A zero-byte read means the stream has ended. This is the only way out of the
                ' loop when the length is unknown.
                If bytes_read = 0 Then Exit Do
                total_bytes_read += bytes_read
                bin_writer.Write(data, 0, bytes_read)
                frm.ProgressBar1.PerformStep()

                frm.lblProgress.Text = "Downloaded " + CStr(total_bytes_read \ 1024) + "k of " + CStr(total_bytes_to_read \ 1024) + "k"
                frm.lblProgress.Refresh()

                ' Force the form to be repainted.
                Application.DoEvents()
            Loop

            ' close stream
            bin_reader.Close()
            bin_writer.Close()
            netstream.Close()
            filestr.Close()


            If (frm.m_Canceled = True) Then
                MsgBox("Transfer Cancelled")
            ElseIf total_bytes_read < total_bytes_to_read Then
                MsgBox("Transfer Incomplete - the connection closed after " + CStr(total_bytes_read) + " of " + CStr(total_bytes_to_read) + " bytes")
            Else

                MsgBox("Transfer Complete")

                'set up last file downloaded

                Dim my_process As Process = Process.Start("Downloads/" + Path.GetFileName(sFile))
                my_process.WaitForExit()

                'copy downloaded files
                Dim sDirectories() As String
                Dim sDir As String
                Dim sTargetDir As String
                Directory.CreateDirectory("Backups")

                sDirectories = Directory.GetDirectories("Downloads")
                frm.CopyDir("Downloads", "", sFile)
                For Each sDir In sDirectories
                    ' GetDirectories returns paths such as Downloads\Data. Substring(10) drops
                    ' Downloads and its separator, leaving Data.
                    sTargetDir = sDir.Substring(10)
                    Debug.WriteLine("Copy Directory " + sDir + " To " + sTargetDir + "/")
                    frm.CopyDir(sDir, sTargetDir + "/", sFile)
                Next

            End If

        Catch ex As Exception
            MsgBox("Error updating system " + ex.ToString())
        Finally
            ' This runs after success, failure, cancel and the early exit alike.
            Dim psi As New ProcessStartInfo("SuDoku.exe")
            psi.CreateNoWindow = False
            psi.WindowStyle = ProcessWindowStyle.Normal
            Process.Start(psi)
            frm.Close()
        End Try
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' This only sets the flag. The read loop sees it on its next pass, because that loop's
    ''' DoEvents call lets this click be handled.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        m_Canceled = True
    End Sub

End Class
