Imports System.Net
Imports System.Text

Public Module MWebClient
    ''' <summary>
    ''' Downloads the bytes at url and decodes them with the default code page. Any exception, or a
    ''' null download, gives an empty string.
    ''' </summary>
    Public Function GetHTML(ByVal url As String) As String
        Dim webClient As New WebClient
        Dim result As String = ""
        Dim data As Byte()
        Try
            data = webClient.DownloadData(url)
            If Not (data Is Nothing) Then
                result = (System.Text.Encoding.Default.GetString(data))
            End If
        Catch ex As Exception

        End Try
        Return result
    End Function
    ''' <summary>
    ''' Writes the download to filename through WebClient and returns False if any exception is
    ''' raised, otherwise True.
    ''' </summary>
    Public Function DownloadFile(ByVal url As String, ByVal filename As String) As Boolean
        Dim success As Boolean = True
        Try
            Dim webClient As New System.Net.WebClient
            webClient.DownloadFile(url, filename)
            success = True
        Catch ex As Exception
            success = False
        End Try
        Return success
    End Function
End Module
