' Computes per-horse win probabilities for a race from normal-distribution ability parameters, and
' turns stored probability, expectation and recovery-index values into rank tables, all in
' HTExpectation.MDB under MyPath. KAKURITUL reads means and spreads from ExpBaseAblLST, integrates
' numerically, and inserts one row per horse into Probability01. OrderM and ExpIndexOrderM build
' ranks by selection: they rescan a source table once per rank, take the best entry not yet
' ranked, and insert it with its rank number. Each function returns True only after all its
' inserts finish. On any exception it shows a message box, closes whatever is open and returns
' False.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.OleDb
Module ProbExpectCal
    ''' <summary>
    ''' For each horse number 1..TOUSUU of RACE, estimates the chance that its normally distributed
    ''' value falls below every other horse's value. It then inserts that chance, or 0 for a
    ''' cancelled horse, into Probability01.
    ''' </summary>
    Public Function KAKURITUL(ByVal RACE As String, _
                              ByVal TOUSUU As Integer) As Boolean
        Dim ConnectionCL1 As OleDbConnection = Nothing
        Dim ConnectionOU As OleDbConnection = Nothing
        Dim BaseAblReader As OleDbDataReader = Nothing  'リーダー
        Try

            ' Step width of both numeric integrations, not a spread; the per-horse spreads live in
            ' StAblLst.
            Const SIGMA = 0.01
            ' Indexed by horse number, with slot 0 unused by the loops. An HNO or TOUSUU above 20
            ' raises an index error, which lands in the Catch and returns False.
            Dim StAblLst(20), BaseAblLst(20) As Single
            Dim BLN(20) As Long
            Dim CancelFlg(20) As Integer
            Dim WinProb As Single
            Dim ProbResult As Single      '登録する勝率

            Dim i As Integer
            Dim j As Integer
            Dim W1 As Single
            Dim Wsigma As Single
            Dim Wx As Single
            Dim NoW As Single
            Dim WNo As Single
            Dim SIGMA2 As Single
            Dim EX As Single
            Dim Probability As Single
            Dim ACCUM As Single

            Dim CmdSim1 As OleDbCommand
            Dim AppdSQL As String

            Dim BaseAblCmd As OleDbCommand        'コマンド
            Dim SQL As String                     'SQL文

            KAKURITUL = False
            ConnectionCL1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                              & "Data Source=" & MyPath & "\HTExpectation.MDB")

            '能力計算結果格納テーブル

            ConnectionOU = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                               & "Data Source=" & MyPath & "\HTExpectation.MDB")
            SQL = "SELECT * From ExpBaseAblLST Order By Race;"


            ' Open BaseAblParamTable.
            BaseAblCmd = ConnectionCL1.CreateCommand()
            BaseAblCmd.CommandText = SQL
            ConnectionCL1.Open()

            ' Create BaseAblListTableReader using Command.ExecuteReader

            BaseAblReader = BaseAblCmd.ExecuteReader()

            ' Defaults for horses with no row for this race are mean 1 and spread 0.013. Their BLN
            ' and CancelFlg stay 0, so they are still scored and inserted with BLN 0.
            For j = 1 To TOUSUU

                StAblLst(j) = 0.013
                BaseAblLst(j) = 1

            Next

            ' The query returns every race, so rows are filtered here by RACE. A later row with
            ' the same HNO overwrites an earlier one.
            Do While (BaseAblReader.Read())

                If RACE = BaseAblReader("RACE") Then

                    StAblLst(CInt(BaseAblReader("HNO"))) = BaseAblReader("StAblLst")
                    BaseAblLst(CInt(BaseAblReader("HNO"))) = BaseAblReader("BaseAbl2Lst")
                    BLN(CInt(BaseAblReader("HNO"))) = BaseAblReader("BLN")
                    CancelFlg(CInt(BaseAblReader("HNO"))) = BaseAblReader("CancelFlg")

                    ' Clamps the spread into [0.01, 0.015], judged on the stored value: 0.005
                    ' becomes 0.01, 0.02 becomes 0.015, and 0.012 stays. The lower bound keeps
                    ' every spread at least as wide as the 0.01 grid step.
                    If BaseAblReader("StAblLst") < 0.01 Then

                        StAblLst(CInt(BaseAblReader("HNO"))) = 0.01

                    ElseIf BaseAblReader("StAblLst") >= 0.015 Then

                        StAblLst(CInt(BaseAblReader("HNO"))) = 0.015

                    End If

                End If

            Loop


            BaseAblReader.Close()
            ConnectionCL1.Close()

            ' For horse i, sums over grid points w in 0.9..1.1 the term density_i(w)·0.01 × the
            ' product over rivals j of P(X_j ≥ w). This approximates P(horse i is lowest). Mass
            ' outside 0.9..1.1 contributes nothing.
            For i = 1 To TOUSUU

                W1 = 0
                WinProb = 0

                ' Single-precision stepping by 0.01 gives about 21 grid points. W1 carries the
                ' running sum across them.
                For WNo = 0.9 To 1.1 Step SIGMA

                    If WNo = 0.9 Then


                        W1 = 0

                    End If


                    ' NoW/ACCUM hold the running product over j, starting at 1 so that an empty
                    ' product is 1.
                    NoW = 1
                    ACCUM = 0

                    For j = 1 To TOUSUU

                        Wsigma = 0

                        ' Riemann sum of horse j's normal density from WNo up to about 1.11,
                        ' approximating P(X_j ≥ WNo). With spread 0.013 the peak density is
                        ' 1/(2.5066·0.013) ≈ 30.7, so each step near the mean adds about 0.307.
                        For Wx = WNo To 1.11 Step SIGMA

                            SIGMA2 = 1 / (Math.Sqrt(2 * 3.14159) * StAblLst(j))
                            EX = 2.7182818 ^ (-1 * (((Wx - BaseAblLst(j)) ^ 2) / (2 * (StAblLst(j) ^ 2))))
                            Probability = SIGMA2 * EX * SIGMA + Wsigma
                            Wsigma = Probability

                        Next

                        ' Forces the horse's own factor to 1, so the product covers only its
                        ' rivals.
                        If j = i Then

                            Wsigma = 1

                        End If

                        ACCUM = NoW * Wsigma

                        NoW = ACCUM

                    Next


                    ' Density of horse i at WNo, times the step. With TOUSUU = 1 the product is 1,
                    ' so the result is just the integral of its own density, about 1 when its mean
                    ' lies well inside 0.9..1.1.
                    SIGMA2 = 1 / (Math.Sqrt(2 * 3.14159) * StAblLst(i))
                    EX = 2.7182818 ^ (-1 * (((WNo - BaseAblLst(i)) ^ 2) / (2 * (StAblLst(i) ^ 2))))
                    Probability = ACCUM * SIGMA * SIGMA2 * EX

                    WinProb = Probability + W1
                    W1 = WinProb

                Next

                ' A horse with a nonzero CancelFlg still gets a row, but with probability 0.
                If CancelFlg(i) = 0 Then

                    ProbResult = W1

                ElseIf CancelFlg(i) <> 0 Then

                    ProbResult = 0

                End If


                ' OleDb binds ? placeholders by position, so the AddWithValue order must match the
                ' column list; the @ names are not used for matching. All values are passed as
                ' strings.
                AppdSQL = "INSERT INTO Probability01(RACE,BLN,HNO,Probability) " _
                         & "VALUES (?,?,?,?)"

                CmdSim1 = New OleDbCommand(AppdSQL, ConnectionOU)
                CmdSim1.Parameters.AddWithValue("@RACE", If(RACE, ""))
                CmdSim1.Parameters.AddWithValue("@BLN", CStr(BLN(i)))
                CmdSim1.Parameters.AddWithValue("@HNO", CStr(i))
                CmdSim1.Parameters.AddWithValue("@Probability", CStr(ProbResult))

                ' The output connection is opened and closed around each insert. If a later insert
                ' fails, rows already inserted for earlier horses stay in Probability01.
                ConnectionOU.Open()

                CmdSim1.ExecuteNonQuery()

                ConnectionOU.Close()

            Next

            KAKURITUL = True

            Exit Function

        Catch

            'エラーメッセージ表示
            MsgBox("勝率計算エラー(KAKURITUL)です。")
            ' Cleanup on error. The return value is still the False set at the start.
            If BaseAblReader IsNot Nothing Then BaseAblReader.Close()
            If ConnectionCL1 IsNot Nothing Then ConnectionCL1.Close()
            If ConnectionOU IsNot Nothing Then ConnectionOU.Close()

        End Try
    End Function

    ''' <summary>
    ''' Writes two rank tables for RACE, with the highest value as rank 1: ProbOrderTable from
    ''' WinProbability in ProbabilityLst, then ExpectOrderTable from Expectation in Expectation01.
    ''' Arrays are sized 28, so TOUSUU above 28 ends in the Catch.
    ''' </summary>
    Public Function OrderM(ByVal RACE As String, _
                           ByVal TOUSUU As Integer) As Boolean
        Dim ConnectionCL1 As OleDbConnection = Nothing
        Dim ConnectionOU1 As OleDbConnection = Nothing
        Dim Selection01Reader As OleDbDataReader = Nothing
        Try

            ' OrderProb/OrderExpect hold the BLN at each rank. BLNTEMP holds the BLNs already
            ' ranked in the current pass, so a horse is excluded by BLN value.
            Dim OrderExpect(28) As Long
            Dim OrderProb(28) As Long
            Dim BLNTEMP(28) As Long                  'BLNの上書き防止ワーク
            Dim PROBTEMP As Single                   '確率・期待値のワーク
            Dim BLNTMP As Long                       '馬名・血統登録番号のワーク

            Dim CmdSim1 As OleDbCommand
            Dim CmdSim2 As OleDbCommand

            Dim SQL As String
            Dim AppdSQL As String

            Dim i As Integer
            Dim COUNT As Integer

            OrderM = False

            '読込テーブル
            ConnectionCL1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                & "Data Source=" & MyPath & "\HTExpectation.MDB")
            '書込みテーブル
            ConnectionOU1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                               & "Data Source=" & MyPath & "\HTExpectation.MDB")

            '------------勝率順番付け----------------------------------------------------------------------------------------

            'ワークにゼロを入力
            For i = 1 To TOUSUU

                OrderProb(i) = 0
                BLNTEMP(i) = 0

            Next

            ConnectionCL1.Open()

            ' One full table scan per rank. For example, with A 0.3, B 0.5 and C 0.2, pass 1 picks
            ' B, pass 2 skips B and picks A, and pass 3 picks C.
            For COUNT = 1 To TOUSUU

                ' A -1 sentinel, so the first matching row with a non-negative value is always
                ' accepted.
                PROBTEMP = -1

                SQL = "SELECT * From ProbabilityLst Order By Race;"

                CmdSim1 = ConnectionCL1.CreateCommand()
                CmdSim1.CommandText = SQL

                Selection01Reader = CmdSim1.ExecuteReader()

                Do While (Selection01Reader.Read())

                    If RACE = Selection01Reader("RACE") Then

                        ' The strict comparison makes equal values go to the row read first. Order
                        ' By Race does not fix the row order within a race.
                        If PROBTEMP < Selection01Reader("WinProbability") Then

                            For i = 1 To COUNT - 1

                                ' Jumps to the label just before Loop, skipping any row whose BLN
                                ' already holds a rank.
                                If BLNTEMP(i) = Selection01Reader("BLN") Then GoTo Next_rec_s001

                            Next

                            BLNTMP = Selection01Reader("BLN")
                            PROBTEMP = Selection01Reader("WinProbability")

                        End If

                    End If
