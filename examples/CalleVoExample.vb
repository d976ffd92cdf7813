''' <summary>
''' CalleVo: file helpers on a small folder tree, then the status window and the help window
''' (the help window stays until it is clicked). The windows need a display.
''' </summary>
Module CalleVoExample
    Sub Run()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "callevo_example")
        Dim tree As String = IO.Path.Combine(folder, "tree")
        IO.Directory.CreateDirectory(IO.Path.Combine(tree, "sub"))
        Dim note As String = IO.Path.Combine(tree, "note.txt")
        ' SaveDataFile returns a result_struct whose code is printed as a number.
        Console.WriteLine("SaveDataFile code: " & CInt(CalleVo.SaveDataFile(note, "Hello from CalleVo").code))
        Console.WriteLine("LoadDataFile: " & CalleVo.LoadDataFile(note).TrimEnd())
        Dim details As String = ""
        ' The missing file's message comes back through details, and only its first line is
        ' printed.
        Dim missing As String = CalleVo.LoadDataFile(IO.Path.Combine(folder, "missing.txt"), details)
        Console.WriteLine("LoadDataFile of a missing file: """ & missing & """, " & details.Split(ChrW(10))(0).Trim())
        Dim log As String = IO.Path.Combine(tree, "sub", "log.txt")
        ' Both calls append to the same file in sub, so the byte count covers both lines.
        CalleVo.AppendBinFile(log, "first line")
        CalleVo.AppendBinFile(log, "second line")
        Console.WriteLine("AppendBinFile twice, LoadBinaryFile: " & CalleVo.LoadBinaryFile(log).Length & " bytes")
        Dim copy As String = IO.Path.Combine(folder, "copy")
        ' CopyFiles is given the tree folder. The listing searches all directories, so files
        ' copied into sub show up too.
        CalleVo.CopyFiles(tree, copy)
        For Each f As String In IO.Directory.GetFiles(copy, "*", IO.SearchOption.AllDirectories)
            ' Cutting folder.Length + 1 characters removes the folder and its separator, leaving
            ' paths such as copy\note.txt.
            Console.WriteLine("CopyFiles copied: " & f.Substring(folder.Length + 1))
        Next

        Dim status As CalleVo.frmStatusProgress = CalleVo.StatusForm("Copying files")
        status.AppendDetails("note.txt copied")
        status.AppendDetails("sub/log.txt copied")
        Console.WriteLine("StatusForm shown with two details")
        Dim shown As DateTime = DateTime.Now
        ' The loop pumps messages for three seconds so the status window paints and stays live;
        ' Sleep would freeze it.
        While DateTime.Now.Subtract(shown).TotalSeconds < 3
            Windows.Forms.Application.DoEvents()
        End While
        status.Close()

        Dim help As New CalleVo.frmHelpWindow
        help.SetHelpText("This is the help window. Click it to close it.")
        Console.WriteLine("frmHelpWindow shown; click it to close it")
        ' ShowDialog blocks until the window closes, so the last line prints only after the click.
        help.ShowDialog()
        Console.WriteLine("frmHelpWindow closed by a click")
    End Sub
End Module
