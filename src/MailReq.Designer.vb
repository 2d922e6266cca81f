<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MailReq
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents CBoxProbOrder As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxExpOrder As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxTicketRank As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CBoxL3FAbl As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CBoxAblTime As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxExpIndexW As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxExpIndexP As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxExp As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxProb As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxOdds As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxTraner As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxJockey As System.Windows.Forms.CheckBox
    Friend WithEvents CBoxHNeme As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MailReq))
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.CBoxProbOrder = New System.Windows.Forms.CheckBox
        Me.CBoxExpOrder = New System.Windows.Forms.CheckBox
        Me.CBoxTicketRank = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.CBoxL3FAbl = New System.Windows.Forms.CheckBox
        Me.CBoxAblTime = New System.Windows.Forms.CheckBox
        Me.CBoxExpIndexW = New System.Windows.Forms.CheckBox
        Me.CBoxExpIndexP = New System.Windows.Forms.CheckBox
        Me.CBoxExp = New System.Windows.Forms.CheckBox
        Me.CBoxProb = New System.Windows.Forms.CheckBox
        Me.CBoxOdds = New System.Windows.Forms.CheckBox
        Me.CBoxTraner = New System.Windows.Forms.CheckBox
        Me.CBoxJockey = New System.Windows.Forms.CheckBox
        Me.CBoxHNeme = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(160, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 18)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "メール送信の設定"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(136, 56)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(328, 19)
        Me.TextBox1.TabIndex = 24
        Me.TextBox1.Text = "TextBox1"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(136, 88)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(328, 19)
        Me.TextBox2.TabIndex = 25
        Me.TextBox2.Text = "TextBox2"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(56, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "SMTPサーバ"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(56, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "送信元アドレス"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(56, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "送信先アドレス"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(136, 120)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(328, 19)
        Me.TextBox3.TabIndex = 28
        Me.TextBox3.Text = "TextBox3"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.CBoxProbOrder)
        Me.GroupBox1.Controls.Add(Me.CBoxExpOrder)
        Me.GroupBox1.Controls.Add(Me.CBoxTicketRank)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.CBoxL3FAbl)
        Me.GroupBox1.Controls.Add(Me.CBoxAblTime)
        Me.GroupBox1.Controls.Add(Me.CBoxExpIndexW)
        Me.GroupBox1.Controls.Add(Me.CBoxExpIndexP)
        Me.GroupBox1.Controls.Add(Me.CBoxExp)
        Me.GroupBox1.Controls.Add(Me.CBoxProb)
        Me.GroupBox1.Controls.Add(Me.CBoxOdds)
        Me.GroupBox1.Controls.Add(Me.CBoxTraner)
        Me.GroupBox1.Controls.Add(Me.CBoxJockey)
        Me.GroupBox1.Controls.Add(Me.CBoxHNeme)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 192)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "送信内容（予想バロメータ）"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(144, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "[参考添付データ]"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 16)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "●予想バロメータ"
        '
        'CBoxProbOrder
        '
        Me.CBoxProbOrder.Location = New System.Drawing.Point(256, 112)
        Me.CBoxProbOrder.Name = "CBoxProbOrder"
        Me.CBoxProbOrder.TabIndex = 35
        Me.CBoxProbOrder.Text = "勝率順位"
        '
        'CBoxExpOrder
        '
        Me.CBoxExpOrder.Location = New System.Drawing.Point(256, 136)
        Me.CBoxExpOrder.Name = "CBoxExpOrder"
        Me.CBoxExpOrder.TabIndex = 34
        Me.CBoxExpOrder.Text = "期待値順位"
        '
        'CBoxTicketRank
        '
        Me.CBoxTicketRank.Location = New System.Drawing.Point(256, 88)
        Me.CBoxTicketRank.Name = "CBoxTicketRank"
        Me.CBoxTicketRank.TabIndex = 33
        Me.CBoxTicketRank.Text = "馬券ランク"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(112, 152)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "頭"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "の上位"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(56, 144)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(56, 20)
        Me.ComboBox1.TabIndex = 12
        Me.ComboBox1.Text = "ComboBox1"
        '
        'CBoxL3FAbl
        '
        Me.CBoxL3FAbl.Location = New System.Drawing.Point(256, 64)
        Me.CBoxL3FAbl.Name = "CBoxL3FAbl"
        Me.CBoxL3FAbl.TabIndex = 11
        Me.CBoxL3FAbl.Text = "ラスト３F能力"
        '
        'CBoxAblTime
        '
        Me.CBoxAblTime.Location = New System.Drawing.Point(256, 40)
        Me.CBoxAblTime.Name = "CBoxAblTime"
        Me.CBoxAblTime.TabIndex = 10
        Me.CBoxAblTime.Text = "能力タイム"
        '
        'CBoxExpIndexW
        '
        Me.CBoxExpIndexW.Location = New System.Drawing.Point(16, 112)
        Me.CBoxExpIndexW.Name = "CBoxExpIndexW"
        Me.CBoxExpIndexW.TabIndex = 9
        Me.CBoxExpIndexW.Text = "回収指数・単"
        '
        'CBoxExpIndexP
        '
        Me.CBoxExpIndexP.Location = New System.Drawing.Point(16, 88)
        Me.CBoxExpIndexP.Name = "CBoxExpIndexP"
        Me.CBoxExpIndexP.TabIndex = 8
        Me.CBoxExpIndexP.Text = "回収指数・複"
        '
        'CBoxExp
        '
        Me.CBoxExp.Location = New System.Drawing.Point(16, 64)
        Me.CBoxExp.Name = "CBoxExp"
        Me.CBoxExp.TabIndex = 7
        Me.CBoxExp.Text = "推定期待値"
        '
        'CBoxProb
        '
        Me.CBoxProb.Location = New System.Drawing.Point(16, 40)
        Me.CBoxProb.Name = "CBoxProb"
        Me.CBoxProb.TabIndex = 6
        Me.CBoxProb.Text = "推定勝率"
        '
        'CBoxOdds
        '
        Me.CBoxOdds.Location = New System.Drawing.Point(152, 112)
        Me.CBoxOdds.Name = "CBoxOdds"
        Me.CBoxOdds.TabIndex = 5
        Me.CBoxOdds.Text = "単勝オッズ"
        '
        'CBoxTraner
        '
        Me.CBoxTraner.Location = New System.Drawing.Point(152, 88)
        Me.CBoxTraner.Name = "CBoxTraner"
        Me.CBoxTraner.TabIndex = 4
        Me.CBoxTraner.Text = "調教師名"
        '
        'CBoxJockey
        '
        Me.CBoxJockey.Location = New System.Drawing.Point(152, 64)
        Me.CBoxJockey.Name = "CBoxJockey"
        Me.CBoxJockey.TabIndex = 3
        Me.CBoxJockey.Text = "騎手名"
        '
        'CBoxHNeme
        '
        Me.CBoxHNeme.Location = New System.Drawing.Point(152, 40)
        Me.CBoxHNeme.Name = "CBoxHNeme"
        Me.CBoxHNeme.TabIndex = 0
        Me.CBoxHNeme.Text = "馬名"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 360)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(360, 16)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "※馬番は必須です。予想バロメータと買い目は別メールで送信されます。"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(456, 360)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 24)
        Me.Button2.TabIndex = 33
        Me.Button2.Text = "閉じる"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(376, 360)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 24)
        Me.Button3.TabIndex = 34
        Me.Button3.Text = "適用"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox5)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.CheckBox4)
        Me.GroupBox2.Controls.Add(Me.CheckBox3)
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(400, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(128, 192)
        Me.GroupBox2.TabIndex = 35
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "送信内容（買い目）"
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(16, 136)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 49
        Me.CheckBox5.Text = "PELVEBEX"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 16)
        Me.Label11.TabIndex = 48
        Me.Label11.Text = "●買い目情報"
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(16, 112)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 47
        Me.CheckBox4.Text = "穴狙い"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(16, 88)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 46
        Me.CheckBox3.Text = "本命狙い"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(16, 64)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 45
        Me.CheckBox2.Text = "的中率重視型"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(16, 40)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 44
        Me.CheckBox1.Text = "回収率重視型"
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Green
        Me.Label10.Location = New System.Drawing.Point(488, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 24)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "ヘルプ"
        '
        'MailReq
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(536, 390)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MailReq"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MailReq"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
