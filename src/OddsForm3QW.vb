' Shows trifecta odds for one race in a fixed-size window, filtered to the runner picked as the
' first-place pivot in the combo box. Load lays out the static controls, a colour legend and a
' combo box of runner numbers. The display button then runs OddsImport3QWM, which reads realtime
' records through the AxJVLink2 control and hands each matching record to JVDOdds3QWM to fill
' MyOdds3Q. OddsDrawM2 then rebuilds Panel1 as columns of label pairs read from that array. The
' three methods share MyJikuNo, MyOdds3Q, NoOddsFlg and OddsNumber, so the import must finish
' before drawing.
Imports System.Data.OleDb

Public Class OddsForm3QW
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form width and height; layout positions and the column-wrap threshold in OddsDrawM2 are both
    ''' derived from these two values.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566
    ''' <summary>
    ''' Set by OddsImport3QWM when the open fails, reports no data, or a read error occurs;
    ''' Button2_Click then skips drawing.
    ''' </summary>
    Dim NoOddsFlg As Boolean
    ''' <summary>
    ''' Running counter used to give each drawn label pair a distinct Name suffix; reset to 0 at the
    ''' start of every redraw.
    ''' </summary>
    Dim ObjNo As Integer
    ''' <summary>
    ''' Odds keyed by first, second and third runner number; the loops only touch indexes 1 to 18,
    ''' and values are stored already divided by 10.
    ''' </summary>
    Dim MyOdds3Q(28, 28, 28) As Single
    ''' <summary>
    ''' Pivot runner from the combo box; the parser keeps only entries whose first runner equals it,
    ''' and the drawer lists only rows with it in first place.
    ''' </summary>
    Dim MyJikuNo As Integer
    Dim OddsGetTime As String
    Dim OddsImportFlg As Boolean
    ''' <summary>
    ''' Counts the label pairs drawn in the last redraw; Button2_Click resets it and treats 0
    ''' afterwards as "no odds".
    ''' </summary>
    Dim OddsNumber As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Places every fixed control relative to the form size and fills the pivot combo box; no odds
    ''' are read until the display button is clicked.
    ''' </summary>
    Private Sub OddsForm3QW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Kumi1 As Integer
        Dim MyLeft As Integer
        Dim MyMeasure As Integer
        Dim MyWidth As Integer

        '寸法を設定します。
        Try
            Cursor.Current = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            OddsImportFlg = False
            OddsNumber = 0

            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.Location = New System.Drawing.Point(2, 45)
            Me.Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            System.Windows.Forms.Application.DoEvents()

            ' Close button sits 80 pixels in from the right edge and 60 up from the bottom, so it
            ' tracks changes to MyFormSizeX and MyFormSizeY.
            Button1.Location = New Point(MyFormSizeX - 80, MyFormSizeY - 60)
            Label16.Font = New Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label16.AutoSize = True
            Label16.Location = New Point(MyFormSizeX / 2 - 70, MyFormSizeY - 65)
            Label16.Name = "Label15"
            Label16.Size = New Size(100, 11)
            Label16.Text = "軸馬を選んで表示ボタンをクリックしてください！"
            MyExplainText.Text = "Reading Odds Data！"
            Label1.Text = ""
            Label1.Location = New Point(780, MyFormSizeY - 30)
            Button2.Location = New Point(623, 5)
            Button2.Name = "Button2"
            Button2.Size = New System.Drawing.Size(40, 20)
            Button2.TabIndex = 108
            Button2.Text = "表示"

            Label15.Text = "1着馬:"
            Label15.AutoSize = False
            Label15.Size = New Size(46, 20)
            Label15.Location = New Point(524, 8)
            Label15.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label14.AutoSize = True
            Label14.Size = New Size(70, 16)
            Label14.Location = New Point(MyFormSizeX - 120, 14)
            Label14.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label14.Text = ""

            'オッズの説明ラベルを作成します。
            MyLeft = 7
            MyMeasure = 12
            MyWidth = 60

            ' The swatch colours and range texts here match the colour bands OddsDrawM2 applies to
            ' odds labels, so changing a threshold there means changing the matching legend text
            ' here.
            Label2.Text = ""
            Label2.BorderStyle = BorderStyle.FixedSingle
            Label2.BackColor = Color.Green
            Label2.AutoSize = False
            Label2.Size = New Size(12, 12)
            Label2.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label2.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            MyLeft = MyLeft + MyMeasure

            Label3.AutoSize = True
            Label3.Size = New Size(40, 16)
            Label3.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label3.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = "0.0-49.9倍,"
            MyLeft = MyLeft + MyWidth + 18

            Label4.Text = ""
            Label4.BorderStyle = BorderStyle.FixedSingle
            Label4.BackColor = Color.YellowGreen
            Label4.AutoSize = False
            Label4.Size = New Size(12, 12)
            Label4.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label4.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            MyLeft = MyLeft + MyMeasure

            Label5.AutoSize = True
            Label5.Size = New Size(40, 16)
            Label5.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label5.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label5.Text = "50.0-99.9倍,"
            MyLeft = MyLeft + MyWidth + 18

            Label6.AutoSize = False
            Label6.BackColor = Color.LightYellow
            Label6.BorderStyle = BorderStyle.FixedSingle
            Label6.Size = New Size(12, 12)
            Label6.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label6.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label6.Text = ""
            MyLeft = MyLeft + MyMeasure

            Label7.AutoSize = True
            Label7.Size = New Size(40, 16)
            Label7.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label7.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label7.Text = "100.0-499.9倍,"
            MyLeft = MyLeft + MyWidth + 32

            Label8.AutoSize = False
            Label8.BackColor = Color.Yellow
            Label8.BorderStyle = BorderStyle.FixedSingle
            Label8.Size = New Size(12, 12)
            Label8.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label8.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label8.Text = ""
            MyLeft = MyLeft + MyMeasure

            Label9.AutoSize = True
            Label9.Size = New Size(40, 16)
            Label9.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label9.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label9.Text = "500.0-999.9倍,"
            MyLeft = MyLeft + MyWidth + 32

            Label10.AutoSize = False
            Label10.BackColor = Color.Orange
            Label10.BorderStyle = BorderStyle.FixedSingle
            Label10.Size = New Size(12, 12)
            Label10.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label10.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label10.Text = ""
            MyLeft = MyLeft + MyMeasure

            Label11.AutoSize = True
            Label11.Size = New Size(40, 16)
            Label11.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label11.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label11.Text = "1000.0-2999.9倍,"
            MyLeft = MyLeft + MyWidth + 42

            Label12.AutoSize = False
            Label12.BackColor = Color.Red
            Label12.BorderStyle = BorderStyle.FixedSingle
            Label12.Size = New Size(12, 12)
            Label12.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label12.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label12.Text = ""
            MyLeft = MyLeft + MyMeasure

            Label13.AutoSize = True
            Label13.Size = New Size(40, 16)
            Label13.Location = New Point(MyLeft, MyFormSizeY - 48)
            Label13.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label13.Text = "3000.0- ∞倍"
            MyLeft = MyLeft + MyWidth + 28

            Label1.AutoSize = False
            Label1.Size = New Size(MyFormSizeX - 300, 17)
            Label1.Location = New Point(10, 5)
            Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' Title built from module-level race values; the race number shown is the two
            ' characters starting at position 11 of NowRace.
            Label1.Text = "３連単オッズ   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai
            Panel1.Location = New Point(7, 26)
            Panel1.BackColor = Color.WhiteSmoke
            ' Panel height leaves 90 pixels for the header row and legend; OddsDrawM2 wraps
            ' columns inside this height.
            Panel1.Size = New Size(MyFormSizeX - 20, MyFormSizeY - 90)
            ComboBox1.Location = New Point(570, 5)   '----------------------------- コンボボックス
            ComboBox1.Name = "ComboBox1"
            ComboBox1.Size = New System.Drawing.Size(50, 20)
            ComboBox1.Text = "ComboBox1"
            ' One entry per runner from 1 to NowHnum. If NowHnum is 0 the list stays empty and the
            ' text remains "ComboBox1", so CInt in Button2_Click throws and its Catch reports the
            ' error.
            For Kumi1 = 1 To NowHnum
                ComboBox1.Items.Add(Kumi1.ToString)  '軸馬コンボボックス
                ComboBox1.Text = "1" '最初に表示されるデータ
            Next

            Label16.Text = "軸馬を選んで表示ボタンをクリックしてください！"
            MyExplainText.Text = "Ready！"

            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds Panel1 from MyOdds3Q: it removes the previous labels, then walks every ordered
    ''' triple of distinct runners up to NowHnum whose first runner is MyJikuNo. For each one it
    ''' adds a combination label and an odds label coloured by band. Rows run downward, with an
    ''' extra gap whenever the second runner changes, and wrap to a new column 84 pixels to the
    ''' right when the panel bottom is reached.
    ''' </summary>
    Private Function OddsDrawM2()  '3連単オッズを表示する
        Dim Kumi1 As Integer
        Dim Kumi2 As Integer
        Dim Kumi3 As Integer
        Dim Retu As Integer
        Dim MyOdds As String
        Dim IntcurrNo As Integer
        Dim IntNextNo As Integer
        Dim ChkVal As Single
        Dim MyLabel1 As Label
        Dim MyLabel2 As Label
        Dim OddsNo As String
        ' Vertical space reserved outside the odds area; together with the row step it gives the
        ' wrap limit 566 - 86 - 14 - 1 = 465 pixels.
        Dim vbMyFormSizeY As Integer = 86 'オッズまでのマージン + オッズ名までのマージン
        Dim vbMytopMargine As Integer = 14
        Dim vbNextB As Integer
        Dim ObjNoD1 As Integer
        Dim ObjNoD2 As Integer

        Try
            Try

                ' Disposing a control removes it from Panel1, so the count shrinks and the loop
                ' ends. Fonts are released only for labels created by this method, whose names all
                ' start with "MyLabel3Q", so the designer's fonts are left alone.
                Do While Panel1.Controls.Count > 0
                    Dim OldLabel As Control = Panel1.Controls(0)
                    Dim OldFont As Font = OldLabel.Font
                    OldLabel.Dispose()
                    If OldLabel.Name.StartsWith("MyLabel3Q") Then OldFont.Dispose()
                Loop
                Panel1.Controls.Clear()  '前回のラベルをクリアする
                IntNextNo = 0
                ObjNo = 0
                ' Starts one step above zero so the first row's increment brings Retu back to 0
                ' before the group gap is added.
                Retu = -1 * vbMytopMargine
                vbNextB = 0

                For Kumi1 = 1 To 18
                    For Kumi2 = 1 To 18
                        If Kumi1 <> Kumi2 Then
                            For Kumi3 = 1 To 18  '１２で示している数字を 18にしました 2004/04/14
                                If Kumi1 <> Kumi3 And Kumi2 <> Kumi3 Then
                                    If Kumi1 <= NowHnum And Kumi2 <= NowHnum And Kumi3 <= NowHnum Then
                                        If MyJikuNo = Kumi1 Then
                                            ' Four-character key made of the second and third
                                            ' runner, each padded to two characters; runners 3 and
                                            ' 12 give " 312", shown later as " 3-12".
                                            OddsNo = Kumi2.ToString.PadLeft(2, " "c) & (Kumi3).ToString.PadLeft(2, " "c)
                                            OddsNumber += 1
                                            MyOdds = Format(CType(MyOdds3Q(Kumi1, Kumi2, Kumi3), Single), "####0.0")
                                            ChkVal = CType(MyOdds3Q(Kumi1, Kumi2, Kumi3), Single)
                                            '番号が変わったら改行
                                            '馬連縦の馬番号を計算する
                                            IntcurrNo = CInt(Mid(OddsNo, 1, 2))
                                            Retu = Retu + vbMytopMargine
                                            ' Wrap check: once Retu passes 465 the row restarts at
                                            ' the top of the next column. The GoTo skips the group
                                            ' gap so a new column never starts with an empty row.
                                            If Retu > MyFormSizeY - vbMyFormSizeY - vbMytopMargine - 1 Then
                                                Retu = vbMytopMargine
                                                vbNextB = vbNextB + 84
                                                GoTo NextSetting
                                            End If
                                            ' Extra gap before the first row of each new second
                                            ' runner. Tracing the first pair: Retu goes from -14
                                            ' to 0, IntNextNo is 0, so the gap adds 14 and the
                                            ' labels sit at y = 14 - 9 = 5.
                                            If IntcurrNo <> IntNextNo Then
                                                Retu = Retu + vbMytopMargine
                                            End If
