' Rebuilds a chain of work tables in the Jet database HTExpectation.MDB under MyPath. Each
' database function empties its target tables and refills them with INSERT...SELECT statements or
' row-by-row loops keyed on Race and BLN, with SelectRace as the list of runners. AblFinalBM
' gathers factor columns into ExpFinalAblB, and AblFinalCalM turns them into ExpFinalAbl through
' FinalAblM and douitu. AptitudeIndexM and ExpBaseAblLSTM read ExpFinalAbl to build
' ExpAptitudeIndex and ExpBaseAblLST, and RankMarkM reads ExpBaseAblLST plus three probability
' tables to write rank codes through YOSOU and YOSOU2. Each stage reads what an earlier one
' writes, so running them out of that order builds results from stale rows; every function reports
' failures with a message box instead of throwing.
Option Strict Off
Option Explicit On
Module AblCal03

    ''' <summary>
    ''' Builds per-runner aptitude indexes in two passes: first ExpAptitudeIndexB from the ability
    ''' tables, then ExpAptitudeIndex by adding four record-based columns from AptitudeTable. No
    ''' value is returned, so callers only get the database side effects.
    ''' </summary>
    Function AptitudeIndexM()

        ' Declared outside Try so the Catch block can close it whichever statement failed.
        Dim MyConn As System.Data.OleDb.OleDbConnection = Nothing
        Try
            Dim MyCmd As System.Data.OleDb.OleDbCommand
            Dim MySQL As String


            '適性指数テーブルのデータをいったん全てクリアする 
            MyConn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB")
            'データを半分作っておき

            MySQL = "DELETE ExpAptitudeIndexB.*, ExpAptitudeIndexB.Race" & _
                " FROM(ExpAptitudeIndexB) WHERE (((ExpAptitudeIndexB.Race) Is Not Null));"
            ' The Race Is Not Null filter matches every row that has a race key, so this empties
            ' the table before the refill. The connection is opened just for each statement and
            ' closed right after it.
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)
            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()

            ' SelectRace drives the outer joins, so every listed runner gets a row even when
            ' ability data is missing. Most indexes invert a ratio so that 1 maps to 100 and
            ' smaller raw values score higher. For example, FirstAbl is 1000/BaseAbl-900, so
            ' BaseAbl 0.95 gives about 152.6, and a null BaseAbl falls back to 1, giving 100. The
            ' 2000/x-1900 columns are twice as steep (x = 0.99 gives about 120.2), 馬番適性 uses
            ' 4000/x-3900, and 近走上昇 inverts the mean of three recent values.
            MySQL = "INSERT INTO ExpAptitudeIndexB " & _
                "( Race, BLN, 馬番, 馬名, データ数, FirstAbl, LastAbl, 勝負強さ, 近走上昇, たたき良化," & _
                " レース間隔適性, 展開適性, 距離経験, 左右回り適性, 距離適性, 馬体重適性指数, 馬場状態適性, 天候適性," & _
                " 負担重量適性, 馬番適性, 最大能力指数, 最小能力指数 )" & _
    " SELECT DISTINCTROW SelectRace.Race, SelectRace.BLN, SelectRace.HNO AS 馬番, JVDRaceSe.HNAME AS 馬名," & _
        " IIf(IsNull(([DataNum])),0,([DataNum])) AS データ数, 1000*(1/(IIf(IsNull((ExpAblCalLST!BaseAbl)),1," & _
        " (ExpAblCalLST!BaseAbl))))-900 AS FirstAbl, 1000*(1/(IIf(IsNull(([FinalAbl1]*[FinalAbl2])),1," & _
        " ([FinalAbl1]*[FinalAbl2]))))-900 AS LastAbl, IIf(IsNull((1000*([AvgAbl]/[AvgAbl2])-900)),100," & _
        " (1000*([AvgAbl]/[AvgAbl2])-900)) AS 勝負強さ, 2000*(3/([NowadaysAbl1]+[NowadaysAbl2]+[NowadaysAbl3]))-1900" & _
        " AS 近走上昇, 2000*(1/([TatakiAbl]*[TatakiAblEh]))-1900 AS たたき良化," & _
        " 2000*(1/[IntervalAbl]*[TeppouAblEh]*[IntervalAblEh])-1900 AS レース間隔適性, 2000*(1/[TenkaiAbl])-1900 AS" & _
        " 展開適性, 2000*(1/[DistanceExpAbl])-1900 AS 距離経験, 2000*(1/[TrackDirectAbl])-1900 AS 左右回り適性," & _
        " 2000*(1/[DistanceAbl])-1900 AS 距離適性, 100 AS 馬体重適性指数, IIf(IsNull((2000*(1/[GrcdAbl])-1900))," & _
        " 100,(2000*(1/[GrcdAbl])-1900)) AS 馬場状態適性, IIf(IsNull((2000*(1/[WeatherAbl])-1900)),100," & _
        " (2000*(1/[WeatherAbl])-1900)) AS 天候適性, 2000*(1/[JwtAbl])-1900 AS 負担重量適性," & _
        " IIf(IsNull((4000*(1/[HnoAbl])-3900)),100,(4000*(1/[HnoAbl])-3900)) AS 馬番適性," & _
        " IIf(IsNull(((1000*(1/[MinAbl])-900))),0,((1000*(1/[MinAbl])-900))) AS 最大能力指数," & _
        " IIf(IsNull(((1000*(1/[MaxAbl])-900))),0,((1000*(1/[MaxAbl])-900))) AS 最小能力指数" & _
        " FROM ExpAblCalLST RIGHT JOIN (ExpBaseAbl01 RIGHT JOIN (ExpFinalAbl RIGHT JOIN" & _
        " ((SelectRace LEFT JOIN ExpAblCalLST2 ON (SelectRace.BLN = ExpAblCalLST2.BLN) AND" & _
        " (SelectRace.Race = ExpAblCalLST2.Race)) LEFT JOIN JVDRaceSe ON (SelectRace.BLN = JVDRaceSe.BLN) AND" & _
        " (SelectRace.Race = JVDRaceSe.Race)) ON (ExpFinalAbl.BLN = SelectRace.BLN) AND" & _
        " (ExpFinalAbl.Race = SelectRace.Race)) ON (ExpBaseAbl01.BLN = SelectRace.BLN) AND" & _
        " (ExpBaseAbl01.RACE = SelectRace.Race)) ON (ExpAblCalLST.BLN = SelectRace.BLN) AND" & _
        " (ExpAblCalLST.Race = SelectRace.Race) ORDER BY SelectRace.Race, SelectRace.HNO;"
            ' Because the scale is inverted, 最大能力指数 comes from MinAbl and 最小能力指数 from MaxAbl.
            ' Columns wrapped in IIf fall back to 100, or to 0 for データ数 and the max/min indexes,
            ' when their inputs are null; the unwrapped columns stay null. 馬体重適性指数 is always the
            ' constant 100.
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)
            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()

            '最終処理として、適正指数テーブルのデータをいったん全てクリアする 
            MySQL = "DELETE ExpAptitudeIndex.*, ExpAptitudeIndex.Race" & _
    " FROM(ExpAptitudeIndex) WHERE (((ExpAptitudeIndex.Race) Is Not Null));"
            ' Second pass: ExpAptitudeIndex is emptied the same way before being rebuilt from the
            ' staging table just filled.
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)
            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()

            ' Inner joins keep only runners that have both an AptitudeTable row and an
            ' ExpAptitudeIndexB row, so runners kept by the first pass's outer joins can drop out
            ' here, and 馬名 is not carried over. The four record columns use
            ' 500*BaseAbl/SameXAbl-400, so a ratio of 1 gives 100 and BaseAbl 1.02 over 1.00 gives
            ' 110. The fallback of 100 applies when the SameX column is null.
            MySQL = "INSERT INTO ExpAptitudeIndex " & _
        "( Race, BLN, 馬番, データ数, FirstAbl, LastAbl, 勝負強さ, 近走上昇, たたき良化," & _
        " レース間隔適性, 展開適性, 距離経験, 左右回り適性, 距離適性, 馬体重適性指数, 馬場状態適性, 天候適性," & _
        " 負担重量適性, 馬番適性, 最大能力指数, 最小能力指数, 距離実績, 距離区分実績, 季節実績, 開催場所実績 )" & _
        " SELECT DISTINCTROW SelectRace.Race, SelectRace.BLN, SelectRace.HNO AS 馬番, ExpAptitudeIndexB.データ数," & _
        " ExpAptitudeIndexB.FirstAbl, ExpAptitudeIndexB.LastAbl, ExpAptitudeIndexB.勝負強さ," & _
        " ExpAptitudeIndexB.近走上昇, ExpAptitudeIndexB.たたき良化, ExpAptitudeIndexB.レース間隔適性," & _
        " ExpAptitudeIndexB.展開適性, ExpAptitudeIndexB.距離経験, ExpAptitudeIndexB.左右回り適性," & _
        " ExpAptitudeIndexB.距離適性, ExpAptitudeIndexB.馬体重適性指数, ExpAptitudeIndexB.馬場状態適性," & _
        " ExpAptitudeIndexB.天候適性, ExpAptitudeIndexB.負担重量適性, ExpAptitudeIndexB.馬番適性," & _
        " ExpAptitudeIndexB.最大能力指数, ExpAptitudeIndexB.最小能力指数, IIf(IsNull((500*(1/[SameDistanceAbl])-400))," & _
        " 100,(500*([BaseAbl]/[SameDistanceAbl])-400)) AS 距離実績, IIf(IsNull((500*(1/[SameDistanceGroupAbl])-400)),100," & _
        " (500*([BaseAbl]/[SameDistanceGroupAbl])-400)) AS 距離区分実績, IIf(IsNull((500*(1/[SameSeasonAbl])-400)),100," & _
        " (500*([BaseAbl]/[SameSeasonAbl])-400)) AS 季節実績, IIf(IsNull((500*(1/[SameTrackAbl])-400)),100," & _
        " (500*([BaseAbl]/[SameTrackAbl])-400)) AS 開催場所実績" & _
        " FROM (AptitudeTable INNER JOIN SelectRace ON (AptitudeTable.BLN=SelectRace.BLN) AND" & _
        " (AptitudeTable.Race=SelectRace.Race)) INNER JOIN ExpAptitudeIndexB ON (SelectRace.BLN=ExpAptitudeIndexB.BLN)" & _
        "  AND (SelectRace.Race=ExpAptitudeIndexB.Race) ORDER BY SelectRace.Race, SelectRace.HNO;"
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)
            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()

        Catch
            ' No transaction wraps the four statements, so a failure leaves tables that were
            ' already cleared empty or partly filled.
            MsgBox("適性指数計算エラー")
            If MyConn IsNot Nothing Then MyConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Collects, for each runner, the inputs AblFinalCalM reads: factor columns from ExpAblCalLST
    ''' and ExpAblCalLST2, plus same-distance, same-season, same-track and distance-group records
    ''' and their counts from AptitudeTable. They are written to ExpFinalAblB.
    ''' </summary>
    Function AblFinalBM()

        Dim MyConn As System.Data.OleDb.OleDbConnection = Nothing
        Try

            Dim MyCmd As System.Data.OleDb.OleDbCommand
            Dim MySQL As String

            '最終能力値の基礎データテーブルのデータをいったん全てクリアする 
            MyConn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB")

            MySQL = "DELETE ExpFinalAblB.*, ExpFinalAblB.Race" & _
                " FROM(ExpFinalAblB) WHERE (((ExpFinalAblB.Race) Is Not Null));"
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)
            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()

            ' Every join is inner, so a runner missing from ExpAblCalLST, ExpAblCalLST2 or
            ' AptitudeTable gets no ExpFinalAblB row and later no ExpFinalAbl row. No null
            ' defaults are applied here, so nulls pass through to AblFinalCalM.
            MySQL = "INSERT INTO ExpFinalAblB ( Race, BLN, BaseAbl, NowadaysAbl1, NowadaysAbl2, NowadaysAbl3, TatakiAbl, IntervalAbl," & _
        " TenkaiAbl, DistanceExpAbl, TrackDirectAbl, DistanceAbl, JwtAbl, KisiAbl, ChokAbl, TeppouAblEh, IntervalAblEh," & _
        " TatakiAblEh, GrcdAbl, WeatherAbl, HnoAbl, SameDistanceAbl, SameSeasonAbl, SameTrackAbl, SameDistanceGroupAbl," & _
        " DataNumDistance, DataNumSeason, DataNumTrackName, DataNumDistanceGroup )" & _
        " SELECT SelectRace.Race, SelectRace.BLN, ExpAblCalLST.BaseAbl, ExpAblCalLST.NowadaysAbl1," & _
        " ExpAblCalLST.NowadaysAbl2, ExpAblCalLST.NowadaysAbl3, ExpAblCalLST.TatakiAbl, ExpAblCalLST.IntervalAbl," & _
        " ExpAblCalLST.TenkaiAbl, ExpAblCalLST.DistanceExpAbl, ExpAblCalLST.TrackDirectAbl, ExpAblCalLST.DistanceAbl," & _
        " ExpAblCalLST.JwtAbl, ExpAblCalLST.KisiAbl, ExpAblCalLST.ChokAbl, ExpAblCalLST.TeppouAblEh," & _
        " ExpAblCalLST.IntervalAblEh, ExpAblCalLST.TatakiAblEh, ExpAblCalLST2.GrcdAbl, ExpAblCalLST2.WeatherAbl," & _
        " ExpAblCalLST2.HnoAbl, AptitudeTable.SameDistanceAbl, AptitudeTable.SameSeasonAbl, AptitudeTable.SameTrackAbl," & _
        " AptitudeTable.SameDistanceGroupAbl, AptitudeTable.DataNumDistance, AptitudeTable.DataNumSeason," & _
        " AptitudeTable.DataNumTrackName, AptitudeTable.DataNumDistanceGroup" & _
        " FROM AptitudeTable INNER JOIN (ExpAblCalLST2 INNER JOIN (ExpAblCalLST INNER JOIN SelectRace ON" & _
        " (ExpAblCalLST.BLN=SelectRace.BLN) AND (ExpAblCalLST.Race=SelectRace.Race)) ON" & _
        " (ExpAblCalLST2.BLN=SelectRace.BLN) AND (ExpAblCalLST2.Race=SelectRace.Race)) ON" & _
        " (AptitudeTable.BLN=SelectRace.BLN) AND (AptitudeTable.Race=SelectRace.Race)" & _
        " ORDER BY SelectRace.Race, SelectRace.HNO;"
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)
            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()

        Catch
            MsgBox("最終能力値の基礎データ計算エラー")
            If MyConn IsNot Nothing Then MyConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Recomputes ExpFinalAbl row by row from ExpFinalAblB. FinalAblM gets the nineteen factor
    ''' values, and douitu gets BaseAbl, the four record values and their four counts. The function
    ''' then stores BaseAbl, FinalAbl1 and the product of BaseAbl, FinalAbl1 and the douitu result.
    ''' </summary>
    Function AblFinalCalM()

        ' Two connections to the same file: MyConn0 carries the reader for the whole loop while
        ' MyConn1 runs each INSERT, since an OleDb connection with an open reader cannot execute
        ' another command.
        Dim MyConn0 As System.Data.OleDb.OleDbConnection = Nothing
        Dim MyConn1 As System.Data.OleDb.OleDbConnection = Nothing
        Dim MyData0 As System.Data.OleDb.OleDbDataReader = Nothing
        Try

            Dim MyCmd0, MyCmd1 As System.Data.OleDb.OleDbCommand
            Dim MySQL, MySQL0 As String

            Dim Race As String
            Dim BLN As Long

            Dim ExpBaseAbl, ExpFinalAbl1, ExpFinalAbl2 As Single
            Dim ExpAblRevise As Single

            '最終能力値テーブル追加処理


            '最終能力値テーブルのデータをいったん全てクリアする 
            MyConn0 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB")
            MyConn1 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB")
            'データを半分作っておき

            MySQL = "DELETE ExpFinalAbl.*, ExpFinalAbl.Race" & _
                " FROM(ExpFinalAbl) WHERE (((ExpFinalAbl.Race) Is Not Null));"
            MyCmd0 = New System.Data.OleDb.OleDbCommand(MySQL, MyConn0)
            MyConn0.Open()
            ' SQL文の実行
            MyCmd0.ExecuteNonQuery()
            MyConn0.Close()

            MySQL = "SELECT * From ExpFinalAblB Order by Race;"
            ' MyConn0, closed after the delete, is reopened here and stays open until the loop has
            ' read every row.
            MyCmd0 = MyConn0.CreateCommand
            MyCmd0.CommandText = MySQL
            MyConn0.Open()
            MyData0 = MyCmd0.ExecuteReader

            While MyData0.Read()

                '最終能力値データの計算
                ExpAblRevise = 1
                ' Item returns Object and Option Strict Off converts it implicitly; a DBNull in
                ' Race, BLN or BaseAbl fails that conversion and sends control to the Catch,
                ' ending the loop with ExpFinalAbl only partly filled.
                Race = MyData0.Item("Race")
                BLN = MyData0.Item("BLN")
                ExpBaseAbl = MyData0.Item("BaseAbl")
                ' The fields go to FinalAblM as raw Objects in this fixed positional order; its
                ' result is stored as a Single and multiplies BaseAbl below.
                ExpFinalAbl1 = FinalAblM(MyData0.Item("BaseAbl"), MyData0.Item("NowadaysAbl1"), MyData0.Item("NowadaysAbl2"), MyData0.Item("NowadaysAbl3"), _
                                MyData0.Item("TatakiAbl"), MyData0.Item("IntervalAbl"), MyData0.Item("TenkaiAbl"), _
                    MyData0.Item("DistanceExpAbl"), MyData0.Item("TrackDirectAbl"), MyData0.Item("DistanceAbl"), MyData0.Item("JwtAbl"), MyData0.Item("KisiAbl"), _
                                    MyData0.Item("ChokAbl"), MyData0.Item("TeppouAblEh"), MyData0.Item("IntervalAblEh"), MyData0.Item("TatakiAblEh"), _
                                    MyData0.Item("GrcdAbl"), MyData0.Item("WeatherAbl"), MyData0.Item("HnoAbl"))
                '微調整
                ExpAblRevise = douitu(MyData0.Item("BaseAbl"), MyData0.Item("SameDistanceAbl"), MyData0.Item("SameSeasonAbl"), MyData0.Item("SameTrackAbl"), _
                                      MyData0.Item("SameDistanceGroupAbl"), MyData0.Item("DataNumDistance"), MyData0.Item("DataNumSeason"), MyData0.Item("DataNumTrackName"), MyData0.Item("DataNumDistanceGroup"))
                ' Example: BaseAbl 0.98, FinalAbl1 1.02 and an adjustment of 0.99 give
                ' 0.98*1.02*0.99, about 0.9896. AptitudeIndexM and ExpBaseAblLSTM later use
                ' FinalAbl1*FinalAbl2.
                ExpFinalAbl2 = ExpBaseAbl * ExpFinalAbl1 * ExpAblRevise

                ' OleDb binds ? placeholders by position, not by the @ names, so the AddWithValue
                ' calls must stay in column order. Numeric values are passed as text through CStr.
                MySQL0 = "INSERT INTO ExpFinalAbl(Race,BLN,BaseAbl,FinalAbl1,FinalAbl2) VALUES (?,?,?,?,?)"
                MyCmd1 = New System.Data.OleDb.OleDbCommand(MySQL0, MyConn1)
                MyCmd1.Parameters.AddWithValue("@Race", Race)
                MyCmd1.Parameters.AddWithValue("@BLN", CStr(BLN))
                MyCmd1.Parameters.AddWithValue("@BaseAbl", CStr(ExpBaseAbl))
                MyCmd1.Parameters.AddWithValue("@FinalAbl1", CStr(ExpFinalAbl1))
                MyCmd1.Parameters.AddWithValue("@FinalAbl2", CStr(ExpFinalAbl2))
                MyConn1.Open()
                ' SQL文の実行
                MyCmd1.ExecuteNonQuery()
                MyConn1.Close()
            End While

            MyData0.Close()
            MyConn0.Close()

        Catch
            ' Closes whichever of the reader and connections were created; rows inserted before
            ' the failure remain in ExpFinalAbl.
            MsgBox("最終能力値計算エラー")
            If MyData0 IsNot Nothing Then MyData0.Close()
            If MyConn0 IsNot Nothing Then MyConn0.Close()
            If MyConn1 IsNot Nothing Then MyConn1.Close()
        End Try
    End Function

    ''' <summary>
    ''' Gives each runner in ExpBaseAblLST two codes in ExpRankMark. The betting rank comes from
    ''' YOSOU, using the probability order, the expectation and the cancel flag; the win-rate rank
    ''' comes from YOSOU2.
    ''' </summary>
    Function RankMarkM()
        ' MyConn0 keeps the outer reader open, MyConn1 serves the three lookup readers in turn,
        ' and MyConn2 runs the inserts, so no connection has two active commands.
        Dim MyConn0 As System.Data.OleDb.OleDbConnection = Nothing
        Dim MyConn1 As System.Data.OleDb.OleDbConnection = Nothing
        Dim MyConn2 As System.Data.OleDb.OleDbConnection = Nothing
        Dim MyData0 As System.Data.OleDb.OleDbDataReader = Nothing
        Dim MyData1 As System.Data.OleDb.OleDbDataReader = Nothing
        Try


            Dim MyCmd0, MyCmd1, MyCmd5 As System.Data.OleDb.OleDbCommand
            Dim MySQL1 As String

            Dim Race, RankMarkML0, RankMarkML1, str1 As String
            Dim BLN As Long
            ' KaisyuRate carries CancelFlg, not a rate, and is what YOSOU receives as its cancel
            ' argument.
            Dim KaisyuRate, Expectation, winrate As Single
            Dim Kakujun As Single

            MyConn0 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB")
            MyConn1 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB")
            MyConn2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB")

            '馬券ランク記号テーブルのデータをいったん全てクリアする

            Call InitialTableM.CommonInitializeM("ExpRankMark")

            '馬名テーブルからレースと馬番を取り出してくる

            str1 = "SELECT * From ExpBaseAblLST Order by Race,BLN;"
            MyCmd0 = MyConn0.CreateCommand
            MyCmd0.CommandText = str1
            MyConn0.Open()
            MyData0 = MyCmd0.ExecuteReader

            While MyData0.Read()

                ' Reset per runner so that a runner with no match in a lookup table gets 0 instead
                ' of the previous runner's value. A zero order makes YOSOU return a blank unless
                ' the runner is cancelled, and a zero win rate gives a blank from YOSOU2.
                KaisyuRate = 0
                Expectation = 0
                Kakujun = 0
                winrate = 0

                Race = MyData0.Item("Race")
                BLN = MyData0.Item("BLN")
                KaisyuRate = MyData0.Item("CancelFlg")

                '次はExpectationテーブルにアクセスしてExpectationを決定 
                str1 = "SELECT * From Expectation01 Order by RACE,BLN;"
                ' Each lookup rereads the whole table from its first row and stops at the first
                ' row whose RACE and BLN both match, so later duplicates are ignored and the work
                ' grows with runners times table size.
                MyCmd1 = MyConn1.CreateCommand
                MyCmd1.CommandText = str1
                MyConn1.Open()
                MyData1 = MyCmd1.ExecuteReader
                While MyData1.Read()
                    ' VB's And does not short-circuit, so both late-bound comparisons run on every
                    ' row read.
                    If Race = MyData1.Item("RACE") And BLN = MyData1.Item("BLN") Then
                        Expectation = MyData1.Item("Expectation")
                        Exit While
                    End If
                End While
                MyData1.Close()
                MyConn1.Close()
                '次はProbOrderTableテーブルにアクセスしてProbOrderを決定 
                str1 = "SELECT * From ProbOrderTable Order by RACE,BLN;"
                ' Same scan against ProbOrderTable; the ProbOrder found is held as a Single.
                MyCmd1 = MyConn1.CreateCommand
                MyCmd1.CommandText = str1
                MyConn1.Open()
                MyData1 = MyCmd1.ExecuteReader
                While MyData1.Read()
                    If Race = MyData1.Item("RACE") And BLN = MyData1.Item("BLN") Then
                        Kakujun = MyData1.Item("ProbOrder")
                        Exit While
                    End If
                End While
                MyData1.Close()
                MyConn1.Close()
                '次はProbabilityLstテーブルにアクセスしてWinProbabilityを決定 
                str1 = "SELECT * From ProbabilityLst Order by RACE,BLN;"
                ' Same scan against ProbabilityLst for the win probability.
                MyCmd1 = MyConn1.CreateCommand
                MyCmd1.CommandText = str1
                MyConn1.Open()
                MyData1 = MyCmd1.ExecuteReader
                While MyData1.Read()
                    If Race = MyData1.Item("RACE") And BLN = MyData1.Item("BLN") Then
                        winrate = MyData1.Item("WinProbability")
                        Exit While
                    End If
                End While
                MyData1.Close()
                MyConn1.Close()
                ' YOSOU takes Integers, so Kakujun and the cancel flag are converted on the call;
                ' a Single order of 2.5 becomes 2 under VB's banker's rounding.
                RankMarkML0 = YOSOU(Kakujun, Expectation, KaisyuRate)


                ' winrate is widened from Single to YOSOU2's Double parameter.
                RankMarkML1 = YOSOU2(winrate)
                MySQL1 = "INSERT INTO ExpRankMark(RACE,BLN,馬券ランク,勝率ランク) VALUES (?,?,?,?)"

                ' Positional binding again: RACE, BLN, 馬券ランク and 勝率ランク must be added in this
                ' order.
                MyCmd5 = New System.Data.OleDb.OleDbCommand(MySQL1, MyConn2)
                MyCmd5.Parameters.AddWithValue("@RACE", Race)
                MyCmd5.Parameters.AddWithValue("@BLN", CStr(BLN))
                MyCmd5.Parameters.AddWithValue("@BakenRank", RankMarkML0)
                MyCmd5.Parameters.AddWithValue("@WinRank", RankMarkML1)
                MyConn2.Open()
                ' SQL文の実行
                MyCmd5.ExecuteNonQuery()
                MyConn2.Close()

            End While
            MyData0.Close()

            MyConn0.Close()

        Catch
            ' Shows the generic message, then the error text from Err, and closes whichever
            ' readers and connections exist; rows already inserted into ExpRankMark remain.
            MsgBox("馬券ランク記号計算エラー")
            MsgBox(Err.Description)
            If MyData1 IsNot Nothing Then MyData1.Close()
            If MyData0 IsNot Nothing Then MyData0.Close()
            If MyConn0 IsNot Nothing Then MyConn0.Close()
            If MyConn1 IsNot Nothing Then MyConn1.Close()
            If MyConn2 IsNot Nothing Then MyConn2.Close()
        End Try
    End Function
    ''' <summary>
    ''' Letter A to F comes from the order 1 to 6. The suffix comes from the expected value: 1 for
    ''' 1.2 or more, 2 for 0.8 up to 1.2, 3 for 0.6 up to 0.8, 4 for 0.4 up to 0.6, X for 0.2 up to
    ''' 0.4, and XX below 0.2. For example, order 2 with an expected value of 0.65 gives B3. An
    ''' order outside 1 to 6 leaves the single-space default.
    ''' </summary>
    Function YOSOU(ByVal KAKUJUN As Integer, ByVal Kitaichi As Single, ByVal 取り消し As Integer) As String
        Try

            YOSOU = " "

            ' Option Strict Off lets the Integer be tested as a Boolean, so any nonzero value, not
            ' just 1, returns 取消 before the order is looked at.
            If 取り消し Then
                YOSOU = "取消"
            Else
                If KAKUJUN = 1 And Kitaichi >= 1.2 Then
                    YOSOU = "A1"
                ElseIf KAKUJUN = 1 And Kitaichi >= 0.8 And Kitaichi < 1.2 Then
                    YOSOU = "A2"
                ElseIf KAKUJUN = 1 And Kitaichi >= 0.6 And Kitaichi < 0.8 Then
                    YOSOU = "A3"
                ElseIf KAKUJUN = 1 And Kitaichi >= 0.4 And Kitaichi < 0.6 Then
                    YOSOU = "A4"
                ElseIf KAKUJUN = 1 And Kitaichi >= 0.2 And Kitaichi < 0.4 Then
                    YOSOU = "AX"
                ElseIf KAKUJUN = 1 And Kitaichi < 0.2 Then
                    YOSOU = "AXX"
                ElseIf KAKUJUN = 2 And Kitaichi >= 1.2 Then
                    YOSOU = "B1"
                ElseIf KAKUJUN = 2 And Kitaichi >= 0.8 And Kitaichi < 1.2 Then
                    YOSOU = "B2"
                ElseIf KAKUJUN = 2 And Kitaichi >= 0.6 And Kitaichi < 0.8 Then
                    YOSOU = "B3"
                ElseIf KAKUJUN = 2 And Kitaichi >= 0.4 And Kitaichi < 0.6 Then
                    YOSOU = "B4"
                ElseIf KAKUJUN = 2 And Kitaichi >= 0.2 And Kitaichi < 0.4 Then
                    YOSOU = "BX"
                ElseIf KAKUJUN = 2 And Kitaichi < 0.2 Then
                    YOSOU = "BXX"
                ElseIf KAKUJUN = 3 And Kitaichi >= 1.2 Then
                    YOSOU = "C1"
                ElseIf KAKUJUN = 3 And Kitaichi >= 0.8 And Kitaichi < 1.2 Then
                    YOSOU = "C2"
                ElseIf KAKUJUN = 3 And Kitaichi >= 0.6 And Kitaichi < 0.8 Then
                    YOSOU = "C3"
                ElseIf KAKUJUN = 3 And Kitaichi >= 0.4 And Kitaichi < 0.6 Then
                    YOSOU = "C4"
                ElseIf KAKUJUN = 3 And Kitaichi >= 0.2 And Kitaichi < 0.4 Then
                    YOSOU = "CX"
                ElseIf KAKUJUN = 3 And Kitaichi < 0.2 Then
                    YOSOU = "CXX"
                ElseIf KAKUJUN = 4 And Kitaichi >= 1.2 Then
                    YOSOU = "D1"
                ElseIf KAKUJUN = 4 And Kitaichi >= 0.8 And Kitaichi < 1.2 Then
                    YOSOU = "D2"
                ElseIf KAKUJUN = 4 And Kitaichi >= 0.6 And Kitaichi < 0.8 Then
                    YOSOU = "D3"
                ElseIf KAKUJUN = 4 And Kitaichi >= 0.4 And Kitaichi < 0.6 Then
                    YOSOU = "D4"
                ElseIf KAKUJUN = 4 And Kitaichi >= 0.2 And Kitaichi < 0.4 Then
                    YOSOU = "DX"
                ElseIf KAKUJUN = 4 And Kitaichi < 0.2 Then
                    YOSOU = "DXX"
                ElseIf KAKUJUN = 5 And Kitaichi >= 1.2 Then
                    YOSOU = "E1"
                ElseIf KAKUJUN = 5 And Kitaichi >= 0.8 And Kitaichi < 1.2 Then
                    YOSOU = "E2"
                ElseIf KAKUJUN = 5 And Kitaichi >= 0.6 And Kitaichi < 0.8 Then
                    YOSOU = "E3"
                ElseIf KAKUJUN = 5 And Kitaichi >= 0.4 And Kitaichi < 0.6 Then
                    YOSOU = "E4"
                ElseIf KAKUJUN = 5 And Kitaichi >= 0.2 And Kitaichi < 0.4 Then
                    YOSOU = "EX"
                ElseIf KAKUJUN = 5 And Kitaichi < 0.2 Then
                    YOSOU = "EXX"
                ElseIf KAKUJUN = 6 And Kitaichi >= 1.2 Then
                    YOSOU = "F1"
                ElseIf KAKUJUN = 6 And Kitaichi >= 0.8 And Kitaichi < 1.2 Then
                    YOSOU = "F2"
                ElseIf KAKUJUN = 6 And Kitaichi >= 0.6 And Kitaichi < 0.8 Then
                    YOSOU = "F3"
                ElseIf KAKUJUN = 6 And Kitaichi >= 0.4 And Kitaichi < 0.6 Then
                    YOSOU = "F4"
                ElseIf KAKUJUN = 6 And Kitaichi >= 0.2 And Kitaichi < 0.4 Then
                    YOSOU = "FX"
                ElseIf KAKUJUN = 6 And Kitaichi < 0.2 Then
                    YOSOU = "FXX"
                End If
            End If
        Catch
            MsgBox(Err.Description)
        End Try

    End Function
    ''' <summary>
    ''' Maps a win probability into ten bands, from A1 at 0.4 or more down to E2 for 0.007 up to
    ''' 0.01. For example, 0.1 lies in 0.08 up to 0.125 and gives C1. Anything below 0.007,
    ''' including the 0 left for an unmatched runner, gets the single-space default.
    ''' </summary>
    Function YOSOU2(ByVal Shouritu As Double) As String
        Try

            YOSOU2 = " "
            If Shouritu >= 0.4 Then
                YOSOU2 = "A1"
            ElseIf Shouritu >= 0.3 And Shouritu < 0.4 Then
                YOSOU2 = "A2"
            ElseIf Shouritu >= 0.2 And Shouritu < 0.3 Then
                YOSOU2 = "B1"
            ElseIf Shouritu >= 0.125 And Shouritu < 0.2 Then
                YOSOU2 = "B2"
            ElseIf Shouritu >= 0.08 And Shouritu < 0.125 Then
                YOSOU2 = "C1"
            ElseIf Shouritu >= 0.05 And Shouritu < 0.08 Then
                YOSOU2 = "C2"
            ElseIf Shouritu >= 0.03 And Shouritu < 0.05 Then
                YOSOU2 = "D1"
            ElseIf Shouritu >= 0.015 And Shouritu < 0.03 Then
                YOSOU2 = "D2"
            ElseIf Shouritu >= 0.01 And Shouritu < 0.015 Then
                YOSOU2 = "E1"
            ElseIf Shouritu >= 0.007 And Shouritu < 0.01 Then
                YOSOU2 = "E2"
            End If
        Catch
            MsgBox(Err.Description)
        End Try

    End Function

    ''' <summary>
    ''' Builds ExpBaseAblLST in three steps: per-runner statistics with defaults into
    ''' ExpBaseAblLSTB, two ability figures from ExpFinalAbl into ExpBaseAblLSTB2, then an inner
    ''' join of the two staging tables.
    ''' </summary>
    Public Function ExpBaseAblLSTM()

        Dim MyConn As System.Data.OleDb.OleDbConnection = Nothing
        Try


            Dim MyCmd As System.Data.OleDb.OleDbCommand
            Dim MySQL As String

            'まず、ExpBaseAblLSTBのINSERT用データ作成
            MyConn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB")
            'データを半分作っておき

            MySQL = " DELETE ExpBaseAblLSTB.*, ExpBaseAblLSTB.Race" & _
              " FROM(ExpBaseAblLSTB) WHERE (((ExpBaseAblLSTB.Race) Is Not Null));"
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)
            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()

            ' ExpBaseAbl01 is right-joined to SelectRace, so every listed runner gets a row. Nulls
            ' are replaced as follows: counts and variances by 0, average rates by 1, the St
            ' columns by 0.013, and JVDTorikeshi's Flg by 0, which becomes CancelFlg. JVDTorikeshi
            ' is matched on race and HNO rather than BLN.
            MySQL = "INSERT INTO ExpBaseAblLSTB " & _
            "( Race, BLN, HNO, DataNumLst, AvgOrderRateLst, StOrderRateLst, StAblLst, VarAblLst," & _
            " AvgL3FAblLst, StL3FAblLst, VarL3FAblLst, RunChar2, CancelFlg )" & _
            " SELECT SelectRace.Race, SelectRace.BLN, SelectRace.HNO, IIf(IsNull(([DataNum])),0,([DataNum]))" & _
            " AS DataNumLst, IIf(IsNull(([AvgOrderRate])),1,([AvgOrderRate])) AS AvgOrderRateLst," & _
            " IIf(IsNull(([StOrderRate])),0.013,([StOrderRate])) AS StOrderRateLst," & _
            " IIf(IsNull(([StAbl])),0.013,([StAbl])) AS StAblLst, IIf(IsNull(([VarAbl])),0,([VarAbl])) AS VarAblLst," & _
            " IIf(IsNull(([AvgL3FAbl])),1,([AvgL3FAbl])) AS AvgL3FAblLst," & _
            " IIf(IsNull(([StL3FAbl])),0.013,([StL3FAbl])) AS StL3FAblLst," & _
            " IIf(IsNull(([VarL3FAbl])),0,([VarL3FAbl])) AS VarL3FAblLst, ExpBaseAbl01.RunChar2," & _
            " IIf(IsNull(([Flg])),0,([Flg])) AS CancelFlg" & _
            " FROM (ExpBaseAbl01 RIGHT JOIN SelectRace ON (ExpBaseAbl01.RACE = SelectRace.Race)" & _
            " AND (ExpBaseAbl01.BLN = SelectRace.BLN)) LEFT JOIN JVDTorikeshi ON (SelectRace.HNO = JVDTorikeshi.HNO)" & _
            " AND (SelectRace.Race = JVDTorikeshi.RACE) ORDER BY SelectRace.Race, SelectRace.HNO;"
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)

            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()


            '次は最近の能力値2つを計算して追加する
            '一度クリアする

            MySQL = " DELETE ExpBaseAblLSTB2.*, ExpBaseAblLSTB2.Race" & _
                  " FROM(ExpBaseAblLSTB2) WHERE (((ExpBaseAblLSTB2.Race) Is Not Null));"
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)
            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()

            ' The inner join on ExpFinalAbl means only runners that AblFinalCalM wrote appear.
            ' BaseAbl2Lst is FinalAbl2*FinalAbl1, the same product AptitudeIndexM uses for
            ' LastAbl, or 1 when that product is null.
            MySQL = "INSERT INTO ExpBaseAblLSTB2 " & _
        "( Race, BLN, HNO, BaseAbl1Lst, BaseAbl2Lst )" & _
        " SELECT SelectRace.Race, SelectRace.BLN, SelectRace.HNO, IIf(IsNull(([BaseAbl])),1,([BaseAbl])) AS BaseAbl1Lst," & _
        " IIf(IsNull(([FinalAbl2]*[FinalAbl1])),1,([FinalAbl2]*[FinalAbl1])) AS BaseAbl2Lst" & _
        " FROM ExpFinalAbl INNER JOIN SelectRace ON (ExpFinalAbl.BLN = SelectRace.BLN)" & _
        " AND (ExpFinalAbl.Race = SelectRace.Race) ORDER BY SelectRace.Race, SelectRace.HNO;"

            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)

            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()


            '次に、ExpBaseAblLSTBとExpBaseAblLSTB2を結合してExpBaseAblLSTに挿入

            'でまずはクリア

            MySQL = " DELETE ExpBaseAblLST.*, ExpBaseAblLST.Race" & _
                            " FROM(ExpBaseAblLST) WHERE (((ExpBaseAblLST.Race) Is Not Null));"
            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)
            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()

            ' Joining the staging tables on Race and BLN drops any runner missing from
            ' ExpFinalAbl, so RankMarkM never ranks it. RunChar2 and CancelFlg get a second
            ' null-to-0 guard here.
            MySQL = "INSERT INTO ExpBaseAblLST " & _
        "( Race, BLN, HNO, DataNumLst, AvgOrderRateLst, StOrderRateLst, StAblLst, VarAblLst," & _
        " AvgL3FAblLst, StL3FAblLst, VarL3FAblLst, RunChar2, CancelFlg, BaseAbl1Lst, BaseAbl2Lst )" & _
        " SELECT ExpBaseAblLSTB.Race, ExpBaseAblLSTB.BLN, ExpBaseAblLSTB.HNO, ExpBaseAblLSTB.DataNumLst," & _
        " ExpBaseAblLSTB.AvgOrderRateLst, ExpBaseAblLSTB.StOrderRateLst, ExpBaseAblLSTB.StAblLst," & _
        " ExpBaseAblLSTB.VarAblLst, ExpBaseAblLSTB.AvgL3FAblLst, ExpBaseAblLSTB.StL3FAblLst," & _
        " ExpBaseAblLSTB.VarL3FAblLst,  IIf(IsNull(([ExpBaseAblLSTB]![RunChar2])),0,([ExpBaseAblLSTB]![RunChar2])) AS RunChar2," & _
        " IIf(IsNull(([ExpBaseAblLSTB]![CancelFlg])),0,([ExpBaseAblLSTB]![CancelFlg])) AS CancelFlg," & _
        " ExpBaseAblLSTB2.BaseAbl1Lst, ExpBaseAblLSTB2.BaseAbl2Lst" & _
        " FROM ExpBaseAblLSTB INNER JOIN ExpBaseAblLSTB2 ON (ExpBaseAblLSTB.Race = ExpBaseAblLSTB2.Race)" & _
        " AND (ExpBaseAblLSTB.BLN = ExpBaseAblLSTB2.BLN) ORDER BY ExpBaseAblLSTB.Race, ExpBaseAblLSTB.HNO;"

            MyCmd = New System.Data.OleDb.OleDbCommand(MySQL, MyConn)

            MyConn.Open()
            ' SQL文の実行
            MyCmd.ExecuteNonQuery()
            MyConn.Close()
        Catch
            ' Any of the six statements can land here, leaving the staging and final tables
            ' cleared or partly filled.
            MsgBox("基礎能力特性値のテーブルExpBaseAblLSTB計算エラー")
            If MyConn IsNot Nothing Then MyConn.Close()
        End Try
    End Function

End Module
