' Empties tables in Jet Access databases under MyPath by building a DELETE statement for each
' table and running it on a new OleDb connection. The three single-table routines differ only in
' which column must be non-null for a row to go and which database file is opened. The grouped
' routines reset sets of tables by calling CommonInitializeM once per table. Errors are shown in
' message boxes and not rethrown, so callers get no failure signal, and every Function here
' returns Nothing.
Option Strict Off
Option Explicit On
Module InitialTableM
	
	'XXBRTableをいったんクリアにする。(RACE以外の項目)
	Public Function CommonInitializeM(ByVal TabName As String) As Object

		Try
			Dim ExCmd As System.Data.OleDb.OleDbCommand
			Dim Excon As New System.Data.OleDb.OleDbConnection( _
			"Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			Dim MyQuery As String
			' Only rows whose RACE is non-null are deleted, and rows with a null RACE stay.
			' TabName goes straight into the SQL text, so it must be a usable table name.
			MyQuery = "DELETE " & TabName & ".*, " & TabName & ".RACE FROM(" & TabName & ") WHERE (((" & TabName & ".RACE) Is Not Null));"
			ExCmd = New System.Data.OleDb.OleDbCommand(MyQuery, Excon)
			
			' The inner Finally closes the connection even when ExecuteNonQuery throws, and the
			' exception then reaches the outer Catch.
			Try
				Excon.Open()
				ExCmd.ExecuteNonQuery()
			Finally
				Excon.Close()
			End Try
		Catch ex As Exception
			MsgBox("テーブル" & TabName & "初期化エラー")
			' Inside a Catch, Err.Description holds the caught exception's message.
			MsgBox(Err.Description)
		End Try
	End Function
	
	'KeyFieldパラメータ渡し 利用
	'XXBRTableをいったんクリアにする。(RACE以外の項目)
	Public Function CommonInitializeM2(ByVal TabName As String, ByVal KeyField As String) As Object
		
		Try
			Dim ExCmd As System.Data.OleDb.OleDbCommand
			Dim Excon As New System.Data.OleDb.OleDbConnection( _
			"Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			Dim MyQuery As String
			' Same as CommonInitializeM, but KeyField chooses the tested column, so KeyField
			' "RACE" gives the same query.
			MyQuery = "DELETE " & TabName & ".*, " & TabName & "." & KeyField & " FROM(" & TabName & ") WHERE (((" _
			 & TabName & "." & KeyField & ") Is Not Null));"
			ExCmd = New System.Data.OleDb.OleDbCommand(MyQuery, Excon)
			
			Try
				Excon.Open()
				ExCmd.ExecuteNonQuery()
			Finally
				Excon.Close()
			End Try
		Catch ex As Exception
			MsgBox("テーブル" & TabName & "初期化エラー")
			MsgBox(Err.Description)
		End Try
		
	End Function
	
	'XXBRTableをいったんクリアにする
	Public Function CommonInitializeM3(ByVal MyDbName As String, ByVal TabName As String, ByVal KeyField As String) As Object
		
		Try
			Dim ExCmd As System.Data.OleDb.OleDbCommand
			Dim Excon As New System.Data.OleDb.OleDbConnection( _
			"Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\" & MyDbName)
			Dim MyQuery As String
			MyQuery = "DELETE " & TabName & ".*, " & TabName & "." & KeyField & " FROM(" & TabName & ") WHERE (((" _
			 & TabName & "." & KeyField & ") Is Not Null));"
			ExCmd = New System.Data.OleDb.OleDbCommand(MyQuery, Excon)
			
			Try
				Excon.Open()
				ExCmd.ExecuteNonQuery()
			Finally
				Excon.Close()
			End Try
		Catch ex As Exception
			MsgBox("テーブル" & TabName & "初期化エラー")
			MsgBox(Err.Description)
		End Try
	End Function
	
	'予想計算で使用するテーブルを初期化
	Public Function ExpTableInitializeM() As Object

		Try
			Dim strTemp As String
			
			' Each CommonInitializeM call catches its own errors, so a failing table shows
			' messages and the remaining tables are still cleared. This Catch only sees errors
			' raised outside those calls.
			strTemp = "OddsWinB"
			CommonInitializeM(strTemp)
			strTemp = "OddsWin"
			CommonInitializeM(strTemp)
			strTemp = "OddsPl"
			CommonInitializeM(strTemp)
			strTemp = "OddsBq"
			CommonInitializeM(strTemp)
			strTemp = "Probability01"
			CommonInitializeM(strTemp)
			strTemp = "ProbOrderTable"
			CommonInitializeM(strTemp)
			strTemp = "ExpectOrderTable"
			CommonInitializeM(strTemp)
			strTemp = "LastTable"
			CommonInitializeM(strTemp)
		Catch ex As Exception
			MsgBox("予想計算で使用するテーブル初期化エラー")
			MsgBox(Err.Description)
		End Try
	End Function
	
	'オッズに関するテーブルを初期化
	Public Function ExpTableInitializeM2() As Object
		
		Try
			Dim strTemp As String
			
			strTemp = "OddsWinB2"
			CommonInitializeM(strTemp)
			strTemp = "OddsWin2"
			CommonInitializeM(strTemp)
			' OddsPl and OddsBq are also cleared by ExpTableInitializeM, while the win tables here
			' are the "2" variants.
			strTemp = "OddsPl"
			CommonInitializeM(strTemp)
			strTemp = "OddsBq"
			CommonInitializeM(strTemp)
			strTemp = "OddsQu"
			CommonInitializeM(strTemp)
			strTemp = "OddsWd"
			CommonInitializeM(strTemp)
			strTemp = "OddsQw"
			CommonInitializeM(strTemp)
			strTemp = "Odds3Q"
			CommonInitializeM(strTemp)
			strTemp = "Odds3QW"
			CommonInitializeM(strTemp)
		Catch ex As Exception
			MsgBox("オッズに関するテーブル初期化エラー")
			MsgBox(Err.Description)
		End Try
	End Function
	
	'オッズに関するテーブルを初期化
	Public Function ExpTableInitializeChoiceM(ByVal MyOddsKind As Integer) As Object
		
		Try
			Dim strTemp As String
			
			' 1 or 10 clears four tables, and 2 to 6 each clear a single table, for example 3
			' clears only OddsWd. Any other value clears nothing and raises no error.
			Select Case MyOddsKind
				Case 1, 10
					strTemp = "OddsWinB2"
					CommonInitializeM(strTemp)
					strTemp = "OddsWin2"
					CommonInitializeM(strTemp)
					strTemp = "OddsPl"
					CommonInitializeM(strTemp)
					strTemp = "OddsBq"
					CommonInitializeM(strTemp)
				Case 2
					strTemp = "OddsQu"
					CommonInitializeM(strTemp)
				Case 3
					strTemp = "OddsWd"
					CommonInitializeM(strTemp)
				Case 4
					strTemp = "OddsQw"
					CommonInitializeM(strTemp)
				Case 5
					strTemp = "Odds3Q"
					CommonInitializeM(strTemp)
				Case 6
					strTemp = "Odds3QW"
					CommonInitializeM(strTemp)
			End Select
		Catch ex As Exception
			MsgBox("オッズに関するテーブル初期化エラー(ExpTableInitializeChoiceM)")
			MsgBox(Err.Description)
		End Try
	End Function
End Module
