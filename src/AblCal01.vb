' Computes multiplicative correction factors for an ability value. douitu and FinalAblM raise
' ratios or factors to exponents read from the row with ID 1 of CoEfTable in HTExpectation.MDB,
' converting each stored coefficient through CoEfCalM. BABAEF and WeatherEF turn a fitted straight
' line (intercept YValue, slope Slant) into the ratio of its value at the current condition to its
' value at the average. HNOEF does the same with a quadratic in the horse number. AblCal02 calls
' these three factor functions per row, and FinalAblM takes such factors among its inputs. Most
' functions catch errors, show them with MsgBox and return a fallback value instead of throwing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Module AblCal01
	
	Private MyPathDb As String
	
	''' <summary>
	''' Combines four ratios of the D values to BaseAbl into one factor clamped to 0.99..1.01. It
	''' returns 1 when BaseAbl is 0, when any raised ratio is 0, or on any error.
	''' </summary>
	Public Function douitu(ByVal BaseAbl As Single, ByVal Dkyori As Single, ByVal Dkisetu As Single, ByVal Dbasho As Single, ByVal Dkubun As Single, ByVal DNum1 As Integer, ByVal DNum2 As Integer, ByVal DNum3 As Integer, ByVal DNum4 As Integer) As Single
		Try 
			
			Dim a As Single
			Dim b As Single
			Dim c As Single
			Dim d As Single
			
			' Tier exponents by DNum1: under 2, 2 to 4, and 5 and up, each tier larger than the
			' one before. The ratios are raised to these first. They are also the exponents for
			' the second raising, but only if CoEfTable has no row with ID 1.
			If DNum1 < 2 Then
				a = 1 / 8
			ElseIf DNum1 >= 2 And DNum1 < 5 Then 
				a = 1 / 5
			ElseIf DNum1 >= 5 Then 
				a = 1 / 3
			Else
				a = 1 / 10
			End If
			
			If DNum2 < 2 Then
				b = 1 / 10
			ElseIf DNum2 >= 2 And DNum2 < 5 Then 
				b = 1 / 7
			ElseIf DNum2 >= 5 Then 
				b = 1 / 5
			Else
				b = 1 / 10
			End If
			
			If DNum3 < 2 Then
				c = 1 / 8
			ElseIf DNum3 >= 2 And DNum3 < 5 Then 
				c = 1 / 5
			ElseIf DNum3 >= 5 Then 
				c = 1 / 3
			Else
				c = 1 / 10
			End If
			
			If DNum4 < 2 Then
				d = 1 / 8
			ElseIf DNum4 >= 2 And DNum4 < 5 Then 
				d = 1 / 6
			ElseIf DNum4 >= 5 Then 
				d = 1 / 4
			Else
				d = 1 / 10
			End If
			
			' Checked before any division or database access, so a zero base never reaches the
			' ratios.
			If BaseAbl = 0 Then
				douitu = 1
				Exit Function
			End If
			
			' Example: Dkyori 110, BaseAbl 100 and DNum1 3 give a = 1/5, and 1.1 ^ 0.2 ≈ 1.0192.
			Dkyori = (Dkyori / BaseAbl) ^ a
			Dkisetu = (Dkisetu / BaseAbl) ^ b
			Dbasho = (Dbasho / BaseAbl) ^ c
			Dkubun = (Dkubun / BaseAbl) ^ d
			
			Dim DataConnection As System.Data.OleDb.OleDbConnection
			Dim DataCommand As System.Data.OleDb.OleDbCommand
			Dim DataReader As System.Data.OleDb.OleDbDataReader
			Dim Work2 As String
			
			DataConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			Work2 = "SELECT * " & "From CoEfTable Order By ID;"
			DataCommand = DataConnection.CreateCommand()
			DataCommand.CommandText = Work2
			DataConnection.Open()
			Try
			DataReader = DataCommand.ExecuteReader()
			
			' Every row is read, but only rows with ID 1 change the exponents; if several rows
			' have ID 1, the last one read wins.
			Do While DataReader.Read = True
				If DataReader.Item("ID") = 1 Then
					a = CoEfCalM(DataReader.Item("CoEf01"))
					b = CoEfCalM(DataReader.Item("CoEf02"))
					c = CoEfCalM(DataReader.Item("CoEf03"))
					d = CoEfCalM(DataReader.Item("CoEf04"))
				End If
			Loop 
			
			Finally
			' DataReader is still Nothing here if ExecuteReader threw, hence the check before
			' closing it.
			If Not DataReader Is Nothing Then DataReader.Close()
			DataConnection.Close()
			End Try
			
			' The already-raised ratios are raised again to the table exponents. Any zero ratio
			' makes the product zero and yields a neutral 1 rather than the floor 0.99.
			If Dkyori * Dkisetu * Dbasho * Dkubun <> 0 Then
				douitu = (Dkyori ^ a) * (Dkisetu ^ b) * (Dbasho ^ c) * (Dkubun ^ d)
				' Clamp example: a product of 1.03 becomes 1.01, and 0.95 becomes 0.99.
				If douitu > 1.01 Then
					douitu = 1.01
				ElseIf douitu < 0.99 Then 
					douitu = 0.99
				End If
			Else
				douitu = 1
			End If
		Catch exc As Exception
			douitu = 1
			MsgBox(Err.Description)
		End Try
	End Function
	
	''' <summary>
	''' Multiplies BaseAbl by each of the eighteen factors raised to its own exponent from CoEf05 to
	''' CoEf22 of row ID 1, mapped as listed below. On error it returns BaseAbl unchanged.
	''' </summary>
	Public Function FinalAblM(ByVal BaseAbl As Single, ByVal NowadaysAbl1 As Single, ByVal NowadaysAbl2 As Single, ByVal NowadaysAbl3 As Single, ByVal TatakiAbl As Single, ByVal IntervalAbl As Single, ByVal TenkaiAbl As Single, ByVal DistanceExpAbl As Single, ByVal TrackDirectAbl As Single, ByVal DistanceAbl As Single, ByVal JwtAbl As Single, ByVal KisiAbl As Single, ByVal ChokAbl As Single, ByVal TeppouAblEh As Single, ByVal IntervalAblEh As Single, ByVal TatakiAblEh As Single, ByVal GrcdAbl As Single, ByVal WeatherAbl As Single, ByVal HnoAbl As Single) As Single
		' Exponents start at 0, so if no row has ID 1, every factor ^ 0 is 1 and the result equals
		' BaseAbl.
		Dim a As Single
		Dim b As Single
		Dim c As Single
		Dim d As Single
		Dim e As Single
		Dim f As Single
		Dim g As Single
		Dim Distance_Renamed As Single
		Dim h As Single
		Dim i As Single
		Dim j As Single
		Dim k As Single
		Dim l As Single
		Dim m As Single
		Dim n As Single
		Dim o As Single
		Dim p As Single
		Dim q As Single
		
		Try 
			
			Dim DataConnection As System.Data.OleDb.OleDbConnection
			Dim DataCommand As System.Data.OleDb.OleDbCommand
			Dim DataReader As System.Data.OleDb.OleDbDataReader
			Dim Work2 As String
			
			DataConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			Work2 = "SELECT * " & "From CoEfTable Order By ID;"
			DataCommand = DataConnection.CreateCommand()
			DataCommand.CommandText = Work2
			DataConnection.Open()
			Try
			DataReader = DataCommand.ExecuteReader()
			
			Do While DataReader.Read = True
				If DataReader.Item("ID") = 1 Then
					m = CoEfCalM(DataReader.Item("CoEf05"))
					n = CoEfCalM(DataReader.Item("CoEf06"))
					o = CoEfCalM(DataReader.Item("CoEf07"))
					p = CoEfCalM(DataReader.Item("CoEf08"))
					q = CoEfCalM(DataReader.Item("CoEf09"))
					a = CoEfCalM(DataReader.Item("CoEf10"))
					b = CoEfCalM(DataReader.Item("CoEf11"))
					c = CoEfCalM(DataReader.Item("CoEf12"))
					d = CoEfCalM(DataReader.Item("CoEf13"))
					e = CoEfCalM(DataReader.Item("CoEf14"))
					f = CoEfCalM(DataReader.Item("CoEf15"))
					g = CoEfCalM(DataReader.Item("CoEf16"))
					h = CoEfCalM(DataReader.Item("CoEf17"))
					i = CoEfCalM(DataReader.Item("CoEf18"))
					j = CoEfCalM(DataReader.Item("CoEf19"))
					k = CoEfCalM(DataReader.Item("CoEf20"))
					l = CoEfCalM(DataReader.Item("CoEf21"))
					Distance_Renamed = CoEfCalM(DataReader.Item("CoEf22"))
				End If
			Loop 
			
			Finally
			If Not DataReader Is Nothing Then DataReader.Close()
			DataConnection.Close()
			End Try
			
			' Example: with BaseAbl 100, GrcdAbl 1.02 and CoEf20 stored as 9 (k = 2), that term
			' alone gives 100 × 1.0404 = 104.04.
			FinalAblM = BaseAbl * (NowadaysAbl1 ^ m) * (NowadaysAbl2 ^ n) * (NowadaysAbl3 ^ o) * (TatakiAbl ^ p) * (IntervalAbl ^ q) * (TenkaiAbl ^ a) * (DistanceExpAbl ^ b) * (TrackDirectAbl ^ c) * (DistanceAbl ^ d) * (JwtAbl ^ e) * (KisiAbl ^ f) * (ChokAbl ^ g) * (TeppouAblEh ^ h) * (IntervalAblEh ^ i) * (TatakiAblEh ^ j) * (GrcdAbl ^ k) * (WeatherAbl ^ l) * (HnoAbl ^ Distance_Renamed)
		Catch exc As Exception
			FinalAblM = BaseAbl
			MsgBox("FinalAblM計算エラー")
			MsgBox(Err.Description)
		End Try
	End Function
	
	''' <summary>
	''' Maps a stored coefficient to an exponent through Y = X / 2 - 2.5. A positive Y is used as
	''' is, a negative Y as the reciprocal of its size, and zero as 1. Examples: X 9 gives 2, X 5
	''' gives 1, and X 1 gives Y -2 and so 0.5.
	''' </summary>
	Public Function CoEfCalM(ByVal X As Single) As Single
		Try 
			Dim Y As Single
			
			Y = X * 0.5 - 2.5
			If Y < 0 Then
				CoEfCalM = 1 / System.Math.Abs(Y)
			ElseIf Y = 0 Then 
				CoEfCalM = 1
			Else
				CoEfCalM = Y
			End If
		Catch exc As Exception
		End Try
	End Function
	
	''' <summary>
	''' Ratio of the fitted line's value at Grcd to its value at AvgGrcd; it stays 1 when either
	''' value is zero.
	''' </summary>
	Public Function BABAEF(ByVal Grcd As Integer, ByVal AvgGrcd As Single, ByVal YValue As Single, ByVal Slant As Single) As Single
		Try 
			BABAEF = 1
			If Not ((Slant * Grcd) + YValue = 0 Or (Slant * AvgGrcd) + YValue = 0) Then
				BABAEF = ((Slant * Grcd) + YValue) / ((Slant * AvgGrcd) + YValue)
				' If the line rises more than 0.5% from 1 to 4, or falls more than 0.5%, the slope
				' is replaced by ±0.001667 while YValue is kept. Example: Slant 0.01 with YValue 1
				' gives 1.04 / 1.01 ≈ 1.030, so Grcd 4 against an average of 2 becomes 1.006668 /
				' 1.003334 ≈ 1.0033.
				If ((Slant * 4) + YValue) / ((Slant * 1) + YValue) > 1.005 Then
					BABAEF = ((0.001667 * Grcd) + YValue) / ((0.001667 * AvgGrcd) + YValue)
				ElseIf ((Slant * 4) + YValue) / ((Slant * 1) + YValue) < 0.995 Then 
					BABAEF = ((-0.001667 * Grcd) + YValue) / ((-0.001667 * AvgGrcd) + YValue)
				End If
			End If
		Catch exc As Exception
			MsgBox("馬場状態の影響計算エラー")
			MsgBox(Err.Description)
		End Try
	End Function
	
	Public Function WeatherEF(ByVal Weather As Integer, ByVal AvgWeather As Single, ByVal YValue As Single, ByVal Slant As Single) As Single
		Try 
			WeatherEF = 1
			' The weather code is passed through DataCorrectClass.Weather2 before use, while
			' AvgWeather is used as given.
			Weather = DataCorrectClass.Weather2(Weather)
			If Not ((Slant * Weather) + YValue = 0 Or (Slant * AvgWeather) + YValue = 0) Then
				WeatherEF = ((Slant * Weather) + YValue) / ((Slant * AvgWeather) + YValue)
				' Same slope limit as BABAEF, but with a 0.9% threshold and a replacement slope of
				' ±0.003.
				If ((Slant * 4) + YValue) / ((Slant * 1) + YValue) > 1.009 Then
					WeatherEF = ((0.003 * Weather) + YValue) / ((0.003 * AvgWeather) + YValue)
				ElseIf ((Slant * 4) + YValue) / ((Slant * 1) + YValue) < 0.991 Then 
					WeatherEF = ((-0.003 * Weather) + YValue) / ((-0.003 * AvgWeather) + YValue)
				End If
			End If
		Catch exc As Exception
			MsgBox("天候の影響計算エラー")
			MsgBox(Err.Description)
		End Try
	End Function
	
	''' <summary>
	''' Ratio of the quadratic C2·n² + B2·n + A2 at 馬番 to its value at 平均馬番, raised to 0.7. 内外 codes
	''' 2 to 7 multiply this by the square root of a fixed quadratic divided by 1000.
	''' </summary>
	Public Function HNOEF(ByVal 馬番 As Integer, ByVal 平均馬番 As Single, ByVal B2 As Single, ByVal C2 As Single, ByVal A2 As Single, ByVal 内外 As Single) As Single
		
		Try 
			
			HNOEF = ((C2 * (馬番 ^ 2) + B2 * 馬番 + A2) / (C2 * (平均馬番 ^ 2) + B2 * 平均馬番 + A2)) ^ 0.7
			
			' A 内外 outside 1 to 7 keeps the plain ratio computed above, and 1 recomputes the same
			' value. Example for 2 with 馬番 1: (0.0134 - 0.607 + 1003.6) / 1000 = 1.0030064, whose
			' square root is about 1.0015.
			If 内外 = 1 Then
				HNOEF = ((C2 * (馬番 ^ 2) + B2 * 馬番 + A2) / (C2 * (平均馬番 ^ 2) + B2 * 平均馬番 + A2)) ^ 0.7
			ElseIf 内外 = 2 Then 
				HNOEF = ((0.0134 * (馬番 ^ 2) - 0.607 * 馬番 + 1003.6) / 1000) ^ 0.5 * ((C2 * (馬番 ^ 2) + B2 * 馬番 + A2) / (C2 * (平均馬番 ^ 2) + B2 * 平均馬番 + A2)) ^ 0.7
				
			ElseIf 内外 = 3 Or 内外 = 7 Then 
				HNOEF = ((0.0143 * (馬番 ^ 2) - 0.63 * 馬番 + 1003.6) / 1000) ^ 0.5 * ((C2 * (馬番 ^ 2) + B2 * 馬番 + A2) / (C2 * (平均馬番 ^ 2) + B2 * 平均馬番 + A2)) ^ 0.7
				
			ElseIf 内外 = 4 Then 
				HNOEF = ((-0.0134 * (馬番 ^ 2) + 0.607 * 馬番 + 996.4) / 1000) ^ 0.5 * ((C2 * (馬番 ^ 2) + B2 * 馬番 + A2) / (C2 * (平均馬番 ^ 2) + B2 * 平均馬番 + A2)) ^ 0.7
				
			ElseIf 内外 = 5 Or 内外 = 6 Then 
				HNOEF = ((0.00801 * (馬番 ^ 2) + 0.436 * 馬番 + 996.5) / 1000) ^ 0.5 * ((C2 * (馬番 ^ 2) + B2 * 馬番 + A2) / (C2 * (平均馬番 ^ 2) + B2 * 平均馬番 + A2)) ^ 0.7
				
			End If
		Catch exc As Exception
			MsgBox("馬番の影響計算エラー")
			MsgBox(Err.Description)
		End Try
	End Function
	
End Module
