''' <summary>
''' The dialog of BRAVETIX_FrmNoAds for trial users, with an ad area.
''' </summary>
Public Class BRAVETIX_FrmAds
    ''' <summary>
    ''' 0 on the command's first run, when the remaining trial days are shown.
    ''' </summary>
    Public num As Integer

    Private Sub BRAVETIX_FrmAds_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If num = 0 Then
            ' Owned by this dialog; when no days are left, closing it closes this dialog too.
            Dim frm As New frmFreeTime
            frm.frmMain = Me
            frm.time = AppRoleV1.RoleConfig.GetFreeTime(AppRoleV1.Login.lname)
            frm.Show(Me)
        End If
    End Sub
End Class
