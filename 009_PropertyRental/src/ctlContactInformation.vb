''' <summary>
''' Shows and edits the shared contact-information text: typing copies it into
''' g_contact_information.details and ticks the page box, the shared object's changed event refills
''' the box, and the box's state goes to g_common as this page's status.
''' </summary>
Public Class ctlContactInformation
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub txtDetails_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDetails.TextChanged
        ' Any text change, including a refill from DetailsChanged, marks the page active.
        Me.chkPageActive.Checked = True
        g_contact_information.details = Me.txtDetails.Text
    End Sub

    Private Sub ctlContactInformation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler g_contact_information.changed, AddressOf DetailsChanged
        DetailsChanged()
    End Sub

    Private Sub DetailsChanged()
        Me.txtDetails.Text = g_contact_information.details
    End Sub

    Private Sub chkPageActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPageActive.CheckedChanged
        g_common.SetPageStatus(CRentalCommon.ENABLE_PAGE.CONTACT_INFORMATION, Me.chkPageActive.Checked)
    End Sub

    Private Sub imgSpellCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSpellCheck.Click

    End Sub

End Class