Next_rec_s001:

                Loop

                Selection01Reader.Close()

                ' Records the pass winner and adds it to the exclusion list before the next pass.
                OrderProb(COUNT) = BLNTMP
                BLNTEMP(COUNT) = BLNTMP

                AppdSQL = "INSERT INTO ProbOrderTable(RACE,BLN,ProbOrder) " _
                          & "VALUES (?,?,?)"

                CmdSim2 = New OleDbCommand(AppdSQL, ConnectionOU1)
                CmdSim2.Parameters.AddWithValue("@RACE", If(RACE, ""))
                CmdSim2.Parameters.AddWithValue("@BLN", CStr(OrderProb(COUNT)))
                CmdSim2.Parameters.AddWithValue("@ProbOrder", CStr(COUNT))

                ConnectionOU1.Open()

                CmdSim2.ExecuteNonQuery()

                ConnectionOU1.Close()

            Next

            ConnectionCL1.Close()

            '------------期待値順番付け--------------------------------------------------------------------------------------

            'ワークにゼロを入力
            For i = 1 To TOUSUU

                OrderExpect(i) = 0
                BLNTEMP(i) = 0

            Next

            ' The expectation pass repeats the same selection. BLNTEMP was just zeroed, so every
            ' horse is eligible again.
            ConnectionCL1.Open()

            For COUNT = 1 To TOUSUU

                PROBTEMP = -1

                SQL = "SELECT * From Expectation01 Order By Race;"

                CmdSim1 = ConnectionCL1.CreateCommand()
                CmdSim1.CommandText = SQL

                Selection01Reader = CmdSim1.ExecuteReader()

                Do While (Selection01Reader.Read())

                    If RACE = Selection01Reader("RACE") Then

                        If PROBTEMP < Selection01Reader("Expectation") Then

                            For i = 1 To COUNT - 1

                                If BLNTEMP(i) = Selection01Reader("BLN") Then GoTo Next_rec_s002

                            Next

                            BLNTMP = Selection01Reader("BLN")
                            PROBTEMP = Selection01Reader("Expectation")

                        End If

                    End If
