<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiInspection
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxIndex3Win As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIndex2Win As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIndex1Win As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxL3F As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxOdds As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHAge As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAbl As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTrNo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxJno As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxMF As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHno As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDataNum As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxIndex3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIndex2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxIndex1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxProb2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxProb1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxExp2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxExp1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxRaceNo As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxWeather2D As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxWeather6D As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxGracd2D As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGracd4D As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHnum As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAgeJouken As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDG As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxGrade As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxKyorikubun As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxKyori As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTrna As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxYear As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxMonth As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label6 As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MultiInspection))
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.CheckBoxIndex3Win = New System.Windows.Forms.CheckBox
        Me.CheckBoxIndex2Win = New System.Windows.Forms.CheckBox
        Me.CheckBoxIndex1Win = New System.Windows.Forms.CheckBox
        Me.CheckBoxL3F = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.CheckBoxOdds = New System.Windows.Forms.CheckBox
        Me.CheckBoxHAge = New System.Windows.Forms.CheckBox
        Me.CheckBoxAbl = New System.Windows.Forms.CheckBox
        Me.CheckBoxTrNo = New System.Windows.Forms.CheckBox
        Me.CheckBoxJno = New System.Windows.Forms.CheckBox
        Me.CheckBoxMF = New System.Windows.Forms.CheckBox
        Me.CheckBoxHno = New System.Windows.Forms.CheckBox
        Me.CheckBoxDataNum = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckBoxIndex3 = New System.Windows.Forms.CheckBox
        Me.CheckBoxIndex2 = New System.Windows.Forms.CheckBox
        Me.CheckBoxIndex1 = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CheckBoxProb2 = New System.Windows.Forms.CheckBox
        Me.CheckBoxProb1 = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CheckBoxExp2 = New System.Windows.Forms.CheckBox
        Me.CheckBoxExp1 = New System.Windows.Forms.CheckBox
        Me.CheckBoxRaceNo = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckBoxWeather2D = New System.Windows.Forms.CheckBox
        Me.CheckBoxWeather6D = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBoxGracd2D = New System.Windows.Forms.CheckBox
        Me.CheckBoxGracd4D = New System.Windows.Forms.CheckBox
        Me.CheckBoxHnum = New System.Windows.Forms.CheckBox
        Me.CheckBoxAgeJouken = New System.Windows.Forms.CheckBox
        Me.CheckBoxDG = New System.Windows.Forms.CheckBox
        Me.CheckBoxGrade = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBoxKyorikubun = New System.Windows.Forms.CheckBox
        Me.CheckBoxKyori = New System.Windows.Forms.CheckBox
        Me.CheckBoxTrna = New System.Windows.Forms.CheckBox
        Me.CheckBoxYear = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.CheckBoxMonth = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CheckBoxIndex3Win)
        Me.GroupBox7.Controls.Add(Me.CheckBoxIndex2Win)
        Me.GroupBox7.Controls.Add(Me.CheckBoxIndex1Win)
        Me.GroupBox7.Location = New System.Drawing.Point(528, 104)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox7.TabIndex = 85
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
        'CheckBoxL3F
        '
        Me.CheckBoxL3F.Location = New System.Drawing.Point(400, 80)
        Me.CheckBoxL3F.Name = "CheckBoxL3F"
        Me.CheckBoxL3F.Size = New System.Drawing.Size(96, 24)
        Me.CheckBoxL3F.TabIndex = 84
        Me.CheckBoxL3F.Text = "ラスト３F能力"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(744, 112)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 48)
        Me.Button2.TabIndex = 83
        Me.Button2.Text = "分析"
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Location = New System.Drawing.Point(8, 216)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(776, 264)
        Me.Panel2.TabIndex = 82
        '
        'CheckBoxOdds
        '
        Me.CheckBoxOdds.Location = New System.Drawing.Point(504, 80)
        Me.CheckBoxOdds.Name = "CheckBoxOdds"
        Me.CheckBoxOdds.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxOdds.TabIndex = 81
        Me.CheckBoxOdds.Text = "単勝オッズ"
        '
        'CheckBoxHAge
        '
        Me.CheckBoxHAge.Location = New System.Drawing.Point(128, 80)
        Me.CheckBoxHAge.Name = "CheckBoxHAge"
        Me.CheckBoxHAge.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxHAge.TabIndex = 80
        Me.CheckBoxHAge.Text = "馬齢"
        '
        'CheckBoxAbl
        '
        Me.CheckBoxAbl.Location = New System.Drawing.Point(312, 80)
        Me.CheckBoxAbl.Name = "CheckBoxAbl"
        Me.CheckBoxAbl.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxAbl.TabIndex = 79
        Me.CheckBoxAbl.Text = "能力タイム"
        '
        'CheckBoxTrNo
        '
        Me.CheckBoxTrNo.Location = New System.Drawing.Point(240, 80)
        Me.CheckBoxTrNo.Name = "CheckBoxTrNo"
        Me.CheckBoxTrNo.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxTrNo.TabIndex = 78
        Me.CheckBoxTrNo.Text = "調教師"
        '
        'CheckBoxJno
        '
        Me.CheckBoxJno.Location = New System.Drawing.Point(184, 80)
        Me.CheckBoxJno.Name = "CheckBoxJno"
        Me.CheckBoxJno.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxJno.TabIndex = 77
        Me.CheckBoxJno.Text = "騎手"
        '
        'CheckBoxMF
        '
        Me.CheckBoxMF.Location = New System.Drawing.Point(72, 80)
        Me.CheckBoxMF.Name = "CheckBoxMF"
        Me.CheckBoxMF.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxMF.TabIndex = 76
        Me.CheckBoxMF.Text = "性別"
        '
        'CheckBoxHno
        '
        Me.CheckBoxHno.Location = New System.Drawing.Point(16, 80)
        Me.CheckBoxHno.Name = "CheckBoxHno"
        Me.CheckBoxHno.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxHno.TabIndex = 75
        Me.CheckBoxHno.Text = "馬番"
        '
        'CheckBoxDataNum
        '
        Me.CheckBoxDataNum.Location = New System.Drawing.Point(592, 80)
        Me.CheckBoxDataNum.Name = "CheckBoxDataNum"
        Me.CheckBoxDataNum.TabIndex = 74
        Me.CheckBoxDataNum.Text = "過去のデータ数"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckBoxIndex3)
        Me.GroupBox6.Controls.Add(Me.CheckBoxIndex2)
        Me.GroupBox6.Controls.Add(Me.CheckBoxIndex1)
        Me.GroupBox6.Location = New System.Drawing.Point(312, 104)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox6.TabIndex = 73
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
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBoxProb2)
        Me.GroupBox5.Controls.Add(Me.CheckBoxProb1)
        Me.GroupBox5.Location = New System.Drawing.Point(160, 104)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(144, 48)
        Me.GroupBox5.TabIndex = 72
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
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBoxExp2)
        Me.GroupBox4.Controls.Add(Me.CheckBoxExp1)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 104)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(144, 48)
        Me.GroupBox4.TabIndex = 71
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
        'CheckBoxRaceNo
        '
        Me.CheckBoxRaceNo.Location = New System.Drawing.Point(208, 56)
        Me.CheckBoxRaceNo.Name = "CheckBoxRaceNo"
        Me.CheckBoxRaceNo.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxRaceNo.TabIndex = 70
        Me.CheckBoxRaceNo.Text = "レース番号"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBoxWeather2D)
        Me.GroupBox3.Controls.Add(Me.CheckBoxWeather6D)
        Me.GroupBox3.Location = New System.Drawing.Point(624, 32)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(160, 48)
        Me.GroupBox3.TabIndex = 69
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxGracd2D)
        Me.GroupBox2.Controls.Add(Me.CheckBoxGracd4D)
        Me.GroupBox2.Location = New System.Drawing.Point(456, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 48)
        Me.GroupBox2.TabIndex = 68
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
        'CheckBoxHnum
        '
        Me.CheckBoxHnum.Location = New System.Drawing.Point(152, 56)
        Me.CheckBoxHnum.Name = "CheckBoxHnum"
        Me.CheckBoxHnum.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxHnum.TabIndex = 67
        Me.CheckBoxHnum.Text = "頭数"
        '
        'CheckBoxAgeJouken
        '
        Me.CheckBoxAgeJouken.Location = New System.Drawing.Point(208, 32)
        Me.CheckBoxAgeJouken.Name = "CheckBoxAgeJouken"
        Me.CheckBoxAgeJouken.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxAgeJouken.TabIndex = 66
        Me.CheckBoxAgeJouken.Text = "馬齢条件"
        '
        'CheckBoxDG
        '
        Me.CheckBoxDG.Location = New System.Drawing.Point(72, 56)
        Me.CheckBoxDG.Name = "CheckBoxDG"
        Me.CheckBoxDG.Size = New System.Drawing.Size(72, 24)
        Me.CheckBoxDG.TabIndex = 65
        Me.CheckBoxDG.Text = "芝・ダート"
        '
        'CheckBoxGrade
        '
        Me.CheckBoxGrade.Location = New System.Drawing.Point(128, 32)
        Me.CheckBoxGrade.Name = "CheckBoxGrade"
        Me.CheckBoxGrade.Size = New System.Drawing.Size(64, 24)
        Me.CheckBoxGrade.TabIndex = 64
        Me.CheckBoxGrade.Text = "グレード"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxKyorikubun)
        Me.GroupBox1.Controls.Add(Me.CheckBoxKyori)
        Me.GroupBox1.Location = New System.Drawing.Point(288, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 48)
        Me.GroupBox1.TabIndex = 63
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
        'CheckBoxTrna
        '
        Me.CheckBoxTrna.Location = New System.Drawing.Point(16, 56)
        Me.CheckBoxTrna.Name = "CheckBoxTrna"
        Me.CheckBoxTrna.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxTrna.TabIndex = 62
        Me.CheckBoxTrna.Text = "場所"
        '
        'CheckBoxYear
        '
        Me.CheckBoxYear.Location = New System.Drawing.Point(16, 32)
        Me.CheckBoxYear.Name = "CheckBoxYear"
        Me.CheckBoxYear.Size = New System.Drawing.Size(32, 24)
        Me.CheckBoxYear.TabIndex = 61
        Me.CheckBoxYear.Text = "年"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(552, 504)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "4"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(48, 496)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "3"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Location = New System.Drawing.Point(8, 160)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(780, 56)
        Me.Panel1.TabIndex = 58
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(184, 504)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(80, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(720, 504)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 24)
        Me.Button1.TabIndex = 55
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(376, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 86
        Me.Label5.Text = "Label5"
        '
        'CheckBoxMonth
        '
        Me.CheckBoxMonth.Location = New System.Drawing.Point(72, 32)
        Me.CheckBoxMonth.Name = "CheckBoxMonth"
        Me.CheckBoxMonth.Size = New System.Drawing.Size(32, 24)
        Me.CheckBoxMonth.TabIndex = 87
        Me.CheckBoxMonth.Text = "月"
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Green
        Me.Label6.Location = New System.Drawing.Point(740, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 88
        Me.Label6.Text = "ヘルプ"
        '
        'MultiInspection
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(800, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CheckBoxMonth)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.CheckBoxL3F)
        Me.Controls.Add(Me.Button2)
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
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MultiInspection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "マルチ検証"
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
