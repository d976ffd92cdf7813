''' <summary>
''' Pulls a title from the end of the file named by the first command-line argument and saves it as
''' a small XML file. The entry point shows the form, and the form's Load handler runs the
''' extraction once and then ends the program. The last 1000 bytes become characters, the last
''' RJDRJD marker is located, and the text after it becomes the escaped TITLE element.
''' </summary>
Module startupmain
    <STAThread()> Public Sub main()
        Dim g As New MainForm()
        g.ShowDialog()
    End Sub
End Module

Public Class MainForm

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Button1.Enabled = False
		ProcessInstallFile()
		Button1.Enabled = True
	End Sub





	Function LoadBinaryFile(ByVal filename As String) As Byte()
		Dim d() As Byte, file_length As Integer
		Dim file_number As Integer
		Dim ex As Exception

		file_number = FreeFile()

		Try
			FileOpen(file_number, filename, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
			file_length = LOF(file_number)
			' A zero-length file gives ReDim d(-1), which is an empty array.
			ReDim d(file_length - 1)
			FileGet(file_number, d)
			FileClose(file_number)
		Catch ex
		End Try

		' If opening or reading fails, the error is swallowed and Nothing is returned, which
		' ProcessInstallFile checks for.
		Return d

	End Function







	Sub SaveXMLFile(ByVal filename As String, ByVal out_data As String)

		Try


			' Output mode replaces any existing file at this relative path.
			FileOpen(1, filename, OpenMode.Output)
			PrintLine(1, out_data)
			FileClose(1)

		Catch ex As Exception
			MsgBox("Cannot save " & filename & ": " & ex.Message)
		End Try

	End Sub


	Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		txtData.Text = GetCommandLineArg()
		ProcessInstallFile()
		End
	End Sub


	Public Function GetCommandLineArg() As String
		Dim d() As String
		d = System.Environment.GetCommandLineArgs()
		' Element 0 holds the program path, so element 1 is the first user argument.
		If UBound(d) > 0 Then GetCommandLineArg = d(1) Else GetCommandLineArg = ""
	End Function


	Sub ProcessInstallFile()
		Dim t() As Byte
		Dim i As Integer
		Dim x As String
		Dim bin_out As String = ""
		Dim filename As String
		filename = GetCommandLineArg()
		If filename <> "" Then
			t = LoadBinaryFile(filename)
			If Not t Is Nothing AndAlso t.Length Then
				'Now, let's scan the binary file and extract the Title
				For i = Math.Max(0, t.Length - 1000) To t.Length - 1
					bin_out = bin_out & Chr(t(i))
				Next i

				i = InStrRev(bin_out, "RJDRJD")

				If i >= 1 Then
					' InStrRev gives the 1-based start of the marker, and adding 5 points at its
					' last character. For a marker at 10 in 20 characters, i becomes 15 and Right
					' keeps characters 16 through 20.
					i = i + 5
					bin_out = Strings.Right(bin_out, Len(bin_out) - i)

					x = "<?xml version=""1.0"" encoding=""UTF-8"" ?>" & vbCrLf
					x = x & "<NEW><MAIN>" & vbCrLf
					x = x & "<TITLE>" & System.Security.SecurityElement.Escape(bin_out) & "</TITLE>" & vbCrLf
					x = x & "</MAIN></NEW>" & vbCrLf

					SaveXMLFile("PropertyRental\data\COMMON.data", x)
				End If
			End If
		End If
	End Sub

End Class
