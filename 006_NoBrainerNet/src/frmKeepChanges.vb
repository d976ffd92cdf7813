''' <summary>
''' Asks what to do with unsaved changes and records the answer in exit_program. Save calls the
''' shared SaveData and then sets it to True. Toss sets it to True without saving, and Cancel sets
''' it to False. Closing the form without pressing a button leaves the initial value of True.
''' </summary>
Public Class frmKeepChanges
    Dim m_exit_program As Boolean = True
    Private Sub cmdTossChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTossChanges.Click
        m_exit_program = True
        Me.Close()
    End Sub

    Private Sub frmKeepChanges_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Property exit_program() As Boolean
        Get
            Return m_exit_program
        End Get
        Set(ByVal Value As Boolean)
            m_exit_program = Value
        End Set
    End Property

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        m_exit_program = False
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        PropertyRental.Common.SaveData()
        m_exit_program = True
        Me.Close()
    End Sub
End Class
