' Part of a form that rebuilds summary tables in the Jet database HTExpectation.MDB under MyPath,
' pulls odds and cancellation data through JV-Link, and drives the race-selection controls. start
' locks the buttons and the 16 check boxes, refills AvgDataNum from LastTable, empties ExpIndex,
' runs ExpIndexPrivateM and then ExpIndexAddM, and in Finally restores the controls and clears
' ThreadMoveFlg. OddsImport and TorikeshiImport build zero-padded date keys and pass them to
' JVDAccess.JVDImport with AxJVLink2. The button handlers open ConditionF, clear the check boxes
' and list selection, or select ListBox1 rows by venue and minimum race number. MyExplainText
' serves as the shared status line throughout.
Imports VB = Microsoft.VisualBasic
Imports System.Data.oledb
Imports System.Threading
Imports AxJVDTLabLib

Partial Public Class RaceMenuForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each SQL step below opens the same connection, runs one ExecuteNonQuery and closes it again,
    ''' so no connection stays open between steps; the close in Finally covers a step that throws
    ''' while the connection is open.
    ''' </summary>
    Private Sub start()
        Dim myConnection As OleDb.OleDbConnection = Nothing
        Try
            ' Raised before any work starts and lowered only in Finally, so it reads True for the
            ' whole run, whether it succeeds or fails.
            ThreadMoveFlg = True
            MyExplainText.Text = "Calculating Average Data!"
            ' Refresh repaints the label immediately instead of waiting for the next paint
            ' message, so the status shows while the long steps below run.
            MyExplainText.Refresh()
            ' Locking every button and check box stops the user from starting another action or
            ' changing the selection while the tables are rebuilt; Finally unlocks the same set.
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
            Button6.Enabled = False
            Button7.Enabled = False
            Button8.Enabled = False
            CheckBox1.Enabled = False
            CheckBox2.Enabled = False
            CheckBox3.Enabled = False
            CheckBox4.Enabled = False
            CheckBox5.Enabled = False
            CheckBox6.Enabled = False
            CheckBox7.Enabled = False
            CheckBox8.Enabled = False
            CheckBox9.Enabled = False
            CheckBox10.Enabled = False
            CheckBox11.Enabled = False
            CheckBox12.Enabled = False
            CheckBox13.Enabled = False
            CheckBox14.Enabled = False
            CheckBox15.Enabled = False
            CheckBox16.Enabled = False
            'AveDataNum(Expectation)集計
            'データベースをオープン
            myConnection = New OleDb.OleDbConnection _
                ("Provider=Microsoft.Jet.OLEDB.4.0;" _
                & "Data Source=" & MyPath & "\HTExpectation.MDB")

            MyExplainText.Text = "Calculating Average Data!"
            MyExplainText.Refresh()

            '前回集計した件数を元に戻す。
            Dim myCommand As OleDb.OleDbCommand
            ' Removes every AvgDataNum row that has a Race value, so the INSERT below does not
            ' stack a second set of per-race rows on top of the previous run's.
            myCommand = New OleDb.OleDbCommand("DELETE AvgDataNum.*, AvgDataNum.Race FROM(AvgDataNum) WHERE (((AvgDataNum.Race) Is Not Null));", myConnection)
            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()
            ' LastTableとExpIndexのプライマリキーは重複するので新規登録はエラーになるので
            ' delete文でクリアしている。
            Dim sqlstring As String = "INSERT INTO AvgDataNum ( RACE, AvgDataNum, VarAbl )"
            ' One row per RACE: the mean of DataNum and the sample variance of Expectation.
            ' Example: a race with rows (DataNum 4, Expectation 1) and (DataNum 6, Expectation 3)
            ' gets AvgDataNum 5 and VarAbl 2 (deviations 1 and 1, squared sum 2, divided by n-1 =
            ' 1).
            sqlstring = sqlstring & " SELECT LastTable.RACE, Avg(LastTable.DataNum) AS AvgDataNum, Var(LastTable.Expectation) AS VarAbl"
            sqlstring = sqlstring & " FROM LastTable GROUP BY LastTable.RACE;"
            myCommand = New OleDb.OleDbCommand(sqlstring, myConnection)
            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()
            MyExplainText.Text = "Calculating Expectation Index!"
            MyExplainText.Refresh()
            ' ExpIndexをdelete 前回集計した件数を元に戻す;
            myCommand = New OleDb.OleDbCommand("DELETE ExpIndex.*, ExpIndex.Race FROM(ExpIndex) WHERE (((ExpIndex.Race) Is Not Null));", myConnection)
            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()
            MyExplainText.Text = ""
            MyExplainText.Refresh()
            MyExplainText.Text = "Calculating Expectation Index!"
            MyExplainText.Refresh()
            ' Runs only after AvgDataNum has been refilled and ExpIndex emptied, and always before
            ' ExpIndexAddM.
            ExpIndexPrivateM()
            MyExplainText.Text = ""
            MyExplainText.Refresh()
            MyExplainText.Text = "Writing Expectation Index!"
            MyExplainText.Refresh()
            ExpIndexAddM()
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True
            Button8.Enabled = True
            Button9.Hide()
            Button9.Enabled = False
            CheckBox1.Enabled = True
            CheckBox2.Enabled = True
            CheckBox3.Enabled = True
            CheckBox4.Enabled = True
            CheckBox5.Enabled = True
            CheckBox6.Enabled = True
            CheckBox7.Enabled = True
            CheckBox8.Enabled = True
            CheckBox9.Enabled = True
            CheckBox10.Enabled = True
            CheckBox11.Enabled = True
            CheckBox12.Enabled = True
            CheckBox13.Enabled = True
            CheckBox14.Enabled = True
            CheckBox15.Enabled = True
            CheckBox16.Enabled = True
        Catch ex As Exception
            ' A fixed message comes first, then Err.Description, which the VB runtime fills from
            ' the exception caught here.
            MsgBox("Thread Start Error!")
            MsgBox(Err.Description)
        Finally
            ' Finally runs after both success and failure, so the controls, the "Ready!" status
            ' and the default cursor are restored on every path.
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True
            Button8.Enabled = True
            Button9.Hide()
            Button9.Enabled = False
            CheckBox1.Enabled = True
            CheckBox2.Enabled = True
            CheckBox3.Enabled = True
            CheckBox4.Enabled = True
            CheckBox5.Enabled = True
            CheckBox6.Enabled = True
            CheckBox7.Enabled = True
            CheckBox8.Enabled = True
            CheckBox9.Enabled = True
            CheckBox10.Enabled = True
            CheckBox11.Enabled = True
            CheckBox12.Enabled = True
            CheckBox13.Enabled = True
            CheckBox14.Enabled = True
            CheckBox15.Enabled = True
            CheckBox16.Enabled = True
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' myConnection is still Nothing only if the failure came before the connection object
            ' was built.
            If myConnection IsNot Nothing Then myConnection.Close()
            ' Cleared after an error too, or ResultMenu would wait for it forever.
            ThreadMoveFlg = False
        End Try
    End Sub

    'Odds Import through JV-Link
    Private Function OddsImport(ByVal RaceNo As String, ByVal OddYear As Integer, ByVal OddMonth As Integer, ByVal OddDay As Integer, ByVal OddBasho As Integer, ByVal OddRace As Integer)
        ' Builds a key from year, month, day, venue and race, then asks JVDImport for that race.
        ' Any value below 10, zero and negatives included, takes the padding branch. Other
        ' out-of-range values show a message and jump to RyOdds, leaving without an import. The
        ' Function has no return type and never assigns a result, so callers get Nothing.
        Try
            Application.DoEvents()
            'データベースをオープン
            Dim myConnection As OleDb.OleDbConnection
            myConnection = New OleDb.OleDbConnection _
                ("Provider=Microsoft.Jet.OLEDB.4.0;" _
                & "Data Source=" & MyPath & "\HTExpectation.MDB")

            Dim MyStr As String
            Dim MyYear As String
            Dim MyMonth, MyDay, MyBasho, MyRace As String

            ' The year is not padded; only month, day, venue and race are forced to two
            ' characters.
            MyYear = CStr(OddYear)

            If OddMonth < 10 Then
                MyMonth = "0" & CStr(OddMonth)
            ElseIf OddMonth > 9 And OddMonth < 13 Then
                MyMonth = CStr(OddMonth)
            Else
                MsgBox("月日が不正です。")
                GoTo RyOdds
            End If

            If OddDay < 10 Then
                MyDay = "0" & CStr(OddDay)
            ElseIf OddDay > 9 And OddDay < 32 Then
                MyDay = CStr(OddDay)
            Else
                MsgBox("月日が不正です。")
                GoTo RyOdds
            End If

            If OddBasho < 10 Then
                MyBasho = "0" & CStr(OddBasho)
            ElseIf OddBasho > 9 And OddBasho < 11 Then
                MyBasho = CStr(OddBasho)
            Else
                MsgBox("開催場所データが不正です。")
                GoTo RyOdds
            End If

            If OddRace < 10 Then
                MyRace = "0" & CStr(OddRace)
            ElseIf OddRace > 9 And OddRace < 13 Then
                MyRace = CStr(OddRace)
            Else
                MsgBox("レース番号が不正です。")
                GoTo RyOdds
            End If

            Application.DoEvents()
            ' Example: OddYear 2008, OddMonth 3, OddDay 15, OddBasho 5, OddRace 11 gives "2008" &
            ' "03" & "15" & "05" & "11" = "200803150511".
            MyStr = MyYear & MyMonth & MyDay & MyBasho & MyRace

            Dim MyFNameWoodJV As String, Myod As Boolean
            MyFNameWoodJV = "0B30"
            ' Myod starts False and is read after the call. It can only turn True if JVDImport
            ' takes that argument ByRef and sets it.
            Myod = False
            JVDAccess.JVDImport(AxJVLink2, 20000, MyFNameWoodJV, MyStr, 0, Myod, 1, 18)

            If Myod = True Then
                ' NoOddsFlg is a shared flag that is set here but never cleared in this method, so
                ' it stays True for later code until something resets it.
                NoOddsFlg = True
                GoTo RyOdds
            End If

            ' Reached only when every field was valid and Myod stayed False.
            MyExplainText.Text = "Ready!"
        Catch
            MsgBox(Err.Description)
        End Try
RyOdds:
    End Function

    'Import Cancel datas
    Private Function TorikeshiImport()
        ' Writes one EntryRaceDate row with the minimum and maximum of each of year, month and
        ' day, taken separately over RaceRa rows whose SelectFlg is -1 (Jet's True). It then calls
        ' JVDImport with "0B14" for every year, month and day in those ranges. Because each column
        ' is aggregated on its own, selected races on 2008-03-30 and 2008-04-02 give months 3 to 4
        ' and days 2 to 30, so days 2 to 30 of both months are requested.
        Dim myConnection As OleDb.OleDbConnection = Nothing
        Dim myReader As OleDb.OleDbDataReader = Nothing
        Try
            '現在データベースに登録されている先頭のレース日付と最終レース日付を取得し、
            'EntryRaceDateテーブルに登録
            myConnection = New OleDb.OleDbConnection _
                ("Provider=Microsoft.Jet.OLEDB.4.0;" _
                 & "Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim myCommand As OleDb.OleDbCommand
            Dim sqlstring As String

            Dim TorikeshiYear As Integer
            Dim TorikeshiMonth As Integer
            Dim TorikeshiDay As Integer
            Dim MinYear As Integer
            Dim MinMonth As Integer
            Dim MinDay As Integer

            'EntryRaceDateを一旦空にする。
            myCommand = New OleDb.OleDbCommand("DELETE EntryRaceDate.*, EntryRaceDate.MinYear FROM(EntryRaceDate) WHERE (((EntryRaceDate.MinYear) Is Not Null));", myConnection)
            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            '現在データベースに登録されている先頭のレース日付と最終レース日付を取得し、
            'EntryRaceDateテーブルに登録
            sqlstring = "INSERT INTO EntryRaceDate ( MinYear, MinMonth, MinDay, MaxYear, MaxMonth, MaxDay )"
            sqlstring = sqlstring & " SELECT Min(RaceRa.YEAR) AS MinYear, Min(RaceRa.Month) AS MinMonth, Min(RaceRa.Day) AS MinDay,"
            sqlstring = sqlstring & " Max(RaceRa.YEAR) AS MaxYear, Max(RaceRa.Month) AS MaxMonth, Max(RaceRa.Day) AS MaxDay"
            ' With no selected RaceRa rows, the aggregates are Null. The CType calls below then
            ' throw on DBNull, and Catch shows the error.
            sqlstring = sqlstring & " FROM RaceRa WHERE (((RaceRa.SelectFlg)=-1));"
            myCommand = New OleDb.OleDbCommand(sqlstring, myConnection)
            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()

            '開催日付で最低のレース日付と最終レース日付を取得
            sqlstring = "SELECT * From EntryRaceDate;"
            myCommand = myConnection.CreateCommand()
            myCommand.CommandText = sqlstring
            myConnection.Open()
            myReader = myCommand.ExecuteReader()
            ' The aggregate INSERT yields a single row; if several rows were present, the last one
            ' read would set the bounds.
            Do While myReader.Read()

                MinYear = CType(myReader("MinYear"), Integer)
                MinMonth = CType(myReader("MinMonth"), Integer)
                MinDay = CType(myReader("MinDay"), Integer)
                TorikeshiYear = CType(myReader("MaxYear"), Integer)
                TorikeshiMonth = CType(myReader("MaxMonth"), Integer)
                TorikeshiDay = CType(myReader("MaxDay"), Integer)
            Loop
            myReader.Close()
            myConnection.Close()

            'レース日付の範囲内ですべての取消データを取得
            'レース日付の範囲内で毎日取消・放棄・除外データを取得
            Dim n As Long
            Dim j, k As Integer
            Dim myMonth As String  '取消年月日を保管
            Dim myDay As String  '取消年月日を保管
            Dim CancelMyStr As String '取消年月日を保管
            Dim myStr As String '取消年月日を保管
            Dim MyFNameWoodCHJV As String, MyTorikeshi As Boolean

            ' The loops nest year, month, day, so each yyyymmdd in the rectangular range is sent
            ' once, in ascending order.
            For n = MinYear To TorikeshiYear
                For j = MinMonth To TorikeshiMonth
                    For k = MinDay To TorikeshiDay
                        CancelMyStr = CStr(n)
                        If j < 10 Then
                            myMonth = "0" & CStr(j)
                        ElseIf j > 9 And j < 13 Then
                            myMonth = CStr(j)
                        Else
                            MsgBox("月日が不正です。")
                            ' GoTo leaves the Try block, so Finally still runs and closes the
                            ' reader and connection before control reaches RyTorikeshi.
                            GoTo RyTorikeshi
                        End If

                        If k < 10 Then
                            myDay = "0" & CStr(k)
                        ElseIf k > 9 And k < 32 Then
                            myDay = CStr(k)
                        Else
                            MsgBox("月日が不正です。")
                            GoTo RyTorikeshi
                        End If

                        ' DoEvents lets the window process its messages between imports, which run
                        ' once per day in the range.
                        Application.DoEvents()
                        ' Example: n 2008, j 4, k 2 gives "20080402".
                        myStr = CancelMyStr & myMonth & myDay
                        MyFNameWoodCHJV = "0B14" '取消・発走時刻変更データ
                        ' Reset before every call, so one day's result cannot carry into the next.
                        MyTorikeshi = False
                        JVDAccess.JVDImport(AxJVLink2, 1000, MyFNameWoodCHJV, myStr, 0, MyTorikeshi, 1, 10)

                    Next
                Next
            Next
        Catch
            MsgBox(Err.Description)
        Finally
            If myReader IsNot Nothing Then myReader.Close()
            If myConnection IsNot Nothing Then myConnection.Close()
        End Try
RyTorikeshi:
    End Function

    '抽出ボタン押下イベント
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Each click creates and shows a new ConditionF without waiting for it to close, so
        ' several can be open at once.
        Try
            Dim cf As ConditionF
            cf = New ConditionF()
            cf.Show()
            Return
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    'クリアボタン押下イベント
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try

            'ListBox1チェックボックスをクリア
            CheckBox1.Checked = False
            CheckBox2.Checked = False
            CheckBox3.Checked = False
            CheckBox4.Checked = False
            CheckBox5.Checked = False
            CheckBox6.Checked = False
            CheckBox7.Checked = False
            CheckBox8.Checked = False
            CheckBox9.Checked = False
            CheckBox10.Checked = False
            CheckBox11.Checked = False
            CheckBox12.Checked = False
            CheckBox13.Checked = False
            CheckBox14.Checked = False
            CheckBox15.Checked = False
            CheckBox16.Checked = False

            'ListBox1レースをクリア
            Dim numRaceCount As Integer
            ' Deselects each row by index; the check boxes above are only unchecked, and no
            ' selection is computed here.
            For numRaceCount = 0 To ListBox1.Items.Count - 1
                ListBox1.SetSelected(numRaceCount, False)
            Next
            Return
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    'セットボタン押下イベント
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The 16 check boxes act as a 4x4 grid. Boxes 1, 5, 9 and 13 mean all venues. Boxes
        ' 2/6/10/14, 3/7/11/15 and 4/8/12/16 each take a venue from the first two characters of
        ' their text. Rows 1 to 4 set the minimum race number to 0, 6, 9 and 11. Within a column,
        ' the ElseIf order lets the lowest-numbered checked box win. Any checked all-venue box
        ' overrides the three venue columns.
        Try

            'ListBox1チェックボックス選出条件を設定
            Dim strLenStr As String
            Dim strLength, StrCount As Integer
            Dim i As Integer
            Dim strChar As String
            Dim strLoadData As String
            Dim numRace As Integer
            Dim minRace As Integer
            Dim strPlace As String
            Dim strHoujou As String
            Dim minHoujou As Integer
            Dim strHoujou2 As String
            Dim minHoujou2 As Integer
            Dim strHoujou3 As String

            '選出条件を設定
            minRace = 0
            minHoujou = 0
            minHoujou2 = 0

            strHoujou = ""
            strHoujou2 = ""
            strHoujou3 = ""

            If CheckBox13.Checked = True Or CheckBox9.Checked = True Or CheckBox5.Checked = True Or CheckBox1.Checked = True Then
                strHoujou = "All"
                strHoujou2 = "All"
                strHoujou3 = "All"

                If CheckBox1.Checked = True Then
                    minRace = 0
                    minHoujou = 0
                    minHoujou2 = 0
                ElseIf CheckBox5.Checked = True Then
                    minRace = 6
                    minHoujou = 6
                    minHoujou2 = 6
                ElseIf CheckBox9.Checked = True Then
                    minRace = 9
                    minHoujou = 9
                    minHoujou2 = 9
                ElseIf CheckBox13.Checked = True Then
                    minRace = 11
                    minHoujou = 11
                    minHoujou2 = 11
                End If
            Else

                If CheckBox2.Checked = True Then
                    strHoujou = Mid(CheckBox2.Text, 1, 2)
                    minRace = 0
                ElseIf CheckBox6.Checked = True Then
                    strHoujou = Mid(CheckBox6.Text, 1, 2)
                    minRace = 6
                ElseIf CheckBox10.Checked = True Then
                    strHoujou = Mid(CheckBox10.Text, 1, 2)
                    minRace = 9
                ElseIf CheckBox14.Checked = True Then
                    strHoujou = Mid(CheckBox14.Text, 1, 2)
                    minRace = 11
                End If
                If CheckBox3.Checked = True Then
                    strHoujou2 = Mid(CheckBox3.Text, 1, 2)
                    minHoujou = 0
                ElseIf CheckBox7.Checked = True Then
                    strHoujou2 = Mid(CheckBox7.Text, 1, 2)
                    minHoujou = 6
                ElseIf CheckBox11.Checked = True Then
                    strHoujou2 = Mid(CheckBox11.Text, 1, 2)
                    minHoujou = 9
                ElseIf CheckBox15.Checked = True Then
                    strHoujou2 = Mid(CheckBox15.Text, 1, 2)
                    minHoujou = 11
                End If
                If CheckBox4.Checked = True Then
                    strHoujou3 = Mid(CheckBox4.Text, 1, 2)
                    minHoujou2 = 0
                ElseIf CheckBox8.Checked = True Then
                    strHoujou3 = Mid(CheckBox8.Text, 1, 2)
                    minHoujou2 = 6
                ElseIf CheckBox12.Checked = True Then
                    strHoujou3 = Mid(CheckBox12.Text, 1, 2)
                    minHoujou2 = 9
                ElseIf CheckBox16.Checked = True Then
                    strHoujou3 = Mid(CheckBox16.Text, 1, 2)
                    minHoujou2 = 11
                End If
            End If


            'ListBox1にチェックフラグを立てる
            For StrCount = 0 To ListBox1.Items.Count - 1
                ' strPlace and numRace are declared outside this loop, so a row lacking "日" or "R"
                ' keeps the values from the previous row.
                strLoadData = ListBox1.Items(StrCount)
                strLenStr = strLoadData
                strLength = Len(strLenStr)

                For i = 1 To strLength
                    ' The two characters after the character following "日" are the venue, and the
                    ' two characters just before "R" are the race number. Example: with "日" at
                    ' position 6 and "R" at 12, the venue is characters 8-9 and the race is CInt
                    ' of characters 10-11. A later match in the same row overwrites an earlier
                    ' one. A non-numeric race text throws, and Catch ends the loop with a message.
                    strChar = Mid(strLenStr, i, 1)
                    Select Case strChar
                        Case "日"
                            strPlace = Mid(strLenStr, i + 2, 2)
                        Case "R"
                            numRace = CInt(Mid(strLenStr, i - 2, 2))
                        Case Else
                    End Select
                Next

                If Not strHoujou = "All" Then
                    ' And binds tighter than Or, so this is three (venue, minimum) pairs joined by
                    ' Or. Example: only box 6 checked gives that venue with minimum 6, so its race
                    ' 5 is deselected and its race 7 selected. An unused column leaves its venue
                    ' "" with minimum 0, which matches only a row whose parsed venue is also "".
                    If strPlace = strHoujou And numRace >= minRace Or strPlace = strHoujou2 And numRace >= minHoujou Or strPlace = strHoujou3 And numRace >= minHoujou2 Then
                        ListBox1.SetSelected(StrCount, True)
                    Else
                        ListBox1.SetSelected(StrCount, False)
                    End If
                Else
                    ' In all-venue mode only the race number counts; box 1 sets the minimum to 0,
                    ' which selects every row whose parsed number is zero or more.
                    If numRace >= minRace Then
                        ListBox1.SetSelected(StrCount, True)
                    Else
                        ListBox1.SetSelected(StrCount, False)
                    End If
                End If

            Next
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
