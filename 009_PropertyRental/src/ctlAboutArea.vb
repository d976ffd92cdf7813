''' <summary>
''' Keeps the text box in step with the shared g_about_area details and ties the checkbox to the
''' about-the-area page status. Editing the text marks the page active. The checkbox's own handler
''' then passes that status on to g_common.
''' </summary>
Public Class ctlAboutArea

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub txtDetails_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDetails.TextChanged
        chkPageActive.Checked = True
        g_about_area.details = txtDetails.Text
    End Sub

    Private Sub ctlAboutArea_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler g_about_area.changed, AddressOf DetailsChanged
        DetailsChanged()
    End Sub

    Private Sub DetailsChanged()
        ' Setting Text raises TextChanged whenever the value differs, so loading details also
        ' ticks the checkbox and writes the same text back.
        txtDetails.Text = g_about_area.details
    End Sub

    Private Sub chkPageActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPageActive.CheckedChanged
        g_common.SetPageStatus(CRentalCommon.ENABLE_PAGE.ABOUT_THE_AREA, chkPageActive.Checked)
    End Sub

    Private Sub imgSpellCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSpellCheck.Click
    End Sub

End Class