Next_rec_s002:

                Loop

                Selection01Reader.Close()

                OrderExpect(COUNT) = BLNTMP
                BLNTEMP(COUNT) = BLNTMP

                AppdSQL = "INSERT INTO ExpectOrderTable(RACE,BLN,ExpectOrder) " _
                          & "VALUES (?,?,?)"

                CmdSim2 = New OleDbCommand(AppdSQL, ConnectionOU1)
                CmdSim2.Parameters.AddWithValue("@RACE", If(RACE, ""))
                CmdSim2.Parameters.AddWithValue("@BLN", CStr(OrderExpect(COUNT)))
                CmdSim2.Parameters.AddWithValue("@ExpectOrder", CStr(COUNT))

                ConnectionOU1.Open()

                CmdSim2.ExecuteNonQuery()

                ConnectionOU1.Close()

            Next

            ConnectionCL1.Close()

            OrderM = True

            Exit Function

        Catch

            'エラーメッセージ表示
            MsgBox("確率･期待値の計算エラー")
            ' Error cleanup; OrderM stays False. Rank rows inserted before the failure remain in
            ' the tables.
            If Selection01Reader IsNot Nothing Then Selection01Reader.Close()
            If ConnectionCL1 IsNot Nothing Then ConnectionCL1.Close()
            If ConnectionOU1 IsNot Nothing Then ConnectionOU1.Close()

        End Try
    End Function

    ''' <summary>
    ''' Ranks NowHnum horses for NowRace twice from ExpIndexMain: by ExpIndex into
    ''' ExpIndexOrderTable, then by ExpIndexWin into ExpIndexWinOrderTable. Both are descending,
    ''' with higher Probability breaking ties. Rows are keyed by HNO, and the HNO is written into
    ''' the BLN column.
    ''' </summary>
    Public Function ExpIndexOrderM() As Boolean
        Dim ConnectionCL1 As OleDbConnection = Nothing
        Dim ConnectionOU As OleDbConnection = Nothing
        Dim BackListReader As OleDbDataReader = Nothing
        Try

            Dim ORDER(28) As Long
            Dim ExpIndexOrder(28) As Long
            Dim SUBORDER(28) As Long
            Dim BLNTMP As Long
            Dim ExpIndex As Single
            Dim ExpIndexWin As Single
            Dim PROB As Single
            Dim SQL As String
            Dim AppdSQL As String
            Dim CmdSim1 As OleDbCommand
            Dim CmdSim2 As OleDbCommand
            Dim i As Integer
            Dim COUNT As Integer

            ' 初期化

            ExpIndexOrderM = False

            ' Run on both output tables before any ranking is done.
            CommonInitializeM("ExpIndexOrderTable")                  ' 展開データ初期化
            CommonInitializeM("ExpIndexWinOrderTable")               ' 展開データ初期化

            '読み書きテーブル

            ConnectionCL1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                & "Data Source=" & MyPath & "\HTExpectation.MDB")
            ConnectionOU = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                                                    & "Data Source=" & MyPath & "\HTExpectation.MDB")

            '-----------回収指数順位---------------------------------------------------------------------------------------------

            'ワークにゼロを入力
            For i = 1 To NowHnum

                ' ORDER holds the HNO at each rank. SUBORDER is the exclusion list of HNOs already
                ' ranked.
                ORDER(i) = 0
                SUBORDER(i) = 0

            Next

            ConnectionCL1.Open()

            For COUNT = 1 To NowHnum

                ExpIndex = -1
                PROB = -1

                ' There is no race filter, so every row in ExpIndexMain takes part in the ranking.
                SQL = "SELECT * From ExpIndexMain;"

                CmdSim1 = ConnectionCL1.CreateCommand()
                CmdSim1.CommandText = SQL

                BackListReader = CmdSim1.ExecuteReader()

                Do While (BackListReader.Read())

                    ' And binds tighter than Or, so a row wins on a larger index, or on an equal
                    ' index with larger Probability. For example, HNO 3 (1.2, 0.10) and HNO 5
                    ' (1.2, 0.25) put 5 above 3. Neither operator short-circuits, so both
                    ' comparisons are evaluated.
                    If ((ExpIndex < BackListReader("ExpIndex")) _
                        Or (ExpIndex = BackListReader("ExpIndex") _
                        And PROB < BackListReader("Probability"))) Then

                        For i = 1 To COUNT - 1

                            ' Skips a row whose HNO was already ranked in this pass.
                            If SUBORDER(i) = BackListReader("HNO") Then GoTo Next_rec_s003

                        Next

                        BLNTMP = BackListReader("HNO")
                        ExpIndex = BackListReader("ExpIndex")
                        PROB = BackListReader("Probability")

                    End If
