' Lets the user pick a website name, shows guidance when the form loads, and filters keystrokes so
' only some characters can be typed. On confirmation the name is sent to a remote endpoint. An
' accepted name is stored in shared settings with a seat count of one and saved to a data file,
' and then the form closes. A refused name re-enables the input for another try.
Imports CalleVo
Public Class frmChooseWebsite

    Private Sub frmChooseWebsite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With txtHelp
            .Text = "You need to identify your website with a name. It is a good idea to keep this short and simple to make it easier for people to type. " & vbCrLf
            .Text &= "Miller Properties, Inc. could be best set in one of two ways:" & vbCrLf
            .Text &= "1) Miller - Your address would then be displayed as: " & vbCrLf
            .Text &= "http://www.rentalhost.example/Miller" & vbCrLf
            .Text &= "2) It must not contain any strange charaters including the & symbol." & vbCrLf
            .Text &= "3) Miller_Properties - using an underscore for two word names. Your address would then be displayed as: " & vbCrLf
            .Text &= "http://www.rentalhost.example/Miller_Properties " & vbCrLf
        End With
    End Sub

    Private Sub txtWebSiteName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWebSiteName.TextChanged
        ' Removes leading and trailing spaces. Typed spaces are already blocked by the key filter,
        ' so this mainly affects pasted text, which does not pass through KeyPress.
        txtWebSiteName.Text = Trim(txtWebSiteName.Text)
    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Common.EndTheProgram()
    End Sub

    Private Sub txtWebSiteName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWebSiteName.KeyPress
        ' A Byte counter is enough because the highest bound checked is 254.
        Dim i As Byte
        ' Blocks codes 0–7, 9–47, 58–64, 91–94, 96 and 123–254. This lets backspace (8), digits
        ' 0–9, letters A–Z and a–z, and underscore (95) through. For example, a hyphen (45) falls
        ' in 9–47, so it beeps and is discarded.
        For i = 0 To 7
            If e.KeyChar = Chr(i) Then
                Beep()
                e.Handled = True
            End If
        Next i
        For i = 9 To 47
            If e.KeyChar = Chr(i) Then
                Beep()
                e.Handled = True
            End If
        Next i
        For i = 58 To 64
            If e.KeyChar = Chr(i) Then
                Beep()
                e.Handled = True
            End If
        Next i
        For i = 91 To 94
            If e.KeyChar = Chr(i) Then
                Beep()
                e.Handled = True
            End If
        Next i
        For i = 96 To 96
            If e.KeyChar = Chr(i) Then
                Beep()
                e.Handled = True
            End If
        Next i
        For i = 123 To 254
            If e.KeyChar = Chr(i) Then
                Beep()
                e.Handled = True
            End If
        Next i
    End Sub

    Private Sub cmdSetName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetName.Click
        ' Disabling the controls prevents a second submission while the request is running; they
        ' are re-enabled only on refusal.
        txtWebSiteName.Enabled = False
        cmdSetName.Enabled = False
        Dim ret As String = ""
        Dim comm As New CComm
        Dim params As New Hashtable
        params("WEBSITE_NAME") = Me.txtWebSiteName.Text
        ' A request that fails after its retries leaves ret empty.
        Try
            ' The name goes in two forms: URL-escaped in the query string, and unescaped in the
            ' WEBSITE_NAME parameter.
            ret = comm.SendData(g_telnetia & "/TelneTia/GetInstall.aspx?USERNAME=" & Uri.EscapeDataString(txtWebSiteName.Text), params, "")
        Catch ex As Exception
        End Try
        ' Case-sensitive: an empty reply, or one with "Choose" anywhere in it, is a refusal; any
        ' other reply is an acceptance.
        If ret = "" Or InStr(ret, "Choose", CompareMethod.Binary) > 0 Then
            MsgBox("Invalid name, Please choose a different one.")
            txtWebSiteName.Enabled = True
            cmdSetName.Enabled = True
            Exit Sub
        End If

        g_common.title = txtWebSiteName.Text
        g_common.seats = 1
        ' The path is built by plain concatenation, so the folder value must already end with a
        ' separator.
        g_common.Save(g_this_plugin_app_path & "data\COMMON.data")
        Me.Close()
    End Sub

End Class
