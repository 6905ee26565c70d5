' Shows a remaining-days count in a small dialog; closing it with zero days left also closes the
' form held in frmMain, so callers set time and frmMain before showing it.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices

Imports AutoCAD = Autodesk.AutoCAD.ApplicationServices.Application

Public Class frmFreeTime
    Public frmMain As BRAVETIX_FrmAds
    ''' <summary>
    ''' Read only when the form loads, so later changes don't update the label.
    ''' </summary>
    Public time As Integer

    Private Sub frmFreeTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblFreeTime.Text = time.ToString() + "天"
    End Sub

    Private Sub frmFreeTime_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Compares the label text, so time = 0 at load gives "0天" and closes frmMain, which must
        ' then be set.
        If lblFreeTime.Text = "0天" Then
            frmMain.Close()
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.MouseLeave
        ' Restores the normal image that the hover handler swapped out.
        btnExit.Image = My.Resources.login_closed
    End Sub

    Private Sub btnExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.MouseHover
        btnExit.Image = My.Resources.login_closed_hov
    End Sub
End Class
