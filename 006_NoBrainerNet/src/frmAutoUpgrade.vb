''' <summary>
''' Once Start enables the timer, the first tick disables it and downloads the upgrader executable
''' into the application folder. It then launches the upgrader and ends the process, or closes the
''' form if the download fails.
''' </summary>
Public Class frmAutoUpgrade

    Public Sub Start()
        tmrStartDownload.Enabled = True
    End Sub

    Private Sub tmrStartDownload_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStartDownload.Tick
        tmrStartDownload.Enabled = False
        If MWebClient.DownloadFile(PropertyRental.Common.g_telnetia + "/upgrades/UpgradeNoBrainer.exe", m_app_path + "UpgradeNoBrainer.exe") Then
            Shell(m_app_path & "UpgradeNoBrainer.exe", AppWinStyle.NormalFocus)
            End
        Else
            Me.Close()
        End If

    End Sub

End Class
