' Validates a race date, venue and race number, builds a fixed-width race key, and passes it to
' JVDAccess.JVDImport to pull odds, setting the shared NoOddsFlg when none come back. Two helpers
' work on the LastTableStock and ExpIndexStock tables of HTExpectation.MDB under MyPath.
' LastTableStockConfirm stores one race's LastTableStock row count in the shared StockDataNum, and
' DelLastTableStockM deletes that race's rows from both tables in turn. Each method reports errors
' through message boxes and does not rethrow them.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Web
Imports System.Data.OleDb
Imports System.Math
Partial Public Class MailTransForm
	Inherits System.Windows.Forms.Form
	
	'オッズインポート用
	
	Private Function OddsImport(ByVal RaceNo As String, ByVal OddYear As Integer, ByVal OddMonth As Integer, ByVal OddDay As Integer, ByVal OddBasho As Integer, ByVal OddRace As Integer)

        Try
            Application.DoEvents()

            Dim MDBConnect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            Dim OddsStr As String
            Dim OddsYear As String
            Dim OddsMonth As String
            Dim OddsDay As String
            Dim OddsBasho As String
            Dim OddsRaceNum As String
            Dim NoOddsResult As Boolean

            ' Each later part is padded to two digits so the key has a fixed width; for example
            ' 2024, 3, 7, 5, 11 gives "2024", "03", "07", "05", "11" and then "202403070511".
            OddsYear = CStr(OddYear)

            If OddMonth < 10 Then
                OddsMonth = "0" & CStr(OddMonth)
            ElseIf OddMonth > 9 And OddMonth < 13 Then
                OddsMonth = CStr(OddMonth)
            Else
                MsgBox("月日が不正です。")
                Exit Function
            End If

            If OddDay < 10 Then
                OddsDay = "0" & CStr(OddDay)
            ElseIf OddDay > 9 And OddDay < 32 Then
                OddsDay = CStr(OddDay)
            Else
                MsgBox("月日が不正です。")
                Exit Function
            End If

            If OddBasho < 10 Then
                OddsBasho = "0" & CStr(OddBasho)
            ElseIf OddBasho > 9 And OddBasho < 11 Then
                OddsBasho = CStr(OddBasho)
            Else
                MsgBox("開催場所データが不正です。")
                Exit Function
            End If

            If OddRace < 10 Then
                OddsRaceNum = "0" & CStr(OddRace)
            ElseIf OddRace > 9 And OddRace < 13 Then
                OddsRaceNum = CStr(OddRace)
            Else
                MsgBox("レース番号が不正です。")
                Exit Function
            End If

            Application.DoEvents()

            OddsStr = OddsYear & OddsMonth & OddsDay & OddsBasho & OddsRaceNum

            '前単複のオッズインポート
            NoOddsResult = False
            ' NoOddsResult is passed in as False and read back afterwards to see whether odds were
            ' found for OddsStr.
            JVDAccess.JVDImport(AxJVLink2, 20000, "0B30", OddsStr, 0, NoOddsResult, 1, 18)
            ' On a no-odds result, NoOddsFlg is left set for the caller, and the "Ready!" status
            ' below is never shown.
            If NoOddsResult = True Then
                '今回は時間がないので前単複のオッズが存在しない場合のチェックだけ行う事にした。
                '未だ前単複しか扱わないつもりの為オッズ自体が無ければ後の処理を行う意味は無い。
                NoOddsFlg = True
                Exit Function

            End If

            MyExplainText.Text = "Ready!"

        Catch
            MsgBox("OddsImport Error!")
            MsgBox(Err.Description)
        End Try
    End Function

	'TH_Listingテーブル内に同一レースが存在するかのチェック
	Private Sub LastTableStockConfirm(ByVal DelRace As String)

        Dim WorkConnect As Connection
		Dim WorkRecord As Recordset
		Dim SQL As String
		
		Try
			WorkConnect = New ADODB.Connection
			WorkRecord = New ADODB.Recordset
			' Reset first, so a failure before the read leaves the count at 0 rather than a value
			' from an earlier race.
			StockDataNum = 0
			
			'データベース接続テスト
            WorkConnect.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Module2.MyPath & "\HTExpectation.MDB"
			WorkConnect.Open()

            ' Single quotes in the race key are doubled to keep it inside the SQL literal; "A'B"
            ' becomes 'A''B'.
            SQL = "SELECT Count(LastTableStock.RACE) AS DataNum FROM LastTableStock WHERE (((LastTableStock.RACE)='" & Replace(DelRace, "'", "''") & "'));"

            With WorkRecord
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockOptimistic

                .Open(SQL, WorkConnect)
            End With

            ' A Count query with no GROUP BY returns one row, so the loop runs once and
            ' StockDataNum becomes the count, 0 when the race is absent.
            WorkRecord.MoveFirst()

            Do Until WorkRecord.EOF
                With WorkRecord
                    StockDataNum = .Fields("DataNum").Value()
                    .MoveNext()
                End With
            Loop

			WorkRecord.Close()
			
			WorkConnect.Close()
			
		Catch
            ' The connection is closed only if it was opened before the error.
            If Not WorkConnect Is Nothing AndAlso WorkConnect.State <> ObjectStateEnum.adStateClosed Then
                WorkConnect.Close()
            End If
			MsgBox("Error LastTableStockConfirm!")
			MsgBox(Err.Description)
		End Try
		
	End Sub
	
	
	'DBエラー時の為の旧データ削除プログラム
	Private Sub DelLastTableStockM(ByVal DelRace As String)
		
        Dim WorkConnect As Connection
        Dim WorkRecord As Recordset
		Dim SQL As String
		Dim ReadRace As String
		
		Try
			WorkConnect = New ADODB.Connection
			WorkRecord = New ADODB.Recordset
			'データベース接続テスト
            WorkConnect.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Module2.MyPath & "\HTExpectation.MDB"
			WorkConnect.Open()
			
			' The whole table is read and RACE is compared in code, deleting the current row
			' before stepping on with MoveNext.
			SQL = "Select * From LastTableStock"
            With WorkRecord
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockOptimistic

                .Open(SQL, WorkConnect)
            End With

            ' MoveFirst is skipped on an empty table, as on ExpIndexStock below.
            If Not WorkRecord.EOF Then WorkRecord.MoveFirst()

            Do Until WorkRecord.EOF
                With WorkRecord
                    ReadRace = .Fields("RACE").Value
                    If DelRace = ReadRace Then
                        .Delete()
                    End If
                    .MoveNext()
                End With
            Loop

            ' The recordset must be closed before it can be reopened on the second table, and the
            ' connection is reopened with the same connection string.
            WorkRecord.Close()

            WorkConnect.Close()

            WorkConnect.Open()

            ' ExpIndexStock is cleared only after LastTableStock; an error here keeps the
            ' deletions already made in the first table.
            SQL = "Select * From ExpIndexStock"
            With WorkRecord
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockOptimistic

                .Open(SQL, WorkConnect)
            End With

            If Not WorkRecord.EOF Then WorkRecord.MoveFirst()

            Do Until WorkRecord.EOF
                With WorkRecord
                    ReadRace = .Fields("RACE").Value
                    If DelRace = ReadRace Then
                        .Delete()
                    End If
                    .MoveNext()
                End With
            Loop

            WorkRecord.Close()

            WorkConnect.Close()

        Catch
            If Not WorkConnect Is Nothing AndAlso WorkConnect.State <> ObjectStateEnum.adStateClosed Then
                WorkConnect.Close()
            End If
            MsgBox("DelLastTableStockM Error!")
            MsgBox(Err.Description)
        End Try
		
	End Sub
	
End Class
