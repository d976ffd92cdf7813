Imports System.IO
Imports System.Runtime.InteropServices


Public Module CommonLibrary
    ''' <summary>
    ''' The form is shown modeless and returned, so the caller must close it.
    ''' </summary>
    Function StatusForm(ByVal text As String) As frmStatusProgress
        Dim status As New frmStatusProgress

        status.SetStatusText(text)
        status.Show()

        Return (status)
    End Function

End Module

'----------------------------------------------------------------------------------------------------
'                         FileLib - File maniputation library
'----------------------------------------------------------------------------------------------------
Public Module FileLib
#Region "CopyFilesStructure Members"
    ' ----- copy files structures -------
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Structure SHFILEOPSTRUCT
        ''' <summary>
        ''' Field order and types must match the Win32 SHFILEOPSTRUCT, since the structure is passed
        ''' by reference to shell32.
        ''' </summary>
        Public hwnd As IntPtr
        Public wFunc As Integer
        <MarshalAs(UnmanagedType.LPTStr)> Public pFrom As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pTo As String
        Public fFlags As Short
        Public fAnyOperationsAborted As Boolean
        Public hNameMappings As IntPtr
        Public lpszProgressTitle As String
    End Structure

    ''' <summary>
    ''' These are the Win32 wFunc codes. The FOF_ values are flags combined with Or into fFlags.
    ''' </summary>
    Private Const FO_COPY As Short = &H2
    Private Const FO_DELETE As Short = &H3
    Private Const FO_MOVE As Short = &H1
    Private Const FO_RENAME As Short = &H4

    Private Const FOF_ALLOWUNDO As Short = &H40
    Private Const FOF_SILENT As Short = &H4
    Private Const FOF_NOCONFIRMATION As Short = &H10
    Private Const FOF_RENAMEONCOLLISION As Short = &H8
    Private Const FOF_NOCONFIRMMKDIR As Short = &H200
    Private Const FOF_FILESONLY As Short = &H80

