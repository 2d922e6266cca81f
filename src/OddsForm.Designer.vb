<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OddsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form はコンポーネント一覧をクリーンアップするために Dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(346, 309)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 89
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(322, 261)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 88
        Me.Label12.Text = "Label12"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(306, 133)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 87
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(282, 173)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 86
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(242, 365)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "Label9"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(242, 317)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 84
        Me.Label8.Text = "Label8"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(226, 269)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 83
        Me.Label7.Text = "Label7"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(218, 213)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(82, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(90, 229)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 80
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(82, 269)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 79
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(90, 317)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 78
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(240, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 16)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "オッズ取込中!"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(506, 389)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 20)
        Me.Button1.TabIndex = 75
        Me.Button1.Text = "閉じる"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(184, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(88, 80)
        Me.Panel1.TabIndex = 91
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.Green
        Me.Label17.Location = New System.Drawing.Point(740, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 16)
        Me.Label17.TabIndex = 134
        Me.Label17.Text = "ヘルプ"
        '
        'OddsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(784, 470)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Name = "OddsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "単複枠連オッズ"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
