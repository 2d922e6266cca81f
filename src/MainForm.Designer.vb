<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form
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

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForecastMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RaceMenuMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResultMenuMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PastResultDeleteMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InspectionMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PastInspectionMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatisticGraphMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PastGraphMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownLoadMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WeekDataMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day1Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day2Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day3Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day4Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SourcePMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MailMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MailTransMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.VersionMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ForecastMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.RaceMenuMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ResultMenuMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PastResultDeleteMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.InspectionMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PastInspectionMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.StatisticGraphMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PastGraphMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.DownLoadMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.WeekDataMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.Day1Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.Day2Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.Day3Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.Day4Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.SourcePMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MailMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MailTransMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ForecastMenu, Me.InspectionMenu, Me.DownLoadMenu, Me.MailMenu, Me.HelpMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(800, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitMenu})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Text = "ファイル(&F)"
        '
        'ExitMenu
        '
        Me.ExitMenu.Name = "ExitMenu"
        Me.ExitMenu.Text = "終了(&X)"
        '
        'ForecastMenu
        '
        Me.ForecastMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RaceMenuMenu, Me.ResultMenuMenu, Me.PastResultDeleteMenu})
        Me.ForecastMenu.Name = "ForecastMenu"
        Me.ForecastMenu.Text = "予想(&Y)"
        '
        'RaceMenuMenu
        '
        Me.RaceMenuMenu.Name = "RaceMenuMenu"
        Me.RaceMenuMenu.Text = "レース選択・予想計算"
        '
        'ResultMenuMenu
        '
        Me.ResultMenuMenu.Name = "ResultMenuMenu"
        Me.ResultMenuMenu.Text = "予想結果"
        '
        'PastResultDeleteMenu
        '
        Me.PastResultDeleteMenu.Name = "PastResultDeleteMenu"
        Me.PastResultDeleteMenu.Text = "過去の予想結果・削除"
        '
        'InspectionMenu
        '
        Me.InspectionMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PastInspectionMenu, Me.StatisticGraphMenu, Me.PastGraphMenu})
        Me.InspectionMenu.Name = "InspectionMenu"
        Me.InspectionMenu.Text = "検証(&I)"
        '
        'PastInspectionMenu
        '
        Me.PastInspectionMenu.Name = "PastInspectionMenu"
        Me.PastInspectionMenu.Text = "過去の予想結果検証"
        '
        'StatisticGraphMenu
        '
        Me.StatisticGraphMenu.Name = "StatisticGraphMenu"
        Me.StatisticGraphMenu.Text = "マルチ検証(グラフ)"
        '
        'PastGraphMenu
        '
        Me.PastGraphMenu.Name = "PastGraphMenu"
        Me.PastGraphMenu.Text = "過去の予想結果検証(グラフ)"
        '
        'DownLoadMenu
        '
        Me.DownLoadMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WeekDataMenu, Me.Day1Menu, Me.Day2Menu, Me.Day3Menu, Me.Day4Menu, Me.SourcePMenu})
        Me.DownLoadMenu.Name = "DownLoadMenu"
        Me.DownLoadMenu.Text = "ダウンロード(&D)"
        '
        'WeekDataMenu
        '
        Me.WeekDataMenu.Name = "WeekDataMenu"
        Me.WeekDataMenu.Text = "今週のデータ"
        '
        'Day1Menu
        '
        Me.Day1Menu.Name = "Day1Menu"
        Me.Day1Menu.Text = "今週のデータ（1日目）"
        '
        'Day2Menu
        '
        Me.Day2Menu.Name = "Day2Menu"
        Me.Day2Menu.Text = "今週のデータ（2日目）"
        '
        'Day3Menu
        '
        Me.Day3Menu.Name = "Day3Menu"
        Me.Day3Menu.Text = "今週のデータ（3日目）"
        '
        'Day4Menu
        '
        Me.Day4Menu.Name = "Day4Menu"
        Me.Day4Menu.Text = "今週のデータ（4日目）"
        '
        'SourcePMenu
        '
        Me.SourcePMenu.Name = "SourcePMenu"
        Me.SourcePMenu.Text = "HTSourceP のデータ"
        '
        'MailMenu
        '
        Me.MailMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MailTransMenu})
        Me.MailMenu.Name = "MailMenu"
        Me.MailMenu.Text = "メール(&M)"
        '
        'MailTransMenu
        '
        Me.MailTransMenu.Name = "MailTransMenu"
        Me.MailTransMenu.Text = "予想メール送信"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VersionMenu})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Text = "ヘルプ(&H)"
        '
        'VersionMenu
        '
        Me.VersionMenu.Name = "VersionMenu"
        Me.VersionMenu.Text = "バージョン情報(&A)"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(800, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Ready!"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(656, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "過去の予想結果"
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(656, 52)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(136, 520)
        Me.ListBox1.TabIndex = 3
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.Location = New System.Drawing.Point(150, 0)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "TordeVio"
        Me.MenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
