' Shows unordered three-horse combination odds that include one chosen axis horse, fetched in real
' time through the AxJVLink2 control. On load, the form lays itself out at a fixed size, draws a
' six-band colour legend and fills the axis picker with 1 to NowHnum. The display button sets
' MyJikuNo and then calls OddsImport3QM. That method reads records and passes the matching ones to
' JVDOdds3QM, which writes odds into NowOdds3Q. OddsDrawM2 then rebuilds Panel1 from that array.
' MyJikuNo must be set before the import, because decoding filters on it, and Option Strict Off is
' what permits the late-bound object calls in Label17_Click.
Option Strict Off
Option Explicit On

Public Class OddsForm3Q

    ''' <summary>
    ''' Client layout is computed from these two sizes: the close button, legend row, column height
    ''' in OddsDrawM2 and Panel1's size in the Paint handler all subtract offsets from them.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566

    'オッズフラグ
    Dim NoOddsFlg As Boolean
    ''' <summary>
    ''' Running count of label pairs built by OddsDrawM2; it is reset to 0 at the start of each draw
    ''' and suffixed to the label names, so names are unique only within one draw.
    ''' </summary>
    Dim ObjNo As Integer
    ''' <summary>
    ''' Time text of the last successful fetch, shown in Label14 after drawing.
    ''' </summary>
    Dim OddsGetTime As String
    ''オッズデータ格納用Array
    Dim NowOdds3Q(28, 28, 28) As Single
    ''' <summary>
    ''' Odds indexed by three horse numbers in ascending order (first &lt; second &lt; third),
    ''' filled by JVDOdds3QM and read by OddsDrawM2; only indices 1 to 18 are touched by the loops.
    ''' Entries are not cleared between fetches, so a slot keeps its last stored value until
    ''' overwritten.
    ''' </summary>
    Dim MyJikuNo As Integer

    ''' <summary>
    ''' Only prepares controls; no odds are fetched here, so the panel stays empty until the display
    ''' button is clicked.
    ''' </summary>
    Private Sub OddsForm3Q_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim MyPosY As Integer
        Dim MyItval As Integer
        Dim MySpan As Integer


        Try

            Cursor.Current = Cursors.WaitCursor

            ' DoEvents lets the wait cursor and pending paints show before the layout work runs.
            System.Windows.Forms.Application.DoEvents()


            ObjNo = 0
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            Me.Location = New Point(2, 45)
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)


            System.Windows.Forms.Application.DoEvents()

            ' With the 792x566 size this puts the close button at (712, 506).
            Button1.Location = New Point(MyFormSizeX - 80, MyFormSizeY - 60)

            Label16.Font = New System.Drawing.Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label16.AutoSize = True
            ' 792 / 2 - 70 = 326, so the hint label starts at x 326, y 501.
            Label16.Location = New Point(CInt(MyFormSizeX / 2 - 70), MyFormSizeY - 65)
            Label16.Name = "Label15"
            Label16.Size = New Size(100, 11)
            Label16.Text = "軸馬を選んで表示ボタンをクリックしてください！"

            MyExplainText.Text = "Reading Odds Data！"

            Label1.Text = ""
            Label1.Location = New Point(780, MyFormSizeY - 30)

            '凡例
            MyPosY = 7
            ' Legend row: each coloured 12x12 swatch is followed by its caption 12 pixels to the
            ' right, and the next swatch starts 60 + 18 (or + 28 for the wider captions) further
            ' on. Traced: swatches at x 7, 97, 187, 277, 377, 477 and captions at 19, 109, 199,
            ' 289, 389, 489, all at y 518.
            MyItval = 12
            MySpan = 60
            ' These band colours and limits must match the colour thresholds in OddsDrawM2, which
            ' colours each odds label with the same six bands.
            Label2.Text = ""
            Label2.BorderStyle = BorderStyle.FixedSingle
            Label2.BackColor = Color.Green
            Label2.AutoSize = False
            Label2.Size = New Size(12, 12)
            Label2.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            MyPosY = MyPosY + MyItval
            Label3.AutoSize = True
            Label3.Size = New Size(40, 16)
            Label3.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label3.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = "0.0-19.9倍,"
            ' MyPosY carries the x position from one legend pair to the next, so reordering these
            ' blocks shifts every later pair.
            MyPosY = MyPosY + MySpan + 18


            Label4.Text = ""
            Label4.BorderStyle = BorderStyle.FixedSingle
            Label4.BackColor = Color.YellowGreen
            Label4.AutoSize = False
            Label4.Size = New Size(12, 12)
            Label4.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label4.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            MyPosY = MyPosY + MyItval
            Label5.AutoSize = True
            Label5.Size = New Size(40, 16)
            Label5.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label5.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label5.Text = "20.0-49.9倍,"
            MyPosY = MyPosY + MySpan + 18


            Label6.AutoSize = False
            Label6.BackColor = Color.LightYellow
            Label6.BorderStyle = BorderStyle.FixedSingle
            Label6.Size = New Size(12, 12)
            Label6.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label6.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label6.Text = ""
            MyPosY = MyPosY + MyItval
            Label7.AutoSize = True
            Label7.Size = New Size(40, 16)
            Label7.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label7.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label7.Text = "50.0-99.9倍,"
            MyPosY = MyPosY + MySpan + 18


            Label8.AutoSize = False
            Label8.BackColor = Color.Yellow
            Label8.BorderStyle = BorderStyle.FixedSingle
            Label8.Size = New Size(12, 12)
            Label8.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label8.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label8.Text = ""
            MyPosY = MyPosY + MyItval
            Label9.AutoSize = True
            Label9.Size = New Size(40, 16)
            Label9.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label9.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label9.Text = "100.0-499.9倍,"
            MyPosY = MyPosY + MySpan + 28


            Label10.AutoSize = False
            Label10.BackColor = Color.Orange
            Label10.BorderStyle = BorderStyle.FixedSingle
            Label10.Size = New Size(12, 12)
            Label10.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label10.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label10.Text = ""
            MyPosY = MyPosY + MyItval
            Label11.AutoSize = True
            Label11.Size = New Size(40, 16)
            Label11.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label11.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label11.Text = "500.0-999.9倍,"
            MyPosY = MyPosY + MySpan + 28


            Label12.AutoSize = False
            Label12.BackColor = Color.Red
            Label12.BorderStyle = BorderStyle.FixedSingle
            Label12.Size = New Size(12, 12)
            Label12.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label12.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label12.Text = ""
            MyPosY = MyPosY + MyItval
            Label13.AutoSize = True
            Label13.Size = New Size(40, 16)
            Label13.Location = New Point(MyPosY, MyFormSizeY - 48)
            Label13.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label13.Text = "1000.0- ∞倍"
            MyPosY = MyPosY + MySpan + 28

            '表示ボタン
            Button2.Location = New Point(623, 5)
            Button2.Name = "Button2"
            Button2.Size = New Size(40, 20)
            Button2.TabIndex = 108
            Button2.Text = "表示"

            '軸馬の表示
            Label15.Text = "軸馬:"
            Label15.AutoSize = False
            Label15.Size = New Size(36, 20)
            Label15.Location = New Point(534, 8)
            Label15.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))


            Label14.AutoSize = True
            Label14.Size = New Size(70, 16)
            Label14.Location = New Point(MyFormSizeX - 120, 14)
            Label14.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label14.Text = ""
            Label1.AutoSize = False
            Label1.Size = New Size(MyFormSizeX - 300, 17)
            Label1.Location = New Point(10, 5)
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' Title built from module-level race values; Mid(NowRace, 11, 2) takes characters 11
            ' and 12 of NowRace as the race number text shown before "R".
            Label1.Text = "３連複オッズ   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai
            ComboBox1.Location = New Point(570, 5)
            ComboBox1.Name = "ComboBox1"
            ComboBox1.Size = New Size(50, 20)
            ComboBox1.TabIndex = 107
            ComboBox1.Text = "ComboBox1"
            ' One entry per horse number from 1 to NowHnum. If NowHnum is below 1 the text stays
            ' "ComboBox1", and CInt on it in Button2_Click throws, which lands in that handler's
            ' Catch.
            For i = 1 To NowHnum
                ComboBox1.Items.Add(i.ToString)
                ComboBox1.Text = "1"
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
    ''' Declared without a return type, so it returns Object (Nothing on every path); the caller
    ''' ignores it.
    ''' </summary>
    Private Function OddsDrawM2(ByVal JikuUmaNo As Integer)

        Dim blabel As Label
        Dim bButton As Label

        Dim hentanM2 As String

        Try
            Try

                ' Disposing a child control takes it out of Panel1.Controls, so walking from the
                ' last index down keeps the remaining indices valid. Each label got its own Font
                ' in the previous draw, so that font is disposed too, unless it is the panel's own
                ' font.
                For k As Integer = Panel1.Controls.Count - 1 To 0 Step -1
                    Dim oldCtl As Control = Panel1.Controls(k)
                    Dim oldFont As System.Drawing.Font = oldCtl.Font
                    oldCtl.Dispose()
                    If oldFont IsNot Panel1.Font Then oldFont.Dispose()
                Next
                Panel1.Controls.Clear()
                Dim ItvalX As Single
                Dim ItvalY As Single
                ' ItvalX is the column pitch (124 px) and ItvalY the row pitch (17 px).
                ItvalX = 124
                ItvalY = 17

                Dim Ni As Integer
                Dim San As Integer
                Dim Yon As Integer

                Dim iSan As Integer
                Dim BufSanren As Integer
                BufSanren = 0

                Dim LabelName As String
                Dim LabelName2 As String
                Dim PosX As Single
                Dim NumTabindex As Integer
                Dim NumTabindex2 As Integer
                NumTabindex = 0
                NumTabindex2 = 0
                Dim KenBaiData As Single

                ObjNo = 0
                ' PosX starts one row above zero so the first increment lands on 0 before the
                ' group-gap check.
                PosX = -1 * ItvalY
                Dim AllCount As Integer
                AllCount = 0

                '３連複オッズ
                Dim bSanrenBai As String
                iSan = 0
                Ni = 1
                ' Enumerates every ascending triple Ni < San < Yon over horse numbers 1 to 18,
                ' which is the same order JVDOdds3QM uses to store odds. Triples beyond NowHnum
                ' and triples without the axis horse are skipped.
                Do
                    For San = Ni + 1 To 17
                        For Yon = San + 1 To 18
                            If San <= NowHnum And Ni <= NowHnum And Yon <= NowHnum Then
                                ' hentanM2 holds the two non-axis horses, each right-aligned to
                                ' two characters. For example, with axis 3 and the triple (1, 3,
                                ' 7) it becomes " 1 7", and the label text reads " 1- 7".
                                If JikuUmaNo = Ni Then
                                    hentanM2 = San.ToString.PadLeft(2, " ") & Yon.ToString.PadLeft(2, " ")
                                ElseIf JikuUmaNo = San Then
                                    hentanM2 = Ni.ToString.PadLeft(2, " ") & Yon.ToString.PadLeft(2, " ")
                                ElseIf JikuUmaNo = Yon Then
                                    hentanM2 = Ni.ToString.PadLeft(2, " ") & San.ToString.PadLeft(2, " ")
                                Else
                                    Continue For
                                End If

                                ' Display text uses "###0.0", so 12.34 shows as "12.3"; KenBaiData
                                ' keeps the raw value for the colour bands.
                                bSanrenBai = Format(Me.NowOdds3Q(Ni, San, Yon), "###0.0")
                                KenBaiData = NowOdds3Q(Ni, San, Yon)
                                ' iSan is the first partner horse; a change in it starts a new
                                ' visual group.
                                iSan = CInt(Mid(hentanM2, 1, 2))

                                PosX = PosX + ItvalY
                                ' The column limit is 566 - 96 - 17 - 5 = 448. Below it, each
                                ' entry moves down one row, plus one extra blank row when the
                                ' first partner changes. Traced with axis 1: (1,2,3) gets PosX 0
                                ' then 17 (new group); (1,2,4) gets 34; (1,3,4) gets 51 and then
                                ' 68 after the gap. Past the limit, the entry starts a new column
                                ' 124 px to the right at PosX 17.
                                If PosX <= MyFormSizeY - 96 - ItvalY - 5 Then
                                    If iSan <> BufSanren Then
                                        PosX = PosX + ItvalY
                                    End If
                                Else
                                    PosX = ItvalY
                                    AllCount = CInt(AllCount + ItvalX)

                                End If
                                blabel = New Label
                                bButton = New Label
                                Dim MyControl1 As Label
                                MyControl1 = blabel
                                ' A new Font per label is what the disposal loop at the top of
                                ' this method releases on the next draw.
                                MyControl1.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                                MyControl1.BackColor = Color.WhiteSmoke
                                MyControl1.ForeColor = Color.Black
                                MyControl1.TextAlign = ContentAlignment.TopLeft
                                MyControl1.TabIndex = NumTabindex
                                NumTabindex = NumTabindex + 1
                                MyControl1 = Nothing
                                Dim MyControl2 As Label
                                MyControl2 = bButton
                                MyControl2.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                                MyControl2.BackColor = Color.WhiteSmoke
                                MyControl2.ForeColor = Color.Black
                                MyControl2.TextAlign = ContentAlignment.TopLeft
                                MyControl2.TabIndex = NumTabindex2
                                NumTabindex2 = NumTabindex2 + 1
                                MyControl2 = Nothing

                                With blabel
                                    .Size = New Size(40, 16)
                                    .BorderStyle = BorderStyle.FixedSingle
                                    LabelName = "MyLabel3Q1" & ObjNo.ToString
                                    .Name = LabelName
                                    ' Labels sit 5 px above PosX; the combination label is 40 px
                                    ' wide at x 5, and the odds label at x 48 leaves a 3 px gap.
                                    .Location = New Point(5 + AllCount, CInt(PosX - 5))
                                    .Text = Mid(hentanM2, 1, 2) & "-" & Mid(hentanM2, 3, 2)
                                    .TextAlign = ContentAlignment.MiddleCenter
                                End With

                                Panel1.Controls.Add(blabel)

                                With bButton
                                    .Size = New Size(50, 16)
                                    .BorderStyle = BorderStyle.FixedSingle
                                    LabelName2 = "MyLabel3Q2" & ObjNo.ToString
                                    bButton.Name = LabelName2
                                    .Location = New Point(48 + AllCount, CInt(PosX - 5))
                                    .Text = bSanrenBai
                                    .TextAlign = ContentAlignment.MiddleRight
                                    ' Bands are tested from high to low. A value of 0, which is
                                    ' what unfilled array slots hold, falls into the under-20 band
                                    ' and shows green with white text.
                                    If KenBaiData >= 1000 Then
                                        .BackColor = Color.Red
                                    ElseIf KenBaiData >= 500 And KenBaiData < 1000 Then
                                        .BackColor = Color.Orange
                                    ElseIf KenBaiData >= 100 And KenBaiData < 500 Then
                                        .BackColor = Color.Yellow
                                    ElseIf KenBaiData >= 50 And KenBaiData < 100 Then
                                        .BackColor = Color.LightYellow
                                    ElseIf KenBaiData >= 20 And KenBaiData < 50 Then
                                        .BackColor = Color.YellowGreen
                                    ElseIf KenBaiData < 20 Then
                                        .BackColor = Color.Green
                                        .ForeColor = Color.White
                                    End If

                                End With
                                Panel1.Controls.Add(bButton)
                                ' Remembering the first partner is what lets the next entry detect
                                ' a group change.
                                BufSanren = iSan

                                ObjNo = ObjNo + 1
                            End If
                        Next
                    Next
                    Ni = Ni + 1
                Loop Until Ni > 16
                '終了
                Label16.Text = ""
                MyExplainText.Text = ""
                Button1.Enabled = True
                ' Exit Function skips the catch blocks; on failure the inner catch re-enables only
                ' Button1, and the outer Try catches anything thrown inside that catch block.
                Exit Function
            Catch ex As Exception
                Button1.Enabled = True
                MsgBox(Err.Description)
                MsgBox("MyValueDrawM Error!")
            End Try
        Catch ex2 As Exception
            MessageBox.Show(ex2.Message, "Odds Drawing Form Error!")
        End Try

    End Function

    ''' <summary>
    ''' Panel1's position and size are reapplied on every paint of the form. That makes the panel
    ''' 772x470 at (7, 28), ending at y 498, which is tall enough for the 448 px column limit.
    ''' </summary>
    Private Sub OddsFormQw_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Try
            Panel1.Location = New Point(7, 28)
            Panel1.BackColor = Color.WhiteSmoke
            Panel1.Size = New Size(MyFormSizeX - 20, MyFormSizeY - 96)
        Catch ex As Exception
            MsgBox("OddsForm_Paint Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' The wait cursor is reset immediately, so it has no visible effect before the form
            ' closes.
            Cursor.Current = Cursors.WaitCursor

            Cursor.Current = Cursors.Default

            Me.Close()
            Exit Sub

        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Both buttons are disabled during the fetch and re-enabled on every exit path, including the
    ''' no-data path and the Catch.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try
            Label16.Text = "データを読んでいます！"
            Button1.Enabled = False
            Button2.Enabled = False


            '初期化
            InitialTableM.ExpTableInitializeChoiceM(MyOddsKind)


            'オッズ情報取得
            ' オッズインポート
            NoOddsFlg = False
            ' MyJikuNo must be set before OddsImport3QM, because JVDOdds3QM keeps only triples
            ' containing it. CInt throws on non-numeric combo text, and that is handled by the
            ' Catch below.
            MyJikuNo = CInt(ComboBox1.Text)


            ' NoOddsFlg was reset just above because the import only ever sets it to True.
            ' Exceptions rethrown by the import arrive in this handler's Catch.
            OddsImport3QM()
            If NoOddsFlg Then
                Label16.Text = "３連複のオッズデータがありません！"
                Button1.Enabled = True
                Button2.Enabled = True
                Exit Sub
            End If
            'オッズ取得時間
            OddsGetTime = CStr(Now)
            'オッズ表示
            OddsDrawM2(MyJikuNo)
            Label14.Text = OddsGetTime
            Label16.Text = "軸馬を選んで表示ボタンをクリックしてください！"
            Button1.Enabled = True
            Button2.Enabled = True
        Catch ex As Exception
            Button1.Enabled = True
            Button2.Enabled = True
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Runs the feed session in a fixed order: JVInit, then JVRTOpen for one race key, then JVRead
    ''' until it returns 0 or an error, then JVClose. JVClose also runs on any exception before the
    ''' exception is rethrown to the caller.
    ''' </summary>
    Private Sub OddsImport3QM()
        Dim ReturnCode As Long
        Dim DownloadCount As Long
        Dim buff As String
        Dim dataspec As String
        Dim readFileName As String
        Dim Dtime As String
        Dim MyNi As Integer
        Try

            'カーソル
            Cursor.Current = Cursors.WaitCursor

            '-------------------------------------------------------
            ' JVInit関数呼び出し
            '-------------------------------------------------------
            ReturnCode = AxJVLink2.JVInit("SAXXXXXX/SDXXXXXX/TordeVio/Ver.1.5.2")

            '成功時は0が戻ります。
            If ReturnCode <> 0 Then
                ' A nonzero JVInit result leaves through Exit Sub before JVRTOpen, with NoOddsFlg
                ' still False.
                MsgBox("JVInitエラー")
                Exit Sub
            End If
            System.Windows.Forms.Application.DoEvents()
            Dim Myyear As String
            Dim Mymonth As String
            Dim Myday As String
            Dim Mylc As String
            Dim Mykaisai As String
            Dim Myrace As String
            ' Each part of the race key is zero-padded to two digits (a month of 4 becomes "04");
            ' values above the accepted ranges stop the import with a message.
            Myyear = CStr(NowYear)
            If NowMonth < 10 Then
                Mymonth = "0" & NowMonth
            ElseIf NowMonth > 9 And NowMonth < 13 Then
                Mymonth = CStr(NowMonth)
            Else
                MsgBox("月日が不正です。")
                Exit Sub
            End If
            If NowDay < 10 Then
                Myday = "0" & NowDay
            ElseIf NowDay > 9 And NowDay < 32 Then
                Myday = CStr(NowDay)
            Else
                MsgBox("月日が不正です。")
                Exit Sub
            End If
            ' The location code is accepted only up to 10.
            If NowTrna < 10 Then
                Mylc = "0" & NowTrna
            ElseIf NowTrna > 9 And NowTrna < 11 Then
                Mylc = CStr(NowTrna)
            Else
                MsgBox("開催場所データが不正です。")
                Exit Sub
            End If
            If NowRaceNo < 10 Then
                Mykaisai = "0" & NowRaceNo
            ElseIf NowRaceNo > 9 And NowRaceNo < 13 Then
                Mykaisai = CStr(NowRaceNo)
            Else
                MsgBox("レース番号が不正です。")
                Exit Sub
            End If
            System.Windows.Forms.Application.DoEvents()
            '-------------------------------------------------------
            ' JVRTOpen 関数呼び出し
            '-------------------------------------------------------
            dataspec = "0B30"


            ' The key is the year text followed by two-digit month, day, location code and race
            ' number, in that order.
            Myrace = Myyear & Mymonth & Myday & Mylc & Mykaisai
            ReturnCode = AxJVLink2.JVRTOpen(dataspec, Myrace)

            ' もし、該当オッズ情報がない場合
            If ReturnCode = -504 Then
                NoOddsFlg = True
            ElseIf ReturnCode < -1 Then
                MsgBox("JVRTOpenエラー")
                MsgBox("Error No(ReturnCode) = " & ReturnCode)
                NoOddsFlg = True
                ' ファイルサーバから受信中
            ElseIf ReturnCode = -1 Then
                NoOddsFlg = True
            Else

                'カーソル
                Cursor.Current = Cursors.WaitCursor

                Dim BuffSize As Long

                BuffSize = 85000

                ' JVRead fills this preallocated buffer of 85000 null characters; BuffSize tells
                ' it the capacity.
                buff = New String(vbNullChar, BuffSize)
                DownloadCount = 0


                'readループ
                Do
                    System.Windows.Forms.Application.DoEvents()
                    ReturnCode = AxJVLink2.JVRead(buff, BuffSize, readFileName)
                    System.Windows.Forms.Application.DoEvents()
                    ' DownloadCount adds the buffer length on each call, so it counts characters
                    ' handled across reads, not records.
                    DownloadCount = DownloadCount + Len(buff)
                    MyExplainText.Text = "Reading Data : " & DownloadCount.ToString
                    'ステータスチェック
                    Select Case ReturnCode
                        ' 成功
                        Case Is > 0
                            ' The first two characters identify the record kind; only "O5" records
                            ' are decoded, and only when MyOddsKind is 5 or 10.
                            Dtime = Mid(buff, 1, 2)
                            MyNi = CInt(Mid(buff, 36, 2))
                            If Dtime = "O5" And (MyOddsKind = 5 Or MyOddsKind = 10) Then
                                JVDOdds3QM(buff)
                            End If
                            ' ファイルサーバから受信中
                        Case -1
                            MyExplainText.Text = "Reading Data : " & DownloadCount.ToString
                            MyExplainText.Refresh()
                            ' ダウンロード完了
                        Case 0
                            '終了
                            Exit Do
                            ' 失敗
                        Case Is < 0
                            If ReturnCode <> -3 Then
                                MsgBox("JVReadエラー")
                                MsgBox("Error No = " & ReturnCode)
                                NoOddsFlg = True
                                Exit Do
                            End If
                    End Select
                Loop
            End If

            'デフォルトカーソル
            Cursor.Current = Cursors.Default

            ' JVCloseを明示的に実行
            ReturnCode = AxJVLink2.JVClose()
        Catch ex As Exception
            ' The session is closed before Throw passes the exception up to Button2_Click.
            ReturnCode = AxJVLink2.JVClose()
            Throw

        End Try

    End Sub
    '３連複オッズデータ格納
    Private Function JVDOdds3QM(ByVal OddsData As String) As Boolean
        Dim bKumi As String
        Dim bOdds As String
        Dim bOddsData As Long
        Dim bNi As String
        Dim iNi As Integer

        Try
            Dim OddsData2 As String
            Dim DataLine As Integer
            JVDOdds3QM = False
            Dim Ni As Integer
            Dim San As Integer
            Dim Yon As Integer
            DataLine = 1
            '３連複オッズ
            OddsData2 = Mid(OddsData, 20, 2) & Mid(OddsData, 12, 4) & Mid(OddsData, 22, 6)
            bNi = Mid(OddsData, 36, 2)
            ' The two-digit count at position 36 limits which triples are considered present, the
            ' same way NowHnum limits drawing.
            iNi = CInt(bNi)
            Dim Onan1 As Integer
            Dim Onan2 As Integer
            Dim Onan3 As Integer

            '行数分ループ
            Ni = 1
            Do
                For San = Ni + 1 To 17
                    For Yon = San + 1 To 18
                        If San <= iNi And Ni <= iNi And Yon <= iNi Then
                            bKumi = Mid(OddsData, DataLine * 15 + 26, 6)
                            ' The three two-digit horse numbers of this slot; the slot is stored
                            ' only if one of them is the axis horse.
                            Onan1 = CInt(Mid(bKumi, 1, 2))
                            Onan2 = CInt(Mid(bKumi, 3, 2))
                            Onan3 = CInt(Mid(bKumi, 5, 2))
                            If Onan1 = MyJikuNo Or Onan2 = MyJikuNo Or Onan3 = MyJikuNo Then

                                bOdds = Mid(OddsData, 15 * DataLine + 32, 6)
                                ' Blank, dash-filled and star-filled odds fields are skipped,
                                ' leaving the array slot with whatever it held before.
                                If bOdds <> "      " And bOdds <> "------" And bOdds <> "******" Then
                                    bOddsData = CLng(bOdds)
                                    ' The odds field carries one implied decimal place, so
                                    ' "001234" becomes 123.4.
                                    NowOdds3Q(Ni, San, Yon) = CLng(bOdds) / 10
                                Else
                                    bOddsData = 0
                                End If
                            End If
                            DataLine = DataLine + 1
                        Else
                            DataLine = DataLine + 1
                        End If
                    Next
                Next
                Ni = Ni + 1
            Loop Until Ni > 16
            '取得成功ならTrueを返す
            JVDOdds3QM = True
            Exit Function
        Catch ex As Exception
            MsgBox("Odds3Q作成エラーPB")
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Opens a browser through a late-bound COM object created by ProgID, then navigates it to a
    ''' fixed help page; any failure is shown as a message.
    ''' </summary>
    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Dim objIE As Object
        Try
            '新規ウィンドウ作成
            objIE = CreateObject("InternetExplorer.application")
            'プロパティを更新
            objIE.Visible = True                    '閲覧ソフトを表示するかどうか
            objIE.Navigate("http://www.maker.example/manual/HTWindows/W23.html")
        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub

End Class
