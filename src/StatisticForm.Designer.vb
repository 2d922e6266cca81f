Partial Class StatisticForm
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '    Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxYear As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTrna As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxKyorikubun As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxKyori As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGrade As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDG As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAgeJouken As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHnum As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGracd2D As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGracd4D As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxWeather2D As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxWeather6D As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxRaceNo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxExp2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxExp1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxProb2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxProb1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIndex3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIndex2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIndex1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDataNum As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHno As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxMF As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxJno As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTrNo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAbl As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHAge As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxOdds As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBoxL3F As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxIndex3Win As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIndex2Win As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIndex1Win As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    '
    'Windows フォーム デザイナを使用して変更します。
    'コード エディタを使って変更しないでください。
    '
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(StatisticForm))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CheckBoxYear = New System.Windows.Forms.CheckBox
        Me.CheckBoxTrna = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBoxKyorikubun = New System.Windows.Forms.CheckBox
        Me.CheckBoxKyori = New System.Windows.Forms.CheckBox
        Me.CheckBoxGrade = New System.Windows.Forms.CheckBox
        Me.CheckBoxDG = New System.Windows.Forms.CheckBox
        Me.CheckBoxAgeJouken = New System.Windows.Forms.CheckBox
        Me.CheckBoxHnum = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBoxGracd2D = New System.Windows.Forms.CheckBox
        Me.CheckBoxGracd4D = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckBoxWeather2D = New System.Windows.Forms.CheckBox
        Me.CheckBoxWeather6D = New System.Windows.Forms.CheckBox
        Me.CheckBoxRaceNo = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CheckBoxExp2 = New System.Windows.Forms.CheckBox
        Me.CheckBoxExp1 = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CheckBoxProb2 = New System.Windows.Forms.CheckBox
        Me.CheckBoxProb1 = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckBoxIndex3 = New System.Windows.Forms.CheckBox
        Me.CheckBoxIndex2 = New System.Windows.Forms.CheckBox
        Me.CheckBoxIndex1 = New System.Windows.Forms.CheckBox
        Me.CheckBoxDataNum = New System.Windows.Forms.CheckBox
        Me.CheckBoxHno = New System.Windows.Forms.CheckBox
        Me.CheckBoxMF = New System.Windows.Forms.CheckBox
        Me.CheckBoxJno = New System.Windows.Forms.CheckBox
        Me.CheckBoxTrNo = New System.Windows.Forms.CheckBox
        Me.CheckBoxAbl = New System.Windows.Forms.CheckBox
        Me.CheckBoxHAge = New System.Windows.Forms.CheckBox
        Me.CheckBoxOdds = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.CheckBoxL3F = New System.Windows.Forms.CheckBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.CheckBoxIndex3Win = New System.Windows.Forms.CheckBox
        Me.CheckBoxIndex2Win = New System.Windows.Forms.CheckBox
        Me.CheckBoxIndex1Win = New System.Windows.Forms.CheckBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(184, 496)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(76, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(704, 504)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 24)
        Me.Button1.TabIndex = 19
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Location = New System.Drawing.Point(7, 248)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(780, 224)
        Me.Panel1.TabIndex = 24
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(552, 496)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "4"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(48, 488)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "3"
        '
        'CheckBoxYear
        '
        Me.CheckBoxYear.Location = New System.Drawing.Point(16, 32)
        Me.CheckBoxYear.Name = "CheckBoxYear"
        Me.CheckBoxYear.Size = New System.Drawing.Size(32, 24)
        Me.CheckBoxYear.TabIndex = 27
        Me.CheckBoxYear.Text = "年"
        '
        'CheckBoxTrna
        '
        Me.CheckBoxTrna.Location = New System.Drawing.Point(16, 56)
        Me.CheckBoxTrna.Name = "CheckBoxTrna"
        Me.CheckBoxTrna.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxTrna.TabIndex = 28
        Me.CheckBoxTrna.Text = "場所"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxKyorikubun)
        Me.GroupBox1.Controls.Add(Me.CheckBoxKyori)
        Me.GroupBox1.Location = New System.Drawing.Point(288, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 48)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "距離"
        '
        'CheckBoxKyorikubun
        '
        Me.CheckBoxKyorikubun.Location = New System.Drawing.Point(72, 16)
        Me.CheckBoxKyorikubun.Name = "CheckBoxKyorikubun"
        Me.CheckBoxKyorikubun.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxKyorikubun.TabIndex = 1
        Me.CheckBoxKyorikubun.Text = "距離区分"
        '
        'CheckBoxKyori
        '
        Me.CheckBoxKyori.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxKyori.Name = "CheckBoxKyori"
        Me.CheckBoxKyori.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxKyori.TabIndex = 0
        Me.CheckBoxKyori.Text = "距離"
        '
        'CheckBoxGrade
        '
        Me.CheckBoxGrade.Location = New System.Drawing.Point(72, 32)
        Me.CheckBoxGrade.Name = "CheckBoxGrade"
        Me.CheckBoxGrade.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxGrade.TabIndex = 30
        Me.CheckBoxGrade.Text = "グレード"
        '
        'CheckBoxDG
        '
        Me.CheckBoxDG.Location = New System.Drawing.Point(72, 56)
        Me.CheckBoxDG.Name = "CheckBoxDG"
        Me.CheckBoxDG.Size = New System.Drawing.Size(72, 24)
        Me.CheckBoxDG.TabIndex = 31
        Me.CheckBoxDG.Text = "芝・ダート"
        '
        'CheckBoxAgeJouken
        '
        Me.CheckBoxAgeJouken.Location = New System.Drawing.Point(152, 32)
        Me.CheckBoxAgeJouken.Name = "CheckBoxAgeJouken"
        Me.CheckBoxAgeJouken.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxAgeJouken.TabIndex = 32
        Me.CheckBoxAgeJouken.Text = "馬齢条件"
        '
        'CheckBoxHnum
        '
        Me.CheckBoxHnum.Location = New System.Drawing.Point(152, 56)
        Me.CheckBoxHnum.Name = "CheckBoxHnum"
        Me.CheckBoxHnum.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxHnum.TabIndex = 33
        Me.CheckBoxHnum.Text = "頭数"
        Me.ToolTip1.SetToolTip(Me.CheckBoxHnum, "出走頭数による分類")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxGracd2D)
        Me.GroupBox2.Controls.Add(Me.CheckBoxGracd4D)
        Me.GroupBox2.Location = New System.Drawing.Point(456, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 48)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "馬場状態"
        '
        'CheckBoxGracd2D
        '
        Me.CheckBoxGracd2D.Location = New System.Drawing.Point(88, 16)
        Me.CheckBoxGracd2D.Name = "CheckBoxGracd2D"
        Me.CheckBoxGracd2D.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxGracd2D.TabIndex = 1
        Me.CheckBoxGracd2D.Text = "２段階"
        '
        'CheckBoxGracd4D
        '
        Me.CheckBoxGracd4D.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxGracd4D.Name = "CheckBoxGracd4D"
        Me.CheckBoxGracd4D.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxGracd4D.TabIndex = 0
        Me.CheckBoxGracd4D.Text = "４段階"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBoxWeather2D)
        Me.GroupBox3.Controls.Add(Me.CheckBoxWeather6D)
        Me.GroupBox3.Location = New System.Drawing.Point(624, 32)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(160, 48)
        Me.GroupBox3.TabIndex = 35
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "天候"
        '
        'CheckBoxWeather2D
        '
        Me.CheckBoxWeather2D.Location = New System.Drawing.Point(88, 16)
        Me.CheckBoxWeather2D.Name = "CheckBoxWeather2D"
        Me.CheckBoxWeather2D.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxWeather2D.TabIndex = 1
        Me.CheckBoxWeather2D.Text = "２段階"
        '
        'CheckBoxWeather6D
        '
        Me.CheckBoxWeather6D.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxWeather6D.Name = "CheckBoxWeather6D"
        Me.CheckBoxWeather6D.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxWeather6D.TabIndex = 0
        Me.CheckBoxWeather6D.Text = "６段階"
        '
        'CheckBoxRaceNo
        '
        Me.CheckBoxRaceNo.Location = New System.Drawing.Point(208, 56)
        Me.CheckBoxRaceNo.Name = "CheckBoxRaceNo"
        Me.CheckBoxRaceNo.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxRaceNo.TabIndex = 36
        Me.CheckBoxRaceNo.Text = "レース番号"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBoxExp2)
        Me.GroupBox4.Controls.Add(Me.CheckBoxExp1)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 104)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(144, 48)
        Me.GroupBox4.TabIndex = 37
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "推定期待値"
        '
        'CheckBoxExp2
        '
        Me.CheckBoxExp2.Location = New System.Drawing.Point(72, 16)
        Me.CheckBoxExp2.Name = "CheckBoxExp2"
        Me.CheckBoxExp2.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxExp2.TabIndex = 1
        Me.CheckBoxExp2.Text = "分類２"
        '
        'CheckBoxExp1
        '
        Me.CheckBoxExp1.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxExp1.Name = "CheckBoxExp1"
        Me.CheckBoxExp1.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxExp1.TabIndex = 0
        Me.CheckBoxExp1.Text = "分類１"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBoxProb2)
        Me.GroupBox5.Controls.Add(Me.CheckBoxProb1)
        Me.GroupBox5.Location = New System.Drawing.Point(160, 104)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(144, 48)
        Me.GroupBox5.TabIndex = 38
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "推定勝率"
        '
        'CheckBoxProb2
        '
        Me.CheckBoxProb2.Location = New System.Drawing.Point(72, 16)
        Me.CheckBoxProb2.Name = "CheckBoxProb2"
        Me.CheckBoxProb2.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxProb2.TabIndex = 1
        Me.CheckBoxProb2.Text = "分類２"
        '
        'CheckBoxProb1
        '
        Me.CheckBoxProb1.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxProb1.Name = "CheckBoxProb1"
        Me.CheckBoxProb1.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxProb1.TabIndex = 0
        Me.CheckBoxProb1.Text = "分類１"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckBoxIndex3)
        Me.GroupBox6.Controls.Add(Me.CheckBoxIndex2)
        Me.GroupBox6.Controls.Add(Me.CheckBoxIndex1)
        Me.GroupBox6.Location = New System.Drawing.Point(312, 104)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox6.TabIndex = 39
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "回収指数・複勝"
        '
        'CheckBoxIndex3
        '
        Me.CheckBoxIndex3.Location = New System.Drawing.Point(136, 16)
        Me.CheckBoxIndex3.Name = "CheckBoxIndex3"
        Me.CheckBoxIndex3.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxIndex3.TabIndex = 2
        Me.CheckBoxIndex3.Text = "分類３"
        '
        'CheckBoxIndex2
        '
        Me.CheckBoxIndex2.Location = New System.Drawing.Point(72, 16)
        Me.CheckBoxIndex2.Name = "CheckBoxIndex2"
        Me.CheckBoxIndex2.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxIndex2.TabIndex = 1
        Me.CheckBoxIndex2.Text = "分類２"
        '
        'CheckBoxIndex1
        '
        Me.CheckBoxIndex1.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxIndex1.Name = "CheckBoxIndex1"
        Me.CheckBoxIndex1.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxIndex1.TabIndex = 0
        Me.CheckBoxIndex1.Text = "分類１"
        '
        'CheckBoxDataNum
        '
        Me.CheckBoxDataNum.Location = New System.Drawing.Point(592, 80)
        Me.CheckBoxDataNum.Name = "CheckBoxDataNum"
        Me.CheckBoxDataNum.TabIndex = 40
        Me.CheckBoxDataNum.Text = "過去のデータ数"
        '
        'CheckBoxHno
        '
        Me.CheckBoxHno.Location = New System.Drawing.Point(16, 80)
        Me.CheckBoxHno.Name = "CheckBoxHno"
        Me.CheckBoxHno.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxHno.TabIndex = 41
        Me.CheckBoxHno.Text = "馬番"
        '
        'CheckBoxMF
        '
        Me.CheckBoxMF.Location = New System.Drawing.Point(72, 80)
        Me.CheckBoxMF.Name = "CheckBoxMF"
        Me.CheckBoxMF.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxMF.TabIndex = 42
        Me.CheckBoxMF.Text = "性別"
        '
        'CheckBoxJno
        '
        Me.CheckBoxJno.Location = New System.Drawing.Point(184, 80)
        Me.CheckBoxJno.Name = "CheckBoxJno"
        Me.CheckBoxJno.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxJno.TabIndex = 44
        Me.CheckBoxJno.Text = "騎手"
        '
        'CheckBoxTrNo
        '
        Me.CheckBoxTrNo.Location = New System.Drawing.Point(240, 80)
        Me.CheckBoxTrNo.Name = "CheckBoxTrNo"
        Me.CheckBoxTrNo.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxTrNo.TabIndex = 45
        Me.CheckBoxTrNo.Text = "調教師"
        '
        'CheckBoxAbl
        '
        Me.CheckBoxAbl.Location = New System.Drawing.Point(312, 80)
        Me.CheckBoxAbl.Name = "CheckBoxAbl"
        Me.CheckBoxAbl.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxAbl.TabIndex = 46
        Me.CheckBoxAbl.Text = "能力タイム"
        '
        'CheckBoxHAge
        '
        Me.CheckBoxHAge.Location = New System.Drawing.Point(128, 80)
        Me.CheckBoxHAge.Name = "CheckBoxHAge"
        Me.CheckBoxHAge.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxHAge.TabIndex = 48
        Me.CheckBoxHAge.Text = "馬齢"
        '
        'CheckBoxOdds
        '
        Me.CheckBoxOdds.Location = New System.Drawing.Point(504, 80)
        Me.CheckBoxOdds.Name = "CheckBoxOdds"
        Me.CheckBoxOdds.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxOdds.TabIndex = 49
        Me.CheckBoxOdds.Text = "単勝オッズ"
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Location = New System.Drawing.Point(8, 160)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(776, 88)
        Me.Panel2.TabIndex = 50
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(744, 104)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 48)
        Me.Button2.TabIndex = 51
        Me.Button2.Text = "分析"
        Me.ToolTip1.SetToolTip(Me.Button2, "分析計算を開始します。")
        '
        'CheckBoxL3F
        '
        Me.CheckBoxL3F.Location = New System.Drawing.Point(400, 80)
        Me.CheckBoxL3F.Name = "CheckBoxL3F"
        Me.CheckBoxL3F.Size = New System.Drawing.Size(96, 24)
        Me.CheckBoxL3F.TabIndex = 53
        Me.CheckBoxL3F.Text = "ラスト３F能力"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CheckBoxIndex3Win)
        Me.GroupBox7.Controls.Add(Me.CheckBoxIndex2Win)
        Me.GroupBox7.Controls.Add(Me.CheckBoxIndex1Win)
        Me.GroupBox7.Location = New System.Drawing.Point(528, 104)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox7.TabIndex = 54
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "回収指数・単勝"
        '
        'CheckBoxIndex3Win
        '
        Me.CheckBoxIndex3Win.Location = New System.Drawing.Point(136, 16)
        Me.CheckBoxIndex3Win.Name = "CheckBoxIndex3Win"
        Me.CheckBoxIndex3Win.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxIndex3Win.TabIndex = 2
        Me.CheckBoxIndex3Win.Text = "分類３"
        '
        'CheckBoxIndex2Win
        '
        Me.CheckBoxIndex2Win.Location = New System.Drawing.Point(72, 16)
        Me.CheckBoxIndex2Win.Name = "CheckBoxIndex2Win"
        Me.CheckBoxIndex2Win.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxIndex2Win.TabIndex = 1
        Me.CheckBoxIndex2Win.Text = "分類２"
        '
        'CheckBoxIndex1Win
        '
        Me.CheckBoxIndex1Win.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxIndex1Win.Name = "CheckBoxIndex1Win"
        Me.CheckBoxIndex1Win.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxIndex1Win.TabIndex = 0
        Me.CheckBoxIndex1Win.Text = "分類１"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(704, 472)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 24)
        Me.Button3.TabIndex = 55
        Me.Button3.Text = "マルチ検証"
        Me.ToolTip1.SetToolTip(Me.Button3, "マルチ検証（指定した分析条件の検証結果を全て表示する）フォームに移ります。")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(352, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 24)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Label5"
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.Green
        Me.Label17.Location = New System.Drawing.Point(740, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 16)
        Me.Label17.TabIndex = 129
        Me.Label17.Text = "ヘルプ"
        '
        'StatisticForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.CheckBoxL3F)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.CheckBoxOdds)
        Me.Controls.Add(Me.CheckBoxHAge)
        Me.Controls.Add(Me.CheckBoxAbl)
        Me.Controls.Add(Me.CheckBoxTrNo)
        Me.Controls.Add(Me.CheckBoxJno)
        Me.Controls.Add(Me.CheckBoxMF)
        Me.Controls.Add(Me.CheckBoxHno)
        Me.Controls.Add(Me.CheckBoxDataNum)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.CheckBoxRaceNo)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CheckBoxHnum)
        Me.Controls.Add(Me.CheckBoxAgeJouken)
        Me.Controls.Add(Me.CheckBoxDG)
        Me.Controls.Add(Me.CheckBoxGrade)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBoxTrna)
        Me.Controls.Add(Me.CheckBoxYear)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "StatisticForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "統計分析"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
