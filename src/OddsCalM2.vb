' Reads odds tables from the Jet database HTExpectation.MDB in the MyPath folder and derives
' figures for one race key and one runner number. WinOddsM and WinOddsM2 return one stored win
' value divided by 10, from OddsWin and OddsWin2 respectively. Each rate function scans a whole
' table and compares two averages: the average odds of the rows in that race that involve the
' given number, and the average over every row of the table. WinRateM2 returns that ratio
' directly. Every other rate function multiplies its own ratio by 100, divides it by WinRateM2's
' ratio and rounds the result to a whole number. Each call opens and closes its own connection and
' shares only MyPath, and every function reports errors with two message boxes instead of
' throwing.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Module OddsCalM2
	'-----------------------------------------------------------------
	'　　関数名：WinOddsM(RACE, HNO)
	'　　機能：単勝オッズの読み取り
	' 　引数　：RACE    : レースデータ
	'　　　　：HNO      : 馬番
	' 　戻り値：単勝オッズ
	'説　明  ： 単勝のオッズを読み取る関数
	'       ：2001/10/01
	'------------------------------------------------------------------
	Public Function WinOddsM(ByVal RACE As String, ByVal HNO As Integer) As Single
		Try
			
			
			Dim Cmd As OleDbCommand
			' The database file must sit directly in the MyPath folder, and the Jet 4.0 OLE DB
			' provider must be installed for Open to succeed.
			Dim Con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			Dim RS As OleDbDataReader
			Dim SQL As String
			
			' The query has no WHERE clause, so every row of the table is read on each call and
			' the race and number filtering happens in the loop.
			SQL = "SELECT * From OddsWin;"
			Cmd = Con.CreateCommand
			Cmd.CommandText = SQL
			Con.Open()
			
			Try
			RS = Cmd.ExecuteReader
			Do While RS.Read()
				' With Option Strict Off, the reader fields are compared as Objects at run time,
				' and And evaluates both comparisons for every row. Each match overwrites the
				' previous value, so with duplicate rows the last one read wins; with no match the
				' result stays 0. A stored 35 is returned as 3.5.
				If RACE = RS("RACE") And HNO = RS("HnoOdds") Then WinOddsM = RS("OddsWin") / 10
			Loop 
			RS.Close()
			Con.Close()
			Finally
				' This Finally closes the reader and connection even when Read throws, before the
				' outer Catch shows its messages.
				If Not RS Is Nothing Then RS.Close()
				Con.Close()
			End Try
			
		Catch ex As System.Exception
            ' Inside a Catch, Err.Description holds the caught exception's message. The function
            ' then returns whatever value had been assigned before the failure, or 0 if none had.
            MsgBox("単勝オッズ読み取りエラー ")
            MsgBox(Err.Description)
		End Try
		
	End Function
	'-----------------------------------------------------------------
	'　　関数名：WinOddsM2(RACE, HNO)
	'　　機能：単勝オッズの読み取り
	' 　引数　：RACE    : レースデータ
	'　　　　：HNO      : 馬番
	' 　戻り値：単勝オッズ
	'説　明  ： 単勝のオッズを読み取る関数
	'       ：2001/10/01
	'------------------------------------------------------------------
	Public Function WinOddsM2(ByVal RACE As String, ByVal HNO As Integer) As Single
		Try
			
			
			Dim Cmd As OleDbCommand
			Dim Con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			Dim RS As OleDbDataReader
			Dim SQL As String
			
			' This is the same lookup as WinOddsM, but it reads OddsWin2, which is also the table
			' WinRateM2 averages.
			SQL = "SELECT * From OddsWin2;"
			Cmd = Con.CreateCommand
			Cmd.CommandText = SQL
			Con.Open()
			
			RS = Cmd.ExecuteReader
			Do While RS.Read()
				' As in WinOddsM, the last matching row wins, no match leaves 0, and the stored
				' value is divided by 10.
				If RACE = RS("RACE") And HNO = RS("HnoOdds") Then WinOddsM2 = RS("OddsWin") / 10
			Loop 
			RS.Close()
			Con.Close()
			
		Catch ex As System.Exception
            MsgBox("単勝オッズ読み取りエラー ")
            MsgBox(Err.Description)
		End Try
		
	End Function

    '------------------------------------------------------------------
    '　　関数名：WinRateM2(RACE, HNO)
    '　　機能：単勝人気の算出
    ' 　引数　：RACE    : レースデータ
    '　　　　：HNO      : 馬番
    ' 　戻り値：単勝人気
    '説　明  ： 単勝の人気を算出する関数
    '       ：2001/10/01
    '------------------------------------------------------------------
    Public Function WinRateM2(ByVal RACE As String, ByVal HNO As Integer) As Single
        Try

            ' WinPrize and WinCnt sum and count the rows that match the race and number, while
            ' AveP and Cnt sum and count every row read.
            Dim WinPrize As Long
            Dim DBPath As String
            Dim Con As OleDbConnection
            Dim Cmd As OleDbCommand
            Dim RS As OleDbDataReader
            Dim SQL As String
            Dim WinCnt As Integer, Cnt As Integer
            Dim AveP As Long

            WinPrize = 0
            AveP = 0
            WinCnt = 0 : Cnt = 0
            DBPath = MyPath

            Con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & "\HTExpectation.MDB")
            SQL = "SELECT * From OddsWin2;"
            Cmd = Con.CreateCommand
            Cmd.CommandText = SQL
            Con.Open()

            RS = Cmd.ExecuteReader
            Do While RS.Read()
                If RACE = RS("RACE") And HNO = RS("HnoOdds") Then
                    WinPrize = WinPrize + RS("OddsWin")
                    WinCnt = WinCnt + 1
                End If
                ' This line is outside the If, so the baseline average covers all rows in OddsWin2
                ' across every race, not only RACE.
                AveP = AveP + RS("OddsWin")
                Cnt = Cnt + 1
            Loop
            RS.Close()
            Con.Close()


            '単勝回収率の計算
            If Cnt >= 1 And AveP <> 0 And WinCnt <> 0 Then
                ' Both divisions are floating point. Matching values 40 and 60 average 50; a table
                ' sum of 1000 over 10 rows averages 100; the ratio is 0.5.
                WinRateM2 = (WinPrize / WinCnt) / (AveP / Cnt)
                If WinRateM2 = 0 Then
                    ' A zero ratio means every matching value was 0. It is replaced by 1 so that
                    ' this result is never 0 when it is used as a divisor.
                    WinRateM2 = 1
                End If


            Else
                ' 1 is the neutral fallback here, so callers dividing by this result leave their
                ' own ratio unscaled.
                WinRateM2 = 1
            End If
        Catch ex As System.Exception
            ' On an exception the return value is 0 unless it was already assigned.
            MsgBox("単勝ODDS比率計算エラー ")
            MsgBox(Err.Description)
        End Try

    End Function

    '------------------------------------------------------------------
    '　　関数名：PlRateM(RACE, HNO)
    '　　機能：複勝人気の算出
    ' 　引数　：RACE    : レースデータ
    '　　　　：HNO      : 馬番
    ' 　戻り値：複勝人気
    '説　明  ： 複勝の人気を算出する関数
    '       ：2001/10/01
    '       ：2002/08/10 修正（期待値把握のため）
    '------------------------------------------------------------------
    Public Function PlRateM(ByVal RACE As String, ByVal HNO As Integer) As Single
        Try

            Dim WinPrize As Long
            Dim DBPath As String
            Dim Con As OleDbConnection
            Dim Cmd As OleDbCommand
            Dim RS As OleDbDataReader
            Dim SQL As String
            Dim WinCnt As Integer, Cnt As Integer
            Dim AveP As Long

            WinPrize = 0
            AveP = 0
            WinCnt = 0 : Cnt = 0
            DBPath = MyPath

            Con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & "\HTExpectation.MDB")
            SQL = "SELECT * From OddsPl;"
            Cmd = Con.CreateCommand
            Cmd.CommandText = SQL
            Con.Open()

            RS = Cmd.ExecuteReader
            Do While RS.Read()

                ' TicketPl is converted with CLng before it is compared with HNO, and OddsPlMin is
                ' the column that gets averaged.
                If RACE = RS("RACE") And HNO = CLng(RS("TicketPl")) Then
                    WinPrize = WinPrize + CLng(RS("OddsPlMin"))
                    WinCnt = WinCnt + 1
                End If

                ' Like WinRateM2, the baseline sums every row in OddsPl regardless of race.
                AveP = AveP + RS("OddsPlMin")
                Cnt = Cnt + 1

            Loop
            RS.Close()
            Con.Close()

            '複勝率の計算
            If Cnt >= 1 And AveP <> 0 And WinCnt <> 0 Then
                ' The ratio is scaled by 100 and then divided by the win ratio that WinRateM2
                ' computes in its own separate scan. Example: a match average of 30 against a
                ' table average of 60 gives 0.5; times 100 is 50; divided by a win ratio of 0.8 is
                ' 62.5. CLng rounds halves to even, so the result is 62.
                PlRateM = CLng(100 * ((WinPrize / WinCnt) / (AveP / Cnt)) / WinRateM2(RACE, HNO))

            Else
                ' This function returns 0 when no ratio can be formed, whereas WinRateM2 returns 1
                ' in that case.
                PlRateM = 0
            End If
        Catch ex As System.Exception
            MsgBox("複勝ODDS比率計算エラー ")
            MsgBox(Err.Description)
        End Try

    End Function
    '------------------------------------------------------------------
    '　　関数名：QuRateM(RACE, HNO)
    '　　機能：馬連人気の算出
    ' 　引数　：RACE    : レースデータ
    '　　　　：HNO      : 馬番
    ' 　戻り値：馬連人気
    '説　明  ： 馬連の人気を算出する関数
    '       ：2001/10/01
    '------------------------------------------------------------------
    Public Function QuRateM(ByVal RACE As String, ByVal HNO As Integer) As Single
        Try

            Dim WinPrize As Long
            Dim DBPath As String
            Dim Con As OleDbConnection
            Dim Cmd As OleDbCommand
            Dim RS As OleDbDataReader
            Dim SQL As String
            Dim WinCnt As Integer, Cnt As Integer
            Dim AveP As Long

            WinPrize = 0
            AveP = 0
            WinCnt = 0 : Cnt = 0
            DBPath = MyPath


            Con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & "\HTExpectation.MDB")
            SQL = "SELECT * From OddsQu;"
            Cmd = Con.CreateCommand
            Cmd.CommandText = SQL
            Con.Open()

            Try
            RS = Cmd.ExecuteReader
            Do While RS.Read()
                ' The ticket holds two 2-character numbers, so "0512" matches HNO 5 or 12. Because
                ' And and Or do not short-circuit, every row's ticket is parsed, and any ticket
                ' that CLng cannot convert raises an exception for the whole call.
                If RACE = RS("RACE") And (HNO = CLng(Mid(RS("TicketQu"), 1, 2)) Or HNO = CLng(Mid(RS("TicketQu"), 3, 2))) Then
                    WinPrize = WinPrize + RS("OddsQu")
                    WinCnt = WinCnt + 1
                End If

                AveP = AveP + RS("OddsQu")
                Cnt = Cnt + 1

            Loop
            RS.Close()
            Con.Close()
            Finally
                ' The reader and connection are closed here even if reading fails, before the
                ' outer Catch runs.
                If Not RS Is Nothing Then RS.Close()
                Con.Close()
            End Try


            '馬連率の計算
            If Cnt >= 1 And AveP <> 0 And WinCnt <> 0 Then
                ' This uses the same scaling, division by the win ratio and rounding as PlRateM,
                ' applied to the OddsQu averages.
                QuRateM = CLng(100 * ((WinPrize / WinCnt) / (AveP / Cnt)) / WinRateM2(RACE, HNO))

            Else
                QuRateM = 0
            End If
        Catch ex As System.Exception
            MsgBox("馬連ODDS比率計算エラー ")
            MsgBox(Err.Description)
        End Try

    End Function

    '------------------------------------------------------------------
    '　　関数名：WdRateM(RACE, HNO)
    '　　機能：ワイド人気の算出
    ' 　引数　：RACE    : レースデータ
    '　　　　：HNO      : 馬番
    ' 　戻り値：ワイド人気
    '説　明  ： ワイドの人気を算出する関数
    '       ：2001/10/01
    '------------------------------------------------------------------
    Public Function WdRateM(ByVal RACE As String, ByVal HNO As Integer) As Single
        Try

            Dim WinPrize As Long
            Dim DBPath As String
            Dim Con As OleDbConnection
            Dim Cmd As OleDbCommand
            Dim RS As OleDbDataReader
            Dim SQL As String
            Dim WinCnt As Integer, Cnt As Integer
            Dim AveP As Long

            WinPrize = 0
            AveP = 0
            WinCnt = 0 : Cnt = 0
            DBPath = MyPath


            Con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & "\HTExpectation.MDB")
            SQL = "SELECT * From OddsWd;"
            Cmd = Con.CreateCommand
            Cmd.CommandText = SQL
            Con.Open()

            RS = Cmd.ExecuteReader
            Do While RS.Read()
                ' The ticket split is the same as in QuRateM, so "0307" matches HNO 3 or 7, and
                ' OddsWdMin is the column that gets averaged.
                If RACE = RS("RACE") And (HNO = CLng(Mid(RS("TicketWd"), 1, 2)) Or HNO = CLng(Mid(RS("TicketWd"), 3, 2))) Then
                    WinPrize = WinPrize + RS("OddsWdMin")
                    WinCnt = WinCnt + 1
                End If

                AveP = AveP + RS("OddsWdMin")
                Cnt = Cnt + 1

            Loop
            RS.Close()
            Con.Close()


            'ワイド率の計算
            If Cnt >= 1 And AveP <> 0 And WinCnt <> 0 Then
                WdRateM = CLng(100 * ((WinPrize / WinCnt) / (AveP / Cnt)) / WinRateM2(RACE, HNO))

            Else
                WdRateM = 0
            End If
        Catch ex As System.Exception
            MsgBox("ワイドODDS比率計算エラー ")
            MsgBox(Err.Description)
        End Try

    End Function
    '------------------------------------------------------------------
    '　　関数名：BqRateM(RACE, HNO, BNO)
    '　　機能：枠連人気の算出
    ' 　引数　：RACE    : レースデータ
    '　　　　：HNO      : 馬番
    '　　　　：BNO      : 枠番
    ' 　戻り値：枠連人気
    '説　明  ： 枠連の人気を算出する関数
    '       ：2002/04/16
    '------------------------------------------------------------------
    Public Function BqRateM(ByVal RACE As String, ByVal HNO As Integer, ByVal BNO As Integer) As Single
        Try

            Dim WinPrize As Long
            Dim DBPath As String
            Dim Con As OleDbConnection
            Dim Cmd As OleDbCommand
            Dim RS As OleDbDataReader
            Dim SQL As String
            Dim WinCnt As Integer, Cnt As Integer
            Dim AveP As Long

            WinPrize = 0
            AveP = 0
            WinCnt = 0 : Cnt = 0
            DBPath = MyPath


            Con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & "\HTExpectation.MDB")
            SQL = "SELECT * From OddsBq;"
            Cmd = Con.CreateCommand
            Cmd.CommandText = SQL
            Con.Open()

            RS = Cmd.ExecuteReader
            Do While RS.Read()
                ' Matching uses the bracket number BNO against two 1-character fields, so "37"
                ' matches BNO 3 or 7. Parsing runs on every row.
                If RACE = RS("RACE") And (BNO = CLng(Mid(RS("TicketBq"), 1, 1)) Or BNO = CLng(Mid(RS("TicketBq"), 2, 1))) Then
                    WinPrize = WinPrize + RS("OddsBq")
                    WinCnt = WinCnt + 1
                End If

                AveP = AveP + RS("OddsBq")
                Cnt = Cnt + 1

            Loop
            RS.Close()
            Con.Close()


            '枠連率の計算
            If Cnt >= 1 And AveP <> 0 And WinCnt <> 0 Then
                ' HNO is used only here: the bracket-based ratio is divided by the win ratio of
                ' the single runner HNO.
                BqRateM = CLng(100 * ((WinPrize / WinCnt) / (AveP / Cnt)) / WinRateM2(RACE, HNO))

            Else
                BqRateM = 0
            End If
        Catch ex As System.Exception
            MsgBox("枠連ODDS比率計算エラー ")
            MsgBox(Err.Description)
        End Try

    End Function

    '------------------------------------------------------------------
    '　　関数名：QwRateM(RACE, HNO)
    '　　機能：馬単人気の算出
    ' 　引数　：RACE    : レースデータ
    '　　　　：HNO      : 馬番
    ' 　戻り値：馬単人気
    '説　明  ： 馬単の人気を算出する関数
    '       ：2001/10/01
    '------------------------------------------------------------------
    Public Function QwRateM(ByVal RACE As String, ByVal HNO As Integer) As Single
        Try

            Dim WinPrize As Long
            Dim DBPath As String
            Dim Con As OleDbConnection
            Dim Cmd As OleDbCommand
            Dim RS As OleDbDataReader
            Dim SQL As String
            Dim WinCnt As Integer, Cnt As Integer
            Dim AveP As Long

            WinPrize = 0
            AveP = 0
            WinCnt = 0 : Cnt = 0
            DBPath = MyPath


            Con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & "\HTExpectation.MDB")
            SQL = "SELECT * From OddsQw;"
            Cmd = Con.CreateCommand
            Cmd.CommandText = SQL
            Con.Open()

            RS = Cmd.ExecuteReader
            Do While RS.Read()
                ' Only the first 2-character number is tested, so "0705" matches HNO 7 but not 5;
                ' position in the ticket matters here.
                If RACE = RS("RACE") And (HNO = CLng(Mid(RS("TicketQw"), 1, 2))) Then
                    WinPrize = WinPrize + RS("OddsQw")
                    WinCnt = WinCnt + 1
                End If

                AveP = AveP + RS("OddsQw")
                Cnt = Cnt + 1

            Loop
            RS.Close()
            Con.Close()


            '馬単率の計算
            If Cnt >= 1 And AveP <> 0 And WinCnt <> 0 Then
                ' This uses the same scaling, division by the win ratio and rounding as PlRateM,
                ' applied to the OddsQw averages.
                QwRateM = CLng(100 * ((WinPrize / WinCnt) / (AveP / Cnt)) / WinRateM2(RACE, HNO))

            Else
                QwRateM = 0
            End If
        Catch ex As System.Exception
            MsgBox("馬単ODDS比率計算エラー ")
            MsgBox(Err.Description)
        End Try

    End Function
    '------------------------------------------------------------------
    '　　関数名：Q3RateM(RACE, HNO)
    '　　機能：3連複人気の算出
    ' 　引数　：RACE    : レースデータ
    '　　　　：HNO      : 馬番
    ' 　戻り値：3連複人気
    '説　明  ： 3連複の人気を算出する関数
    '       ：2001/10/01
    '------------------------------------------------------------------
    Public Function Q3RateM(ByVal RACE As String, ByVal HNO As Integer) As Single
        Try

            Dim WinPrize As Long
            Dim DBPath As String
            Dim Con As OleDbConnection
            Dim Cmd As OleDbCommand
            Dim RS As OleDbDataReader
            Dim SQL As String
            Dim WinCnt As Integer, Cnt As Integer
            Dim AveP As Long

            WinPrize = 0
            AveP = 0
            WinCnt = 0 : Cnt = 0
            DBPath = MyPath


            Con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & "\HTExpectation.MDB")
            SQL = "SELECT * From Odds3Q;"
            Cmd = Con.CreateCommand
            Cmd.CommandText = SQL
            Con.Open()

            RS = Cmd.ExecuteReader
            Do While RS.Read()
                ' The ticket holds three 2-character numbers at positions 1, 3 and 5, so "010512"
                ' matches HNO 1, 5 or 12.
                If RACE = RS("RACE") _
                    And (HNO = CLng(Mid(RS("Ticket3Q"), 1, 2)) Or HNO = CLng(Mid(RS("Ticket3Q"), 3, 2)) Or HNO = CLng(Mid(RS("Ticket3Q"), 5, 2))) _
                    Then
                    WinPrize = WinPrize + RS("Odds3Q")
                    WinCnt = WinCnt + 1
                End If

                AveP = AveP + RS("Odds3Q")
                Cnt = Cnt + 1

            Loop
            RS.Close()
            Con.Close()

            '3連複率の計算
            If Cnt >= 1 And AveP <> 0 And WinCnt <> 0 Then
                ' This uses the same scaling, division by the win ratio and rounding as PlRateM,
                ' applied to the Odds3Q averages.
                Q3RateM = CLng(100 * ((WinPrize / WinCnt) / (AveP / Cnt)) / WinRateM2(RACE, HNO))

            Else
                Q3RateM = 0
            End If
        Catch ex As System.Exception
            MsgBox("3連複ODDS比率計算エラー ")
            MsgBox(Err.Description)
        End Try

    End Function
    '------------------------------------------------------------------
    '　　関数名：Q3WRateM(RACE, HNO)
    '　　機能：3連単人気の算出
    ' 　引数　：RACE    : レースデータ
    '　　　　：HNO      : 馬番
    ' 　戻り値：3連単人気
    '説　明  ： 3連単の人気を算出する関数
    '       ：2001/10/01
    '------------------------------------------------------------------
    Public Function Q3WRateM(ByVal RACE As String, ByVal HNO As Integer) As Single
        Try

            Dim WinPrize As Long
            Dim DBPath As String
            Dim Con As OleDbConnection
            Dim Cmd As OleDbCommand
            Dim RS As OleDbDataReader
            Dim SQL As String
            Dim WinCnt As Integer, Cnt As Integer
            Dim AveP As Long

            WinPrize = 0
            AveP = 0
            WinCnt = 0 : Cnt = 0
            ' Setting the result to 0 at the start makes an exception before any later assignment
            ' return 0.
            Q3WRateM = 0
            DBPath = MyPath


            Con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & "\HTExpectation.MDB")
            SQL = "SELECT * From Odds3QW;"
            Cmd = Con.CreateCommand
            Cmd.CommandText = SQL
            Con.Open()

            RS = Cmd.ExecuteReader
            Do While RS.Read()
                ' A number matches at any of the three positions, so unlike QwRateM, its order
                ' within the ticket does not matter.
                If RACE = RS("RACE") _
                    And (HNO = CLng(Mid(RS("Ticket3QW"), 1, 2)) Or HNO = CLng(Mid(RS("Ticket3QW"), 3, 2)) Or HNO = CLng(Mid(RS("Ticket3QW"), 5, 2))) _
                    Then
                    WinPrize = WinPrize + RS("Odds3QW")
                    WinCnt = WinCnt + 1
                End If

                AveP = AveP + RS("Odds3QW")
                Cnt = Cnt + 1

            Loop
            RS.Close()
            Con.Close()

            '3連単率の計算
            If Cnt >= 1 And AveP <> 0 And WinCnt <> 0 Then
                ' This uses the same scaling, division by the win ratio and rounding as PlRateM,
                ' applied to the Odds3QW averages.
                Q3WRateM = CLng(100 * ((WinPrize / WinCnt) / (AveP / Cnt)) / WinRateM2(RACE, HNO))

            Else
                Q3WRateM = 0
            End If
        Catch ex As System.Exception
            ' Because of the earlier zero assignment, the caller receives 0 after these messages.
            MsgBox("3連単ODDS比率計算エラー ")
            MsgBox(Err.Description)
        End Try

    End Function
End Module
