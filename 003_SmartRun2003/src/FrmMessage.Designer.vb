Partial Class FrmMessage
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextShow As System.Windows.Forms.Label
    Friend WithEvents p3 As System.Windows.Forms.PictureBox
    Friend WithEvents p2 As System.Windows.Forms.PictureBox
    Friend WithEvents p1 As System.Windows.Forms.PictureBox
    Friend WithEvents CloseBtn As System.Windows.Forms.PictureBox
    Friend WithEvents ShowTimer As System.Windows.Forms.Timer
    Friend WithEvents UpDownTimer As System.Windows.Forms.Timer

    '注意: 以下过程是 Windows 窗体设计器所必需的；缺少的图片以空白占位图代替。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TextShow = New System.Windows.Forms.Label
        Me.CloseBtn = New System.Windows.Forms.PictureBox
        Me.p1 = New System.Windows.Forms.PictureBox
        Me.p2 = New System.Windows.Forms.PictureBox
        Me.p3 = New System.Windows.Forms.PictureBox
        Me.ShowTimer = New System.Windows.Forms.Timer(Me.components)
        Me.UpDownTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'TextShow
        '
        Me.TextShow.Location = New System.Drawing.Point(12, 28)
        Me.TextShow.Name = "TextShow"
        Me.TextShow.Size = New System.Drawing.Size(176, 84)
        '
        'p1 / p2 / p3: 关闭按钮的正常、悬停、按下图片，隐藏
        '
        Me.p1.Image = New System.Drawing.Bitmap(14, 14)
        Me.p1.Name = "p1"
        Me.p1.Visible = False
        Me.p2.Image = New System.Drawing.Bitmap(14, 14)
        Me.p2.Name = "p2"
        Me.p2.Visible = False
        Me.p3.Image = New System.Drawing.Bitmap(14, 14)
        Me.p3.Name = "p3"
        Me.p3.Visible = False
        '
        'CloseBtn
        '
        Me.CloseBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CloseBtn.Image = Me.p1.Image
        Me.CloseBtn.Location = New System.Drawing.Point(180, 6)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(16, 16)
        '
        'ShowTimer: 停留 5000 毫秒
        '
        Me.ShowTimer.Interval = 5000
        '
        'UpDownTimer: 升起与落下
        '
        Me.UpDownTimer.Enabled = True
        Me.UpDownTimer.Interval = 10
        '
        'FrmMessage
        '
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(202, 122)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CloseBtn, Me.TextShow, Me.p1, Me.p2, Me.p3})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmMessage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SmartRun 2003"
        Me.TopMost = True
        Me.ResumeLayout(False)
    End Sub
End Class
