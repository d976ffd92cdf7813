''' <summary>
''' Shows and edits the shared news text: typing copies it into g_news.details and ticks the page
''' box, g_news's changed event refills the box, and the box's state goes to g_common as the news
''' page status.
''' </summary>
Public Class ctlNews
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' True while DetailsChanged fills the box, so that filling it does not enable the page.
    ''' </summary>
    Dim m_setting_data As Boolean = False

    Private Sub txtDetails_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDetails.TextChanged
        If Not m_setting_data Then Me.chkPageActive.Checked = True
        g_news.details = Me.txtDetails.Text
    End Sub

    Private Sub ctlNews_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler g_news.changed, AddressOf DetailsChanged
        DetailsChanged()
    End Sub

    Private Sub DetailsChanged()
        ' Setting the flag first makes the TextChanged that this assignment raises skip ticking
        ' the page, while the text is still written back to g_news.
        m_setting_data = True
        Me.txtDetails.Text = g_news.details
        m_setting_data = False
    End Sub

    Private Sub chkPageActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPageActive.CheckedChanged
        g_common.SetPageStatus(CRentalCommon.ENABLE_PAGE.NEWS, Me.chkPageActive.Checked)
    End Sub

    Private Sub imgSpellCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSpellCheck.Click

    End Sub

End Class
