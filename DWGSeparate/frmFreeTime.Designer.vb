<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFreeTime
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFreeTime))
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblsysjsy = New System.Windows.Forms.Label()
        Me.lblFreeTime = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.BackColor = System.Drawing.Color.Transparent
        Me.groupBox1.Controls.Add(Me.lblsysjsy)
        Me.groupBox1.Controls.Add(Me.lblFreeTime)
        Me.groupBox1.Location = New System.Drawing.Point(12, 33)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(180, 80)
        Me.groupBox1.TabIndex = 3
        Me.groupBox1.TabStop = False
        '
        'lblsysjsy
        '
        Me.lblsysjsy.AutoSize = True
        Me.lblsysjsy.BackColor = System.Drawing.Color.Transparent
        Me.lblsysjsy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblsysjsy.ForeColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblsysjsy.Location = New System.Drawing.Point(36, 34)
        Me.lblsysjsy.Name = "lblsysjsy"
        Me.lblsysjsy.Size = New System.Drawing.Size(98, 13)
        Me.lblsysjsy.TabIndex = 2
        Me.lblsysjsy.Text = "试用时间剩余："
        '
        'lblFreeTime
        '
        Me.lblFreeTime.AutoSize = True
        Me.lblFreeTime.BackColor = System.Drawing.Color.Transparent
        Me.lblFreeTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFreeTime.ForeColor = System.Drawing.Color.Red
        Me.lblFreeTime.Location = New System.Drawing.Point(133, 34)
        Me.lblFreeTime.Name = "lblFreeTime"
        Me.lblFreeTime.Size = New System.Drawing.Size(0, 13)
        Me.lblFreeTime.TabIndex = 3
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.Transparent
        Me.btnExit.Image = Global.DWGSeparate.My.Resources.Resources.login_closed
        Me.btnExit.Location = New System.Drawing.Point(177, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(26, 17)
        Me.btnExit.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(29, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 15)
        Me.Label2.TabIndex = 130
        Me.Label2.Text = "DWG批量分图工具"
        '
        'frmFreeTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(204, 125)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFreeTime"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents btnExit As System.Windows.Forms.Label
    Private WithEvents lblsysjsy As System.Windows.Forms.Label
    Private WithEvents lblFreeTime As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
