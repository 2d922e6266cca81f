' Builds condition factors per Race and BLN as tables in HTExpectation.MDB, using the factor
' functions of AblCal01. GrcdCalM, WeatherCalM and HnoCalM run the same sequence. Each empties a
' staging table and fills it with one INSERT ... SELECT joining SelectRace to ConditionTable and a
' coefficient table. Each then empties a result table and inserts one computed factor per staged
' row, read in Race order. TotalCalM must run after those three, because it merges their result
' tables into ExpAblCalLST2. None of the functions assigns its Object result, so callers get
' Nothing; the outcome exists only in the tables.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Module AblCal02
	
	''' <summary>
	''' Produces ExpAblCal06BB1.GrcdAbl from each race's CondGrcd and the line fitted in
	''' AptitudeGroundCLST, through BABAEF.
	''' </summary>
	Public Function GrcdCalM() As Object
		Try 
			
			Dim Work2 As String
			Dim DorOleDbCommand As System.Data.OleDb.OleDbCommand
			Dim DataCommand As System.Data.OleDb.OleDbCommand
			Dim DataConnection As System.Data.OleDb.OleDbConnection
			Dim DataConnection2 As System.Data.OleDb.OleDbConnection
			Dim DataReader As System.Data.OleDb.OleDbDataReader
			Dim Work1 As Long
			Dim SelectRace As String
			Dim BaseAbl As Single
			
			' Only rows whose RACE is not Null are removed; rows with a Null RACE stay in the
			' table.
			Work2 = "DELETE ExpAblCal06B1.*, ExpAblCal06B1.RACE" & " FROM(ExpAblCal06B1)" & " WHERE (((ExpAblCal06B1.RACE) Is Not Null));" 
			
			DataConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			' A second connection is needed because an OleDb connection with an open DataReader
			' cannot run other commands. The per-row INSERTs below go through DataConnection2
			' while DataConnection streams ExpAblCal06B1.
			DataConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			' Each statement opens and closes the connection around itself, so the same connection
			' object can be reused for the next step.
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
			' Inner joins stage a SelectRace row only when ConditionTable has its RACE and
			' AptitudeGroundCLST has its RACE and BLN. Rows left out here later get GrcdAbl 1 from
			' TotalCalM.
			Work2 = "INSERT INTO ExpAblCal06B1 ( Race, BLN, CondGrcd, AvgGRCD, Ｙ切片, 傾き)"
			Work2 = Work2 & " SELECT DISTINCTROW SelectRace.Race, SelectRace.BLN, ConditionTable.CondGrcd, AptitudeGroundCLST.AvgGRCD,"
			Work2 = Work2 & " AptitudeGroundCLST.Ｙ切片, AptitudeGroundCLST.傾き"
			Work2 = Work2 & " FROM (AptitudeGroundCLST INNER JOIN ConditionTable ON AptitudeGroundCLST.RACE = ConditionTable.RACE)"
			Work2 = Work2 & " INNER JOIN SelectRace ON (AptitudeGroundCLST.RACE = SelectRace.Race)"
			Work2 = Work2 & " AND (AptitudeGroundCLST.BLN = SelectRace.BLN) ORDER BY SelectRace.Race;"
			
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
			Work2 = "DELETE ExpAblCal06BB1.*, ExpAblCal06BB1.Race" & " FROM(ExpAblCal06BB1)" & " WHERE (((ExpAblCal06BB1.Race) Is Not Null));" 
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
			Work2 = "SELECT * " & "From ExpAblCal06B1 Order By Race;"
			DataCommand = DataConnection.CreateCommand()
			DataCommand.CommandText = Work2
			DataConnection.Open()
			DataReader = DataCommand.ExecuteReader()
			Try
			
			Do While DataReader.Read = True
				SelectRace = CStr(DataReader.Item("Race"))
				Work1 = DataReader.Item("BLN")
				' Fields arrive as Object and, with Option Strict Off, are converted at run time.
				' A Null field throws here and ends the loop at that row, leaving the rows already
				' inserted in place.
				BaseAbl = BABAEF(DataReader.Item("CondGrcd"), DataReader.Item("AvgGRCD"), DataReader.Item("Ｙ切片"), DataReader.Item("傾き"))
				
				' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls
				' must stay in column order. The values are passed as strings for the provider to
				' convert.
				Work2 = "INSERT INTO ExpAblCal06BB1(RACE,BLN,GrcdAbl) VALUES (?,?,?)"
				DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection2)
				DorOleDbCommand.Parameters.AddWithValue("@RACE", SelectRace)
				DorOleDbCommand.Parameters.AddWithValue("@BLN", CStr(Work1))
				DorOleDbCommand.Parameters.AddWithValue("@GrcdAbl", CStr(BaseAbl))
				' DataConnection2 is opened and closed for each row, so it is idle between
				' inserts.
				DataConnection2.Open()
				DorOleDbCommand.ExecuteNonQuery()
				DataConnection2.Close()
			Loop 
			Finally
			
			' Runs whether the loop finishes or throws, so the reader and both connections are
			' closed before the outer Catch shows its message.
			DataReader.Close()
			DataConnection.Close()
			
			DataConnection2.Close()
			End Try
		Catch exc As Exception
			MsgBox("馬場状態の影響計算エラー")
		End Try
	End Function
	
	''' <summary>
	''' Same sequence as GrcdCalM for weather. It stages ExpAblCal06B2 from
	''' ConditionTable.CondWeather and the AptitudeWeatherLST line, then writes WeatherEF results to
	''' ExpAblCal06BB2.
	''' </summary>
	Public Function WeatherCalM() As Object
		Try 
			
			Dim Work2 As String
			Dim DorOleDbCommand As System.Data.OleDb.OleDbCommand
			Dim DataCommand As System.Data.OleDb.OleDbCommand
			Dim DataConnection As System.Data.OleDb.OleDbConnection
			Dim DataConnection2 As System.Data.OleDb.OleDbConnection
			Dim DataReader As System.Data.OleDb.OleDbDataReader
			Dim Work1 As Long
			Dim SelectRace As String
			Dim WeatherAbl As Single
			
			Work2 = "DELETE ExpAblCal06B2.*, ExpAblCal06B2.Race" & " FROM(ExpAblCal06B2)" & " WHERE (((ExpAblCal06B2.Race) Is Not Null));" 
			
			DataConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			DataConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
			Work2 = "INSERT INTO ExpAblCal06B2 ( Race, BLN, CondWeather, AvgWeather, Ｙ切片S, 傾きS )"
			' A row is staged only when AptitudeWeatherLST matches both RACE and BLN and
			' ConditionTable has the race.
			Work2 = Work2 & " SELECT DISTINCTROW SelectRace.Race, SelectRace.BLN, ConditionTable.CondWeather,"
			Work2 = Work2 & " AptitudeWeatherLST.AvgWeather, AptitudeWeatherLST.Ｙ切片S, AptitudeWeatherLST.傾きS"
			Work2 = Work2 & " FROM ConditionTable INNER JOIN (AptitudeWeatherLST INNER JOIN SelectRace ON"
			Work2 = Work2 & " (AptitudeWeatherLST.BLN = SelectRace.BLN) AND (AptitudeWeatherLST.RACE = SelectRace.Race))"
			Work2 = Work2 & " ON ConditionTable.RACE = SelectRace.Race ORDER BY SelectRace.Race;"
			
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
			Work2 = "DELETE ExpAblCal06BB2.*, ExpAblCal06BB2.Race" & " FROM(ExpAblCal06BB2)" & " WHERE (((ExpAblCal06BB2.Race) Is Not Null));" 
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
			Work2 = "SELECT * " & "From ExpAblCal06B2 Order By Race;"
			DataCommand = DataConnection.CreateCommand()
			DataCommand.CommandText = Work2
			DataConnection.Open()
			DataReader = DataCommand.ExecuteReader()
			Try
			
			Do While DataReader.Read = True
				SelectRace = CStr(DataReader.Item("Race"))
				Work1 = DataReader.Item("BLN")
				' WeatherEF applies DataCorrectClass.Weather2 to CondWeather itself, so the raw
				' code is passed here.
				WeatherAbl = WeatherEF(DataReader.Item("CondWeather"), DataReader.Item("AvgWeather"), DataReader.Item("Ｙ切片S"), DataReader.Item("傾きS"))
				
				Work2 = "INSERT INTO ExpAblCal06BB2(RACE,BLN,WeatherAbl) VALUES (?,?,?)"
				DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection2)
				DorOleDbCommand.Parameters.AddWithValue("@RACE", SelectRace)
				DorOleDbCommand.Parameters.AddWithValue("@BLN", CStr(Work1))
				DorOleDbCommand.Parameters.AddWithValue("@WeatherAbl", CStr(WeatherAbl))
				DataConnection2.Open()
				DorOleDbCommand.ExecuteNonQuery()
				DataConnection2.Close()
			Loop 
			Finally
			
			' Closes the reader and both connections even when a row fails, before the outer Catch
			' reports it.
			DataReader.Close()
			DataConnection.Close()
			
			DataConnection2.Close()
			End Try
		Catch exc As Exception
			MsgBox("天候の影響計算エラー")
		End Try
		
	End Function
	
	''' <summary>
	''' Same sequence for the horse number. It stages each row's HNO and CondHno with the quadratic
	''' coefficients B2, C2, A2 and 平均馬番 in ExpAblCal06B3, then writes HNOEF results to
	''' ExpAblCal06BB3.
	''' </summary>
	Public Function HnoCalM() As Object
		Try 
			
			Dim Work2 As String
			Dim DorOleDbCommand As System.Data.OleDb.OleDbCommand
			Dim DataCommand As System.Data.OleDb.OleDbCommand
			Dim DataConnection As System.Data.OleDb.OleDbConnection
			Dim DataConnection2 As System.Data.OleDb.OleDbConnection
			Dim DataReader As System.Data.OleDb.OleDbDataReader
			Dim Work1 As Long
			Dim SelectRace As String
			Dim HnoAbl As Single
			
			Work2 = "DELETE ExpAblCal06B3.*, ExpAblCal06B3.Race" & " FROM(ExpAblCal06B3)" & " WHERE (((ExpAblCal06B3.Race) Is Not Null));" 
			
			DataConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			DataConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
			'**************************************
			Work2 = "INSERT INTO ExpAblCal06B3 ( Race, BLN, HNO, 平均馬番, B2, C2, A2, CondHno )"
			Work2 = Work2 & " SELECT DISTINCTROW SelectRace.Race, SelectRace.BLN, SelectRace.HNO, 馬番の影響データ表.平均馬番,"
			Work2 = Work2 & " 馬番の影響データ表.B2, 馬番の影響データ表.C2, 馬番の影響データ表.A2, ConditionTable.CondHno"
			' A row of 馬番の影響データ表 matches when its 芝／ダート and 場所 equal ConditionTable.DG and TRNANo,
			' and its 馬場状態 and 場所 equal JVDRaceRa2.BABA2 and Trna. ConditionTable.DG2 must also
			' equal JVDRaceRa2.DGJ. A race with no match gets no row.
			Work2 = Work2 & " FROM (ConditionTable INNER JOIN 馬番の影響データ表 ON (ConditionTable.DG = 馬番の影響データ表.芝／ダート)"
			Work2 = Work2 & " AND (ConditionTable.TRNANo = 馬番の影響データ表.場所)) INNER JOIN"
			Work2 = Work2 & " (SelectRace INNER JOIN JVDRaceRa2 ON SelectRace.Race = JVDRaceRa2.RACE)"
			Work2 = Work2 & " ON (ConditionTable.DG2 = JVDRaceRa2.DGJ) AND (ConditionTable.RACE = SelectRace.Race) AND"
			Work2 = Work2 & " (馬番の影響データ表.馬場状態 = JVDRaceRa2.BABA2) AND (馬番の影響データ表.場所 = JVDRaceRa2.Trna)"
			Work2 = Work2 & " ORDER BY SelectRace.Race;"
			
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			'*****************************************
			
			Work2 = "DELETE ExpAblCal06BB3.*, ExpAblCal06BB3.Race" & " FROM(ExpAblCal06BB3)" & " WHERE (((ExpAblCal06BB3.Race) Is Not Null));" 
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
			Work2 = "SELECT * " & "From ExpAblCal06B3 Order By Race;"
			DataCommand = DataConnection.CreateCommand()
			DataCommand.CommandText = Work2
			DataConnection.Open()
			DataReader = DataCommand.ExecuteReader()
			Try
			
			Do While DataReader.Read = True
				SelectRace = CStr(DataReader.Item("Race"))
				Work1 = DataReader.Item("BLN")
				' CondHno becomes HNOEF's 内外 code, which picks the extra multiplier; codes outside
				' 1 to 7 leave the plain quadratic ratio.
				HnoAbl = HNOEF(DataReader.Item("HNO"), DataReader.Item("平均馬番"), DataReader.Item("B2"), DataReader.Item("C2"), DataReader.Item("A2"), DataReader.Item("CondHno"))
				
				Work2 = "INSERT INTO ExpAblCal06BB3(RACE,BLN,HnoAbl) VALUES (?,?,?)"
				DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection2)
				DorOleDbCommand.Parameters.AddWithValue("@RACE", SelectRace)
				DorOleDbCommand.Parameters.AddWithValue("@BLN", CStr(Work1))
				DorOleDbCommand.Parameters.AddWithValue("@HnoAbl", CStr(HnoAbl))
				DataConnection2.Open()
				DorOleDbCommand.ExecuteNonQuery()
				DataConnection2.Close()
			Loop 
			Finally
			
			' Closes the reader and both connections on every exit from the loop.
			DataReader.Close()
			DataConnection.Close()
			
			DataConnection2.Close()
			End Try
		Catch exc As Exception
			MsgBox("馬番の影響計算エラー")
		End Try
		
	End Function
	
	''' <summary>
	''' Merges the three result tables into ExpAblCalLST2, with one row for each SelectRace row.
	''' </summary>
	Public Function TotalCalM() As Object
		Try 
			
			Dim Work2 As String
			Dim DorOleDbCommand As System.Data.OleDb.OleDbCommand
			Dim DataConnection As System.Data.OleDb.OleDbConnection
			
			' Clears the previous merge first, so each run rebuilds ExpAblCalLST2 from the current
			' result tables.
			Work2 = "DELETE ExpAblCalLST2.*, ExpAblCalLST2.Race" & " FROM (ExpAblCalLST2)" & " WHERE (((ExpAblCalLST2.Race) Is Not Null));" 
			DataConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
			Work2 = "INSERT INTO ExpAblCalLST2 ( Race, BLN, GrcdAbl, WeatherAbl, HnoAbl )"
			' LEFT JOINs on Race and BLN keep every SelectRace row, and IIf(IsNull(...), 1, ...)
			' turns a missing factor into 1, which leaves a product unchanged. Example: a row
			' present only in ExpAblCal06BB1 gets its GrcdAbl with WeatherAbl 1 and HnoAbl 1.
			Work2 = Work2 & " SELECT SelectRace.Race, SelectRace.BLN, IIf(IsNull((ExpAblCal06BB1!GrcdAbl)),1,(ExpAblCal06BB1!GrcdAbl))"
			Work2 = Work2 & " AS GrcdAbl, IIf(IsNull((ExpAblCal06BB2!WeatherAbl)),1,(ExpAblCal06BB2!WeatherAbl)) AS WeatherAbl,"
			Work2 = Work2 & " IIf(IsNull((ExpAblCal06BB3!HnoAbl)),1,(ExpAblCal06BB3!HnoAbl)) AS HnoAbl"
			Work2 = Work2 & " FROM ((SelectRace LEFT JOIN ExpAblCal06BB1 ON (SelectRace.BLN = ExpAblCal06BB1.BLN)"
			Work2 = Work2 & " AND (SelectRace.Race = ExpAblCal06BB1.Race)) LEFT JOIN ExpAblCal06BB3"
			Work2 = Work2 & " ON (SelectRace.BLN = ExpAblCal06BB3.BLN) AND (SelectRace.Race = ExpAblCal06BB3.Race))"
			Work2 = Work2 & " LEFT JOIN ExpAblCal06BB2 ON (SelectRace.BLN = ExpAblCal06BB2.BLN) AND (SelectRace.Race = ExpAblCal06BB2.Race);"
			
			DorOleDbCommand = New System.Data.OleDb.OleDbCommand(Work2, DataConnection)
			DataConnection.Open()
			DorOleDbCommand.ExecuteNonQuery()
			DataConnection.Close()
			
		Catch exc As Exception
			MsgBox("馬場状態、天候、馬番の影響･適性データ計算エラー")
		End Try
		
	End Function
End Module