#End Region

    ' -----------------------------------------
    ' ----- copy files Win32 SHFileOperation
    ' DLL must be imported as a function returning an Int
    <DllImport("shell32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> Private Function SHFileOperation( _
        ByRef lpFileOp As SHFILEOPSTRUCT) As Integer

    End Function

    ' ================================================================================
    '  Save a printer/text file 
    ' ================================================================================
    Public Function SaveDataFile(ByVal filename As String, ByVal out_data As String) As RESULTS.result_struct

        'Open the file
        Try
            ' File number 1 is fixed. If it is already open, FileOpen throws and the error is
            ' returned. Output mode creates or truncates the file.
            FileOpen(1, filename, OpenMode.Output, OpenAccess.Default)


            'Write the data to the file
            PrintLine(1, out_data)

            'Close the file
            FileClose(1)
        Catch ex As System.Exception
            ' On success nothing is assigned, so the caller gets a default result_struct.
            SaveDataFile.code = RESULTS.RESULT_CODES.RES_ERROR
            SaveDataFile.details = ex.ToString
            ' Frees file number 1 for later saves. A close whose flush fails keeps the number, and
            ' closing again frees it.
            Try
                FileClose(1)
            Catch
                FileClose(1)
            End Try
        End Try

    End Function
    ''' <summary>
    ''' This returns "" for a null or blank name, an empty file, or a failed read. result2 receives
    ''' details only when an exception was caught, because the earlier returns skip that assignment.
    ''' </summary>
    Public Function LoadDataFile(ByVal filename As String, Optional ByRef result2 As String = "") As String
        Dim file As Short 'File number (short so that we can do file I/O)
        Dim result As RESULTS.result_struct
        Dim data As String = ""
        Dim filelen As Integer

        'Get a free file
        file = FreeFile()
        If filename Is Nothing Then
            result.code = RESULTS.RESULT_CODES.RES_ERROR
            result.details = "filename is nothing"
            Return ""
        End If
        If filename.Length = 0 Then
            result.code = RESULTS.RESULT_CODES.RES_ERROR
            result.details = "filename is blank"
            Return ""
        End If

        'Open the file
        'and read it in all at once
        Try
            ' The length is checked before opening, so a zero-length file returns "" without being
            ' opened.
            filelen = Microsoft.VisualBasic.FileSystem.FileLen(filename)
            If filelen = 0 Then
                result.code = RESULTS.RESULT_CODES.RES_ERROR
                result.details = "file is blank"
                Return ""
            End If
            ' Opened as text, so it is read in the encoding SaveDataFile writes (a character
            ' may take several bytes). InputString takes up to filelen characters in one call,
            ' which reaches EOF. So for a non-empty file the body runs once.
            FileOpen(file, filename, OpenMode.Input)
            While (Not EOF(file))
                data = InputString(file, filelen)
            End While

            'Close the file
            FileClose(file)
        Catch ex As System.Exception
            result.code = RESULTS.RESULT_CODES.RES_ERROR
            result.details = ex.ToString
            FileClose(file)
        End Try

        result2 = result.details
        'Return the data
        Return data
    End Function

    ' ================================================================================
    '  Load a binary file
    ' ================================================================================
    Public Function LoadBinaryFile(ByVal filename As String) As Byte()
        Dim file As Integer 'File number
        Dim file_size As Integer
        Dim data() As Byte

        'Get a free file
        file = FreeFile()
        ' Errors are swallowed. If the file cannot be opened, data is never sized and Nothing is
        ' returned.
        Try


            ' Shared access lets other processes keep the file open while it is read.
            FileOpen(file, filename, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            file_size = LOF(file)
            ' A 10-byte file gives indices 0 to 9. A zero-length file gives an empty array.
            ReDim data(file_size - 1)
            FileGet(file, data)
            FileClose(file)
        Catch ex As System.Exception
            FileClose(file)
        End Try
        Return data

    End Function
    ' ================================================================================
    '  AppendBinFile - append the binary string to the file
    ' ================================================================================
    Public Function AppendBinFile(ByVal filename As String, ByVal file_data As String) As RESULTS.result_struct

        'Open the file
        Try
            ' Append mode creates the file if absent. PrintLine adds a line ending after
            ' file_data.
            FileOpen(1, filename, OpenMode.Append)

            'Write the data to the file
            PrintLine(1, file_data)

            'Close the file
            FileClose(1)
        Catch ex As System.Exception
            AppendBinFile.code = RESULTS.RESULT_CODES.RES_ERROR
            AppendBinFile.details = ex.ToString
            Try
                FileClose(1)
            Catch
                FileClose(1)
            End Try
        End Try


    End Function


    ' ================================================================================
    '  OpenSaveDocument - returns the browser id (always 0)
    ' ================================================================================
    Public Function OpenSaveDocument(ByVal document_id As Integer, ByVal document_name As String) As Integer
        Return 0
    End Function
    ''' <summary>
    ''' The copy is always recursive with overwrite. No result is assigned.
    ''' </summary>
    Public Function CopyFiles(ByVal source As String, ByVal destination As String) As RESULTS.result_struct
        RecursiveDirectoryCopy(source, destination, True, True)
    End Function
    ' -----------------------------------------
    ' MoveFiles - move files from source to destination
    Public Function MoveFiles(ByVal source As String, ByVal destination As String) As RESULTS.result_struct
        Dim fileOp As New SHFILEOPSTRUCT
        Dim iReturnVal As Integer
        Dim res As RESULTS.result_struct

        res.code = RESULTS.RESULT_CODES.RES_OK

        ' pFrom and pTo are null-separated path lists ended by an extra null, so each single path
        ' gets two trailing nulls. SHFileOperation reads until it finds both.
        With fileOp
            .wFunc = FO_MOVE
            ' wFunc = the function to perform
            .pFrom = source & vbNullChar & vbNullChar
            ' pFrom = full source path and file name
            .pTo = destination & vbNullChar & vbNullChar
            ' pTo = target path - or if no path given then
            ' target path and new name
            .fFlags = FOF_NOCONFIRMATION Or FOF_SILENT
            ' fFlags = defines how the move is done!
            iReturnVal = SHFileOperation(fileOp)
            ' Any nonzero return is reported as RES_ERROR with no details. fAnyOperationsAborted
            ' is not read.
            If iReturnVal <> 0 Then
                res.code = RESULTS.RESULT_CODES.RES_ERROR
            End If
        End With
        Return (res)
    End Function

    ' -----------------------------------------
    '  RecursiveDirectoryCopy - recursively copy all files
    '
    Private Sub RecursiveDirectoryCopy(ByVal sourceDir As String, ByVal destDir As String, ByVal fRecursive As Boolean, ByVal overWrite As Boolean)
        Dim sourceDi As DirectoryInfo
        Dim destDi As DirectoryInfo
        Dim sourceSfi As FileInfo
        Dim destSfi As FileInfo
        Dim sDir As String
        Dim sFile As String

        ' The trailing separator is also needed because destDir is joined directly to each
        ' subfolder name.
        If sourceDir.EndsWith(Path.DirectorySeparatorChar.ToString) = False Then
            sourceDir = sourceDir & Path.DirectorySeparatorChar
        End If

        If destDir.EndsWith(Path.DirectorySeparatorChar.ToString) = False Then
            destDir = destDir & Path.DirectorySeparatorChar
        End If

        ' ----- create target dir if it does not exist
        destDi = New DirectoryInfo(destDir)

        If destDi.Exists = False Then
            destDi.Create()
        End If
        destDi = Nothing

        ' ----- iterate directories (and recurse) if recursive flag is true
        If fRecursive Then

            ' Subfolders are copied before the files at this level.
            For Each sDir In Directory.GetDirectories(sourceDir)
                sourceDi = New DirectoryInfo(sDir)
                destDi = New DirectoryInfo((destDir & sourceDi.Name))
                If destDi.Exists = False Then
                    destDi.Create()
                End If

                ' ----- recurse
                RecursiveDirectoryCopy(sourceDi.FullName, destDi.FullName, fRecursive, overWrite)
                sourceDi = Nothing
                destDi = Nothing
            Next

        End If

        ' ----- iterate files
        For Each sFile In Directory.GetFiles(sourceDir)
            sourceSfi = New FileInfo(sFile)
            ' This swaps the sourceDir prefix for destDir. For example, "C:\a\x.txt" with "C:\a\"
            ' and "D:\b\" becomes "D:\b\x.txt". Because of this, both paths must end in a
            ' separator first.
            destSfi = New FileInfo(Replace(sFile, sourceDir, destDir))

            If destSfi.Exists = False Then
                sourceSfi.CopyTo(destSfi.FullName, overWrite)
            Else
                ' When overWrite is False, an existing destination file is kept. It is only logged
                ' if its length differs.
                If overWrite Then
                    sourceSfi.CopyTo(destSfi.FullName, overWrite)
                Else
                    If sourceSfi.Length <> destSfi.Length Then
                        If overWrite = False Then
                            Debug.WriteLine(sourceSfi.FullName & " Not copied.")
                        End If
                    End If
                End If
            End If

            sourceSfi = Nothing
            destSfi = Nothing
        Next
    End Sub


End Module
