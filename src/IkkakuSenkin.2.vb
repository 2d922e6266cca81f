Imports System.Data.OleDb

Partial Public Class IkkakuSenkin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three stages against the form's shared state. A key search fills JikuUmaNo and its
    ''' companion arrays and sets JikuNum. A partner search fills AiteNo and sets AiteNum and
    ''' BAiteNum. A layout stage then adds labels to Panel1 for every key and combination. The two
    ''' searches read ResultMain and ExpIndexMain from HTExpectation.MDB under MyPath and join them
    ''' in code. The layout reads the odds loaded by Odds3QWImportM. Odds3QKind picks the trifecta
    ''' or trio layout. IncDecFlg, together with BAiteNum from the previous call, decides whether
    ''' the partner search runs again with MinAiteNum shifted.
    ''' </summary>
    Private Sub IkkakuSenkinM()
        ' HitExp holds the expected value of the combination row being drawn. AllOdds holds the
        ' trio odds chosen by whichever ascending-order branch runs. Both are overwritten on every
        ' row, so neither carries anything from one row to the next.
        Dim HitExp, AllOdds As Single
        ' Declared and set to Nothing outside the Try, so that the Catch block can test whether
        ' the connection object was ever created before it calls Close on it.
        Dim cnn As OleDbConnection = Nothing
        ' The second connection gets the same treatment as cnn. The Catch block closes it only if
        ' it exists, whichever stage raised the exception.
        Dim cnn2 As OleDbConnection = Nothing

        ' Everything from building the connections to the last label runs inside this one Try. An
        ' exception raised by a query, by converting a column value in a comparison, or by the
        ' layout ends up in the single Catch at the bottom. Labels already added to Panel1 then
        ' stay where they are.
        Try

            ' The database passes run on the UI thread with this cursor showing; Default is
            ' restored only at the normal end of the Try block.
            Cursor.Current = Cursors.WaitCursor  'アウトプットエリアのクリア

            ' Each run replaces the previous output. Every label below is placed by the running
            ' row number WSlct.
            Panel1.Controls.Clear()

            ' The $ suffix declares both variables as String. They hold the two SELECT statements,
            ' which are assigned again before every query even though the text never changes.
            Dim SQLstrMain$, SQLstrMain2$
            ' The Microsoft.Jet.OLEDB.4.0 provider is available only to 32-bit processes.
            cnn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' A second connection to the same file serves ExpIndexMain, so its readers are never
            ' opened on the connection that carries DR1.
            cnn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' Each query creates a fresh command from its connection through CreateCommand. These
            ' variables therefore only ever point at the most recent command for cnn and cnn2.
            Dim com As OleDbCommand
            Dim com2 As OleDbCommand

            ' j clears the slots here and is later reset to 0 and reused as the key slot in both
            ' layouts. Nothing between those two uses depends on the value it has left.
            Dim j As Integer     '軸馬ループ用変数

            '馬測定値登録
            For j = 1 To 28
                ' Only slots 1 to 28 are cleared. Exp, Prob, ProbOrder, ExpIndex and ExpIndexWin
                ' are indexed by horse number. JikuUmaNo, Recommend, TanHuku and HotOrNot are
                ' indexed by key count, and AiteNo and Recommend2 by partner count.
                JikuUmaNo(j) = 0
                AiteNo(j) = 0
                ' Zeroing the per-horse slots means a horse number not accepted in this call reads
                ' as 0. The layout only looks up horse numbers stored in JikuUmaNo and AiteNo, and
                ' the search has just written values for those.
                Exp(j) = 0
                Prob(j) = 0
                ProbOrder(j) = 0
                ExpIndex(j) = 0
                ExpIndexWin(j) = 0
                Recommend(j) = ""

                ' JikuUmaName and AiteName are not cleared in this loop. They are only overwritten
                ' for the slots that the new searches fill. The layout reads names only up to
                ' JikuNum and AiteNum, which are set from those same searches.
                TanHuku(j) = 0
                Recommend2(j) = 0
                HotOrNot(j) = 0
            Next j


            ' RecNum counts every accepted row over all passes of both searches and is never
            ' reset, so the progress figure keeps rising while the thresholds move.
            Dim RecNum As Long = 0

            '------------------------------------------------------------------------
            '軸馬及び相手馬の抽出（1着流し用）

            Dim PointSebetu As Integer = 140     '馬点数の初期設定
            ' Starting thresholds for the key search. ExpO applies to the clause that also needs
            ' ProbOrder <= 6, and ExpO2 to the clause that needs ProbOrder <= 4.
            Dim ExpO As Single = 3
            Dim ExpO2 As Single = 1.2

            ' SearchQ records that a loosening pass has run, and Search that a tightening pass has
            ' run. Once Search is True, a count of 0 is never loosened again, so the key
            ' thresholds only ever move one way after the first tightening.
            Dim SearchQ As Boolean = False
            Dim Search As Boolean = False    '検索中
            Dim i As Integer     '相手のカウント
            ' u is declared at method level because the no-tickets check after both searches reads
            ' it. The key search only resets it to 0. It is counted up only in the partner search.
            Dim u As Integer
            ' Each pass rereads both tables from the start with the current thresholds and
            ' rebuilds the key list from slot 1.
            Do
                ' Both counts are zeroed at the start of each pass. JikuNum is set from h when the
                ' pass ends. AiteNum is set only after the partner search, so it stays 0 for the
                ' whole key search.
                JikuNum = 0    '軸馬の数
                AiteNum = 0    '相手の数
                u = 0


                ' There is no ORDER BY, so the key numbering h follows the order in which the
                ' provider returns rows.
                SQLstrMain = "SELECT * From ResultMain;"
                ' The command is bound to cnn before cnn is opened. ExecuteReader needs an open
                ' connection, which is why the Open call comes between these two steps.
                com = cnn.CreateCommand
                com.CommandText = SQLstrMain
                ' OleDbConnection.Open throws if the connection is already open. Every path back
                ' to the top of this Do therefore has to pass through the Close after the reader
                ' loop, and each branch that continues the loop does.
                cnn.Open()
                ' DR1 is forward-only. Each ResultMain row is visited once per pass, and for each
                ' one the inner loop runs a complete scan of ExpIndexMain.
                Dim DR1 As OleDbDataReader = com.ExecuteReader()

                ' Declared inside the pass loop, so it starts again at 0 on every pass. The
                ' threshold decision after the loop sees only the keys accepted in the pass that
                ' just ended.
                Dim h As Integer = 0     '軸馬のカウント
                ' i is zeroed here but never increased in the key search. Partners are counted
                ' only in the later partner search, which zeroes it again itself.
                i = 0     '相手のカウント
                cnn2.Open()

                ' Read returns False after the last row, which ends the pass. An empty ResultMain
                ' therefore leaves h at 0, and the pass goes to loosening, or to the no-tickets
                ' label once PointSebetu is 70 or below.
                Do While DR1.Read()

                    ' ExpIndexMain is queried again for every ResultMain row and joined in code by
                    ' the test below. One pass therefore reads it once per ResultMain row, and
                    ' every threshold change repeats the whole pass.
                    SQLstrMain2 = "SELECT * From ExpIndexMain;"
                    ' A new command object is created for every ResultMain row on cnn2. cnn2 was
                    ' opened once before the outer read loop and is not reopened here.
                    com2 = cnn2.CreateCommand
                    com2.CommandText = SQLstrMain2
                    Dim DR2 As OleDbDataReader = com2.ExecuteReader()

                    ' Every ExpIndexMain row is tested against the current ResultMain row. With 18
                    ' rows in each table, one pass makes 18 × 18 = 324 comparisons, and each
                    ' change of threshold repeats all of them.
                    Do While DR2.Read()

                        ' And does not short-circuit, so every operand is evaluated for every pair
                        ' of rows. Reader lookup by column name falls back to a case-insensitive
                        ' match, which is how "RAce" finds the RACE column. Only rows with
                        ' matching RACE and HNO, DataNum not 0 and a 馬券ランク other than 取消 can
                        ' become keys.
                        If (DR1("RACE") = DR2("RAce")) And (DR1("HNO") = DR2("HNO")) And (DR1("DataNum") <> 0) And (DR1("馬券ランク") <> "取消") Then  '条件に合えば出力

                            ' These are the adjusted place and win indexes. The clause threshold
                            ' 110, the PointSebetu test and the star bands all compare these
                            ' values, never the stored ExpIndex and ExpIndexWin.
                            Dim tenpututi As Single
                            Dim tenputuW As Single

                            ' Both indexes are computed for each matched row before the filters,
                            ' because the third clause and the PointSebetu test both read them.
                            tenpututi = ExpInexValueM(KAISHUUSISUU(DR2("ExpIndex")), (DR1("DGJ")))     '複勝回収指数の計算   
                            ' The win index goes through the same KAISHUUSISUU and DGJ steps as
                            ' the place index, with ExpInexValueWinM in place of ExpInexValueM.
                            tenputuW = ExpInexValueWinM(KAISHUUSISUU(DR2("ExpIndexWin")), (DR1("DGJ")))   '単勝回収指数の計算    

                            ' Any one clause admits the horse. At the starting thresholds,
                            ' Expectation 3.2 with Probability 5 and ProbOrder 6 passes the first
                            ' clause. Expectation 1.5 with ProbOrder 3 passes the second, and
                            ' tenputuW 115 with Probability 4 passes the third. The third clause
                            ' stays at 110 and does not move with the search.
                            If (DR1("Expectation") >= ExpO And DR1("Probability") >= 4 And DR1("ProbOrder") <= 6) Or
                               (DR1("Expectation") >= ExpO2 And DR1("ProbOrder") <= 4) Or
                               ((tenpututi >= 110 Or tenputuW >= 110) And (DR1("Probability") >= 4)) Then
                                ' PointSebetu is the moving threshold. At 140 a horse that passed
                                ' the clauses above still needs at least one of the two adjusted
                                ' indexes at 140 or more.
                                If tenpututi >= PointSebetu Or tenputuW >= PointSebetu Then

                                    ' Counted only after both filters have passed, so the progress
                                    ' text shows accepted rows rather than rows read. A horse
                                    ' accepted in several passes is counted once per pass.
                                    RecNum += 1              '相手のレコード数
                                    ' The loop runs on the UI thread, so Refresh is what gets the
                                    ' progress text painted during the read.
                                    MyExplainText.text = "Reading Data:" & RecNum.ToString.PadLeft(6, " ")
                                    MyExplainText.Refresh()

                                    ' h counts the keys accepted in this pass and becomes JikuNum
                                    ' once the pass ends.
                                    h += 1  '軸馬
                                    ' Per-horse values go in by horse number, so the layout reads
                                    ' them through JikuUmaNo or AiteNo. Names and flags go in by
                                    ' the key counter h.
                                    Exp(DR1("HNO")) = DR1("Expectation")       '期待値を登録　
                                    Prob(DR1("HNO")) = DR1("Probability")      '的中率
                                    ProbOrder(DR1("HNO")) = DR1("ProbOrder")   '的中率の順位
                                    ' The stored ExpIndex and ExpIndexWin values are kept here
                                    ' without the adjustment. The layout prints these values in
                                    ' its 回収指数 columns, while the filters above tested the
                                    ' adjusted indexes.
                                    ExpIndex(DR1("HNO")) = DR2("ExpIndex")   '複勝回収指数
                                    ExpIndexWin(DR1("HNO")) = DR2("ExpIndexWin")   '単勝回収指数
                                    ' JikuUmaNo links key slot h to a horse number. Every later
                                    ' read of Exp, Prob, ProbOrder and the two indexes for a key
                                    ' goes through this mapping, in both layouts.
                                    JikuUmaNo(h) = DR1("HNO")                 '馬番を登録（軸）
                                    JikuUmaName(h) = DR1("HNAME")             '馬名
                                    '小穴・対抗, 大穴・一獲千金, 取消

                                    If DR1("Odds") < 4 Then
                                        ' Odds bands are under 4, 4 to under 8, 8 to under 20, and
                                        ' 20 or more. A boundary value goes to the higher band, so
                                        ' odds 8 is 中穴・伏兵.
                                        HotOrNot(h) = "人気サイド"
                                    ElseIf (DR1("Odds") < 8) And (DR1("Odds") >= 4) Then
                                        HotOrNot(h) = "小穴・対抗"
                                    ElseIf (DR1("Odds") < 20) And (DR1("Odds") >= 8) Then
                                        HotOrNot(h) = "中穴・伏兵"
                                    ElseIf DR1("Odds") >= 20 Then
                                        HotOrNot(h) = "大穴・一獲千金"
                                    End If

                                    If (tenpututi >= 150) Or (tenputuW >= 150) Then
                                        ' Stars follow the higher of the two indexes. Place 125
                                        ' with win 90 gives ★★★★; both below 80 gives ★. These
                                        ' bands are fixed and do not move with PointSebetu.
                                        Recommend(h) = "★★★★★"
                                    ElseIf (tenpututi >= 120) Or (tenputuW >= 120) Then
                                        Recommend(h) = "★★★★"
                                    ElseIf (tenpututi >= 100) Or (tenputuW >= 100) Then
                                        Recommend(h) = "★★★"
                                    ElseIf (tenpututi >= 80) Or (tenputuW >= 80) Then
                                        Recommend(h) = "★★"
                                    Else
                                        Recommend(h) = "★"
                                    End If

                                    If (tenpututi >= PointSebetu) And (tenputuW >= PointSebetu) Then
                                        ' TanHuku decides which trifecta sections are drawn for
                                        ' this key. It is 2 when the place index tenpututi reaches
                                        ' PointSebetu, whatever the win index is, and 1 when only
                                        ' the win index does. Example at 140: place 150 and win
                                        ' 100 give 2; place 100 and win 145 give 1. The horse got
                                        ' here only because one of the two reached PointSebetu.
                                        TanHuku(h) = 2
                                    ElseIf (tenpututi >= PointSebetu) And (tenputuW < PointSebetu) Then
                                        TanHuku(h) = 2
                                    ElseIf (tenpututi < PointSebetu) And (tenputuW >= PointSebetu) Then
                                        TanHuku(h) = 1
                                    ElseIf tenpututi > (tenputuW * 1.2) Then
                                        TanHuku(h) = 2
                                    ElseIf tenpututi * 1.2 <= tenputuW Then
                                        TanHuku(h) = 1
                                    Else
                                        TanHuku(h) = 1
                                    End If
                                End If
                            End If
                        End If
                    Loop
                    ' DR2 is closed before the next ExecuteReader on cnn2, which stays open for
                    ' the whole pass.
                    DR2.Close()
                Loop

                ' Both connections are closed before the thresholds change and are reopened at the
                ' top of the next pass.
                cnn2.Close()               '軸馬のレコードノクロース
                ' The reader is closed before its connection, so the next pass can open cnn again
                ' and run ExecuteReader on the fresh command.
                DR1.Close()
                cnn.Close()

                ' JikuNum is fixed by the last pass and sets how many key blocks are drawn.
                JikuNum = h


                ' Loosening runs only while no tightening pass has happened (Search is False) and
                ' PointSebetu is above 70. Each pass lowers PointSebetu by 5, ExpO by 0.5 and
                ' ExpO2 by 0.2. Starting from 140, at most 14 passes reach 70 (140 - 14 × 5).
                ' After four passes the thresholds are 120, 1.0 and 0.4.
                If h = 0 And PointSebetu > 70 And Search = False Then
                    ' Setting SearchQ means that any later pass with more than three keys takes
                    ' the one-point tightening step on PointSebetu instead of five points.
                    SearchQ = True
                    PointSebetu = PointSebetu - 5
                    ExpO = ExpO - 0.5
                    ExpO2 = ExpO2 - 0.2
                ElseIf h = 0 And PointSebetu <= 70 Then
                    '軸馬がない場合の処理と終了
                    Dim LabelObj As Label      '宣言

                    ' Reached when a pass at PointSebetu 70 or below still finds no key, whatever
                    ' Search holds. The run ends here with only the no-tickets label, and the
                    ' partner search never runs.
                    LabelObj = New Label()
                    ' Reached with PointSebetu at 70 or below. Both connections were already
                    ' closed at the end of the pass, so leaving from here holds no open
                    ' connection.
                    Dim strText As String = "推奨する馬券はありません。"

                    ' The label is 200 by 16 pixels at the panel's top-left corner. The panel was
                    ' cleared at the start and nothing has been added since, so this label is the
                    ' only control shown.
                    With LabelObj
                        .Size = New System.Drawing.Size(200, 16)
                        .BorderStyle = Windows.Forms.BorderStyle.None
                        .BackColor = Color.WhiteSmoke
                        .Location = New Point(4, 4)
                        .Text = strText
                        .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                    End With
                    Panel1.Controls.Add(LabelObj)

                    ' Leaving here skips the reset to Cursors.Default and the Ready! text at the
                    ' end of the Try block. The progress label keeps the last Reading Data count.
                    Exit Sub
                ElseIf h > 3 And SearchQ = False Then
                    ' This is the first tightening without any earlier loosening. PointSebetu goes
                    ' from 140 to 145, ExpO from 3 to 3.5 and ExpO2 from 1.2 to 1.4. Later passes
                    ' with more than three keys keep stepping by these amounts until the count is
                    ' 1 to 3, or 0.
                    Search = True
                    PointSebetu = PointSebetu + 5
                    ExpO = ExpO + 0.5
                    ExpO2 = ExpO2 + 0.2
                ElseIf h > 3 And SearchQ = True Then
                    ' More than three keys after a loosening pass: PointSebetu climbs by only 1
                    ' per pass, while ExpO and ExpO2 still step by 0.5 and 0.2. Example: 0 keys at
                    ' 130, then 5 keys at 125, makes the next pass run at 126.
                    Search = True
                    PointSebetu = PointSebetu + 1
                    ExpO = ExpO + 0.5
                    ' Example: two loosening passes from the start leave PointSebetu 130, ExpO 2
                    ' and ExpO2 0.8. A pass at 130 that then finds five keys moves them to 131,
                    ' 2.5 and 1.0.
                    ExpO2 = ExpO2 + 0.2
                Else
                    ' Reached with 1 to 3 keys. It is also reached with 0 keys when a tightening
                    ' pass (Search True) leaves no key while PointSebetu is still above 70. No
                    ' further loosening is tried, JikuNum stays 0, and the check before the layout
                    ' shows the no-tickets label.
                    Exit Do
                End If
            Loop


            '相手抽出単複判定  
            Dim l As Integer = 1
            ' The outer loop reruns the whole partner search when IncDecFlg asks for fewer or more
            ' partners. l counts the runs.
            Do
                ' Thresholds are reset on every outer pass, so each rerun starts from the same
                ' point with only MinAiteNum changed.
                PointSebetu = 70
                ' ExpO drops to 2 for the partner search. It is read only in the first-stage
                ' clause with Probability >= 3, and the adjustment passes below never move it.
                ExpO = 2
                ' ExpO3 and NextProbOrder belong to the partner search only and move in step with
                ' PointSebetu.
                Dim ExpO3 As Single = 3
                Dim NextProbOrder As Integer = 2
                ' Search2 counts adjustment passes in both directions and selects the step size
                ' and the loosening limit.
                Dim Search2 As Integer = 0        '検索用
                ' Each inner pass rereads both tables with the current partner thresholds and
                ' rebuilds the partner list from slot 1. Only the partners of the last pass
                ' survive into AiteNum.
                Do
                    SQLstrMain = "SELECT * From ResultMain;"
                    com = cnn.CreateCommand
                    com.CommandText = SQLstrMain
                    ' As in the key search, cnn has to be closed before this Open. The Close after
                    ' the reader loop provides that for every inner and outer pass.
                    cnn.Open()
                    Dim DR1 As OleDbDataReader = com.ExecuteReader()

                    Dim h As Integer = 0
                    ' i and u are reset and increased together, so at the end they hold the same
                    ' partner count, and u < 3 means fewer than three partners.
                    i = 0        '相手のカウント
                    u = 0
                    ' Counts the partners of this pass that have DataNum 0. Both tightening tests
                    ' need i > NoDataNum. Example: 6 partners that all have DataNum 0 give i =
                    ' NoDataNum, so the list is not tightened even when 6 exceeds MinAiteNum.
                    Dim NoDataNum As Integer = 0

                    Do While DR1.Read()
                        SQLstrMain2 = "SELECT * From ExpIndexMain;"
                        ' A new command is made for each ResultMain row, just before cnn2 is
                        ' opened for that row. This search keeps no connection open across rows.
                        com2 = cnn2.CreateCommand
                        com2.CommandText = SQLstrMain2
                        ' Here cnn2 is opened and closed once per ResultMain row, whereas the key
                        ' search keeps it open for the whole pass.
                        cnn2.Open()
                        Dim DR2 As OleDbDataReader = com2.ExecuteReader()

                        Do While DR2.Read()
                            ' Unlike the key search there is no DataNum test at this point; only
                            ' cancelled (取消) rows are dropped.
                            If (DR1("RACE") = DR2("Race")) And (DR1("HNO") = DR2("HNO")) And (DR1("馬券ランク") <> "取消") Then  '条件に合えば出力
                                Dim tenpututi As Single
                                ' Both adjusted indexes are computed for every matched row. Only
                                ' the first stage and the Recommend2 bands use them; the second
                                ' stage compares the stored values.
                                Dim tenputuW As Single

                                tenpututi = ExpInexValueM(KAISHUUSISUU(DR2("ExpIndex")), (DR1("DGJ")))     '複勝回収指数の計算   
                                tenputuW = ExpInexValueWinM(KAISHUUSISUU(DR2("ExpIndexWin")), (DR1("DGJ")))   '単勝回収指数の計算    
                                ' First stage, worked for TOUSUU 18: Probability / 18 >= 4/9 needs
                                ' Probability >= 8. ProbOrder must be <= CInt(18 / 3) = 6, and
                                ' DataNum 0 needs Odds < 4.5. For TOUSUU 16, CInt(5.33) gives 5. A
                                ' whole TOUSUU divided by 3 never ends in .5, so CInt's rounding
                                ' to even never matters here.
                                If (DR1("Expectation") >= ExpO And DR1("Probability") >= 3) Or
                                   (DR1("Probability") / DR1("TOUSUU") >= (4 / 9)) Or
                                   ((tenpututi >= 100 Or tenputuW >= 100) And (DR1("Probability") >= 3)) Or
                                   (DR1("ProbOrder") <= CInt(DR1("TOUSUU") / 3)) Or
                                   ((DR1("DataNum") = 0) And (DR1("Odds") < (DR1("TOUSUU") / 4))) Then
                                    ' Second stage. PointSebetu is compared with ExpIndex and
                                    ' ExpIndexWin as stored, not with the values adjusted through
                                    ' KAISHUUSISUU and DGJ that the first stage uses. Every clause
                                    ' but the last needs DataNum <> 0, so a horse with DataNum 0
                                    ' qualifies only when its Odds are below TOUSUU / 4.
                                    ' NextProbOrder starts at 2, so at first any horse ranked 1 or
                                    ' 2 by ProbOrder passes.
                                    If (DR2("ExpIndex") >= PointSebetu And DR1("DataNum") <> 0) Or    '条件に合えば出力
                                       (DR2("ExpIndexWin") >= PointSebetu And DR1("DataNum") <> 0) Or
                                       (DR1("Expectation") >= ExpO3 And DR1("Probability") >= 3 And DR1("DataNum") <> 0) Or
                                       ((DR1("ProbOrder") <= NextProbOrder) And (DR1("DataNum") <> 0)) Or
                                       ((DR1("Odds") < (DR1("TOUSUU") / 4)) And (DR1("DataNum") = 0)) Then

                                        ' Both filters together admit a row. If ExpIndexMain holds
                                        ' two rows with the same RACE and HNO, the horse is
                                        ' counted and listed as a partner once for each of them.
                                        u += 1
                                        If DR1("DataNum") = 0 Then NoDataNum += 1
                                        RecNum += 1              '相手のレコード数

                                        ' The text is repainted on every accepted partner row, so
                                        ' the count keeps rising from where the key search left
                                        ' it.
                                        MyExplainText.text = "Reading Data:" & RecNum.ToString.PadLeft(6, " ")
                                        MyExplainText.Refresh()

                                        ' A horse already taken as a key gets the same values
                                        ' again from the same rows.
                                        Exp(DR1("HNO")) = DR1("Expectation")       '期待値を登録
                                        Prob(DR1("HNO")) = DR1("Probability")      '的中率
                                        ProbOrder(DR1("HNO")) = DR1("ProbOrder")   '的中率の順位
                                        ExpIndex(DR1("HNO")) = DR2("ExpIndex")   '複勝回収指数  
                                        ExpIndexWin(DR1("HNO")) = DR2("ExpIndexWin")   '単勝回収指数     
                                        ' i is the partner slot. The key itself can appear among
                                        ' the partners and is skipped only when drawing.
                                        i += 1
                                        ' Partner slots are filled in the order the reader returns
                                        ' rows, so AiteNo is not sorted by horse number. This is
                                        ' why the trio layout sorts each triple itself before it
                                        ' reads MyOdds.
                                        AiteNo(i) = DR1("HNO")    '馬番を登録(相手)
                                        AiteName(i) = DR1("HNAME")  '馬名

                                        ' Recommend2 is a number from 1 to 5 taken from the
                                        ' adjusted place index alone, whereas the keys' stars use
                                        ' the higher of place and win. Example: adjusted place 105
                                        ' gives 3, and 95 gives 2.
                                        If ExpInexValueM(KAISHUUSISUU(DR2("ExpIndex")), (DR1("DGJ"))) >= 150 Then
                                            Recommend2(i) = 5
                                        ElseIf ExpInexValueM(KAISHUUSISUU(DR2("ExpIndex")), (DR1("DGJ"))) >= 120 Then
                                            Recommend2(i) = 4
                                        ElseIf ExpInexValueM(KAISHUUSISUU(DR2("ExpIndex")), (DR1("DGJ"))) >= 100 Then
                                            Recommend2(i) = 3
                                        ElseIf ExpInexValueM(KAISHUUSISUU(DR2("ExpIndex")), (DR1("DGJ"))) >= 80 Then
                                            Recommend2(i) = 2
                                        Else
                                            ' The lowest rating also covers any adjusted place
                                            ' index below 80, including 0 or negative values.
                                            Recommend2(i) = 1
                                        End If
                                    End If
                                End If
                            End If
                        Loop
                        DR2.Close()
                        ' Closed with its reader so that the next ResultMain row opens it again.
                        cnn2.Close()               '相手のレコードノクローズ
                    Loop

                    DR1.Close()
                    cnn.Close()

                    ' Odds3QKind 1 and kinds 2 and 0 take identical steps. MinAiteNum is the upper
                    ' bound on partners and 3 the lower bound. With any other Odds3QKind neither
                    ' branch matches, and the first pass is kept as found.
                    If Odds3QKind = 1 And i > MinAiteNum And i > NoDataNum Then '相手が多い場合
                        Search2 += 1
                        ' Tightening steps. The first four passes raise PointSebetu by 5 and ExpO3
                        ' by 1 and lower NextProbOrder by 1; later passes step by 2 and 0.5 and
                        ' leave NextProbOrder alone. From the reset values, four passes give 90,
                        ' ExpO3 7 and NextProbOrder -2. After two passes NextProbOrder is 0, so
                        ' the ProbOrder clause admits no horse with ProbOrder 1 or more.
                        ' Tightening has no pass limit: it ends when the count falls to MinAiteNum
                        ' or below, or under 3, which switches to loosening, or when every
                        ' partner found has DataNum 0.
                        If Search2 < 5 Then
                            ' First tightening pass from the reset values: PointSebetu goes from
                            ' 70 to 75, ExpO3 from 3 to 4 and NextProbOrder from 2 to 1.
                            PointSebetu = PointSebetu + 5
                            ExpO2 = ExpO2 + 0.5
                            ExpO3 = ExpO3 + 1
                            NextProbOrder -= 1
                        Else
                            PointSebetu = PointSebetu + 2
                            ExpO2 = ExpO2 + 0.2
                            ExpO3 = ExpO3 + 0.5
                        End If

                    ElseIf (Odds3QKind = 2 Or Odds3QKind = 0) And i > MinAiteNum And i > NoDataNum Then '相手が多い場合
                        ' Same tightening steps as kind 1.
                        Search2 += 1
                        If Search2 < 5 Then
                            PointSebetu = PointSebetu + 5
                            ExpO2 = ExpO2 + 0.5
                            ExpO3 = ExpO3 + 1
                            NextProbOrder -= 1
                        Else
                            PointSebetu = PointSebetu + 2
                            ExpO2 = ExpO2 + 0.2
                            ExpO3 = ExpO3 + 0.5
                        End If
                    Else
                        ' Loosening when fewer than three partners were found. The step depends on
                        ' Search2, which counts every adjustment pass in either direction. Passes
                        ' 1 to 4 lower PointSebetu by 5 and ExpO3 by 1 and raise NextProbOrder by
                        ' 1. Passes 5 to 7 lower them by 2 and 0.5. Pass 8 lowers them by 1 and
                        ' 0.2. From pass 9 the search stops with the partners of the last pass,
                        ' even fewer than three, and the u < 3 check then shows the no-tickets
                        ' label. If every pass loosens, PointSebetu goes 70, 50, 44, 43.
                        If Odds3QKind = 1 And i < 3 Then
                            ' Search2 is shared with tightening. A run that tightens twice and
                            ' then finds fewer than three partners loosens with Search2 at 3 and
                            ' still takes the five-point step: 70 + 5 + 5 - 5 = 75. Tightening is
                            ' tested first, so when MinAiteNum is below 2, a count of 2 (with i >
                            ' NoDataNum) is tightened rather than loosened.
                            Search2 += 1
                            If Search2 < 5 Then
                                PointSebetu = PointSebetu - 5
                                ExpO2 = ExpO2 - 0.5
                                ExpO3 = ExpO3 - 1
                                NextProbOrder += 1
                            ElseIf Search2 >= 5 And Search2 < 8 Then
                                PointSebetu = PointSebetu - 2
                                ExpO2 = ExpO2 - 0.2
                                ExpO3 = ExpO3 - 0.5
                            ElseIf Search2 >= 8 And Search2 < 9 Then
                                ' Only a Search2 of exactly 8 passes this test. With every pass
                                ' loosening, ExpO3 goes 3, -1, -2.5, -2.7, and NextProbOrder
                                ' reaches 6 after the first four passes and then stays there.
                                PointSebetu = PointSebetu - 1
                                ExpO2 = ExpO2 - 0.1
                                ExpO3 = ExpO3 - 0.2
                            Else
                                Exit Do
                            End If

                        ElseIf (Odds3QKind = 2 Or Odds3QKind = 0) And i < 3 Then
                            ' Same loosening steps and the same nine-pass limit for Odds3QKind 2
                            ' and 0.
                            Search2 += 1
                            If Search2 < 5 Then
                                PointSebetu = PointSebetu - 5
                                ExpO2 = ExpO2 - 0.5
                                ExpO3 = ExpO3 - 1
                                NextProbOrder += 1
                            ElseIf Search2 >= 5 And Search2 < 8 Then
                                PointSebetu = PointSebetu - 2
                                ExpO2 = ExpO2 - 0.2
                                ExpO3 = ExpO3 - 0.5
                            ElseIf Search2 >= 8 And Search2 < 9 Then
                                PointSebetu = PointSebetu - 1
                                ExpO2 = ExpO2 - 0.1
                                ExpO3 = ExpO3 - 0.2
                            Else
                                Exit Do
                            End If
                        Else
                            ' Reached when the count is between 3 and MinAiteNum, when every
                            ' partner found has DataNum 0, or when Odds3QKind is none of 0, 1
                            ' and 2.
                            Exit Do
                        End If
                    End If
                Loop

                ' IncDecFlg is only read here. BAiteNum still holds the count stored at the end of
                ' the previous call, so whether a rerun happens depends on that earlier result.
                Select Case IncDecFlg
                    Case 1
                        ' BAiteNum holds the partner count of the previous call, stored after the
                        ' search. With IncDecFlg 1, an unchanged count means this run produced as
                        ' many partners as last time. MinAiteNum is then lowered by one more and
                        ' the whole search reruns from the reset thresholds. l starts at 1, so at
                        ' most three reruns happen before the message.
                        If BAiteNum = i And l < 4 Then
                            l += 1
                            ' A lower MinAiteNum lets the i > MinAiteNum test trigger sooner.
                            ' Example: 6 partners with MinAiteNum 6 stop as found, but with
                            ' MinAiteNum 5 the rerun tightens at 6 and ends with fewer partners.
                            MinAiteNum -= 1
                        ElseIf BAiteNum = i And l >= 4 Then
                            l += 1
                            ' After three reruns without a change, the message is shown and
                            ' MinAiteNum is raised by one. The loop ends with the partners of the
                            ' last run.
                            MsgBox("これ以上、相手を減らすことができません！")
                            MinAiteNum += 1
                            Exit Do
                        Else
                            ' A count that differs from BAiteNum is taken as the result, with no
                            ' rerun.
                            Exit Do
                        End If
                    Case 2
                        ' Mirror of case 1 for IncDecFlg 2: MinAiteNum is raised instead, with the
                        ' same limit of three reruns.
                        If BAiteNum = i And l < 4 Then
                            l += 1
                            ' A higher bound lets a larger count stop tightening. Example: with
                            ' MinAiteNum 5, six partners are tightened further; with MinAiteNum 6
                            ' the rerun keeps those six.
                            MinAiteNum += 1
                        ElseIf BAiteNum = i And l >= 4 Then
                            l += 1
                            MsgBox("これ以上、相手を増やすことができません！")
                            ' Mirror of case 1: after three reruns without a change, the bound is
                            ' moved back by one and the partners of the last run are kept.
                            MinAiteNum -= 1
                            Exit Do
                        Else
                            Exit Do
                        End If
                    Case Else
                        ' Any other IncDecFlg value keeps the single run.
                        Exit Do
                End Select
            Loop

            ' The partner count of the last pass becomes AiteNum for the layout.
            AiteNum = i    '相手の数
            ' Kept for the next call, where IncDecFlg compares the new count with it.
            BAiteNum = i    '相手の数
            '---------------------------------------------------------------------
            If JikuNum = 0 Or AiteNum = 0 Or u < 3 Then

                '軸馬がない場合の処理と終了
                Dim LabelObj As Label      '宣言

                ' Any run with no key or with fewer than three partners shows only this label,
                ' since a three-horse ticket cannot be formed.
                LabelObj = New Label()
                Dim strText As String = "推奨する馬券はありません。"

                ' Same size, colour and top-left position as the no-key label in the key search.
                ' Any labels already in the panel stay under it.
                With LabelObj
                    .Size = New System.Drawing.Size(200, 16)
                    .BorderStyle = Windows.Forms.BorderStyle.None
                    .BackColor = Color.WhiteSmoke
                    .Location = New Point(4, 4)
                    .Text = strText
                    .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                End With
                Panel1.Controls.Add(LabelObj)

                ' Both connections were closed by the last pass. Leaving here skips the cursor
                ' reset and the Ready! text, as the other early exits do.
                Exit Sub
            End If

            '----------------------------------------------------------------------
            If JikuNum > 0 And AiteNum > 1 Then
                ' Runs before the combination rows read MyOdds. Past the check above, JikuNum is
                ' at least 1 and AiteNum at least 3.
                Odds3QWImportM()
            End If


            '---------------------------------------------------------------------
            '軸馬・相手馬の点数及び組み合わせ
            Dim TanSlct As Integer = 0
            Dim HukuSlct As Integer 'ワイド検索カウント
            ' Column unit in pixels. The key number sits at 4 + 16 × 8 = 132 and the key name line
            ' at 4 + 19 × 8 = 156.
            Dim Kankaku As Integer = 8   '項目間の間隔
            ' Each row is 18 px high. A label's top is WSlct × 18 minus an offset: 10 for titles,
            ' 7 for stat lines, 4 for partner rows and 3 for combination rows. A title at WSlct 1
            ' sits at 8.
            Dim Kankaku2 As Integer = 18 '行間の間隔
            Dim LoopEnd As Integer = 0     '行数合計
            Dim WSlct As Integer      '２列数
            ' Partner columns are ColumnWidth × 10 = 100 px wide, placed at x 76, 186, 296, 406
            ' and 516. The name label therefore runs from 76 to 176, and each column has a 10 px
            ' gap before the next.
            Dim ColumnWidth As Integer = 10     '行間隔
            Dim k As Integer     '相手ループ用変数

            ' Holds a percentage for the row being drawn. It is printed with three decimals, so
            ' 1.5 appears as " 1.500%".
            Dim HitProb As Single
            ' Holds the HitRecommendM text for the current row. The arguments are the key's star
            ' string Recommend(j), then the numeric ratings of the two partners by partner slot.
            Dim RecomType2 As String
            '-----------------------------------------------------------------------------------------------
            i = 0
            j = 0
            k = 0
            LoopEnd = Kankaku2 * (AiteNum * 2 + 5)
            ' WSlct is the running row number across all sections and keys, and every drawn row
            ' advances it.
            WSlct = 1


            ' Odds3QKind 1 draws trifecta (３連単) sections, and any other value draws the trio (３連複)
            ' layout.
            If Odds3QKind = 1 Then
                ' Keys are drawn in the order they were accepted, which is reader order. Each key
                ' gets its own TanHuku-driven sections, and every section starts below the
                ' previous one because WSlct only grows.
                For j = 1 To JikuNum   '軸馬ループ

                    ' TanHuku(j) is 1 or 2. Pass 1 draws the 1着流し section, and pass 2 draws the
                    ' 2着流し and 3着流し sections, so a TanHuku of 2 shows all three.
                    For HukuSlct = 1 To TanHuku(j)   'ワイドループ（複勝・単勝・両方）

                        If HukuSlct = 1 Then '単勝買い


                            Dim LabelObj1 As Label      '単勝項目タイトル
                            LabelObj1 = New Label()
                            Dim strText As String = "■３連単・１着流し"
                            ' RegularObj runs before each With block. Any property set inside the
                            ' block, such as the font or location, is therefore applied after
                            ' whatever RegularObj sets.
                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                ' GdiCharSet 128 selects the Shift-JIS character set for MS UI
                                ' Gothic.
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Location = New Point(4, WSlct * Kankaku2 - 10)
                                .Text = strText
                            End With
                            Panel1.Controls.Add(LabelObj1)


                            '馬番号
                            LabelObj1 = New Label()
                            ' PadLeft(2) right-aligns one-digit horse numbers, so horse 7 shows as
                            ' " 7" inside the 24 × 18 bordered box.
                            Dim strText1 As String = JikuUmaNo(j).ToString().PadLeft(2, " ")
                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Size = New Size(24, 18)
                                .AutoSize = False
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Text = strText1
                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                .Location = New Point(4 + (16 * Kankaku), WSlct * Kankaku2 - 10)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            '四角部分のラベル生成3-12
                            LabelObj1 = New Label()
                            ' Names are cut to 9 characters and padded with full-width spaces, and
                            ' Recommend is padded to 5, so the columns line up for Japanese text.
                            strText = Mid(JikuUmaName(j), 1, 9).PadRight(9, "　") & " お勧め度: " & Recommend(j).PadRight(5, "　") & "  狙い筋：" & HotOrNot(j)

                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Text = strText
                                .BorderStyle = Windows.Forms.BorderStyle.None
                                .Location = New Point(4 + ((16 + 3) * Kankaku), WSlct * Kankaku2 - 10)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            ' Rows for the first key: the title at WSlct 1 sits at y 8, the stat
                            ' line at WSlct 2 at 2 × 18 - 7 = 29, and the 相手: row at WSlct 3 at 3
                            ' × 18 - 4 = 50.
                            WSlct = WSlct + 1

                            '点数ラベル生成
                            LabelObj1 = New Label()
                            ' Example: Prob 12.345 formats as "12.3" and pads to " 12.3%"; Exp 1.5
                            ' formats as "1.50".
                            strText = "単勝勝率:" & Format((Prob(JikuUmaNo(j))), "#0.0").PadLeft(5, " ") & "%" & Space(6) &
                        "単勝期待値:" & Format(Exp(JikuUmaNo(j)), "#0.00").PadLeft(5, " ") & Space(6) &
                        "回収指数複:" & ExpIndex(JikuUmaNo(j)).ToString.PadLeft(3, " ") & Space(6) &
                        "回収指数単:" & ExpIndexWin(JikuUmaNo(j)).ToString.PadLeft(3, " ")

                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Text = strText
                                .Location = New Point(16, WSlct * Kankaku2 - 7)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            WSlct = WSlct + 1


                            LabelObj1 = New Label()
                            strText = "相手:"

                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Text = strText
                                ' The 相手: label shares its row with the first partner listed,
                                ' whose number box starts at x 56 to its right.
                                .Location = New Point(24, WSlct * Kankaku2 - 4)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            '相手馬番
                            For i = 1 To AiteNum
                                ' The key can also be in the partner list; it is left out here and
                                ' in the combinations.
                                If JikuUmaNo(j) = AiteNo(i) Then '同じ場合、スキップする
                                Else
                                    LabelObj1 = New Label()
                                    Dim strText2 As String = AiteNo(i).ToString().PadLeft(2, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(20, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                        .Location = New Point(56, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '相手馬名
                                    LabelObj1 = New Label()
                                    ' A 12-character name keeps its first 9 characters, and a
                                    ' 4-character name is padded with five full-width spaces.
                                    ' Every name label thus holds nine characters.
                                    strText2 = Mid(AiteName(i), 1, 9).PadRight(9, "　")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .TextAlign = ContentAlignment.MiddleLeft
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(76, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '単勝的中率
                                    LabelObj1 = New Label()
                                    ' Example: Prob 8.2 prints as "単勝勝率:  8.2%", and Prob 0.4
                                    ' keeps its leading zero as "  0.4%".
                                    strText2 = "単勝勝率:" & Format((Prob(AiteNo(i))), "#0.0").PadLeft(5, " ") & "%"

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(186, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '単勝期待値
                                    LabelObj1 = New Label()
                                    strText2 = "単勝期待値:" & Format(Exp(AiteNo(i)), "#0.00").PadLeft(5, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(296, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '複勝回転効率
                                    LabelObj1 = New Label()
                                    ' The stored place index is printed through ToString.
                                    ' PadLeft(3) turns 95 into " 95" and leaves 120 unchanged.
                                    strText2 = "回収指数複:" & ExpIndex(AiteNo(i)).ToString.PadLeft(3, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(406, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '単勝回転効率
                                    LabelObj1 = New Label()
                                    strText2 = "回収指数単:" & ExpIndexWin(AiteNo(i)).ToString.PadLeft(3, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(516, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    WSlct = WSlct + 1
                                    ' TanSlct counts listed partners over all keys and sections;
                                    ' it is what the no-tickets check reads.
                                    TanSlct = TanSlct + 1

                                End If
                            Next i

                            '項目タイトル
                            LabelObj1 = New Label()
                            strText = "３連単の組み合せ" & Space(5) & "的中率" & Space(6) & "オッズ" & Space(3) & "期待値" & Space(3) & "馬券お勧め度"

                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Text = strText
                                ' The header takes the row after the last partner. The first
                                ' combination row lands one row below it, because WSlct is
                                ' increased before each row is drawn.
                                .Location = New Point(24, WSlct * Kankaku2 - 3)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            ' Ordered pairs of distinct partners other than the key. With 5 such
                            ' partners this section has 5 × 4 = 20 rows.
                            For i = 1 To AiteNum
                                If JikuUmaNo(j) = AiteNo(i) Then '軸と同じ場合、スキップする
                                Else
                                    For k = 1 To AiteNum
                                        ' Comparing horse numbers rather than indexes drops every
                                        ' row in which a horse would appear twice, including any
                                        ' pair that contains the key.
                                        If (AiteNo(i) <> AiteNo(k)) And (JikuUmaNo(j) <> AiteNo(k)) Then    '全て異なる場合条件設定はあり
                                            WSlct = WSlct + 1
                                            ' HitProbM gets the three win probabilities in
                                            ' finishing position order, here with the key first.
                                            ' The MyOdds lookup below uses the same order, so
                                            ' probability and odds describe the same ticket.
                                            HitProb = HitProbM(Prob(JikuUmaNo(j)), Prob(AiteNo(i)), Prob(AiteNo(k)))
                                            ' The partner ratings come from partner slots i and k,
                                            ' not from horse numbers. The key's rating comes from
                                            ' key slot j, so all three follow the order in which
                                            ' the searches stored them.
                                            RecomType2 = HitRecommendM(Recommend(j), Recommend2(i), Recommend2(k))
                                            ' The displayed odds are MyOdds / 10 and HitProb is a
                                            ' percentage, so HitExp is the expected payout per
                                            ' unit staked. Example: MyOdds 1234 and HitProb 1.5
                                            ' give 123.4 × 0.015 = 1.851.
                                            HitExp = MyOdds(JikuUmaNo(j), AiteNo(i), AiteNo(k)) / 10 * (HitProb / 100)     '期待値計算 

                                            '馬番
                                            LabelObj1 = New Label()
                                            Dim strText2 As String = JikuUmaNo(j).ToString.PadLeft(2, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                                .Size = New Size(20, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(24, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '▶記号
                                            LabelObj1 = New Label()
                                            ' The three bordered boxes at x 24, 60 and 96 are the
                                            ' first, second and third places, with arrows at 44
                                            ' and 80 between them.
                                            strText2 = "→"
                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .Size = New Size(16, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(44, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '相手馬番I
                                            LabelObj1 = New Label()
                                            strText2 = AiteNo(i).ToString.PadLeft(2, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                                .Size = New Size(20, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(60, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '▶記号
                                            LabelObj1 = New Label()
                                            strText2 = "→"
                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .Size = New Size(16, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(80, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '相手馬番II
                                            LabelObj1 = New Label()
                                            strText2 = AiteNo(k).ToString.PadLeft(2, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                                .Size = New Size(20, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(96, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '的中率
                                            LabelObj1 = New Label()
                                            strText2 = Format(HitProb, "#0.000").PadLeft(6, " ") & "%"

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                ' Right alignment inside the fixed 56 px box keeps
                                                ' the ends of the numbers in one column, however
                                                ' long each formatted value is.
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                                .Size = New Size(56, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(114, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            'オッズ
                                            LabelObj1 = New Label()
                                            ' Same MyOdds / 10 as the expected value, printed with
                                            ' one decimal and padded to 8 characters.
                                            strText2 = Format(MyOdds(JikuUmaNo(j), AiteNo(i), AiteNo(k)) / 10, "##0.0").PadLeft(8, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                                .Size = New Size(56, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(170, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '期待値
                                            LabelObj1 = New Label()
                                            ' Example: HitExp 1.851 formats as "1.85" and pads to
                                            ' "  1.85". A value of 100 or more is still printed in
                                            ' full.
                                            strText2 = Format(HitExp, "##0.00").PadLeft(6, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                                .Size = New Size(52, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(216, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '馬券お勧め度
                                            LabelObj1 = New Label()
                                            strText2 = RecomType2

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                                                .Size = New Size(48, 16)
                                                ' AutoSize is turned on after the 48 px size is set,
                                                ' so the label resizes to fit the HitRecommendM text
                                                ' instead of keeping that width.
                                                .AutoSize = True
                                                .Text = strText2
                                                .Location = New Point(278, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)
                                        End If
                                    Next k
                                End If
                            Next i

                            ' Leaves an empty row between sections.
                            WSlct = WSlct + 2
                            ' TanSlct counts listed partners over every key and section drawn so
                            ' far. If it is under 2 after a 1着流し section, the no-tickets label is
                            ' added on top of what is already drawn and the run ends, so later
                            ' keys are not drawn. Since TanSlct only grows, only the check after
                            ' the first key's first section can end the run.
                            If TanSlct >= 2 Then '単複買いの場合、折り返す
                            Else    '最終行の場合 

                                Dim LabelObjK As Label      '単勝項目タイトル
                                LabelObjK = New Label()
                                strText = "推奨する馬券はありません。"

                                With LabelObjK
                                    .Size = New System.Drawing.Size(200, 16)
                                    .BorderStyle = Windows.Forms.BorderStyle.None
                                    .BackColor = Color.WhiteSmoke
                                    .Location = New Point(4, 4)
                                    .Text = strText
                                    .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                                End With
                                Panel1.Controls.Add(LabelObjK)

                                ' The panel keeps the rows of the first section under the label.
                                ' The cursor reset and the Ready! text are skipped, as in the
                                ' other early exits.
                                Exit Sub

                            End If

                        ElseIf HukuSlct = 2 Then '複勝買い

                            ' This pass draws two sections: the key in second place, then the key
                            ' in third place.
                            Dim LabelObj1 As Label      '複勝項目タイトル
                            LabelObj1 = New Label()
                            ' This block repeats the first section's header layout: title at x 4,
                            ' key number at 132, name line at 156, then the stat line and the
                            ' partner list.
                            Dim strText As String = "■３連単・２着流し"
                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Location = New Point(4, WSlct * Kankaku2 - 10)
                                .Text = strText
                            End With
                            Panel1.Controls.Add(LabelObj1)


                            '馬番号
                            LabelObj1 = New Label()
                            Dim strText1 As String = JikuUmaNo(j).ToString().PadLeft(2, " ")
                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Size = New Size(24, 18)
                                .AutoSize = False
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Text = strText1
                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                .Location = New Point(4 + (16 * Kankaku), WSlct * Kankaku2 - 10)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            '四角部分のラベル生成3-12
                            LabelObj1 = New Label()
                            strText = Mid(JikuUmaName(j), 1, 9).PadRight(9, "　") & " お勧め度: " & Recommend(j).PadRight(5, "　") & "  狙い筋：" & HotOrNot(j)
                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Text = strText
                                .BorderStyle = Windows.Forms.BorderStyle.None
                                .Location = New Point(4 + ((16 + 3) * Kankaku), WSlct * Kankaku2 - 10)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            WSlct = WSlct + 1

                            '点数ラベル生成
                            LabelObj1 = New Label()
                            strText = "単勝勝率:" & Format((Prob(JikuUmaNo(j))), "#0.0").PadLeft(5, " ") & "%" & Space(6) &
                        "単勝期待値:" & Format(Exp(JikuUmaNo(j)), "#0.00").PadLeft(5, " ") & Space(6) &
                        "回収指数複:" & ExpIndex(JikuUmaNo(j)).ToString.PadLeft(3, " ") & Space(6) &
                        "回収指数単:" & ExpIndexWin(JikuUmaNo(j)).ToString.PadLeft(3, " ")

                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Text = strText
                                .Location = New Point(16, WSlct * Kankaku2 - 7)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            WSlct = WSlct + 1

                            LabelObj1 = New Label()
                            strText = "相手:"

                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Text = strText
                                .Location = New Point(24, WSlct * Kankaku2 - 4)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            '相手馬番
                            For i = 1 To AiteNum
                                If JikuUmaNo(j) = AiteNo(i) Then '同じ場合、スキップする
                                Else
                                    LabelObj1 = New Label()
                                    Dim strText2 As String = AiteNo(i).ToString().PadLeft(2, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(20, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                        .Location = New Point(56, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '相手馬名
                                    LabelObj1 = New Label()
                                    strText2 = Mid(AiteName(i), 1, 9).PadRight(9, "　")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .TextAlign = ContentAlignment.MiddleLeft
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(76, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '単勝的中率
                                    LabelObj1 = New Label()
                                    strText2 = "単勝勝率:" & Format(Prob(AiteNo(i)), "#0.0").PadLeft(5, " ") & "%"

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(186, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '単勝期待値
                                    LabelObj1 = New Label()
                                    strText2 = "単勝期待値:" & Format(Exp(AiteNo(i)), "#0.00").PadLeft(5, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(296, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '複勝回転効率
                                    LabelObj1 = New Label()
                                    strText2 = "回収指数複:" & ExpIndex(AiteNo(i)).ToString.PadLeft(3, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(406, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '単勝回転効率
                                    LabelObj1 = New Label()
                                    strText2 = "回収指数単:" & ExpIndexWin(AiteNo(i)).ToString.PadLeft(3, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(516, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    WSlct = WSlct + 1
                                    TanSlct = TanSlct + 1
                                End If
                            Next i

                            '項目タイトル
                            LabelObj1 = New Label()
                            strText = "３連単の組み合せ" & Space(5) & "的中率" & Space(6) & "オッズ" & Space(3) & "期待値" & Space(3) & "馬券お勧め度"

                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                            With LabelObj1
                                .Text = strText
                                .Location = New Point(24, WSlct * Kankaku2 - 3)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            ' Same ordered pairs as the first-place section, so every section of
                            ' one key has the same number of rows and the same partner pairs.
                            For i = 1 To AiteNum
                                If JikuUmaNo(j) = AiteNo(i) Then '軸と同じ場合、スキップする
                                Else
                                    For k = 1 To AiteNum
                                        If (AiteNo(i) <> AiteNo(k)) And (JikuUmaNo(j) <> AiteNo(k)) Then    '全て異なる場合条件設定はあり

                                            WSlct = WSlct + 1
                                            ' Key in second place. The HitProbM arguments and the
                                            ' MyOdds indexes follow the same order.
                                            HitProb = HitProbM(Prob(AiteNo(i)), Prob(JikuUmaNo(j)), Prob(AiteNo(k)))
                                            ' The rating ignores finishing position. All three
                                            ' sections pass Recommend(j), Recommend2(i) and
                                            ' Recommend2(k) in that order, so a given pair gets
                                            ' the same text in each section.
                                            RecomType2 = HitRecommendM(Recommend(j), Recommend2(i), Recommend2(k))
                                            ' Example: key 5 with partners 2 and 9 reads MyOdds(2,
                                            ' 5, 9) and prints 2 → 5 → 9 in the boxes below.
                                            HitExp = MyOdds(AiteNo(i), JikuUmaNo(j), AiteNo(k)) / 10 * (HitProb / 100)     '期待値計算

                                            '馬番
                                            LabelObj1 = New Label()
                                            Dim strText2 As String = AiteNo(i).ToString.PadLeft(2, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                                .Size = New Size(20, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(24, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '▶記号
                                            LabelObj1 = New Label()
                                            strText2 = "→"

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .Size = New Size(16, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(44, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '相手馬番I
                                            LabelObj1 = New Label()
                                            strText2 = JikuUmaNo(j).ToString.PadLeft(2, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                                .Size = New Size(20, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(60, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '▶記号
                                            LabelObj1 = New Label()
                                            strText2 = "→"

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .Size = New Size(16, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(80, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '相手馬番II
                                            LabelObj1 = New Label()
                                            strText2 = AiteNo(k).ToString.PadLeft(2, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                                .Size = New Size(20, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(96, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '的中率
                                            LabelObj1 = New Label()
                                            strText2 = Format(HitProb, "#0.000").PadLeft(6, " ") & "%"

                                            RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                                            With LabelObj1
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                                .Size = New Size(56, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(114, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            'オッズ
                                            LabelObj1 = New Label()
                                            strText2 = Format(MyOdds(AiteNo(i), JikuUmaNo(j), AiteNo(k)) / 10, "##0.0").PadLeft(8, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                                            With LabelObj1
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                                .Size = New Size(56, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(170, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '期待値
                                            LabelObj1 = New Label()
                                            strText2 = Format(HitExp, "##0.00").PadLeft(6, " ")

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                                .Size = New Size(52, 16)
                                                .AutoSize = False
                                                .Text = strText2
                                                .Location = New Point(216, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                            '馬券お勧め度
                                            LabelObj1 = New Label()
                                            strText2 = RecomType2

                                            RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                            With LabelObj1
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                                                .Size = New Size(48, 16)
                                                .AutoSize = True
                                                .Text = strText2
                                                .Location = New Point(278, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj1)

                                        End If
                                    Next k
                                End If
                            Next i

                            ' Blank row, then the 3着流し section follows within the same pass.
                            WSlct = WSlct + 2

                            ' The third-place section uses its own label variable and string
                            ' names, but the header, partner list and column positions match the
                            ' other two sections.
                            Dim LabelObj3 As Label      '単勝項目タイトル
                            LabelObj3 = New Label()
                            Dim strText3 As String = "■３連単・３着流し"
                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                            With LabelObj3
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Location = New Point(4, WSlct * Kankaku2 - 10)
                                .Text = strText3
                            End With
                            Panel1.Controls.Add(LabelObj3)


                            '馬番号
                            LabelObj3 = New Label()
                            Dim strText31 As String = JikuUmaNo(j).ToString().PadLeft(2, " ")
                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                            With LabelObj3
                                .Size = New Size(24, 18)
                                .AutoSize = False
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Text = strText31
                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                .Location = New Point(4 + (16 * Kankaku), WSlct * Kankaku2 - 10)
                            End With
                            Panel1.Controls.Add(LabelObj3)

                            '四角部分のラベル生成3
                            LabelObj3 = New Label()
                            Dim strText34 As String = Mid(JikuUmaName(j), 1, 9).PadRight(9, "　") & " お勧め度: " & Recommend(j).PadRight(5, "　") & "    狙い筋：" & HotOrNot(j)
                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                            With LabelObj3
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Text = strText34
                                .BorderStyle = Windows.Forms.BorderStyle.None
                                .Location = New Point(4 + ((16 + 3) * Kankaku), WSlct * Kankaku2 - 10)
                            End With
                            Panel1.Controls.Add(LabelObj3)

                            WSlct = WSlct + 1

                            '点数ラベル生成3
                            LabelObj3 = New Label()
                            Dim StrText35 As String = "単勝勝率:" & Format((Prob(JikuUmaNo(j))), "#0.0").PadLeft(5, " ") & "%" & Space(6) &
                        "単勝期待値:" & Format(Exp(JikuUmaNo(j)), "#0.00").PadLeft(5, " ") & Space(6) &
                        "回収指数複:" & ExpIndex(JikuUmaNo(j)).ToString.PadLeft(3, " ") & Space(6) &
                        "回収指数単:" & ExpIndexWin(JikuUmaNo(j)).ToString.PadLeft(3, " ")

                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                            With LabelObj3
                                .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                                .Text = StrText35
                                .Location = New Point(16, WSlct * Kankaku2 - 7)
                            End With
                            Panel1.Controls.Add(LabelObj3)

                            WSlct = WSlct + 1

                            LabelObj3 = New Label()
                            Dim strText32 As String = "相手:"

                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                            With LabelObj3
                                .Text = strText32
                                .Location = New Point(24, WSlct * Kankaku2 - 4)
                            End With
                            Panel1.Controls.Add(LabelObj3)

                            '相手馬番
                            For i = 1 To AiteNum
                                If JikuUmaNo(j) = AiteNo(i) Then '同じ場合、スキップする
                                Else
                                    LabelObj3 = New Label()
                                    Dim strText322 As String = AiteNo(i).ToString().PadLeft(2, " ")

                                    RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                    With LabelObj3
                                        .Size = New Size(20, 16)
                                        .AutoSize = False
                                        .Text = strText322
                                        .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                        .Location = New Point(56, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj3)

                                    '相手馬名
                                    LabelObj3 = New Label()
                                    Dim strText33 As String = Mid(AiteName(i), 1, 9).PadRight(9, "　")

                                    RegularObj(LabelObj3)                '個々のオブジェクドの個別処理
                                    With LabelObj3
                                        .TextAlign = ContentAlignment.MiddleLeft
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText33
                                        .Location = New Point(76, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj3)

                                    '単勝的中率
                                    LabelObj3 = New Label()
                                    Dim StrText321 As String = "単勝勝率:" & Format(Prob(AiteNo(i)), "#0.0").PadLeft(5, " ") & "%"

                                    RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                    With LabelObj3
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = StrText321
                                        .Location = New Point(186, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj3)

                                    '単勝期待値
                                    LabelObj3 = New Label()
                                    StrText321 = "単勝期待値:" & Format(Exp(AiteNo(i)), "#0.00").PadLeft(5, " ")

                                    RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                    With LabelObj3
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = StrText321
                                        .Location = New Point(296, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj3)

                                    '複勝回転効率
                                    LabelObj3 = New Label()
                                    StrText321 = "回収指数複:" & ExpIndex(AiteNo(i)).ToString.PadLeft(3, " ")

                                    RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                    With LabelObj3
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = StrText321
                                        .Location = New Point(406, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj3)

                                    '単勝回転効率
                                    LabelObj3 = New Label()
                                    Dim strText326 As String = "回収指数単:" & ExpIndexWin(AiteNo(i)).ToString.PadLeft(3, " ")

                                    RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                    With LabelObj3
                                        .Size = New Size(ColumnWidth * 10, 16)
                                        .AutoSize = False
                                        .Text = strText326
                                        .Location = New Point(516, WSlct * Kankaku2 - 4)
                                    End With
                                    Panel1.Controls.Add(LabelObj3)

                                    WSlct = WSlct + 1
                                    TanSlct = TanSlct + 1
                                End If
                            Next i

                            '項目タイトル
                            LabelObj3 = New Label()
                            Dim strText36 As String = "３連単の組み合せ" & Space(5) & "的中率" & Space(6) & "オッズ" & Space(3) & "期待値" & Space(3) & "馬券お勧め度"

                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                            With LabelObj3
                                .Text = strText36
                                .Location = New Point(24, WSlct * Kankaku2 - 3)
                            End With
                            Panel1.Controls.Add(LabelObj3)

                            For i = 1 To AiteNum
                                If JikuUmaNo(j) = AiteNo(i) Then '軸と同じ場合、スキップする
                                Else
                                    For k = 1 To AiteNum
                                        If (AiteNo(i) <> AiteNo(k)) And (JikuUmaNo(j) <> AiteNo(k)) Then    '全て異なる場合条件設定はあり

                                            WSlct = WSlct + 1
                                            ' Key in third place, again with HitProbM and MyOdds
                                            ' in the same order.
                                            HitProb = HitProbM(Prob(AiteNo(i)), Prob(AiteNo(k)), Prob(JikuUmaNo(j)))
                                            RecomType2 = HitRecommendM(Recommend(j), Recommend2(i), Recommend2(k))
                                            ' Example: key 5 with partners 2 and 9 reads MyOdds(2,
                                            ' 9, 5) and prints 2 → 9 → 5. Across the three
                                            ' sections the key takes first, second and third place
                                            ' in turn.
                                            HitExp = MyOdds(AiteNo(i), AiteNo(k), JikuUmaNo(j)) / 10 * (HitProb / 100)     '期待値計算

                                            '馬番
                                            LabelObj3 = New Label()
                                            Dim strText321 As String = AiteNo(i).ToString.PadLeft(2, " ")

                                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                            With LabelObj3
                                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                                .Size = New Size(20, 16)
                                                .AutoSize = False
                                                .Text = strText321
                                                .Location = New Point(24, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj3)

                                            '▶記号
                                            LabelObj3 = New Label()
                                            strText321 = "→"

                                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                            With LabelObj3
                                                .Size = New Size(16, 16)
                                                .AutoSize = False
                                                .Text = strText321
                                                .Location = New Point(44, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj3)

                                            '相手馬番I
                                            LabelObj3 = New Label()
                                            Dim strText3211 As String = AiteNo(k).ToString.PadLeft(2, " ")

                                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                            With LabelObj3
                                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                                .Size = New Size(20, 16)
                                                .AutoSize = False
                                                .Text = strText3211
                                                .Location = New Point(60, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj3)

                                            '▶記号
                                            LabelObj3 = New Label()
                                            strText321 = "→"

                                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                            With LabelObj3
                                                .Size = New Size(16, 16)
                                                .AutoSize = False
                                                .Text = strText321
                                                .Location = New Point(80, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj3)

                                            '相手馬番II
                                            LabelObj3 = New Label()
                                            Dim strText3322 As String = JikuUmaNo(j).ToString.PadLeft(2, " ")

                                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                            With LabelObj3
                                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                                .Size = New Size(20, 16)
                                                .AutoSize = False
                                                .Text = strText3322
                                                .Location = New Point(96, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj3)

                                            '的中率
                                            LabelObj3 = New Label()
                                            Dim strText326 As String = Format(HitProb, "#0.000").PadLeft(6, " ") & "%"

                                            RegularObj(LabelObj3)                '個々のオブジェクドの個別処理
                                            With LabelObj3
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                                .Size = New Size(56, 16)
                                                .AutoSize = False
                                                .Text = strText326
                                                .Location = New Point(114, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj3)

                                            'オッズ
                                            LabelObj3 = New Label()
                                            Dim strText3263 As String = Format(MyOdds(AiteNo(i), AiteNo(k), JikuUmaNo(j)) / 10, "##0.0").PadLeft(8, " ")

                                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                            With LabelObj3
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                                .Size = New Size(56, 16)
                                                .AutoSize = False
                                                .Text = strText3263
                                                .Location = New Point(170, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj3)

                                            '期待値
                                            LabelObj3 = New Label()
                                            Dim strText63 As String = Format(HitExp, "##0.00").PadLeft(6, " ")

                                            RegularObj(LabelObj3)                '個々のオブジェクト
                                            With LabelObj3
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                                .Size = New Size(52, 16)
                                                .AutoSize = False
                                                .Text = strText63
                                                .Location = New Point(216, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj3)

                                            '馬券お勧め度
                                            LabelObj3 = New Label()
                                            Dim strText631 As String = RecomType2

                                            RegularObj(LabelObj3)                '個々のオブジェクトの個別処理
                                            With LabelObj3
                                                .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                                                .Size = New Size(48, 16)
                                                .AutoSize = True
                                                .Text = strText631
                                                .Location = New Point(278, WSlct * Kankaku2 - 3)
                                            End With
                                            Panel1.Controls.Add(LabelObj3)

                                        End If
                                    Next k
                                End If
                            Next i

                            ' No TanSlct check follows this section, so the next key's block
                            ' simply starts two rows lower.
                            WSlct = WSlct + 2
                        End If
                    Next HukuSlct
                Next j
            Else
                ' Trio layout with one block per key in reader order. TanHuku is not consulted
                ' here, so every key gets exactly one section whatever its two indexes are.
                For j = 1 To JikuNum   '軸馬の数

                    Dim LabelObj1 As Label      '単勝項目タイトル
                    LabelObj1 = New Label()
                    ' Trio layout: one block per key, with the key and two partners in any order.
                    Dim strText As String = "■３連複・軸馬"
                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                    With LabelObj1
                        .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                        .Location = New Point(4, WSlct * Kankaku2 - 10)
                        .Text = strText
                    End With
                    Panel1.Controls.Add(LabelObj1)

                    '馬番号
                    LabelObj1 = New Label()
                    Dim strText1 As String = JikuUmaNo(j).ToString().PadLeft(2, " ")
                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                    With LabelObj1
                        .Size = New Size(24, 18)
                        .AutoSize = False
                        .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                        .Text = strText1
                        .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                        .Location = New Point(4 + (16 * Kankaku), WSlct * Kankaku2 - 10)
                    End With
                    Panel1.Controls.Add(LabelObj1)

                    '四角部分のラベル生成1
                    LabelObj1 = New Label()
                    strText = Mid(JikuUmaName(j), 1, 9).PadRight(9, "　") & " お勧め度: " & Recommend(j).PadRight(5, "　") & "  狙い筋：" & HotOrNot(j)

                    RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                    With LabelObj1
                        .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                        .Text = strText
                        .BorderStyle = Windows.Forms.BorderStyle.None
                        .Location = New Point(4 + ((16 + 3) * Kankaku), WSlct * Kankaku2 - 10)
                    End With
                    Panel1.Controls.Add(LabelObj1)

                    WSlct = WSlct + 1

                    '点数ラベル生成
                    LabelObj1 = New Label()
                    strText = "単勝勝率:" & Format((Prob(JikuUmaNo(j))), "#0.0").PadLeft(5, " ") & "%" & Space(6) &
                    "単勝期待値:" & Format(Exp(JikuUmaNo(j)), "#0.00").PadLeft(5, " ") & Space(6) &
                    "回収指数複:" & ExpIndex(JikuUmaNo(j)).ToString.PadLeft(3, " ") & Space(6) &
                    "回収指数単:" & ExpIndexWin(JikuUmaNo(j)).ToString.PadLeft(3, " ")

                    RegularObj(LabelObj1)    '個々のオブジェクトの個別処理
                    With LabelObj1
                        .Font = New System.Drawing.Font("MS UI Gothic", 11, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                        .Text = strText
                        .Location = New Point(16, WSlct * Kankaku2 - 7)
                    End With
                    Panel1.Controls.Add(LabelObj1)

                    WSlct = WSlct + 1

                    LabelObj1 = New Label()
                    strText = "相手:"

                    RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                    With LabelObj1
                        .Text = strText
                        .Location = New Point(24, WSlct * Kankaku2 - 4)
                    End With
                    Panel1.Controls.Add(LabelObj1)

                    '相手馬番
                    For i = 1 To AiteNum
                        If JikuUmaNo(j) = AiteNo(i) Then '同じ場合、スキップする
                        Else
                            LabelObj1 = New Label()
                            Dim strText2 As String = AiteNo(i).ToString().PadLeft(2, " ")

                            RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                            With LabelObj1
                                .Size = New Size(20, 16)
                                .AutoSize = False
                                .Text = strText2
                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                .Location = New Point(56, WSlct * Kankaku2 - 4)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            '相手馬名
                            LabelObj1 = New Label()
                            strText2 = Mid(AiteName(i), 1, 9).PadRight(9, "　")

                            RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                            With LabelObj1
                                .TextAlign = ContentAlignment.MiddleLeft
                                .Size = New Size(ColumnWidth * 10, 16)
                                .AutoSize = False
                                .Text = strText2
                                .Location = New Point(76, WSlct * Kankaku2 - 4)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            '単勝的中率
                            LabelObj1 = New Label()
                            strText2 = "単勝勝率:" & Format(Prob(AiteNo(i)), "#0.0").PadLeft(5, " ") & "%"

                            RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                            With LabelObj1
                                .Size = New Size(ColumnWidth * 10, 16)
                                .AutoSize = False
                                .Text = strText2
                                .Location = New Point(186, WSlct * Kankaku2 - 4)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            '単勝期待値
                            LabelObj1 = New Label()
                            strText2 = "単勝期待値:" & Format(Exp(AiteNo(i)), "#0.00").PadLeft(5, " ")

                            RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                            With LabelObj1
                                .Size = New Size(ColumnWidth * 10, 16)
                                .AutoSize = False
                                .Text = strText2
                                .Location = New Point(296, WSlct * Kankaku2 - 4)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            '複勝回転効率
                            LabelObj1 = New Label()
                            strText2 = "回収指数複:" & ExpIndex(AiteNo(i)).ToString.PadLeft(3, " ")

                            RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                            With LabelObj1
                                .Size = New Size(ColumnWidth * 10, 16)
                                .AutoSize = False
                                .Text = strText2
                                .Location = New Point(406, WSlct * Kankaku2 - 4)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            '単勝回転効率
                            LabelObj1 = New Label()
                            strText2 = "回収指数単:" & ExpIndexWin(AiteNo(i)).ToString.PadLeft(3, " ")

                            RegularObj(LabelObj1)                '個々のオブジェクドの個別処理
                            With LabelObj1
                                .Size = New Size(ColumnWidth * 10, 16)
                                .AutoSize = False
                                .Text = strText2
                                .Location = New Point(516, WSlct * Kankaku2 - 4)
                            End With
                            Panel1.Controls.Add(LabelObj1)

                            WSlct = WSlct + 1
                            ' TanSlct keeps counting across keys. The check after each block
                            ' therefore compares the total so far, not this key's count.
                            TanSlct = TanSlct + 1

                        End If
                    Next i

                    '項目タイトル
                    LabelObj1 = New Label()
                    strText = "３連複の組み合せ" & Space(5) & "的中率" & Space(5) & "オッズ" & Space(3) & "期待値" & Space(3) & "馬券お勧め度"

                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                    With LabelObj1
                        .Text = strText
                        .Location = New Point(24, WSlct * Kankaku2 - 3)
                    End With
                    Panel1.Controls.Add(LabelObj1)


                    ' k starts at i + 1, so each unordered pair of partners appears once. Five
                    ' partners that exclude the key give 10 rows, against 20 per trifecta section.
                    For i = 1 To AiteNum - 1
                        If JikuUmaNo(j) = AiteNo(i) Then '軸と同じ場合、スキップする
                        Else
                            For k = i + 1 To AiteNum
                                ' Example: partners 3, 5 and 8 with key 5 give one row. For i = 1,
                                ' k = 2 is the key and is skipped, and k = 3 gives 3-5-8 through
                                ' branch ③. i = 2 is the key itself, and the loop stops at AiteNum
                                ' - 1 = 2.
                                If (AiteNo(i) <> AiteNo(k)) And (JikuUmaNo(j) <> AiteNo(k)) Then    '全て異なる場合条件設定はあり
                                    WSlct = WSlct + 1
                                    ' A trio hits in any finishing order, so HitProb sums HitProbM
                                    ' over all six orders of the three horses. Each term uses the
                                    ' same positional argument order as the trifecta sections.
                                    HitProb = HitProbM(Prob(JikuUmaNo(j)), Prob(AiteNo(i)), Prob(AiteNo(k))) + HitProbM(Prob(JikuUmaNo(j)), Prob(AiteNo(k)), Prob(AiteNo(i))) +
                                HitProbM(Prob(AiteNo(i)), Prob(JikuUmaNo(j)), Prob(AiteNo(k))) + HitProbM(Prob(AiteNo(i)), Prob(AiteNo(k)), Prob(JikuUmaNo(j))) +
                                HitProbM(Prob(AiteNo(k)), Prob(JikuUmaNo(j)), Prob(AiteNo(i))) + HitProbM(Prob(AiteNo(k)), Prob(AiteNo(i)), Prob(JikuUmaNo(j)))
                                    RecomType2 = HitRecommendM(Recommend(j), Recommend2(i), Recommend2(k))
                                    Dim strText2 As String
                                    ' MyOdds is read here with the three horse numbers in
                                    ' ascending order, and the six branches pick that order for
                                    ' both the lookup and the printed row. The loops ensure all
                                    ' three numbers differ, so exactly one branch runs. Example:
                                    ' key 7, AiteNo(i) 12 and AiteNo(k) 3 match ⑤ and read
                                    ' MyOdds(3, 7, 12).
                                    If (JikuUmaNo(j) < AiteNo(i)) And (AiteNo(i) < AiteNo(k)) Then  '①JikuUma<Ai<Ak
                                        ' Branch ① needs key < AiteNo(i) < AiteNo(k). Key 2 with
                                        ' partners 4 and 9 reads MyOdds(2, 4, 9) and prints 2-4-9.
                                        AllOdds = MyOdds(JikuUmaNo(j), AiteNo(i), AiteNo(k)) / 10    '的中した時の配当
                                        ' AllOdds already holds MyOdds / 10, so this matches the
                                        ' trifecta formula. Example: AllOdds 45.6 and HitProb 3
                                        ' give 45.6 × 3 / 100 = 1.368.
                                        HitExp = AllOdds * HitProb / 100     '期待値計算

                                        '馬番
                                        LabelObj1 = New Label()
                                        strText2 = JikuUmaNo(j).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(24, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        ' A hyphen replaces the arrows, because these three
                                        ' numbers are shown in ascending order rather than as a
                                        ' finishing order.
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(44, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番I
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(i).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(60, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(80, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番II
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(k).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(96, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                    ElseIf (JikuUmaNo(j) < AiteNo(k)) And (AiteNo(k) < AiteNo(i)) Then  '②JikuUma<Ak<Ai
                                        ' Branch ② covers key 2 with AiteNo(i) 9 and AiteNo(k) 4.
                                        ' It reads the same MyOdds(2, 4, 9) as the ① example, so
                                        ' both slot orders reach one ticket.
                                        AllOdds = MyOdds(JikuUmaNo(j), AiteNo(k), AiteNo(i)) / 10    '的中した時の配当
                                        HitExp = AllOdds * HitProb / 100     '期待値計算

                                        '馬番
                                        LabelObj1 = New Label()
                                        strText2 = JikuUmaNo(j).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(24, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(44, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番I
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(k).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(60, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(80, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番II
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(i).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(96, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                    ElseIf (AiteNo(i) < JikuUmaNo(j)) And (JikuUmaNo(j) < AiteNo(k)) Then  '③Ai<JikuUma<Ak
                                        ' Branch ③: key 5 between AiteNo(i) 3 and AiteNo(k) 8
                                        ' reads MyOdds(3, 5, 8) and prints the key in the middle
                                        ' box.
                                        AllOdds = MyOdds(AiteNo(i), JikuUmaNo(j), AiteNo(k)) / 10    '的中した時の配当
                                        HitExp = AllOdds * HitProb / 100     '期待値計算

                                        '馬番
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(i).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(24, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(44, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番I
                                        LabelObj1 = New Label()
                                        strText2 = JikuUmaNo(j).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(60, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(80, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番II
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(k).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(96, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)
                                    ElseIf (AiteNo(i) < AiteNo(k)) And (AiteNo(k) < JikuUmaNo(j)) Then  '④Ai<Ak<JikuUma
                                        ' Branch ④: key 9 with AiteNo(i) 3 and AiteNo(k) 6 reads
                                        ' MyOdds(3, 6, 9) and prints the key last.
                                        AllOdds = MyOdds(AiteNo(i), AiteNo(k), JikuUmaNo(j)) / 10    '的中した時の配当
                                        HitExp = AllOdds * HitProb / 100     '期待値計算

                                        '馬番
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(i).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(24, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(44, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番I
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(k).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(60, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(80, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番II
                                        LabelObj1 = New Label()
                                        strText2 = JikuUmaNo(j).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(96, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)
                                    ElseIf (AiteNo(k) < JikuUmaNo(j)) And (JikuUmaNo(j) < AiteNo(i)) Then  '⑤Ak<JikuUma<Ai
                                        AllOdds = MyOdds(AiteNo(k), JikuUmaNo(j), AiteNo(i)) / 10    '的中した時の配当
                                        HitExp = AllOdds * HitProb / 100     '期待値計算
                                        '馬番
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(k).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(24, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(44, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番I
                                        LabelObj1 = New Label()
                                        strText2 = JikuUmaNo(j).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(60, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(80, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番II
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(i).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(96, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)
                                    ElseIf (AiteNo(k) < AiteNo(i)) And (AiteNo(i) < JikuUmaNo(j)) Then  '⑥Ak<Ai<JikuUma
                                        ' Branch ⑥: key 9 with AiteNo(i) 6 and AiteNo(k) 3 reads
                                        ' MyOdds(3, 6, 9), the same ticket as the ④ example.
                                        AllOdds = MyOdds(AiteNo(k), AiteNo(i), JikuUmaNo(j)) / 10    '的中した時の配当
                                        HitExp = AllOdds * HitProb / 100     '期待値計算
                                        '馬番
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(k).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(24, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(44, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番I
                                        LabelObj1 = New Label()
                                        strText2 = AiteNo(i).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(60, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '▶記号
                                        LabelObj1 = New Label()
                                        strText2 = "-"
                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .Size = New Size(16, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(80, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)

                                        '相手馬番II
                                        LabelObj1 = New Label()
                                        strText2 = JikuUmaNo(j).ToString.PadLeft(2, " ")

                                        RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                        With LabelObj1
                                            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                            .Size = New Size(20, 16)
                                            .AutoSize = False
                                            .Text = strText2
                                            .Location = New Point(96, WSlct * Kankaku2 - 3)
                                        End With
                                        Panel1.Controls.Add(LabelObj1)
                                    End If

                                    '的中率
                                    LabelObj1 = New Label()
                                    strText2 = Format(HitProb, "#0.000").PadLeft(6, " ") & "%"

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                        .Size = New Size(56, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(114, WSlct * Kankaku2 - 3)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    'オッズ
                                    LabelObj1 = New Label()
                                    ' AllOdds was set by whichever ascending-order branch ran for
                                    ' this row.
                                    strText2 = Format(AllOdds, "##0.0").PadLeft(8, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                        .Size = New Size(48, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(170, WSlct * Kankaku2 - 3)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '期待値
                                    LabelObj1 = New Label()
                                    strText2 = Format(HitExp, "##0.00").PadLeft(6, " ")

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                                        .Size = New Size(48, 16)
                                        .AutoSize = False
                                        .Text = strText2
                                        .Location = New Point(216, WSlct * Kankaku2 - 3)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                    '馬券お勧め度
                                    LabelObj1 = New Label()
                                    strText2 = RecomType2

                                    RegularObj(LabelObj1)                '個々のオブジェクトの個別処理
                                    With LabelObj1
                                        .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                                        .Size = New Size(48, 16)
                                        .AutoSize = True
                                        .Text = strText2
                                        .Location = New Point(278, WSlct * Kankaku2 - 3)
                                    End With
                                    Panel1.Controls.Add(LabelObj1)

                                End If
                            Next k
                        End If
                    Next i

                    ' The no-tickets check follows each key's block. Because TanSlct only grows,
                    ' only the first key's block can fail it, and the label is then placed over
                    ' the top of what was drawn.
                    WSlct = WSlct + 2
                    '2014.02.04以下追記
                    If TanSlct < 2 Then '最終行の場合 
                        Dim LabelObjK As Label      '単勝項目タイトル
                        LabelObjK = New Label()
                        strText = "推奨する馬券はありません。"

                        With LabelObjK
                            .Size = New System.Drawing.Size(200, 16)
                            .BorderStyle = Windows.Forms.BorderStyle.None
                            .BackColor = Color.WhiteSmoke
                            .Location = New Point(4, 4)
                            .Text = strText
                            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                        End With
                        Panel1.Controls.Add(LabelObjK)

                        Exit Sub
                    End If
                    '2014.02.04以上追記
                Next j
            End If
            ' Reached only when the layout finishes without an early exit.
            Cursor.Current = Cursors.Default 'カーソルををデフォルトに戻す

            ' Replaces the last Reading Data count only when the layout completes. Every early
            ' exit and the Catch path leave the count showing.
            MyExplainText.text = "Ready!"

        Catch ex As Exception
            ' Inside a Catch, Err reflects the caught exception, so Err.Description holds the
            ' message of ex.
            MsgBox(Err.Description)
            ' Both message boxes are modal, so the connections below are closed only after the
            ' user has dismissed them.
            MsgBox("IkkakuSenkinM Error!")
            ' Close does nothing on a connection that is already closed. These calls therefore
            ' work whether the exception came while a connection was open or between passes.
            If cnn IsNot Nothing Then cnn.Close()
            If cnn2 IsNot Nothing Then cnn2.Close()
        End Try

    End Sub
End Class
