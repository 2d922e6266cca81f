<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MailTransForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label20 As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.AxJVLink2 = New AxJVDTLabLib.AxJVLink
        Me.Timer1 = New System.Timers.Timer
        CType(Me.AxJVLink2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(576, 40)
        Me.Label6.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.Color.Green
        Me.Label20.Location = New System.Drawing.Point(600, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(40, 24)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "ヘルプ"
        '
        'ListBox1
        '
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(8, 56)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(632, 184)
        Me.ListBox1.TabIndex = 2
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(8, 252)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(48, 20)
        Me.ComboBox1.TabIndex = 3
        Me.ComboBox1.Text = "-"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(64, 252)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(48, 20)
        Me.ComboBox2.TabIndex = 4
        Me.ComboBox2.Text = "-"
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(128, 252)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(48, 20)
        Me.ComboBox3.TabIndex = 5
        Me.ComboBox3.Text = "-"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(184, 252)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(48, 20)
        Me.ComboBox4.TabIndex = 6
        Me.ComboBox4.Text = "-"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(248, 250)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 24)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Entry"
        '
        'ListBox2
        '
        Me.ListBox2.HorizontalScrollbar = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(8, 284)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(632, 148)
        Me.ListBox2.TabIndex = 8
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(8, 444)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(80, 24)
        Me.Button5.TabIndex = 9
        Me.Button5.Text = "Delete"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(96, 444)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(80, 24)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "全削除"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(184, 444)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(80, 24)
        Me.Button7.TabIndex = 11
        Me.Button7.Text = "メール設定"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(296, 444)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 24)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "開始"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(384, 444)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 24)
        Me.Button3.TabIndex = 13
        Me.Button3.Text = "中止"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(472, 444)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(80, 24)
        Me.Button8.TabIndex = 14
        Me.Button8.Text = "今すぐ送信"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(560, 444)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(80, 24)
        Me.Button4.TabIndex = 15
        Me.Button4.Text = "閉じる"
        '
        'AxJVLink2
        '
        Me.AxJVLink2.Enabled = True
        Me.AxJVLink2.Location = New System.Drawing.Point(600, 248)
        Me.AxJVLink2.Name = "AxJVLink2"
        Me.AxJVLink2.Size = New System.Drawing.Size(24, 24)
        Me.AxJVLink2.TabIndex = 16
        Me.AxJVLink2.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 30000
        Me.Timer1.SynchronizingObject = Me
        '
        'MailTransForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(648, 476)
        Me.Controls.Add(Me.AxJVLink2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label6)
        Me.ControlBox = False
        Me.Name = "MailTransForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "予想メール送信"
        CType(Me.AxJVLink2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
