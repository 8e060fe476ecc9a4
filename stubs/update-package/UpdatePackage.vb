''' <summary>
''' Stand-in for the maker's self-extracting update package, which can't be had. The Updater runs it
''' from the program's folder and waits for it; it writes each file it carries into Downloads,
''' where the Updater installs them from.
''' </summary>
Module UpdatePackage
    Sub Main()
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Directory.CreateDirectory("Downloads")
        For Each sName As String In asm.GetManifestResourceNames()
            Using src As Stream = asm.GetManifestResourceStream(sName), dest As Stream = File.Create("Downloads/" & sName)
                src.CopyTo(dest)
            End Using
            Console.WriteLine("Unpacked " & sName)
        Next
    End Sub
End Module
