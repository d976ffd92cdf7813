' Shows text set through SetHelpText, hands the form to a CCustomShapedWindow when it loads, and
' closes the form on a click.
Option Strict On
Option Explicit On 

Public Class frmHelpWindow

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim m_clipping As CCustomShapedWindow = New CCustomShapedWindow()

    Private Sub frmHelpWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_clipping.SetClippedForm(Me)
    End Sub

    Public Sub SetHelpText(ByVal text As String)
        lblHelpText.Text = text
    End Sub

    ''' <summary>
    ''' Clicking the label raises only the label's Click event, not the form's, so both handlers
    ''' close the window.
    ''' </summary>
    Private Sub lblHelpText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHelpText.Click
        Me.Close()
    End Sub

    Private Sub frmHelpWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Close()
    End Sub
End Class
