' Scores one entry by multiplying a base score by a chain of correction factors, each read as
' quadratic coefficients from an Access database over OleDb, and separately tallies one race's
' entries into odds and expectation bands. ExpIndexWinM and ExpIndexM run the same sequence
' against two sets of tables that differ by a "Win" suffix and by the limits placed on each
' factor. Both open one connection, run a full-table select for each factor, take the first row
' whose keys match the inputs, and evaluate C·x² + B·x + A at the bounded Expectation. The base
' step turns that value into a score near 100, each later step multiplies into it, and the result
' is held between 20 and 300. OddsBalanceM reads a different database file and hands back its nine
' counts through ByRef arguments.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.String
Imports System.Data.OleDb

''' <summary>
''' A Module, so the functions are called without an instance. Because Option Strict is off, every
''' RefDr(...) value is typed Object and is compared with the arguments and assigned into Single
''' coefficients through late-bound conversion, with no explicit casts anywhere in the file.
''' </summary>
Module ExpIndexMojule


    ''' <summary>
    ''' Same calculation as ExpIndexM, but it reads the tables ending in "Win" and keeps each factor
    ''' within 0.6–1.4 instead of 0.5–1.5. Returns 20 when MyNoData is nonzero, 0 when Expectation
    ''' is 0, and otherwise a whole number from 20 to 300. On an error it returns 20, the no-data
    ''' score.
    ''' </summary>
    Public Function ExpIndexWinM(ByVal Expectation As Single, ByVal Probability As Single, ByVal DGJ As String, ByVal TRNA As Integer, ByVal GRCD As Integer, ByVal Weather As Integer, ByVal KYORI As Long, ByVal DataNum As Single, ByVal TOUSUU As Integer, ByVal VarExp As Single, ByVal OddsA As Integer, ByVal OddsB As Integer, ByVal OddsC As Integer, ByVal OddsD As Integer, ByVal OddsE As Integer, ByVal OddsF As Integer, ByVal OddsG As Integer, ByVal OddsH As Integer, ByVal OddsI As Integer, ByVal MyNoData As Integer, ByVal MyL3FAbl As Single) As Long

        ' The path is built from MyPath at call time, and HTSource.mdb must sit in that folder or
        ' Conn.Open throws and the Catch returns 20. The connection is created outside Try because
        ' a variable declared inside Try is not visible in Finally, which closes it on every exit
        ' path.
        Dim Conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource.mdb")
        ' Declared outside Try for the same reason. It stays Nothing when an early exit or an
        ' error happens before the first ExecuteReader, which is why both closing blocks test
        ' IsNothing before touching it.
        Dim RefDr As OleDbDataReader
        ' A Long rather than a Single, so every assignment into it rounds to a whole number and
        ' the running product is rounded after the base step and after each factor. For example, a
        ' base value of 1.234 gives 123.4, which is stored as 123.
        Dim ExpIndex As Long = 0.0#

        Try

            ' These four limits bound every correction factor after the base. Both pairs hold the
            ' same values, so the four checks after each lookup act as one clamp whatever
            ' Expectation is. Giving the _NEJION pair different values would make the range depend
            ' on whether Expectation is below 1.
            Const HENSA_MAX As Single = 1.4
            Const HENSA_MIN As Single = 0.6
            Const HENSA_MAX_NEJION As Single = 1.4
            Const HENSA_MIN_NEJION As Single = 0.6
            ' Holds the value of the current quadratic. Each step overwrites it before multiplying
            ' it into ExpIndex, so no value carries over from one step to the next.
            Dim EsyoouIndex As Single
            ' The class string from RankM.shouritubunrui(Probability), matched only against
            ' ProbRank1 in the base table. Probability has no other part in the calculation.
            Dim SyouritubunruiNum As String

            ' Checked before anything touches the database. A nonzero flag skips every lookup and
            ' jumps to the Return, so the connection is never opened on this path, and it wins
            ' even when Expectation is 0.
            If MyNoData <> 0 Then
                ExpIndex = 20.0#
                GoTo ExpIndexM_End
            End If

            Dim DgjNum As Integer
            If DGJ = "芝" Then
                DgjNum = 1
            Else
                DgjNum = 2
            End If

            ' Tested before the 0.1 floor below. A zero Expectation bypasses the lookups and the
            ' final clamp to 20–300, so it is the only normal path that yields a result under 20.
            If Expectation = 0.0# Then
                ExpIndex = 0.0#
                GoTo ExpIndexM_End
            End If

            ' Bounds the x of every quadratic to 0.1–9. Negative inputs also reach here and are
            ' raised to 0.1, so only an exact zero takes the early exit above. The bounded value
            ' also decides which pair of factor limits applies.
            If Expectation > 9.0# Then Expectation = 9.0#
            If Expectation < 0.1 Then Expectation = 0.1

            ' These three keys are computed once, before the connection opens. The distance group,
            ' the VarExp rank and the MyL3FAbl group are instead recomputed inside their loops,
            ' once for each row read until a match.
            SyouritubunruiNum = RankM.shouritubunrui(Probability)
            Dim DataNumNum As Integer = DataCorrectClass.DataNumM3(DataNum)
            Dim HnumNum As Integer = DataCorrectClass.HnumM(TOUSUU)

            ' 1, 0, 0 is the neutral row. If no table row matches, the quadratic evaluates to A =
            ' 1, so a factor step leaves the score unchanged and the base step yields exactly 100.
            Dim A As Single = 1.0# 'A定数の初期化
            Dim B As Single = 0.0# 'B一次係数の初期化
            Dim C As Single = 0.0# 'C二次係数の初期化
            Dim SIKI As String

            ' Every step selects the whole table and filters in code rather than with a WHERE
            ' clause. Each table must have columns C1, B1, A1 and DGJ, plus the step's key column,
            ' or reading the row raises an exception.
            SIKI = "Select * From FunctionExpProbBaseWin"

            ' Created from Conn, so the command already runs on this connection. Every later step
            ' replaces MyCmd with a fresh command the same way.
            Dim MyCmd As OleDbCommand = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            ' Opened once, just before the first reader, and reused in order by all nineteen
            ' commands. From here on, a missing table or column throws, and the Catch returns 20
            ' instead of the partial product.
            Conn.Open()
            RefDr = MyCmd.ExecuteReader()

            ' Rows are read in whatever order the provider returns them, and the loop stops at the
            ' first row whose ProbRank1 and DGJ both equal the inputs. Later duplicate rows are
            ' never seen. VB's And does not short-circuit, so both comparisons run on every row.
            Do While RefDr.Read()
                If SyouritubunruiNum = RefDr("ProbRank1") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            ' Each reader is closed before the next ExecuteReader, so the shared connection is
            ' free for the following command.
            RefDr.Close()

            ' Worked case: C = 0.1, B = 0.2, A = 0.9 and Expectation 2 give 0.4 + 0.4 + 0.9 = 1.7.
            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            ' Unlike every later factor, the base value is not clamped, so 1.7 becomes 170. A zero
            ' or negative base stays at or below zero through all later multiplications, because
            ' the factors are positive, until the final floor raises it to 20.
            ExpIndex = EsyoouIndex * 100.0!

            'オッズ（A)の処理
            A = 1.0# 'A定数の初期化
            ' The coefficients are reset before every lookup. Without this reset, a step whose
            ' table has no matching row would reuse the previous step's row instead of the neutral
            ' 1, 0, 0.
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            ' Nine odds steps, A through I, each read their own table and match the corresponding
            ' Integer argument against DNum together with DGJ.
            SIKI = "Select * From FunctionOddsBalanceAWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI


            ' No second Conn.Open here. The reader runs on the connection the base step opened.
            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' OddsA is an Integer compared with an Object column through late binding. A DNum
                ' value that cannot convert for the comparison raises an exception and ends in the
                ' Catch.
                If OddsA = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            ' Every factor is evaluated at the same bounded Expectation as the base, so the tables
            ' differ only in the coefficients they supply for each key.
            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            ' Trace with this function's limits: a quadratic value of 1.7 is cut to 1.4, and one
            ' of 0.3 is raised to 0.6.
            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            ' For Expectation of 1 or more these two checks apply instead of the pair above;
            ' exactly 1.0 counts as the upper side.
            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ' A Single times a Long gives a Single, which is rounded back into the Long with ties
            ' going to the even neighbour. With the 170 base, a factor of 1.4 gives 238, and 0.75
            ' gives 127.5, stored as 128.
            ExpIndex = EsyoouIndex * ExpIndex


            'オッズ（Ｂ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化
            ' Same pattern as the OddsA step: reset, full select, first match on DNum and DGJ,
            ' quadratic, clamp, multiply. A change to that pattern has to be made in every step
            ' here and in ExpIndexM.
            SIKI = "Select * From FunctionOddsBalanceBWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            ' Like every lookup after the first, this reader opens on the connection left open by
            ' the base step.
            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' OddsB is compared against the same DNum column name as the other odds steps.
                ' Only the table name tells the nine odds steps apart.
                If OddsB = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A


            ' The clamp runs before the multiplication, so one step moves ExpIndex by no more than
            ' the factor limits, apart from rounding.
            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ' Trace continued: 238 from the OddsA step times a factor of 1.25 gives 297.5, stored
            ' as 298 because the tie rounds to the even neighbour.
            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｃ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceCWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' A row whose DNum matches but whose DGJ differs is skipped. Each table therefore
                ' needs rows for every DGJ value the caller passes, or the neutral factor applies
                ' for that DGJ.
                If OddsC = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            ' Closed before the OddsD command runs on the same connection.
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ' The rounding after each step means the order of the factors can shift the final
            ' score slightly, even though the exact product would not change.
            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｄ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceDWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' Only the first matching row counts. If a table holds two rows with the same DNum
                ' and DGJ, the second one has no effect.
                If OddsD = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A


            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ' Four of the odds factors are now in the product. Each is still bounded separately,
            ' so no step can exceed the upper limit even if several tables favour the same entry.
            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｅ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceEWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' The match is an equality test on the Integer argument. Values between keys are
                ' not interpolated, so an OddsE with no row of its own gets the neutral factor.
                If OddsE = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ' Five odds factors applied. With all of them at the lower limit, a base of 100 would
            ' already be down to 100 × 0.6 × 0.6 × ... ≈ 8 after rounding at each step.
            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｆ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceFWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' Same keys as the other odds tables; FunctionOddsBalanceFWin supplies the
                ' coefficients.
                If OddsF = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A


            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ' The running product can climb well above 300 or drop below 20 here; nothing limits
            ' the score until all factors are applied.
            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｇ)の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceGWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' OddsG against DNum and DGJ, first match only.
                If OddsG = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ' The OddsH step follows, then OddsI, before the remaining condition-based factors.
            ExpIndex = EsyoouIndex * ExpIndex
            'オッズ(Ｈ)の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceHWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' OddsH against DNum and DGJ; with no match the neutral row gives a factor of 1.
                If OddsH = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A


            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ExpIndex = EsyoouIndex * ExpIndex
            'オッズ（Ｉ)の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceIWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' Last of the nine odds lookups.
                If OddsI = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ' All nine odds factors are in the product. The remaining nine steps use the race and
            ' entry conditions as keys.
            ExpIndex = EsyoouIndex * ExpIndex

            'DG(データ詳細)の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            ' FunctionDGWin is keyed on DGJ alone, so its factor depends only on DGJ and
            ' Expectation.
            SIKI = "Select * From FunctionDGWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' The only lookup with a single key; the first row with the matching DGJ supplies
                ' the coefficients.
                If DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            'TRNA(トラック種別）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            ' TRNA is matched against the TRNA column as passed, with no grouping helper, so the
            ' table needs a row for each value a caller can send.
            SIKI = "Select * From FunctionTrnaWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                If TRNA = RefDr("TRNA") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            'GRCD（コースコード）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            ' GRCD is likewise compared directly, against the Grcd column.
            SIKI = "Select * From FunctionGrcdWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' As in the other steps, the GRCD comparison and the DGJ comparison both run on
                ' every row.
                If GRCD = RefDr("Grcd") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If


            ExpIndex = EsyoouIndex * ExpIndex

            '天候条件の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            ' Weather is the third directly compared key, against the Weather column.
            SIKI = "Select * From FunctionWeatherWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                If Weather = RefDr("Weather") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            '距離区分の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionKyoriKubunWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' KYORI is not grouped in advance. DataCorrectClass.KYORIM runs on every row read
                ' until a match, and its result must equal DistanceGroup.
                If DataCorrectClass.KYORIM(KYORI) = RefDr("DistanceGroup") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex
            '使用データ数の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionDataNumWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' DataNumNum, grouped through DataNumM3 before the connection opened, is matched
                ' against DataNumGroup.
                If DataNumNum = RefDr("DataNumGroup") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            '期待のバラツキランクの処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionVarExpWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' RankM.VarRankM is re-evaluated on every row, as in the distance step, and its
                ' result must equal VarRank.
                If RankM.VarRankM(VarExp) = RefDr("VarRank") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            '要素名：L3Fの処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionL3FWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' RankM.AblGroupM2 groups MyL3FAbl on each row read, for comparison with
                ' AblL3FGroup.
                If RankM.AblGroupM2(MyL3FAbl) = RefDr("AblL3FGroup") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            '頭数の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionHnumWin"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' HnumNum comes from DataCorrectClass.HnumM(TOUSUU) computed before the loops.
                ' This is the last key, and its factor is the last one multiplied in.
                If HnumNum = RefDr("Hnum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex
            ' The overall floor and ceiling apply only here, after all eighteen factors. With
            ' limits of 0.6 and 1.4, the factors alone can scale the score from about 0.0001 to
            ' about 427 times, and a product that rounded down to 0 along the way also ends at 20.
            If ExpIndex < 20.0# Then ExpIndex = 20.0#
            If ExpIndex > 300.0# Then ExpIndex = 300.0#

            ' IsNothing covers the case where no reader was ever created. The inner check avoids
            ' closing a reader that the Hnum step already closed.
            If Not IsNothing(RefDr) Then
                If Not RefDr.IsClosed Then
                    RefDr.Close()
                End If
            End If

            ' Closed here on the normal path and again in Finally. Closing an OleDbConnection that
            ' is already closed has no effect.
            Conn.Close()

' Both early exits land here with the connection never opened. Return still passes through
' Finally, which then finds a Nothing reader and an unopened connection.
ExpIndexM_End:
            Return ExpIndex

        Catch e As Exception
            ' Two message boxes appear, first the function name and then the error text. The
            ' caller receives no exception, and the value it gets back is the same 20 as a no-data
            ' entry.
            MsgBox("ExpIndexWinM-Error")
            MsgBox(Err.Description)
            ' A failed entry gets the no-data score, not the partial product.
            Return 20
        Finally

            ' Runs after every Return, including the one in Catch. This is what closes a reader
            ' left open when an exception interrupted a loop.
            If Not IsNothing(RefDr) Then
                If Not RefDr.IsClosed Then
                    RefDr.Close()
                End If
            End If

            Conn.Close()

        End Try

    End Function

    ''' <summary>
    ''' Same calculation as ExpIndexWinM, but it reads the tables without the "Win" suffix and keeps
    ''' each factor within 0.5–1.5. Returns 20 when MyNoData is nonzero, 0 when Expectation is 0,
    ''' otherwise 20 to 300, and on an error 20, the no-data score.
    ''' </summary>
    Public Function ExpIndexM(ByVal Expectation As Single, ByVal Probability As Single, ByVal DGJ As String, ByVal TRNA As Integer, ByVal GRCD As Integer, ByVal Weather As Integer, ByVal KYORI As Long, ByVal DataNum As Single, ByVal TOUSUU As Integer, ByVal VarExp As Single, ByVal OddsA As Integer, ByVal OddsB As Integer, ByVal OddsC As Integer, ByVal OddsD As Integer, ByVal OddsE As Integer, ByVal OddsF As Integer, ByVal OddsG As Integer, ByVal OddsH As Integer, ByVal OddsI As Integer, ByVal MyNoData As Integer, ByVal MyL3FAbl As Single) As Long

        ' The same HTSource.mdb under MyPath as ExpIndexWinM. Only the table names and the factor
        ' limits differ between the two functions.
        Dim Conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource.mdb")
        Dim RefDr As OleDbDataReader
        ' Same rounding rule as in ExpIndexWinM: each assignment into this Long rounds, with ties
        ' going to the even neighbour.
        Dim ExpIndex As Long = 0.0#

        Try

            ' With 0.5 and 1.5, one step can halve the score or raise it by half. Here too the
            ' pairs are equal, so the side of 1 that Expectation falls on does not change the
            ' limits.
            Const HENSA_MAX As Single = 1.5
            Const HENSA_MIN As Single = 0.5
            Const HENSA_MAX_NEJION As Single = 1.5
            Const HENSA_MIN_NEJION As Single = 0.5
            Dim EsyoouIndex As Single
            Dim SyouritubunruiNum As String

            ' Takes priority over every other input; an entry flagged here scores 20 even if
            ' Expectation is 0.
            If MyNoData <> 0 Then
                ExpIndex = 20.0#
                GoTo ExpIndex_End
            End If

            Dim DgjNum As Integer
            If DGJ = "芝" Then
                DgjNum = 1
            Else
                DgjNum = 2
            End If

            ' An exact comparison on a Single. A tiny nonzero Expectation such as 0.001 is not
            ' caught here; it is raised to 0.1 below and scored normally.
            If Expectation = 0.0# Then
                ExpIndex = 0.0#
                GoTo ExpIndex_End
            End If

            ' Example: an Expectation of 12 is evaluated as 9 in every quadratic, and 0.05 as 0.1.
            If Expectation > 9.0# Then Expectation = 9.0#
            If Expectation < 0.1 Then Expectation = 0.1

            SyouritubunruiNum = RankM.shouritubunrui(Probability)
            ' Grouping DataNum and TOUSUU here means those two lookups compare Integer results,
            ' not the raw values.
            Dim DataNumNum As Integer = DataCorrectClass.DataNumM3(DataNum)
            Dim HnumNum As Integer = DataCorrectClass.HnumM(TOUSUU)

            Dim A As Single = 1.0# 'A定数の初期化
            Dim B As Single = 0.0# 'B一次係数の初期化
            Dim C As Single = 0.0# 'C二次係数の初期化
            Dim SIKI As String

            SIKI = "Select * From FunctionExpProbBase"

            Dim MyCmd As OleDbCommand = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            ' Opened once for all nineteen readers. The early exits above never reach this line.
            Conn.Open()
            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' The string from shouritubunrui is compared with the ProbRank1 value through late
                ' binding, since the reader returns Object.
                If SyouritubunruiNum = RefDr("ProbRank1") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            ' With no matching row this is A = 1, so the base score is exactly 100.
            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            ' Only two decimal places of the base value survive the rounding: 1.2349 gives 123.49,
            ' stored as 123.
            ExpIndex = EsyoouIndex * 100.0!

            'オッズ（A)の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            ' The odds tables read here use the same columns as the Win tables: DNum, DGJ, C1, B1
            ' and A1.
            SIKI = "Select * From FunctionOddsBalanceA"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI


            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                If OddsA = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            ' Trace with this function's limits: a quadratic value of 1.7 becomes 1.5 and one of
            ' 0.3 becomes 0.5, so a base of 100 moves to 150 or 50.
            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ' The rounding after each multiplication means the result depends slightly on the
            ' order of the steps, not only on the product of the factors.
            ExpIndex = EsyoouIndex * ExpIndex


            'オッズ（Ｂ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化
            ' Each step takes a new command from Conn.CreateCommand, and the previous command is
            ' simply replaced in MyCmd.
            SIKI = "Select * From FunctionOddsBalanceB"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                If OddsB = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A


            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｃ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceC"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' OddsC is compared with DNum through late binding. A value that cannot convert
                ' for the comparison throws, and the function returns 20 from the Catch.
                If OddsC = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｄ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceD"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' If no row matches, the quadratic value is 1, which lies inside the limits, so
                ' the clamp leaves it alone.
                If OddsD = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A


            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｅ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceE"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' First match on OddsE and DGJ; the loop ends as soon as one is found.
                If OddsE = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｆ）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceF"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' OddsF against DNum and DGJ; the coefficients are read in the order C1, B1, A1.
                If OddsF = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A


            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ExpIndex = EsyoouIndex * ExpIndex

            'オッズ（Ｇ)の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceG"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' OddsG, keyed like the other odds tables.
                If OddsG = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ExpIndex = EsyoouIndex * ExpIndex
            'オッズ(Ｈ)の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceH"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' OddsH, keyed like the other odds tables.
                If OddsH = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A


            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If
            ExpIndex = EsyoouIndex * ExpIndex
            'オッズ（Ｉ)の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionOddsBalanceI"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' Last of the nine odds lookups in this function.
                If OddsI = RefDr("DNum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ' Nine odds factors are now applied. With all of them at 1.5, a base of 100 goes 150,
            ' 225, 338, 507, 760, 1140, 1710, 2565 and 3848, with ties at 337.5, 760.5 and 3847.5
            ' rounding to even.
            ExpIndex = EsyoouIndex * ExpIndex

            'DG(データ詳細)の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionDG"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' FunctionDG is matched on DGJ alone, so its factor depends only on DGJ and
                ' Expectation.
                If DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            'TRNA(トラック種別）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionTrna"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' TRNA, GRCD and Weather are matched against their columns as passed, with no
                ' grouping helper in between.
                If TRNA = RefDr("TRNA") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            'GRCD（コースコード）の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionGrcd"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' A GRCD with no row for the given DGJ gets the neutral factor of 1.
                If GRCD = RefDr("Grcd") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If


            ExpIndex = EsyoouIndex * ExpIndex

            '天候条件の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionWeather"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' The Weather value is compared as passed against the Weather column.
                If Weather = RefDr("Weather") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            '距離区分の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionKyoriKubun"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' KYORIM is called once for every row scanned, so a match far down the table runs
                ' the grouping that many times.
                If DataCorrectClass.KYORIM(KYORI) = RefDr("DistanceGroup") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex
            '使用データ数の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionDataNum"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' DataNumNum from DataNumM3 is matched against DataNumGroup.
                If DataNumNum = RefDr("DataNumGroup") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            '期待のバラツキランクの処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionVarExp"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' VarRankM(VarExp) is recomputed on every row, like KYORIM above, and must equal
                ' VarRank exactly.
                If RankM.VarRankM(VarExp) = RefDr("VarRank") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            '要素名：L3Fの処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionL3F"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' AblGroupM2 groups MyL3FAbl for comparison with AblL3FGroup.
                If RankM.AblGroupM2(MyL3FAbl) = RefDr("AblL3FGroup") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex

            '頭数の処理
            A = 1.0# 'A定数の初期化
            B = 0.0# 'B一次係数の初期化
            C = 0.0# 'C二次係数の初期化

            SIKI = "Select * From FunctionHnum"

            MyCmd = Conn.CreateCommand
            MyCmd.CommandText = SIKI

            RefDr = MyCmd.ExecuteReader()

            Do While RefDr.Read()
                ' Last factor; nothing reads the database after this loop.
                If HnumNum = RefDr("Hnum") And DGJ = RefDr("DGJ") Then
                    C = RefDr("C1")
                    B = RefDr("B1")
                    A = RefDr("A1")
                    Exit Do
                End If
            Loop
            RefDr.Close()

            EsyoouIndex = C * Expectation ^ 2 + B * Expectation + A

            If Expectation < 1.0# And EsyoouIndex < HENSA_MIN Then
                EsyoouIndex = HENSA_MIN
            End If

            If Expectation < 1.0# And EsyoouIndex > HENSA_MAX Then
                EsyoouIndex = HENSA_MAX
            End If

            If Expectation >= 1.0# And EsyoouIndex < HENSA_MIN_NEJION Then
                EsyoouIndex = HENSA_MIN_NEJION
            End If

            If Expectation >= 1.0# And EsyoouIndex > HENSA_MAX_NEJION Then
                EsyoouIndex = HENSA_MAX_NEJION
            End If

            ExpIndex = EsyoouIndex * ExpIndex
            ' Worked end: the 3848 from nine odds factors at the upper limit would be cut to 300
            ' here, and any product that rounded down to 0 is raised to 20.
            If ExpIndex < 20.0# Then ExpIndex = 20.0#
            If ExpIndex > 300.0# Then ExpIndex = 300.0#

            ' Guards against closing a reader that was never created or is already closed.
            If Not IsNothing(RefDr) Then
                If Not RefDr.IsClosed Then
                    RefDr.Close()
                End If
            End If

            Conn.Close()

' The label used by the two early exits. It sits inside Try, so Finally still runs after its
' Return.
ExpIndex_End:

            Return ExpIndex

        Catch e As Exception
            ' The first box names this function, which is the only thing that tells its error
            ' messages apart from ExpIndexWinM's.
            MsgBox("ExpIndexM-Error")
            MsgBox(Err.Description)
            ' A failed entry gets the no-data score, not the partial product.
            Return 20
        Finally

            ' Runs on every exit, including the early ones, where RefDr is still Nothing.
            If Not IsNothing(RefDr) Then
                If Not RefDr.IsClosed Then
                    RefDr.Close()
                End If
            End If

            Conn.Close()

        End Try

    End Function

#Region "「オッズバランスの確認」"

    ''' <summary>
    ''' Counts the entries of one race in LastTable by Odds band and Expectation band. The nine
    ''' tallies come back only through the ByRef Object arguments.
    ''' </summary>
    Public Function OddsBalanceM(ByVal MyRace As Object, ByRef OddsBalanceA As Object, ByRef OddsBalanceB As Object, ByRef OddsBalanceC As Object, ByRef OddsBalanceD As Object, ByRef OddsBalanceE As Object, ByRef OddsBalanceF As Object, ByRef OddsBalanceG As Object, ByRef OddsBalanceH As Object, ByRef OddsBalanceI As Object)

        ' Reads HTExpectation.MDB in the MyPath folder, a different file from the one the index
        ' functions use.
        Dim Conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
        Dim MyRefDr As OleDb.OleDbDataReader

        Try

            ' If opening fails, the counters keep whatever values the caller passed in, because
            ' they are reset only after the reader is created.
            Conn.Open()

            ' The whole table is scanned, and rows are filtered by RACE in code.
            Dim MyCmd As New OleDb.OleDbCommand("SELECT * FROM LastTable", Conn)
            MyRefDr = MyCmd.ExecuteReader()

            ' Reset to 0 before counting. As Object arguments they hold boxed Integers, and +=
            ' works on them through late binding.
            OddsBalanceA = 0
            OddsBalanceB = 0
            OddsBalanceC = 0
            OddsBalanceD = 0
            OddsBalanceE = 0
            OddsBalanceF = 0
            OddsBalanceG = 0
            OddsBalanceH = 0
            OddsBalanceI = 0

            While MyRefDr.Read()

                ' Compared through late binding; only rows whose RACE equals MyRace are counted.
                If MyRace = MyRefDr("RACE") Then

                    ' Each Odds band includes its upper edge: an Odds of exactly 2 falls in this
                    ' first band, and anything just above 2 falls in the next. Rows with Odds of 0
                    ' or less, or above 4, are counted nowhere.
                    If MyRefDr("Odds") <= 2 And MyRefDr("Odds") > 0 Then '1.0-2.0倍
                        ' In this band the Expectation cut points are 0.5, 0.7 and 1, and each
                        ' boundary value belongs to the lower bin, so exactly 0.7 adds to B. An
                        ' Expectation of 0 or less adds to nothing.
                        If MyRefDr("Expectation") <= 0.5 And MyRefDr("Expectation") > 0 Then '1.0-1.5
                            OddsBalanceA += 1
                        ElseIf MyRefDr("Expectation") <= 0.7 And MyRefDr("Expectation") > 0.5 Then '1.5-2.0
                            OddsBalanceB += 1
                        ElseIf MyRefDr("Expectation") <= 1 And MyRefDr("Expectation") > 0.7 Then '2.0-3.0
                            OddsBalanceC += 1
                        ElseIf MyRefDr("Expectation") > 1 Then '3.0
                            ' Every Expectation above 1 lands in this one open-ended bin.
                            OddsBalanceD += 1
                        End If
                    ElseIf MyRefDr("Odds") <= 4 And MyRefDr("Odds") > 2 Then '2-4倍
                        ' The second band splits at 0.3, 0.5, 0.7 and 1, giving five bins, E to I,
                        ' against four in the first band. An Expectation of exactly 0.3 counts in
                        ' E.
                        If MyRefDr("Expectation") <= 0.3 And MyRefDr("Expectation") > 0 Then '1.0-1.3
                            OddsBalanceE += 1
                        ElseIf MyRefDr("Expectation") <= 0.5 And MyRefDr("Expectation") > 0.3 Then '1.3-1.5
                            OddsBalanceF += 1
                        ElseIf MyRefDr("Expectation") <= 0.7 And MyRefDr("Expectation") > 0.5 Then '1.5-2.0
                            OddsBalanceG += 1
                        ElseIf MyRefDr("Expectation") <= 1 And MyRefDr("Expectation") > 0.7 Then '2.0-3.0
                            OddsBalanceH += 1
                        ElseIf MyRefDr("Expectation") > 1 Then '3.0
                            ' The open-ended bin of the second band.
                            OddsBalanceI += 1
                        End If
                    End If
                End If
            End While

            ' Closed on success; Finally repeats the checks for the error path.
            MyRefDr.Close()
            Conn.Close()

        Catch e As Exception
            ' Only the error text is shown, with no function name. Counts reached before the
            ' failure stay in the ByRef arguments.
            MsgBox(Err.Description)
        Finally
            ' IsNothing covers a failure in Conn.Open, where no reader was created.
            If Not IsNothing(MyRefDr) Then
                If Not MyRefDr.IsClosed Then
                    MyRefDr.Close()
                End If
            End If
            Conn.Close()
        End Try

    End Function

#End Region


End Module
