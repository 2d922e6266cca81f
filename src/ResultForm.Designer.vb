<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResultForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents AxJVLink2 As AxJVDTLabLib.AxJVLink
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label17 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ResultForm))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.AxJVLink2 = New AxJVDTLabLib.AxJVLink
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button20 = New System.Windows.Forms.Button
        Me.Button21 = New System.Windows.Forms.Button
        Me.Button22 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button11 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label17 = New System.Windows.Forms.Label
        CType(Me.AxJVLink2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 19)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Label2"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(432, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 8)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Label3"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(184, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 24)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Label1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(696, 525)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 24)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "閉じる"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(8, 496)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 24)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "回収指数"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(96, 496)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(64, 24)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "買い目"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(176, 496)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(64, 24)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "結果速報"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(256, 496)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(64, 24)
        Me.Button5.TabIndex = 11
        Me.Button5.Text = "血統"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(8, 528)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(72, 24)
        Me.Button6.TabIndex = 12
        Me.Button6.Text = "馬体重"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(96, 528)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(64, 24)
        Me.Button7.TabIndex = 13
        Me.Button7.Text = "適性指数"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(176, 528)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(64, 24)
        Me.Button8.TabIndex = 14
        Me.Button8.Text = "戦績"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(256, 528)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(64, 24)
        Me.Button9.TabIndex = 15
        Me.Button9.Text = "統計"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(528, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 8)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Label4"
        '
        'AxJVLink2
        '
        Me.AxJVLink2.Enabled = True
        Me.AxJVLink2.Location = New System.Drawing.Point(552, 416)
        Me.AxJVLink2.Name = "AxJVLink2"
        Me.AxJVLink2.OcxState = CType(resources.GetObject("AxJVLink2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxJVLink2.Size = New System.Drawing.Size(104, 72)
        Me.AxJVLink2.TabIndex = 18
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(328, 496)
        Me.Button12.Name = "Button12"
        Me.Button12.TabIndex = 22
        Me.Button12.Text = "Button12"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(400, 496)
        Me.Button13.Name = "Button13"
        Me.Button13.TabIndex = 23
        Me.Button13.Text = "Button13"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(472, 496)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(72, 24)
        Me.Button14.TabIndex = 24
        Me.Button14.Text = "Button14"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(328, 528)
        Me.Button15.Name = "Button15"
        Me.Button15.TabIndex = 25
        Me.Button15.Text = "Button15"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(400, 528)
        Me.Button16.Name = "Button16"
        Me.Button16.TabIndex = 26
        Me.Button16.Text = "Button16"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(472, 528)
        Me.Button17.Name = "Button17"
        Me.Button17.TabIndex = 27
        Me.Button17.Text = "Button17"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(384, 480)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Label6"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(560, 504)
        Me.Button10.Name = "Button10"
        Me.Button10.TabIndex = 29
        Me.Button10.Text = "Button10"
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(632, 504)
        Me.Button18.Name = "Button18"
        Me.Button18.TabIndex = 30
        Me.Button18.Text = "Button18"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(680, 424)
        Me.Button19.Name = "Button19"
        Me.Button19.TabIndex = 31
        Me.Button19.Text = "Button19"
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(568, 528)
        Me.Button20.Name = "Button20"
        Me.Button20.TabIndex = 32
        Me.Button20.Text = "Button20"
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(672, 456)
        Me.Button21.Name = "Button21"
        Me.Button21.TabIndex = 33
        Me.Button21.Text = "Button21"
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(640, 544)
        Me.Button22.Name = "Button22"
        Me.Button22.TabIndex = 34
        Me.Button22.Text = "Button22"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(592, 488)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Label7"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(696, 496)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(80, 24)
        Me.Button11.TabIndex = 36
        Me.Button11.Text = "I-PAT"
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.Green
        Me.Label17.Location = New System.Drawing.Point(740, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 16)
        Me.Label17.TabIndex = 130
        Me.Label17.Text = "ヘルプ"
        '
        'ResultForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.AxJVLink2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ResultForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "メイン予想結果"
        CType(Me.AxJVLink2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
