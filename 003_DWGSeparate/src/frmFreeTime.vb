''' <summary>
''' Shows the remaining free days as the integer time followed by "天", and closing this form at zero
''' days also closes frmMain; the exit button changes image on hover and leave.
''' </summary>
Public Class frmFreeTime
    Public frmMain As BRAVETIX_FrmAds
    Public time As Integer

    Private Sub frmFreeTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The label is set only once, when the form loads, so time must be assigned before the
        ' form is shown; for example, 3 gives "3天".
        Me.lblFreeTime.Text = time.ToString + "天"
    End Sub

    Private Sub frmFreeTime_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The check reads the label text rather than time, so only a count of 0 produces the
        ' matching text "0天".
        If Me.lblFreeTime.Text = "0天" Then
            frmMain.Close()
        End If
    End Sub
    '关闭
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnExit_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.MouseLeave
        Me.btnExit.Image = My.Resources.login_closed
    End Sub

    Private Sub btnExit_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.MouseHover
        Me.btnExit.Image = My.Resources.login_closed_hov
    End Sub
End Class