Next_rec_s003:
                Loop

                BackListReader.Close()

                ORDER(COUNT) = BLNTMP
                SUBORDER(COUNT) = BLNTMP

                AppdSQL = "INSERT INTO ExpIndexOrderTable(RACE,BLN,ExpIndexOrder) " _
                          & "VALUES (?,?,?)"

                CmdSim2 = New OleDbCommand(AppdSQL, ConnectionOU)
                ' RACE comes from NowRace, not from the rows read.
                CmdSim2.Parameters.AddWithValue("@RACE", If(NowRace, ""))
                CmdSim2.Parameters.AddWithValue("@BLN", CStr(ORDER(COUNT)))
                CmdSim2.Parameters.AddWithValue("@ExpIndexOrder", CStr(COUNT))

                ConnectionOU.Open()

                CmdSim2.ExecuteNonQuery()

                ConnectionOU.Close()

            Next

            ConnectionCL1.Close()

            '-----------期待値Win回収指数---------------------------------------------------------------------------------------

            'ワークにゼロを入力
            For i = 1 To NowHnum

                ' Clears the exclusion list so the ExpIndexWin pass starts over with every horse.
                ExpIndexOrder(i) = 0
                SUBORDER(i) = 0

            Next

            ConnectionCL1.Open()

            For COUNT = 1 To NowHnum

                ExpIndexWin = -1
                PROB = -1

                SQL = "SELECT * From ExpIndexMain;"

                CmdSim1 = ConnectionCL1.CreateCommand()
                CmdSim1.CommandText = SQL

                BackListReader = CmdSim1.ExecuteReader()

                Do While (BackListReader.Read())

                    ' Same ordering rule as the first pass, using ExpIndexWin in place of
                    ' ExpIndex.
                    If ((ExpIndexWin < BackListReader("ExpIndexWin")) _
                        Or (ExpIndexWin = BackListReader("ExpIndexWin") _
                        And PROB < BackListReader("Probability"))) Then

                        For i = 1 To COUNT - 1

                            If SUBORDER(i) = BackListReader("HNO") Then GoTo Next_rec_s004

                        Next

                        BLNTMP = BackListReader("HNO")
                        ExpIndexWin = BackListReader("ExpIndexWin")
                        PROB = BackListReader("Probability")

                    End If
