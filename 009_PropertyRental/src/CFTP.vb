''' <summary>
''' Transfers files over FTP through WinINet. Each routine in Module1 opens an internet handle,
''' connects to a fixed host on port 21 with an account read from application settings, transfers
''' one fixed file and shows a message box only on success. It then closes the session handle before
''' the internet handle that owns it. The class itself does nothing beyond calling its base
''' constructor.
''' </summary>
Public Class CFTP

    Public Sub New()

        MyBase.New()

    End Sub

End Class
Module Module1

    ''' <summary>
    ''' These are the ANSI ("A") WinINet entry points, with handles passed as 32-bit integers.
    ''' </summary>
    Private Declare Function InternetCloseHandle Lib "wininet.dll" (ByVal HINet As Int32) As Int32
    Private Declare Function InternetOpen Lib "wininet.dll" Alias "InternetOpenA" (ByVal sAgent As String, ByVal lAccessType As Int32, ByVal sProxyName As String, ByVal sProxyBypass As String, ByVal lFlags As Int32) As Int32
    Private Declare Function InternetConnect Lib "wininet.dll" Alias "InternetConnectA" (ByVal hInternetSession As Int32, ByVal sServerName As String, ByVal nServerPort As Int32, ByVal sUsername As String, ByVal sPassword As String, ByVal lService As Int32, ByVal lFlags As Int32, ByVal lContext As Int32) As Int32
    Private Declare Function FtpGetFile Lib "wininet.dll" Alias "FtpGetFileA" (ByVal hFtpSession As Int32, ByVal lpszRemoteFile As String, ByVal lpszNewFile As String, ByVal fFailIfExists As Boolean, ByVal dwFlagsAndAttributes As Int32, ByVal dwFlags As Int32, ByVal dwContext As Int32) As Boolean
    Private Declare Function FtpPutFile Lib "wininet.dll" Alias "FtpPutFileA" (ByVal hFtpSession As Int32, ByVal lpszLocalFile As String, ByVal lpszRemoteFile As String, ByVal dwFlags As Int32, ByVal dwContext As Int32) As Boolean


    Sub FTPDownload()

        Dim hInternet As Int32, hFtpSession As Int32

        ' Access type 1 (INTERNET_OPEN_TYPE_DIRECT) connects without a proxy, so both proxy
        ' arguments are null.
        hInternet = InternetOpen("FTP Connection", 1, vbNullString, vbNullString, 0)
        ' Service 1 on port 21 opens an FTP session on the standard FTP port. The account comes from
        ' the program's settings (ftp_download_user, ftp_download_password).
        hFtpSession = InternetConnect(hInternet, "www.myftpserver.com", 21, System.Configuration.ConfigurationManager.AppSettings("ftp_download_user"), System.Configuration.ConfigurationManager.AppSettings("ftp_download_password"), 1, 0, 0)

        ' Passing False lets the download overwrite an existing local file; &H80 (FILE_ATTRIBUTE_NORMAL)
        ' leaves it writable for the next download. A failed transfer shows no message.
        If (FtpGetFile(hFtpSession, "FTPFolder/MyFiles/MyFile.txt", "C:\Temp\MyFile.txt", False, &H80, 0, 0)) = True Then
            MsgBox("Transfer succesfull!")
        End If

        ' The session is closed first because it was opened from hInternet.
        InternetCloseHandle(hFtpSession)
        InternetCloseHandle(hInternet)

    End Sub

    Sub FTPUpload()

        Dim hInternet As Int32, hFtpSession As Int32

        hInternet = InternetOpen("FTP Connection", 1, vbNullString, vbNullString, 0)
        ' The account comes from the program's settings (ftp_upload_user, ftp_upload_password).
        hFtpSession = InternetConnect(hInternet, "ftp.fileserver.example", 21, System.Configuration.ConfigurationManager.AppSettings("ftp_upload_user"), System.Configuration.ConfigurationManager.AppSettings("ftp_upload_password"), 1, 0, 0)

        ' The local path comes first and the remote name second, the reverse of FtpGetFile.
        If (FtpPutFile(hFtpSession, "C:\KMBridge4.png", "KMBridge4.png", 0, 0)) = True Then
            MsgBox("Transfer succesfull!")
        End If

        InternetCloseHandle(hFtpSession)
        InternetCloseHandle(hInternet)

    End Sub
End Module
