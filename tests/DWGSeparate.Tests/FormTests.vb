Imports System.Windows.Forms
Imports Xunit

Public Class FormTests
    <Fact>
    Public Sub NoAdsDialogStartsOnlyWithDrawingsAndAFolder()
        Using f As New BRAVETIX_FrmNoAds
            f.Show()
            ' CloseDialogs leaves f itself open and closes only the message box. So with an empty
            ' list the click shows just the drawings message, and the dialog stays up.
            Assert.Equal({"请添加要拆分的图纸!"}, CloseDialogs(Sub() f.btnStart.PerformClick(), f))
            f.ListBox1.Items.Add("plan.dwg")
            ' With a drawing listed but no folder, only the folder message appears, and CanGo
            ' stays False.
            Assert.Equal({"请选择输出文件夹!"}, CloseDialogs(Sub() f.btnStart.PerformClick(), f))
            Assert.True(f.Visible)
            Assert.False(f.CanGo)
            f.TextBox1.Text = IO.Path.GetTempPath()
            ' Both checks now pass, so CanGo is set before Close. The dialog was shown modeless
            ' with Show, so closing it also disposes it.
            f.btnStart.PerformClick()
            Assert.True(f.CanGo)
            Assert.True(f.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AdsDialogShowsTheTrialDaysOnTheFirstRun()
        Using f As New BRAVETIX_FrmAds With {.num = 0}
            ' With num 0, the Shown handler opens frmFreeTime owned by the dialog. CloseDialogs
            ' closes the newest form first, so the trial form comes before the dialog.
            Assert.Equal({"frmFreeTime", "BRAVETIX_FrmAds"}, CloseDialogs(Sub() f.ShowDialog()))
            Assert.NotNull(f.PictureBox1.Image)
        End Using
        Using f As New BRAVETIX_FrmAds With {.num = 1}
            Assert.Equal({"BRAVETIX_FrmAds"}, CloseDialogs(Sub() f.ShowDialog()))
        End Using
    End Sub

    <Fact>
    Public Sub FreeTimeClosesTheMainDialogWhenNoDaysAreLeft()
        Using main As New BRAVETIX_FrmAds With {.num = 1}
            main.Show()
            ' 5 days leaves the main dialog open after frmFreeTime closes. 0 days makes that close
            ' take the main dialog down as well.
            For Each days In {5, 0}
                Dim frm As New frmFreeTime With {.frmMain = main, .time = days}
                frm.Show()
                Assert.Equal(days & "天", frm.Controls.Find("lblFreeTime", True).Single().Text)
                frm.Close()
                Assert.Equal(days = 0, main.IsDisposed)
            Next
        End Using
    End Sub
End Class