Next_rec_s004:
                Loop

                BackListReader.Close()

                ExpIndexOrder(COUNT) = BLNTMP
                SUBORDER(COUNT) = BLNTMP

                AppdSQL = "INSERT INTO ExpIndexWinOrderTable(RACE,BLN,ExpIndexWinOrder) " _
                          & "VALUES (?,?,?)"

                CmdSim2 = New OleDbCommand(AppdSQL, ConnectionOU)
                CmdSim2.Parameters.AddWithValue("@RACE", If(NowRace, ""))
                CmdSim2.Parameters.AddWithValue("@BLN", CStr(ExpIndexOrder(COUNT)))
                CmdSim2.Parameters.AddWithValue("@ExpIndexWinOrder", CStr(COUNT))

                ConnectionOU.Open()

                CmdSim2.ExecuteNonQuery()

                ConnectionOU.Close()

            Next

            ConnectionCL1.Close()

            ExpIndexOrderM = True

            Exit Function

        Catch

            'エラーメッセージ表示
            MsgBox("回収指数順位の計算エラー")
            ' A second box shows the description of the caught error.
            MsgBox(Err.Description)
            If BackListReader IsNot Nothing Then BackListReader.Close()
            If ConnectionCL1 IsNot Nothing Then ConnectionCL1.Close()
            If ConnectionOU IsNot Nothing Then ConnectionOU.Close()

        End Try
    End Function
End Module
