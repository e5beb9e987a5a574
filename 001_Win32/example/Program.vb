Imports Win32

''' <summary>
''' Win32 example: writes and reads back INI values, then compresses the file named on the command
''' line into an LZH archive and extracts it again into a folder whose name has a space.
''' </summary>
Module Program

    Sub Main(ByVal args As String())
        Dim file As String = IO.Path.GetFullPath(args(0))
        Dim iniFile As String = IO.Path.Combine(IO.Path.GetTempPath, "Win32Example.ini")

        INI.bWriteIni("Example", "File", file, iniFile)
        INI.bWriteIni("Example", "Size", CInt(New IO.FileInfo(file).Length), iniFile)
        INI.bWriteIni("Example", "Compress", True, iniFile)
        Console.WriteLine("INI: File={0} Size={1} Compress={2}", INI.sReadINI("Example", "File", iniFile),
                          INI.iReadINI("Example", "Size", iniFile), INI.bReadINI("Example", "Compress", iniFile))

        Dim archive As String = IO.Path.Combine(IO.Path.GetTempPath, "Win32Example.lzh")
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath, "Win32Example out")
        IO.File.Delete(archive)
        UnLHA.LhaCompressArchive(archive, file)
        UnLHA.LhaExtractArchive(archive, folder)

        Dim extracted As String = IO.Path.Combine(folder, IO.Path.GetFileName(file))
        Dim same As Boolean = IO.File.ReadAllBytes(file).SequenceEqual(IO.File.ReadAllBytes(extracted))
        Console.WriteLine("LZH: {0} -> {1}: {2}", archive, extracted, If(same, "same bytes", "different bytes"))
    End Sub

End Module