NextSetting:                            '最下行まで来たら上に上げる
                                            '新しいラベルを動的に生成します。
                                            MyLabel1 = New Label
                                            MyLabel2 = New Label
                                            With MyLabel1
                                                .Font = New Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                                                .BackColor = Color.WhiteSmoke
                                                .ForeColor = Color.Black
                                                .TextAlign = ContentAlignment.TopLeft
                                                ' TabIndex values come from two separate counters,
                                                ' so combination labels and odds labels are numbered
                                                ' independently.
                                                .TabIndex = ObjNoD1
                                                ObjNoD1 += 1
                                            End With
                                            With MyLabel2
                                                .Font = New Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                                                .BackColor = Color.WhiteSmoke
                                                .ForeColor = Color.Black
                                                .TextAlign = ContentAlignment.TopLeft
                                                .TabIndex = ObjNoD2
                                                ObjNoD2 += 1
                                            End With

                                            With MyLabel1
                                                .Size = New System.Drawing.Size(35, 14)
                                                .BorderStyle = BorderStyle.FixedSingle
                                                .Name = "MyLabel3Q1" & ObjNo.ToString
                                                ' The combination label is 35 wide at x = 10; the
                                                ' odds label starts at x = 43, so each pair spans
                                                ' about 81 of the 84 pixels a column moves.
                                                .Location = New System.Drawing.Point(10 + vbNextB, Retu - 9)
                                                .Text = Mid(OddsNo, 1, 2) + "-" & Mid(OddsNo, 3, 2)
                                                .TextAlign = ContentAlignment.MiddleCenter
                                            End With
                                            Panel1.Controls.Add(MyLabel1)
                                            With MyLabel2
                                                .Size = New System.Drawing.Size(48, 14)
                                                .BorderStyle = BorderStyle.FixedSingle
                                                .Name = "MyLabel3QW2" & ObjNo.ToString
                                                .Location = New System.Drawing.Point(43 + vbNextB, Retu - 9)
                                                .Text = MyOdds
                                                .TextAlign = ContentAlignment.MiddleRight
                                                ' Colour bands: 3000 and up red, 1000 to 2999.9
                                                ' orange, 500 to 999.9 yellow, 100 to 499.9 light
                                                ' yellow, 50 to 99.9 yellow-green, and below 50
                                                ' green with white text. For example, 120.5 falls in
                                                ' the light yellow band. An entry that was never
                                                ' filled holds 0 and shows as "0.0" in green.
                                                If ChkVal >= 3000 Then
                                                    .BackColor = Color.Red
                                                ElseIf ChkVal >= 1000 And ChkVal < 3000 Then
                                                    .BackColor = Color.Orange
                                                ElseIf ChkVal >= 500 And ChkVal < 1000 Then
                                                    .BackColor = Color.Yellow
                                                ElseIf ChkVal >= 100 And ChkVal < 500 Then
                                                    .BackColor = Color.LightYellow
                                                ElseIf ChkVal >= 50 And ChkVal < 100 Then
                                                    .BackColor = Color.YellowGreen
                                                ElseIf ChkVal < 50 Then
                                                    .BackColor = Color.Green
                                                    .ForeColor = Color.White
                                                End If
                                            End With
                                            Panel1.Controls.Add(MyLabel2)
                                            ' Remembers this row's second runner so the next row
                                            ' can tell whether its group changed.
                                            IntNextNo = IntcurrNo
                                            ObjNo += 1
                                        End If
                                    End If
                                End If
                            Next Kumi3
                        End If
                    Next Kumi2
                Next Kumi1
                Label4.Text = ""
                Label16.Text = ""
                MyExplainText.Text = ""
                ' Re-enables Close here as well as in the caller, because the draw can also be
                ' reached with the caller's Catch path skipped.
                Button1.Enabled = True
            Catch ex As Exception
                Button1.Enabled = True
                MsgBox(Err.Description)
                MsgBox("MyValueDrawM Error 3QW!")
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Odds Drawing Form Error!")
        End Try

    End Function

    ''' <summary>
    ''' Closes the form; the handler is disabled while an import and draw are running.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the full cycle for the chosen pivot: it reads the pivot number, imports odds, then
    ''' either reports that there is no data or draws the table and reports no data if nothing was
    ''' drawn. Both buttons are re-enabled on every path, including the Catch.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' JVRead runs inside DoEvents loops, so Close and display are disabled until import
            ' and drawing finish.
            Button1.Enabled = False
            Button2.Enabled = False
            MyExplainText.Text = "Reading Odds Data！"

            MyJikuNo = CInt(ComboBox1.Text)
            ' Now is stored as text and shown in Label14 as the time the odds were fetched.
            OddsGetTime = Now '保険のため時間をセットする
            NoOddsFlg = False

            OddsImport3QWM()  '3連単オッズをセットする

            If NoOddsFlg Then
                Label16.Text = "３連単のオッズデータがありません！"
            Else
                Label14.Text = OddsGetTime
                OddsNumber = 0
                OddsDrawM2()  '3連単オッズを表示する

                ' Drawing can produce no rows even when the import succeeded, for example when no
                ' stored entries fall within NowHnum runners, so the empty message is checked
                ' again here.
                If OddsNumber = 0 Then
                    Label16.Text = "３連単のオッズデータがありません！"
                End If
            End If

            Button1.Enabled = True
            Button2.Enabled = True

        Catch ex As Exception
            Button1.Enabled = True
            Button2.Enabled = True
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a realtime read for the current race, then loops over JVRead until it reports end of
    ''' data or an error. Records whose first two characters are "O6" go to JVDOdds3QWM, and only
    ''' when MyOddsKind is 6 or 10. The link is closed on both the normal and the exception path.
    ''' </summary>
    Private Sub OddsImport3QWM()
        'オッズを取り込む
        Dim ret As Long
        Dim OddsData As String
        Dim MyData As String
        Dim nc As Long
        Dim dataspec As String
        Dim fromtime As String
        Dim OddsNoStr As String
        Dim BangoInd As Integer
        Dim buff As String
        Dim retcode As Long
        Dim RaceYear As String
        Dim RaceKai As String
        Dim RaceNichi As String
        Dim RaceBasho As String
        Dim RaceTime As String

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Any nonzero return from JVInit stops the import before anything is opened, and
            ' NoOddsFlg is left False.
            ret = AxJVLink2.JVInit("YOUR_JV_SOFTWARE_ID")
            If ret <> 0 Then
                MsgBox("JVInitエラー")
                Exit Sub '初期化異常終了
            End If
            System.Windows.Forms.Application.DoEvents()

            ' Builds the two-digit parts of the request key. Out-of-range month, day, NowTrna
            ' (above 10) or race number (above 12) shows a message and exits without opening.
            ' Single digits gain a leading zero, so NowTrna 5 becomes "05" and race 11 stays "11".
            RaceYear = NowYear.ToString

            If NowMonth < 10 Then
                RaceTime = "0" & NowMonth
            ElseIf NowMonth > 9 And NowMonth < 13 Then
                RaceTime = NowMonth.ToString
            Else
                MsgBox("月日が不正です。")
                Exit Sub
            End If
            If NowDay < 10 Then
                RaceBasho = "0" & NowDay
            ElseIf NowDay > 9 And NowDay < 32 Then
                RaceBasho = NowDay.ToString
            Else
                MsgBox("月日が不正です。")
                Exit Sub
            End If
            If NowTrna < 10 Then
                RaceNichi = "0" & NowTrna
            ElseIf NowTrna > 9 And NowTrna < 11 Then
                RaceNichi = NowTrna.ToString
            Else
                MsgBox("開催場所データが不正です。")
                Exit Sub
            End If
            If NowRaceNo < 10 Then
                RaceKai = "0" & NowRaceNo
            ElseIf NowRaceNo > 9 And NowRaceNo < 13 Then
                RaceKai = NowRaceNo.ToString
            Else
                MsgBox("レース番号が不正です。")
                Exit Sub
            End If
            System.Windows.Forms.Application.DoEvents()
            ' Request key is year, month, day, NowTrna and race number concatenated in that order,
            ' in the variables as named here.
            MyData = RaceYear & RaceTime & RaceBasho & RaceNichi & RaceKai
            'オープン
            dataspec = "0B30"   '3連単
            fromtime = MyData
            ret = AxJVLink2.JVRTOpen(dataspec, fromtime)
            ' -504, -1 and any value below -1 all set NoOddsFlg; only values below -1 other than
            ' -504 also show the return code.
            If ret = -504 Then
                NoOddsFlg = True
            ElseIf ret < -1 Then   'オープンエラーの場合
                MsgBox("JVRTOpenエラー")
                MsgBox("Error No(ReturnCode) = " & ret)
                NoOddsFlg = True
            ElseIf ret = -1 Then
                NoOddsFlg = True
            Else
                Cursor.Current = Cursors.WaitCursor
                ' Preallocates an 85000-character buffer filled with null characters, which JVRead
                ' fills on each call.
                nc = 85000
                OddsData = New String(vbNullChar, CType(nc, Integer))
                retcode = 0
                Do While True
                    System.Windows.Forms.Application.DoEvents()
                    ret = AxJVLink2.JVRead(OddsData, nc, buff)
                    System.Windows.Forms.Application.DoEvents()

                    ' Progress total adds the length of the buffer string after each read, not the
                    ' return value, and is shown in MyExplainText.
                    retcode = retcode + Len(OddsData)
                    MyExplainText.Text = "Reading Data : " & retcode.ToString
                    Select Case ret
                        ' Positive return means a record was read; it is dispatched by its
                        ' two-character record type.
                        Case Is > 0
                            OddsNoStr = Mid(OddsData, 1, 2)
                            BangoInd = CInt(Mid(OddsData, 36, 2))
                            If OddsNoStr = "O6" And (MyOddsKind = 6 Or MyOddsKind = 10) Then
                                JVDOdds3QWM(OddsData)  '3連単 
                            End If
                        ' -1 only refreshes the progress text and keeps looping to the next file.
                        Case -1
                            MyExplainText.Text = "Reading Data : " & retcode.ToString
                            MyExplainText.Refresh()
                            '#86 ファイル切り替わり
                        Case 0
                            Exit Do
                        ' -3 falls through and the loop calls JVRead again immediately, with
                        ' DoEvents in between.
                        Case -3   '※９ 取得処理中（この場合、数秒待って再度コールする必要があります）
                        ' Any other code is treated as a read error: two messages, NoOddsFlg set,
                        ' and the loop ends.
                        Case Else
                            MsgBox("JVReadエラー")
                            MsgBox("Error No = " & ret)
                            NoOddsFlg = True
                            Exit Do
                    End Select

                Loop
            End If
            Cursor.Current = Cursors.Default

            'クローズ
            ret = AxJVLink2.JVClose()

        Catch ex As Exception
            MsgBox(Err.Description)
            ' Closes the link in the Catch as well, since the Exception path skips the normal
            ' JVClose.
            ret = AxJVLink2.JVClose()
        End Try

    End Sub

    ''' <summary>
    ''' Walks one odds record in the same ordered-triple sequence used for drawing. Each distinct
    ''' triple of runners 1 to 18 advances the 17-character entry index Gyou, whether or not it is
    ''' within the runner count. Entries whose first runner equals MyJikuNo have their seven-digit
    ''' value divided by 10 and stored in MyOdds3Q under the loop's triple. Returns True once the
    ''' loop completes and False if an exception is caught.
    ''' </summary>
    Private Function JVDOdds3QWM(ByVal OddsData As String) As Boolean
        Dim MyData As String
        Dim vbAwayBango As Integer
        Dim vbTosu As String
        Dim MyString As String
        Dim Gyou As Integer
        Dim Kumi1 As Integer
        Dim Kumi2 As Integer
        Dim Kumi3 As Integer
        Dim vbKumi As String
        Dim buf1 As Integer
        Dim buf2 As Integer
        Dim buf3 As Integer
        Dim MyValue As Long
        Dim RetcodeTry As Long

        Try

            JVDOdds3QWM = False
            'オッズデータを分解している
            Gyou = 1
            Gyou = 1
            MyData = OddsData
            ' MyString and RetcodeTry are local, so the progress text here shows only this
            ' record's length.
            MyString = Mid(MyData, 20, 2) & Mid(MyData, 12, 4) & Mid(MyData, 22, 6)
            ' Runner count read from positions 36 and 37; triples with any runner above it are
            ' skipped but still advance Gyou.
            vbTosu = Mid(MyData, 36, 2)
            vbAwayBango = CInt(vbTosu)
            RetcodeTry = RetcodeTry + Len(MyData)
            MyExplainText.Text = "Reading Data : " & RetcodeTry.ToString
            For Kumi1 = 1 To 18
                For Kumi2 = 1 To 18
                    If Kumi1 <> Kumi2 Then
                        For Kumi3 = 1 To 18
                            If Kumi1 <> Kumi3 And Kumi2 <> Kumi3 Then
                                If Kumi2 <= vbAwayBango And Kumi1 <= vbAwayBango And Kumi3 <= vbAwayBango Then   'JRAの場合開催場で頭数が違うから
                                    '軸馬の列を取得する
                                    vbKumi = Mid(MyData, Gyou * 17 + 24, 6)
                                    buf1 = CInt(Mid(vbKumi, 1, 2))
                                    buf2 = CInt(Mid(vbKumi, 3, 2))
                                    buf3 = CInt(Mid(vbKumi, 5, 2))
                                    If buf1 = MyJikuNo Then
                                        ' OddsData is reused for the seven-digit odds text;
                                        ' "0001234" becomes 123.4 in the array.
                                        OddsData = Mid(MyData, Gyou * 17 + 30, 7)
                                        ' Blank, dash-filled and asterisk-filled fields are not
                                        ' stored, so the array keeps whatever it held before for
                                        ' that triple.
                                        If OddsData <> "       " And OddsData <> "-------" And OddsData <> "*******" Then
                                            MyValue = CLng(OddsData)
                                            ' Stored under the loop indexes, not buf1 to buf3, so
                                            ' correct placement depends on the record listing
                                            ' triples in the same order as these loops.
                                            MyOdds3Q(Kumi1, Kumi2, Kumi3) = CLng(OddsData) / 10
                                        Else
                                            MyValue = 0
                                        End If
                                    End If
                                    Gyou = Gyou + 1
                                Else
                                    Gyou = Gyou + 1
                                End If
                            End If

                        Next Kumi3


                    End If
                Next Kumi2
            Next Kumi1
            'この関数はオッズの正常終了は返していない！
            JVDOdds3QWM = True
        Catch ex As Exception
            MsgBox("Odds3QW作成エラーPB")
        End Try
    End Function

    ''' <summary>
    ''' Starts an Internet Explorer automation object through late binding, makes it visible and
    ''' opens a fixed manual page; any COM failure is shown by the Catch.
    ''' </summary>
    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Dim ie

        Try
            ie = CreateObject("InternetExplorer.application")
            ie.Visible = True
            ie.Navigate("http://www.manual-host.example/manual/HTWindows/W23.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

End Class
