''' <summary>
''' Shows each active rental unit in a stacked panel and, on save, posts the program's settings,
''' locations, buildings and units to a remote web page. Loading adds one ucTelneTia control per
''' active unit in g_units. Saving Base64-encodes each data set's XML into a hashtable, wraps it in
''' an RC_DATA message, uploads it through SendData and reports the outcome.
''' </summary>
Public Class frmTelneTia

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmTelneTia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim unit As CUnitCollection.CUnit
        Dim uc As ucTelneTia

        ' Layout is suspended so the panel lays out once after the loop, not after every Add.
        panUnits.SuspendLayout()

        i = 0
        For Each unit In g_units
            If unit.active Then
                uc = New ucTelneTia
                uc.unit = g_units.GetFromID(unit.id)
                Me.panUnits.Controls.Add(uc)
                uc.Left = 0
                ' Only active units advance i, so inactive ones leave no gap; the third active
                ' unit sits at 2 × the control height.
                uc.Top = i * uc.Height
                i += 1
            End If
        Next unit

        panUnits.ResumeLayout()

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim data As String
        Dim results As String
        Dim result As CalleVo.RESULTS.result_struct
        Dim messages As Hashtable

        ' The button stays disabled during the blocking upload so a second click cannot send
        ' twice.
        cmdSave.Enabled = False

        messages = New Hashtable

        messages("USERNAME") = g_common.title

        ' Each payload is XML in the default code page, then Base64, with '+' replaced by a space.
        messages("SETTINGS") = Convert.ToBase64String(System.Text.Encoding.Default.GetBytes( _
          MXML.AssembleXML("SINGLE", g_splash.GetXML(0), "", "")) _
        ).Replace("+", " ")


        messages("LOCATIONS") = Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(g_locations.GetXML(0))).Replace("+", " ")
        messages("BUILDINGS") = Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(g_properties.GetXML(0))).Replace("+", " ")
        messages("APARTMENTS") = Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(g_units.GetXML(0))).Replace("+", " ")


        data = MXML.AssembleXML("RC_DATA", MXML.BuildXML(messages, ""), "", "")

        results = SendData(g_telnetia & "/TelneTia/SendTelneTiaData.aspx", data, result)

        ' A reply containing ERROR or lacking SUCCESS counts as failure. The hashtable is then
        ' reused to read ERROR_DETAILS from the reply.
        If InStr(results, "ERROR") > 0 Or InStr(results, "SUCCESS") < 1 Then
            MXML.XML2Hash(results, messages, "MAIN", "")
            MsgBox("There was a network problem sending data to TelneTia.com. " + messages("ERROR_DETAILS") + result.details)
        Else
            MsgBox("The data has been posted successfully to TelneTia.com")
        End If
        cmdSave.Enabled = True

    End Sub

    Private Function SendData(ByVal server_address As String, ByVal data As String, ByRef result As CalleVo.RESULTS.result_struct) As String
        Dim wc As System.Net.WebClient
        Dim b_response() As Byte
        Dim response As String
        Dim b_data() As Byte

        wc = New System.Net.WebClient
        Try
            b_data = System.Text.Encoding.Default.GetBytes(data)
            b_response = wc.UploadData(server_address, b_data)
            response = System.Text.Encoding.Default.GetString(b_response)
        Catch ex As Exception
            ' On failure the ByRef result carries the exception text and response stays Nothing,
            ' which the caller treats as failure.
            result.code = CalleVo.RESULTS.RESULT_CODES.RES_ERR_SEND
            result.details = ex.Message
        End Try

        Return response
    End Function

    Private Sub lnkTelneTia_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTelneTia.LinkClicked
    End Sub

End Class
