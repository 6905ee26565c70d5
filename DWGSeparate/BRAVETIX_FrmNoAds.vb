Public Class BRAVETIX_FrmNoAds
    ''' <summary>
    ''' Set by the command before the dialog opens: 1 for licensed users, 0 for trial users.
    ''' </summary>
    Public _RightFlag As Integer
    ''' <summary>
    ''' True only when 开始拆分 closed the dialog with drawings in ListBox1 and a folder in TextBox1.
    ''' </summary>
    Public CanGo As Boolean = False

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            ListBox1.Items.AddRange(OpenFileDialog1.FileNames)
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If ListBox1.SelectedIndex >= 0 Then
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        End If
    End Sub

    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click
        If FolderBrowserDialog1.ShowDialog(Me) = DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        If ListBox1.Items.Count = 0 Then
            MessageBox.Show("请添加要拆分的图纸!")
            Return
        End If
        If TextBox1.Text = "" Then
            MessageBox.Show("请选择输出文件夹!")
            Return
        End If
        CanGo = True
        Me.Close()
    End Sub

    '关闭
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
