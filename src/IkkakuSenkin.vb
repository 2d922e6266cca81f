Option Strict Off
Option Explicit On

Partial Public Class IkkakuSenkin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The constructor only builds the designer layout; the sizes, positions and texts that the
    ''' form shows are replaced at Load by MyFormStyleM.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When disposing is True, the components container is released first if it exists; the base
    ''' Dispose runs in both cases so the form's own handles are freed.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' This ActiveX control gets its saved state from the form's resources, and InitializeComponent
    ''' wraps its setup in BeginInit and EndInit.
    ''' </summary>
    Friend WithEvents AxJVLink1 As AxJVDTLabLib.AxJVLink
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    '      Windows フォーム デザイナーを使用して変更できます。  
    '      コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(IkkakuSenkin))
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.AxJVLink1 = New AxJVDTLabLib.AxJVLink
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        CType(Me.AxJVLink1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(664, 392)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(120, 400)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 8)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Label2"
        '
        'AxJVLink1
        '
        Me.AxJVLink1.Enabled = True
        Me.AxJVLink1.Location = New System.Drawing.Point(280, 8)
        Me.AxJVLink1.Name = "AxJVLink1"
        Me.AxJVLink1.OcxState = CType(resources.GetObject("AxJVLink1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxJVLink1.Size = New System.Drawing.Size(32, 32)
        Me.AxJVLink1.TabIndex = 4
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(664, 72)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 20)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "減らす"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(664, 104)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 20)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "増やす"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(664, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "買い目数："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(640, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 144)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Label5"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Location = New System.Drawing.Point(24, 64)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(576, 296)
        Me.Panel1.TabIndex = 111
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Green
        Me.Label4.Location = New System.Drawing.Point(740, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 112
        Me.Label4.Text = "ヘルプ"
        '
        'IkkakuSenkin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(752, 430)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.AxJVLink1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "IkkakuSenkin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "一獲千金"
        CType(Me.AxJVLink1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#Region "メンバー変数や定数の宣言"

    ''' <summary>
    ''' Outer form size from which the buttons, labels and panel below take their positions;
    ''' changing it moves them all.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    ''' <summary>
    ''' Together with MyFormSizeX, this gives the bottom-anchored items their places: Label2 at Y
    ''' 492 and Button1 at Y 500.
    ''' </summary>
    Dim MyFormSizeY As Integer = 566
    ''' <summary>
    ''' Bounds of 28 give 29 slots, indices 0 to 28.
    ''' </summary>
    Dim JikuUmaNo(28) As Integer
    ''' <summary>
    ''' AiteNo has the same 29 slots as JikuUmaNo, indices 0 to 28.
    ''' </summary>
    Dim AiteNo(28) As Integer
    Dim JikuNum As Integer
    Dim JikuUmaName(28) As String
    Dim AiteName(28) As String
    Dim AiteNum As Integer
    ''' <summary>
    ''' Load resets BAiteNum and IncDecFlg to 0 before any other step, so each opening of the form
    ''' starts from these values.
    ''' </summary>
    Dim BAiteNum As Integer
    Dim IncDecFlg As Integer
    Dim Exp(28) As Single
    Dim Prob(28) As Single
    Dim ProbOrder(28) As Integer
    Dim ExpIndex(28) As Integer
    Dim ExpIndexWin(28) As Integer
    Dim Recommend(28) As String
    Dim Recommend2(28) As Integer
    Dim TanHuku(28) As Integer
    Dim Prob1st(28) As Single
    ''' <summary>
    ''' This holds 29 x 29 x 29 = 24,389 values.
    ''' </summary>
    Dim MyOdds(28, 28, 28) As Long
    Dim HotOrNot(28) As String

    Dim Odds3QKind As Integer
    ''' <summary>
    ''' In a VB.NET Dim list, one trailing As clause types every name before it, so all six of these
    ''' are Strings.
    ''' </summary>
    Dim OddDateS, OddYearS, OddMonthS, OddDayS, OddRaceS, OddBashoS As String
    ''' <summary>
    ''' Load sets this to 6 before the list is built.
    ''' </summary>
    Dim MinAiteNum As Integer

#End Region

    ''' <summary>
    ''' Shows a wait cursor, fixes the window size, and then places every control relative to
    ''' MyFormSizeX and MyFormSizeY. It also sets the header and footer texts, which depend on
    ''' Odds3QKind.
    ''' </summary>
    Private Sub MyFormStyleM()
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' This runs before the header is built, and Odds3QKind is read only after it, at the
            ' header text.
            Odds3QWConFirmM()
            ' FixedSingle stops the user from resizing the form, so the fixed offsets below stay
            ' correct.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            ' The outer size set here replaces the designer's client size.
            Me.Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation

            ' With 792 x 566 this puts the close button at (712, 500).
            Button1.Location = New System.Drawing.Point(MyFormSizeX - 80, MyFormSizeY - 66)
            Button1.Size = New System.Drawing.Size(66, 24)
            Button1.Text = "閉じる"

            ' With a width of 792, Button2, Button3 and Label3 all sit in the column at X 702.
            Button2.Location = New System.Drawing.Point(MyFormSizeX - 90, 80)
            Button2.Size = New System.Drawing.Size(60, 20)
            Button2.Text = "減らす"

            Button3.Location = New System.Drawing.Point(MyFormSizeX - 90, 112)
            Button3.Size = New System.Drawing.Size(60, 20)
            Button3.Text = "増やす"

            Label3.Location = New System.Drawing.Point(MyFormSizeX - 90, 48)
            Label3.Size = New System.Drawing.Size(60, 20)
            Label3.Text = "買い目数"

            ' AutoSize is off so the long note wraps inside the 100 x 180 box at X 682.
            Label5.AutoSize = False
            Label5.Location = New System.Drawing.Point(MyFormSizeX - 110, 146)
            Label5.Size = New System.Drawing.Size(100, 180)
            Label5.Text = "上記のボタンで買い目（相手馬の数）が増減します。ただし、出走馬の推定能力、オッズ等により増減には限界があります。"

            ' With AutoSize on, the label sizes itself to fit its text, so the Size set on the
            ' next line does not hold.
            Label1.AutoSize = True
            Label1.Size = New System.Drawing.Size(400, 16)
            Label1.Location = New System.Drawing.Point(10, 10)
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            If Odds3QKind = 1 Then
                ' Any value of Odds3QKind other than 1, including the default 0, gets the trio
                ' wording. Mid is 1-based, so this takes the two characters at positions 11–12 of
                ' NowRace and at most 18 of NowHonDai; shorter strings give shorter or empty
                ' pieces rather than an error.
                Label1.Text = "一獲千金・３連単勝負  " & Module2.NowYear & "-" & Module2.NowMonth & "-" & Module2.NowDay & " " & Module2.NowTrnaJ & " " & Mid(Module2.NowRace, 11, 2) & "R " & Mid(Module2.NowHonDai, 1, 18)
            Else
                Label1.Text = "一獲千金・３連複勝負  " & Module2.NowYear & "-" & Module2.NowMonth & "-" & Module2.NowDay & " " & Module2.NowTrnaJ & " " & Mid(Module2.NowRace, 11, 2) & "R " & Mid(Module2.NowHonDai, 1, 18)
            End If
            ' Refresh repaints the label at once rather than waiting for a later paint message.
            Label1.Refresh()

            Label2.AutoSize = False
            Label2.Size = New System.Drawing.Size(680, 48)
            Label2.Location = New System.Drawing.Point(10, MyFormSizeY - 74)
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            ' This is the same test as the header's, so the header and the note always name the
            ' same kind of bet.
            If Odds3QKind = 1 Then
                Label2.Text = "※上記のデータは、PelveBexが選んだ３連単馬券候補です。" & vbCrLf & "軸馬のお勧め度の★が４つ以上または馬券お勧め度の★が３つ以上が推奨馬券です。★が４つ以上は特に推奨します。お勧め度は、過去の検証結果（毎週更新）から計算されます。的中率、期待値は推定値です。"
            Else
                Label2.Text = "※上記のデータは、PelveBexが選んだ３連複馬券候補です。" & vbCrLf & "軸馬のお勧め度の★が４つ以上または馬券お勧め度の★が３つ以上が推奨馬券です。★が４つ以上は特に推奨します。お勧め度は、過去の検証結果（毎週更新）から計算されます。的中率、期待値は推定値です。"
            End If
            Label2.Refresh()

            ' The panel spans X 6 to 678, which keeps it left of the control column at X 702.
            Panel1.Location = New System.Drawing.Point(6, 48)
            Panel1.Name = "Panel1"
            ' With 792 x 566 the list panel is 672 x 438, leaving the right-hand strip for the
            ' count buttons and note.
            Panel1.Size = New System.Drawing.Size(MyFormSizeX - 120, MyFormSizeY - 128)
            Panel1.BackColor = System.Drawing.Color.WhiteSmoke

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' In VB.NET the Err object is filled when a Catch block takes an exception, so
            ' Err.Description gives that exception's message.
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: first the field resets, then the layout, then Prob1stM, then
    ''' IkkakuSenkinM. An exception in any step stops the steps after it and shows a message box,
    ''' and the form still opens.
    ''' </summary>
    Private Sub IkkakuSenkin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' These three fields are set before any of the steps below runs, so moving them later
            ' would let those steps see the previous or default values.
            MinAiteNum = 6
            BAiteNum = 0
            IncDecFlg = 0
            MyFormStyleM()
            Prob1stM()
            IkkakuSenkinM()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
