''' <summary>
''' Shows a wide-ticket table for the current race: for each horse pair it lists the odds range, an
''' estimated chance that both horses finish in the top three, an expected return and a one-to-five
''' star rating. On load the form lays out its controls and imports odds once through AxJVLink1.
''' Then Prob1stM fills each horse's win probability from ResultMain, and DataDraw builds the list
''' rows from OddsWd and ExpIndexMain. DataDraw depends on Prob1stM having run first, because
''' Prob2ndM, Prob3rd1M and Prob3rd2M read only the Prob1st array it fills. Both tables come from
''' HTExpectation.MDB under MyPath.
''' </summary>
Public Class ProbExpWd
    Dim MyFormSizeX As Integer
    Dim MyFormSizeY As Integer


    Dim Prob2nd(28) As Single
    Dim Prob3rd(28) As Single
    ''' <summary>
    ''' Win probability per horse as a fraction, indexed directly by horse number up to 28; filled
    ''' by Prob1stM and left at zero for any horse it does not list.
    ''' </summary>
    Dim Prob1st(28) As Single
    Dim PlaceProb(28) As Single

    ''' <summary>
    ''' NoOddsFlg is passed to the odds import and tested right after it. OddsImportFlg becomes True
    ''' after the first attempt, with or without odds, so later loads skip the import. OddsGetTime
    ''' holds the import time as text.
    ''' </summary>
    Dim NoOddsFlg As Boolean
    Dim OddsGetTime As String
    Dim OddsImportFlg As Boolean

    Dim MyJVLink As AxJVDTLabLib.AxJVLink
    
    Private Sub ProbExpWd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


            ' Width is fixed at 400 and height follows the window. The list, note label and
            ' buttons below are all placed from MyFormSizeY so they stay inside that height.
            MyFormSizeX = 400
            MyFormSizeY = (MyWindowHeight - 120)

            'フォームのサイズを設定する
            Me.ClientSize = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            'フォームの枠を固定にする
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            'フォームの表示位置を右上にする
            Me.Location = New Point(MyWindowWidth - 408, 45)

            'フォーム表示時に再描画する
            Me.Refresh()

            'Label1（タイトル）のサイズを設定する
            Label1.AutoSize = True
            Label1.Size = New System.Drawing.Size(390, 16)
            'Label1（タイトル）の表示位置を左上にする
            Label1.Location = New System.Drawing.Point(10, 4)
            ' The help label's designer place (740, 5) lies outside this 400-pixel-wide form.
            Label17.Location = New System.Drawing.Point(MyFormSizeX - 45, 5)

            'Label1（タイトル）のフォントを指定する
            Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))

            'Label1（タイトル）の文字列を指定する
            Label1.Text = "オッズ・的中率・期待値（ワイド）   " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R "
            Label1.Refresh()

            'Label2（説明１）のサイズを設定する
            Label2.AutoSize = False
            Label2.Size = New System.Drawing.Size(390, 48)
            'Label2（説明１）の表示位置を設定する
            Label2.Location = New System.Drawing.Point(5, MyFormSizeY - 80)

            'Label2（説明１）のフォントを指定する
            Label2.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))

            'Label2（説明１）の文字列を指定する
            Label2.Text = "※お勧め度の★が４つ以上の馬券をお勧めします。" & vbCrLf & _
            "お勧め度は過去の統計的検証結果から推測したデータです。的中率、期待値は推定値です。"


            'Label3（日時）のサイズを設定する
            Label3.AutoSize = True
            Label3.Size = New System.Drawing.Size(70, 16)
            'Label3（日時）の表示位置を設定する
            Label3.Location = New System.Drawing.Point(MyFormSizeX - 120, 24)

            'Label3（日時）のフォントを指定する
            Label3.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))

            'Label3（日時）の文字列を表示する
            Label3.Text = OddsGetTime

            Label4.AutoSize = True
            ' Centers the status label near the bottom: 400 / 2 - 85 gives X 115.
            Label4.Location = New System.Drawing.Point(CInt(MyFormSizeX / 2 - 85), MyFormSizeY - 24)
            Label4.Name = "Label17"
            Label4.Size = New System.Drawing.Size(100, 11)
            Label4.Text = "オッズ読込み中！"

            MyExplainText.Text = "Reading Odds Data！"
            'Button1（閉じる）の表示位置を設定する
            Button1.Location = New System.Drawing.Point(MyFormSizeX - 74, MyFormSizeY - 32)
            'Button1（閉じる）のサイズを設定する
            Button1.Size = New System.Drawing.Size(66, 24)
            Button1.Text = "閉じる"

            'Button2（色わけ表示）の表示位置を設定する
            Button2.Location = New System.Drawing.Point(10, MyFormSizeY - 32)
            'Button2（色わけ表示）のサイズを設定する
            Button2.Size = New System.Drawing.Size(80, 24)

            'Button2（色わけ表示）の文字列を指定する
            Button2.Text = "色わけ表示"

            '「ListBox1」の表示位置を設定する 

            ListBox1.Location = New Point(6, 40)
            ListBox1.Name = "ListBox1"
            ' SelectionMode.None makes the list display-only, so rows cannot be highlighted.
            ListBox1.SelectionMode = SelectionMode.None
            'List1のサイズを設定する 
            ListBox1.Size = New Size(MyFormSizeX - 12, MyFormSizeY - 120)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The odds table is reset for MyOddsKind and refilled only while OddsImportFlg is
            ' still False.
            If Not (OddsImportFlg) Then
                'カーソルを砂時計にする
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                MyJVLink = AxJVLink1

                '<<　オッズデータ初期　>>
                'オッズテーブル初期化

                ExpTableInitializeChoiceM(MyOddsKind)

                'オッズの取得
                'NowRace = nnnnyymmddppkkrr
                NoOddsFlg = False
                OddsImportChoiceM(MyJVLink, NowRace, NowYear, NowMonth, NowDay, NowTrna, NowRaceNo, NoOddsFlg)

                ' With no odds the handler returns before Prob1stM and DataDraw, so the list stays
                ' empty and only Label4 explains why. OddsImportFlg is still set, so the import is
                ' not retried on this instance.
                If NoOddsFlg Then
                    Label4.Text = "該当するオッズデータがありません"
                    OddsImportFlg = True
                    NoOddsFlg = False
                    Button1.Enabled = True
                    Exit Sub
                Else
                    ' Now is turned into a string using the current culture's date format.
                    OddsGetTime = Now
                    Label3.Text = OddsGetTime
                    OddsImportFlg = True
                    Label4.Text = ""
                    MyExplainText.Text = ""

                End If

            End If

            System.Windows.Forms.Cursor.Current = Cursors.Default

            '     確率の推定

            'オッズ表示用に計算テーブルを作成

            Prob1stM()

            ' Prob1stM must run first because every probability DataDraw computes reads Prob1st.
            DataDraw()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWin_Load Error")
        End Try


    End Sub
    ''' <summary>
    ''' Fills ListBox1 with a header, one row per ticket in OddsWd and a trailing blank row. Two
    ''' connections to the same database are needed because ExpIndexMain is opened and scanned once
    ''' per OddsWd row while the outer reader is still open.
    ''' </summary>
    Private Sub DataDraw()
        Dim Cn As OleDb.OleDbConnection = Nothing
        Dim Cn2 As OleDb.OleDbConnection = Nothing
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim Dr2 As OleDb.OleDbDataReader = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim TmpStr As String
            
            Dim StrLWAG As String
            Dim StrYosou As String

            Cn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim Cm As OleDb.OleDbCommand
            Cn2 = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim Cm2 As OleDb.OleDbCommand

            Dim Sql As String
            Dim Sql2 As String

            Dim TanExp1 As Single
            Dim Tan1st As Integer
            Dim Tan2nd As Integer
            Dim WideExp As Single
            Dim Oddsrng As String

            'リストボックスクリア
            ListBox1.Items.Clear()

            TmpStr = Space(1) & "ワイド" & Space(6) & "オッズ" & Space(6) & "的中率" & Space(5) & "期待値" & Space(6) & "お勧め度"

            ListBox1.Items.AddRange(New Object() {TmpStr})
            TmpStr = ""
            '作業データ読み込みの為のSQL文
            Sql = "SELECT * From OddsWd;"
            Cm = Cn.CreateCommand()
            Cm.CommandText = Sql

            Cn.Open()
            Dr = Cm.ExecuteReader

            While Dr.Read

                TmpStr = ""
                ' TicketWd holds two two-digit horse numbers; for example "0312" gives Tan1st 3
                ' and Tan2nd 12, shown as "03-12".
                Tan1st = CType(Mid(Dr("TicketWd"), 1, 2), Integer)
                Tan2nd = CType(Mid(Dr("TicketWd"), 3, 2), Integer)

                StrLWAG = (Mid(Dr("TicketWd"), 1, 2)).PadLeft(2, " "c) & "-" & (Mid(Dr("TicketWd"), 3, 2)).PadLeft(2, " "c)
                ' A wide ticket hits when both horses finish in the top three, so this sums six
                ' finishing orders, each pair taken both ways round. Prob2ndM covers first and
                ' second. Prob3rd1M covers first and third, and Prob3rd2M covers second and third,
                ' each summed over every other horse. The total is scaled to a percentage.
                WideExp = (Prob2ndM(Tan1st, Tan2nd) + Prob2ndM(Tan2nd, Tan1st) + _
                        Prob3rd1M(Tan1st, Tan2nd) + Prob3rd1M(Tan2nd, Tan1st) + _
                        Prob3rd2M(Tan1st, Tan2nd) + Prob3rd2M(Tan2nd, Tan1st)) * 100

                ' Expected return uses the low end of the odds range, which is stored in tenths:
                ' OddsWdMin 35 with WideExp 30 gives 0.30 × 3.5 = 1.05.
                TanExp1 = (WideExp / 100) * Dr("OddsWdMin") / 10

                ' Odds range in six-character columns, e.g. 35 and 42 become "   3.5-   4.2".
                Oddsrng = (Format(Dr("OddsWdMin") / 10, "##0.0")).PadLeft(6, " "c) & "-" & (Format(Dr("OddsWdMax") / 10, "##0.0")).PadLeft(6, " "c)

                TmpStr = Space(2) & StrLWAG.PadLeft(4, " "c) & Space(1) & Oddsrng & Space(4) & _
                        (Format(WideExp, "#0.00")).PadLeft(5, " "c) & "%" & Space(5) & _
                        (Format(TanExp1, "#0.00")).PadLeft(5, " "c)

                '期待指数を求める

                Sql2 = "SELECT * From ExpIndexMain;"
                Cm2 = Cn2.CreateCommand()
                Cm2.CommandText = Sql2
                ' Ratings start at 0, so a horse with no matching ExpIndexMain row pulls the
                ' pair's average down.
                Dim Hyoji1 As Single = 0
                Dim Hyoji2 As Single = 0
                ' Cn2 is opened and closed inside the loop so the next ticket can reopen it.
                Cn2.Open()
                Dr2 = Cm2.ExecuteReader
                While Dr2.Read
                    ' A row for the same race and the first horse sets Hyoji1; a row for the
                    ' second horse sets Hyoji2. If several rows match, the last one read counts.
                    If ((Dr("RACE") = Dr2("Race")) And (Tan1st = Dr2("HNO"))) Then
                        Hyoji1 = ExpInexValueM(KAISHUUSISUU(Dr2("ExpIndex")), NowDGJ)
                    ElseIf ((Dr("RACE") = Dr2("Race")) And (Tan2nd = Dr2("HNO"))) Then
                        Hyoji2 = ExpInexValueM(KAISHUUSISUU(Dr2("ExpIndex")), NowDGJ)
                    End If
                End While
                Dr2.Close()
                Cn2.Close()


                ' Stars come from the average of the two ratings: 140 or more gives five, 110
                ' four, 90 three, 75 two, otherwise one. For example, 120 and 100 average 110,
                ' which gives four.
                If (Hyoji1 + Hyoji2) / 2 >= 140 Then
                    StrYosou = "★★★★★"
                ElseIf (Hyoji1 + Hyoji2) / 2 >= 110 Then
                    StrYosou = "★★★★"
                ElseIf (Hyoji1 + Hyoji2) / 2 >= 90 Then
                    StrYosou = "★★★"
                ElseIf (Hyoji1 + Hyoji2) / 2 >= 75 Then
                    StrYosou = "★★"
                Else : StrYosou = "★"
                End If

                TmpStr = TmpStr & Space(7) & StrYosou

                ListBox1.Items.AddRange(New Object() {TmpStr})

            End While

            Dr.Close()

            Cn.Close()

            TmpStr = ""
            ListBox1.Items.AddRange(New Object() {TmpStr})
            TmpStr = ""

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWin - DataDraw Error")
            ' On failure, only the readers and connections already created are closed.
            If Dr2 IsNot Nothing Then Dr2.Close()
            If Dr IsNot Nothing Then Dr.Close()
            If Cn2 IsNot Nothing Then Cn2.Close()
            If Cn IsNot Nothing Then Cn.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Copies each ResultMain row's percentage into Prob1st at its horse number as a fraction, e.g.
    ''' 25 becomes 0.25. An HNO above 28 raises an index error, which is caught and shown, and
    ''' entries read before it are kept.
    ''' </summary>
    Private Sub Prob1stM()
        Try
            Dim Cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim Cm As OleDb.OleDbCommand
            Dim Dr As OleDb.OleDbDataReader
            Dim Sql As String

            Sql = "SELECT * From ResultMain;"
            Cm = Cn.CreateCommand()
            Cm.CommandText = Sql

            Cn.Open()
            Dr = Cm.ExecuteReader

            While Dr.Read
                Prob1st(CType(Dr("HNO"), Integer)) = Dr("Probability") / 100
            End While

            Dr.Close()
            Cn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWd - Prob1stM Error")
        End Try


    End Sub
    ''' <summary>
    ''' Chance that P1HNO wins and P2HNO comes second: P(a) × P(b) / (1 - P(a)). With P(a) = 0.5 and
    ''' P(b) = 0.2 this is 0.2; swapped, it is 0.2 × 0.5 / 0.8 = 0.125. The Single arguments become
    ''' array indexes, and on an error the message is shown and 0 is returned.
    ''' </summary>
    Private Function Prob2ndM(ByVal P1HNO As Single, ByVal P2HNO As Single) As Single

        Try
            Prob2ndM = Prob1st(P1HNO) * Prob1st(P2HNO) * (1 / (1 - Prob1st(P1HNO)))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWd - Prob2ndM Error")
        End Try


    End Function
    ''' <summary>
    ''' Chance that P1HNO is first and P2HNO third, summed over each other horse Cx from 1 to
    ''' NowHnum as the second finisher. Each step divides by the probability left after removing the
    ''' horses already placed.
    ''' </summary>
    Private Function Prob3rd1M(ByVal P1HNO As Single, ByVal P2HNO As Single) As Single
        Dim Cx As Integer

        Try
            Prob3rd1M = 0
            For Cx = 1 To NowHnum
                If Cx <> P1HNO And Cx <> P2HNO Then
                    Prob3rd1M = Prob3rd1M + Prob1st(P1HNO) * (Prob1st(Cx) * (1 / (1 - Prob1st(P1HNO))) * Prob1st(P2HNO)) * (1 / (1 - Prob1st(P1HNO) - Prob1st(Cx)))
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWd - Prob3rdM Error")
        End Try

    End Function
    ''' <summary>
    ''' Chance that P1HNO is second and P2HNO third, summed over each other horse Cx as the winner.
    ''' Cx wins, then P1HNO wins among the rest with P(a) / (1 - P(c)), then P2HNO with P(b) / (1 -
    ''' P(a) - P(c)).
    ''' </summary>
    Private Function Prob3rd2M(ByVal P1HNO As Single, ByVal P2HNO As Single) As Single
        Dim Cx As Integer

        Try
            Prob3rd2M = 0
            For Cx = 1 To NowHnum
                If Cx <> P1HNO And Cx <> P2HNO Then
                    Prob3rd2M = Prob3rd2M + Prob1st(P1HNO) * (1 / (1 - Prob1st(Cx))) * Prob1st(Cx) * Prob1st(P2HNO) * (1 / (1 - Prob1st(P1HNO) - Prob1st(Cx)))
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWd - Prob3rdM Error")
        End Try

    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'フォームを閉じる
        Me.Close()
    End Sub
 
    ''' <summary>
    ''' Shows a new OddsFormWd without waiting for it; each click opens another instance.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Form1 As New OddsFormWd

        Form1.Show()

    End Sub

    ''' <summary>
    ''' Opens the help page in a browser started through late-bound COM automation. Any failure is
    ''' reported with Err.Description.
    ''' </summary>
    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Dim objExp As Object        ' オブジェクト変数を宣言。
        

        Try

            objExp = CreateObject("InternetExplorer.application", "")
            objExp.Visible = True
            objExp.Navigate("http://www.helpdesk.example/manual/HTWindows/W23.html")
        Catch ex As Exception

            MsgBox(Err.Description)
            Exit Sub
        End Try
        

    End Sub
End Class
