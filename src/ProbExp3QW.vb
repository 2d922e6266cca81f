' Lists, for one chosen winning horse, every ordered first-second-third finish with its odds,
' estimated hit rate, expected value and a star rating. Load lays out the controls and fills
' ComboBox1 with horse numbers 1 to NowHnum. Button3 sets MyJikuNo, then OddsImport3QWM reads odds
' records through AxJVLink1 and JVDOdds3QWM stores the odds of combinations led by MyJikuNo in
' MyOdds3Q. Prob1stM then fills Prob1st from ResultMain, and DataDraw joins both arrays with
' per-horse indices from ExpIndexMain into ListBox1 rows, so both arrays must be filled before
' DataDraw runs. MyOdds3Q is never cleared, so an entry a new record leaves untouched keeps its
' earlier value.
Partial Public Class ProbExp3QW
    Inherits System.Windows.Forms.Form

    Private MyFormSizeX As Integer
    Private MyFormSizeY As Integer
    ''' <summary>
    ''' Win percentages indexed by horse number (HNO) as read by Prob1stM; the loops use indexes 1
    ''' to 18 only.
    ''' </summary>
    Private Prob1st(28) As Single
    ''' <summary>
    ''' Set by OddsImport3QWM when no odds are available or a read fails; Button3_Click checks it
    ''' and clears it again.
    ''' </summary>
    Private NoOddsFlg As Boolean
    ''' <summary>
    ''' Text of the time of the last successful odds import, shown in Label3.
    ''' </summary>
    Private OddsGetTime As String
    Private OddsImportFlg As Boolean
    ''' <summary>
    ''' Odds indexed by first, second and third horse number, in the same units as the feed value
    ''' divided by ten; only entries whose first index equals MyJikuNo are written.
    ''' </summary>
    Private MyOdds3Q(28, 28, 28) As Single
    ''' <summary>
    ''' Chosen first-place horse from ComboBox1; it filters both the odds parsing and the rows
    ''' DataDraw writes.
    ''' </summary>
    Private MyJikuNo As Integer
    Private Sub ProbExp3QW_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MaxWaku As Integer
        Dim I As Integer
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            MyFormSizeX = 400
            ' Height follows the main window, so the list below grows or shrinks with it.
            MyFormSizeY = MyWindowHeight - 120
            Me.ClientSize = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            ' Puts the form against the right edge of the main window, 8 pixels in from its
            ' 400-pixel width.
            Me.Location = New Point(MyWindowWidth - 408, 45)
            Me.Refresh()

            Label1.AutoSize = True
            Label1.Size = New Size(390, 16)
            Label1.Location = New Point(10, 4)
            ' The help label's designer place (740, 5) lies outside this 400-pixel-wide form.
            Label17.Location = New Point(MyFormSizeX - 45, 5)
            Label1.Font = New Font("MS UI Gothic", 12, _
                 FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' Mid takes the two characters from position 11 of NowRace as the race number shown
            ' after the venue name.
            Label1.Text = "オッズ・的中率・期待値（３連単）   " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R "
            Label1.Refresh()

            Label2.AutoSize = False
            Label2.Size = New Size(390, 48)
            Label2.Location = New Point(5, MyFormSizeY - 80)
            Label2.Font = New Font("MS UI Gothic", 10, _
                FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label2.Text = "※お勧め度の★が４つ以上の馬券をお勧めします。" & vbCrLf & _
                          "お勧め度は過去の統計的検証結果から推測したデータです。的中率、期待値は推定値です。"

            Label3.AutoSize = True
            Label3.Size = New Size(70, 16)
            Label3.Location = New Point(MyFormSizeX - 120, 24)
            Label3.Font = New Font("MS UI Gothic", 9, _
                    FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = OddsGetTime

            Label4.AutoSize = True
            Label4.Size = New Size(70, 16)
            ' MyFormSizeX / 2 - 85 gives 200 - 85 = 115, so the hint sits left of centre.
            Label4.Location = New Point(MyFormSizeX / 2 - 85, MyFormSizeY - 24)
            Label4.Font = New Font("MS UI Gothic", 9, _
                 FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label4.Text = "１着馬を選んで表示ボタンを押してください"

            Button1.Location = New Point(MyFormSizeX - 74, MyFormSizeY - 32)
            Button1.Size = New Size(66, 24)
            Button1.Text = "閉じる"

            Button2.Location = New Point(10, MyFormSizeY - 32)
            Button2.Size = New Size(80, 24)
            Button2.Text = "色わけ表示"

            ListBox1.Location = New Point(6, 44)
            ListBox1.Name = "ListBox1"
            ListBox1.SelectionMode = SelectionMode.None
            ' Height leaves 124 pixels for the header row above and the note, hint and buttons
            ' below.
            ListBox1.Size = New Size(MyFormSizeX - 12, MyFormSizeY - 124)

            Button3.Location = New Point(116, 22)
            Button3.Name = "Button2"
            Button3.Size = New Size(40, 20)
            Button3.TabIndex = 108
            Button3.Text = "表示"

            ComboBox1.Location = New Point(50, 22)
            ComboBox1.Name = "ComboBox1"
            ComboBox1.Size = New Size(60, 20)
            ComboBox1.TabIndex = 107
            ComboBox1.Text = "ComboBox1"

            Label5.AutoSize = True
            Label5.Size = New Size(32, 22)
            Label5.Location = New Point(6, 25)
            Label5.Font = New Font("MS UI Gothic", 9, _
                    FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label5.Text = "１着馬:"

            '１着馬コンボボックス
            MaxWaku = NowHnum
            ' Adds "1" to NowHnum as text, and the repeated Text assignment leaves horse 1 as the
            ' default; with NowHnum of zero the box stays empty and keeps the text set above.
            For I = 1 To MaxWaku
                ComboBox1.Items.Add(I.ToString)
                ComboBox1.Text = "1"
            Next
            Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExp3QW_Load Error")
        End Try
    End Sub
    ''' <summary>
    ''' Writes one row per ordered trifecta that starts with MyJikuNo, using MyOdds3Q for odds,
    ''' HitProbM on Prob1st for the hit rate and ExpIndexMain for the star rating.
    ''' </summary>
    Private Sub DataDraw()
        Dim cnn As System.Data.OleDb.OleDbConnection
        Dim cnn2 As System.Data.OleDb.OleDbConnection
        Dim cm As System.Data.OleDb.OleDbCommand
        Dim dr As System.Data.OleDb.OleDbDataReader
        Dim STR1 As String
        Dim STR2 As String
        Dim SQL_SELECT3 As String
        Dim X As Integer
        Dim Y As Integer
        Dim Z As Integer
        Dim MyOdds3 As Single
        Dim ExpValueWin1 As Single
        Dim ExpValue1 As Single
        Dim ExpValue2 As Single
        Dim ExpValue3 As Single
        Dim MyHNO1 As Integer
        Dim MyHNO2 As Integer
        Dim MyHNO3 As Integer
        Dim MyRank As String
        Dim MyHitProb3 As Single
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            'データベースオープン
            cnn = New System.Data.OleDb.OleDbConnection( _
               "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                 MyPath & "\HTExpectation.MDB")
            cnn2 = New System.Data.OleDb.OleDbConnection( _
              "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                 MyPath & "\HTExpectation.MDB")
            'リストボックスの消去
            ListBox1.Items.Clear()
            STR1 = Space(4) & "３連単" & Space(5) & "オッズ" & Space(6) & "的中率" & Space(6) & "期待値" & Space(6) & "お勧め度"
            ListBox1.Items.AddRange(New Object() {STR1})
            STR1 = ""
            ' Tries every triple of distinct numbers 1 to 18 and keeps those within NowHnum and
            ' led by MyJikuNo; with 16 runners that gives 15 × 14 = 210 rows.
            For X = 1 To 18 '１着馬
                For Y = 1 To 18 '２着馬
                    If X <> Y Then
                        For Z = 1 To 18 '3着馬
                            If X <> Z And Y <> Z Then
                                If Y <= NowHnum And X <= NowHnum And Z <= NowHnum Then
                                    If X = MyJikuNo Then
                                        STR1 = ""
                                        MyHNO1 = X
                                        MyHNO2 = Y
                                        MyHNO3 = Z
                                        ' Each number is padded to two characters, so 3, 1 and 12
                                        ' give " 3- 1-12".
                                        STR2 = X.ToString.PadLeft(2, " ") & "-" & Y.ToString.PadLeft(2, " ") & "-" & Z.ToString.PadLeft(2, " ")
                                        ' Prob1st holds percentages, and HitProbM takes and
                                        ' returns percentages.
                                        MyHitProb3 = HitProbM(Prob1st(MyHNO1), Prob1st(MyHNO2), Prob1st(MyHNO3))
                                        ' The hit rate is a percentage, so it is divided by 100
                                        ' first. Example: 0.179% at odds 123.4 gives 0.22 returned
                                        ' per unit staked.
                                        ExpValueWin1 = (MyHitProb3 / 100) * MyOdds3Q(X, Y, Z) '期待値
                                        MyOdds3 = MyOdds3Q(X, Y, Z)
                                        STR1 = Space(3) & STR2.PadLeft(4, " ") & Space(3) & Format(MyOdds3, "####0.0").PadLeft(8, " ") & Space(5) & Format(MyHitProb3, "#0.000").PadLeft(5, " ") & "%" & Space(5) & Format(ExpValueWin1, "#0.00").PadLeft(6, " ")
                                        SQL_SELECT3 = "SELECT * From ExpIndexMain;"
                                        ' コマンドの設定
                                        cm = cnn2.CreateCommand()
                                        cm.CommandText = SQL_SELECT3
                                        ' データベースのオープン
                                        cnn2.Open()
                                        ' SELECT の実行
                                        dr = cm.ExecuteReader()
                                        ' Reads the whole ExpIndexMain table and matches each
                                        ' row's HNO against the three horses in turn; a horse with
                                        ' no row keeps the ExpValue from the previous combination,
                                        ' or zero on the first.
                                        Do While dr.Read()
                                            ' データを取り出す
                                            If MyHNO1 = dr("HNO") Then
                                                ' The first horse uses its win index (ExpIndexWin)
                                                ' and ExpInexValueWinM, while second and third use
                                                ' ExpIndex and ExpInexValueM, all with NowDGJ.
                                                ExpValue1 = ExpInexValueWinM(KAISHUUSISUU(dr("ExpIndexWin")), NowDGJ)
                                            ElseIf MyHNO2 = dr("HNO") Then
                                                ExpValue2 = ExpInexValueM(KAISHUUSISUU(dr("ExpIndex")), NowDGJ)
                                            ElseIf MyHNO3 = dr("HNO") Then
                                                ExpValue3 = ExpInexValueM(KAISHUUSISUU(dr("ExpIndex")), NowDGJ)
                                            End If
                                        Loop
                                        dr.Close()
                                        ' データベースのクローズ
                                        cnn2.Close()

                                        ' The average of the three values picks the stars; 120,
                                        ' 100 and 110 average 110 and give four stars, and
                                        ' anything under 75 gives one.
                                        If (ExpValue1 + ExpValue2 + ExpValue3) / 3 >= 130 Then
                                            MyRank = "★★★★★" '５つ星
                                        ElseIf (ExpValue1 + ExpValue2 + ExpValue3) / 3 >= 110 Then
                                            MyRank = "★★★★" '４つ星
                                        ElseIf (ExpValue1 + ExpValue2 + ExpValue3) / 3 >= 90 Then
                                            MyRank = "★★★" '３つ星
                                        ElseIf (ExpValue1 + ExpValue2 + ExpValue3) / 3 >= 75 Then
                                            MyRank = "★★" '２つ星
                                        Else
                                            MyRank = "★" '１つ星
                                        End If
                                        STR1 = STR1 & Space(7) & MyRank
                                        ListBox1.Items.AddRange(New Object() {STR1})
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next
            '******1頭軸の場合、1-X-Xのデータがすべて出そろったら**************
            STR1 = ""
            ' A blank row closes the list after the last combination.
            ListBox1.Items.AddRange(New Object() {STR1})
            STR1 = ""
            'アニメ・ーション消去
            Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWin - DataDraw Error")
        End Try

    End Sub
    ''' <summary>
    ''' Estimates the chance, in percent, that three horses finish first, second and third in that
    ''' order from their win percentages.
    ''' </summary>
    Private Function HitProbM(ByVal Prob1 As Single, ByVal Prob2 As Single, ByVal Prob3 As Single) As Single
        Dim P1 As Single
        Dim P2 As Single
        Dim P3 As Single
        Try
            P1 = Prob1 / 100
            P2 = Prob2 / 100
            P3 = Prob3 / 100

            ' P3 is rescaled to the field left after P1 and P2, and P2 to the field left after P1.
            ' Example: 20, 10 and 5 percent give P3 = .05/.7 = .0714 and P2 = .1/.8 = .125, so the
            ' result is 100*.2*.125*.0714 = 0.179 percent.
            P3 = P3 * (1 / (1 - P1 - P2))
            P2 = P2 * (1 / (1 - P1))

            ' Multiplied back by 100 so the caller gets a percentage; if P1 + P2 is 100, Single
            ' division gives infinity rather than an exception.
            HitProbM = 100 * (P1 * P2 * P3)

        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Loads each horse's win percentage from ResultMain into Prob1st, keyed by the row's HNO; a
    ''' horse without a row keeps its earlier value.
    ''' </summary>
    Private Sub Prob1stM()
        Try
            Dim cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim sql As String = "SELECT * From ResultMain;"
            Dim cmd As OleDb.OleDbCommand = cn.CreateCommand()
            cmd.CommandText = sql
            Dim dr As OleDb.OleDbDataReader

            ' データベースのオープン
            cn.Open()

            dr = cmd.ExecuteReader

            While dr.Read()
                '１着複勝馬
                Prob1st(dr("HNO")) = dr("Probability")

            End While
            dr.Close()
            cn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExp3QW - Prob1stM Error")
        End Try
    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Each click opens a new, non-modal OddsForm3QW alongside this one.
        Dim displayekidlg As OddsForm3QW = New OddsForm3QW
        displayekidlg.Show()
    End Sub

    ''' <summary>
    ''' Order matters: MyJikuNo must be set before the import, since JVDOdds3QWM filters by it, and
    ''' the import and Prob1stM must finish before DataDraw.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            MyExplainText.Text = "Reading Odds Data！"
            NoOddsFlg = False
            ' Converts the combo text to an integer; text that is not a number throws and is
            ' reported by the Catch.
            MyJikuNo = ComboBox1.Text

            Call OddsImport3QWM()
            ' With no odds the list is not redrawn and keeps its previous rows.
            If NoOddsFlg = True Then
                Label4.Text = "該当するオッズデータがありません"
                OddsImportFlg = True
                NoOddsFlg = False
                Button1.Enabled = True
                Exit Sub
            End If
            ' Now assigned to a String gives the current date and time as text.
            OddsGetTime = Now
            Label3.Text = OddsGetTime
            OddsImportFlg = True
            Label4.Text = ""
            MyExplainText.Text = ""
            Windows.Forms.Cursor.Current = Cursors.Default
            Call Prob1stM()
            Call DataDraw()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWin - DataDraw Error")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a race key from the current date, venue and race, opens the real-time odds stream
    ''' with it and passes each record of kind "O6" to JVDOdds3QWM.
    ''' </summary>
    Private Sub OddsImport3QWM()
        Dim ret As Long
        Dim Dammy As String
        Dim buff As String
        Dim JVData As String
        Dim bufflen As Long
        Dim TorokuTosuuCTR As Long

        Dim MonthData As String
        Dim DayData As String
        Dim BajyoData As String
        Dim RaceNoData As String
        Dim Yosoubi As String
        Dim MaxWaku As Integer
        Dim OddsKind As String
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' １）初期処理(JVInit)
            ret = AxJVLink1.JVInit("YOUR_SOFTWARE_ID")
            If ret <> 0 Then
                MsgBox("JVInitエラー")
                Exit Sub
            End If
            System.Windows.Forms.Application.DoEvents()
            Yosoubi = NowYear
            ' Pads month, day, venue and race to two digits, so a month of 3 becomes "03";
            ' out-of-range values end the import with a message.
            If NowMonth < 10 Then
                MonthData = "0" & NowMonth
            ElseIf NowMonth > 9 And NowMonth < 13 Then
                MonthData = NowMonth
            Else
                MsgBox("月日が不正です。")
                Exit Sub
            End If
            If NowDay < 10 Then
                DayData = "0" & NowDay
            ElseIf NowDay > 9 And NowDay < 32 Then
                DayData = NowDay
            Else
                MsgBox("月日が不正です。")
                Exit Sub
            End If
            ' Only venue numbers below 11 pass; 10 is kept as is and smaller ones get a leading
            ' zero.
            If NowTrna < 10 Then
                BajyoData = "0" & NowTrna
            ElseIf NowTrna > 9 And NowTrna < 11 Then
                BajyoData = NowTrna
            Else
                MsgBox("開催場所データが不正です。")
                Exit Sub
            End If
            If NowRaceNo < 10 Then
                RaceNoData = "0" & NowRaceNo
            ElseIf NowRaceNo > 9 And NowRaceNo < 13 Then
                RaceNoData = NowRaceNo
            Else
                MsgBox("レース番号が不正です。")
                Exit Sub
            End If
            System.Windows.Forms.Application.DoEvents()
            ' ２）個別データオープン(JVOpen)
            Dammy = Yosoubi & MonthData & DayData & BajyoData & RaceNoData
            ret = AxJVLink1.JVRTOpen("0B30", Dammy)
            ' -504 and -1 set NoOddsFlg without a message, while other negative codes show the
            ' code first.
            If ret = -504 Then
                NoOddsFlg = True
            ElseIf ret < -1 Then
                MsgBox("JVRTOpenエラー")
                MsgBox("Error No(ReturnCode) = " & ret)
                NoOddsFlg = True
            ElseIf ret = -1 Then
                NoOddsFlg = True
            Else
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' ３）個別データ読み込み(JVRead)
                bufflen = 85000
                ' JVRead fills this 85000-character buffer; the last odds block JVDOdds3QWM reads
                ' ends at character 83268, within it.
                buff = New String(vbNullChar, bufflen)
                TorokuTosuuCTR = 0
                Do
                    System.Windows.Forms.Application.DoEvents()
                    ret = AxJVLink1.JVRead(buff, bufflen, JVData)
                    System.Windows.Forms.Application.DoEvents()
                    ' Running total of record lengths, shown as progress in MyExplainText.
                    TorokuTosuuCTR = TorokuTosuuCTR + Len(buff)
                    MyExplainText.Text = "Reading Data : " & TorokuTosuuCTR.ToString
                    ' A positive code means a record was read, 0 ends the stream, -1 and -3 just
                    ' keep looping, and any other code stops with NoOddsFlg set.
                    Select Case ret
                        Case Is > 0
                            OddsKind = Mid(buff, 1, 2)
                            MaxWaku = (Mid(buff, 36, 2))

                            ' The first two characters give the record kind; only "O6" records are
                            ' parsed, and only when MyOddsKind is 6 or 10.
                            If OddsKind = "O6" And (MyOddsKind = 6 Or MyOddsKind = 10) Then
                                Call JVDOdds3QWM(buff)
                            End If
                        Case -1
                            MyExplainText.Text = "Reading Data : " & TorokuTosuuCTR.ToString
                            MyExplainText.Refresh()
                        Case 0
                            Exit Do
                        Case -3
                        Case Else
                            MsgBox("JVReadエラー")
                            MsgBox("Error No = " & ret)
                            NoOddsFlg = True
                            Exit Do
                    End Select
                Loop
            End If
            Windows.Forms.Cursor.Current = Cursors.Default
            ' ４）ファイルクローズ(JVClose)
            ret = AxJVLink1.JVClose()
        Catch
            MsgBox(Err.Description)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Parses one odds record whose entries are 17-character blocks in the same order as the nested
    ''' loops, storing odds only for entries led by MyJikuNo.
    ''' </summary>
    Private Function JVDOdds3QWM(ByVal OddsData As String) As Boolean
        Try
            Dim DataK As String
            Dim I, J, K As Integer
            Dim BufMyData2 As String
            Dim MyUmaban As String
            Dim Ctr As Integer
            Dim HSU2 As Integer
            Dim TotalLength As Long
            Dim dammy0 As Integer
            Dim dammy1 As Integer
            Dim dammy2 As Integer
            Dim KeyData As String
            Dim BufOddsPOP As String
            Dim WPop As Long

            JVDOdds3QWM = False

            Ctr = 1
            DataK = OddsData
            KeyData = Mid(DataK, 20, 2) & Mid(DataK, 12, 4) & Mid(DataK, 22, 6)
            BufMyData2 = Mid(DataK, 36, 2)
            ' Characters 36 and 37 hold the runner count that bounds valid triples.
            HSU2 = BufMyData2
            TotalLength = TotalLength + Len(DataK)
            MyExplainText.Text = "Reading Data : " & TotalLength.ToString
            '*************各１頭ごとに２着３着と流していく
            '**********************************************
            For I = 1 To 18 '１着軸
                For J = 1 To 18 '２着
                    If I <> J Then
                        For K = 1 To 18 '３着
                            If I <> K And J <> K Then
                                If J <= HSU2 And I <= HSU2 And K <= HSU2 Then
                                    ' Block Ctr starts at 17 × Ctr + 24 with three two-digit horse
                                    ' numbers; for Ctr = 1 they sit at characters 41 to 46.
                                    BufOddsPOP = Mid(DataK, Ctr * 17 + 24, 6)
                                    dammy0 = Mid(BufOddsPOP, 1, 2)
                                    dammy1 = Mid(BufOddsPOP, 3, 2)
                                    dammy2 = Mid(BufOddsPOP, 5, 2)

                                    ' The odds go into MyOdds3Q at the loop position I, J, K; the
                                    ' horse numbers read here are only used to compare the first
                                    ' with MyJikuNo.
                                    If dammy0 = MyJikuNo Then
                                        ' The seven odds characters follow the numbers, 47 to 53
                                        ' for Ctr = 1; "0012345" is stored as 1234.5.
                                        MyUmaban = Mid(DataK, 17 * Ctr + 30, 7)
                                        ' Blank, dash and asterisk entries are skipped, so that
                                        ' entry of MyOdds3Q keeps its earlier value.
                                        If MyUmaban <> "       " And MyUmaban <> "-------" And MyUmaban <> "*******" Then
                                            WPop = MyUmaban
                                            MyOdds3Q(I, J, K) = CLng(MyUmaban) / 10
                                        Else
                                            WPop = 0
                                        End If
                                    End If
                                    Ctr = Ctr + 1
                                Else
                                    Ctr = Ctr + 1
                                End If
                            End If
                        Next
                    End If
                Next
            Next

            ' True is reached only when every block has been read without an exception.
            JVDOdds3QWM = True
        Catch
            MsgBox("Odds3QW作成エラーPB")
            Exit Function
        End Try
    End Function

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Try
            'IEを起動
            Dim urlWindow
            ' Starts Internet Explorer through late-bound COM automation and opens the help page
            ' for this form.
            urlWindow = CreateObject("InternetExplorer.application")
            'IEを表示
            urlWindow.Visible = True
            'urlを表示
            urlWindow.Navigate("http://www.vendor.example/manual/HTWindows/W23.html")
        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try
    End Sub
End Class
