' Lets the user pick races from the RaceRa table, give each one a send time, and then run a
' calculation and a mail send for each race when its time arrives. Load fills the race list and
' the month, day, hour and minute pickers. Button1 writes each selected race with an EntryNo and
' an MMddHHmm time into MailRaceList and shows it in ListBox2, while Button5 deletes rows from
' that table by their race text. Button2 sizes the AlreadySend flags from EntryNo, counts the
' scheduled rows into ListNum and starts a 30-second timer. Each tick compares the current
' MMddHHmm value with every row, runs MailTransCal, MailTransCal2 and MailTrans for rows that are
' due and not yet handled, and restores the buttons once SendNum reaches ListNum.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Partial Public Class MailTransForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row count of MailRaceList taken when sending starts; the timer stops once SendNum equals it.
    ''' </summary>
    Dim ListNum As Integer
    ''' <summary>
    ''' Number of rows handled since the last start, counted whether or not the calculation
    ''' succeeded.
    ''' </summary>
    Dim SendNum As Integer
    ''' <summary>
    ''' Last number given to an entry; reset to 0 on each load, raised by one per race entered, and
    ''' used as the upper bound of AlreadySend.
    ''' </summary>
    Dim EntryNo As Integer
    ''' <summary>
    ''' Indexed by EntryNo; True once that row has been handled in the current run.
    ''' </summary>
    Dim AlreadySend() As Boolean
    Private CalCacelFlg As Boolean
    ''' <summary>
    ''' Gate for Timer1_Elapsed: False while a calculation is running, so a tick that overlaps it
    ''' returns at once.
    ''' </summary>
    Private CalFinishFlg As Boolean

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents Button8 As System.Windows.Forms.Button

    'メールトランスフォームロードのサブルーチン　
    Private Sub MailTransForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '宣言
        Dim myconnection As OleDbConnection
        'データ読み込み用
        Dim mycommand As OleDbCommand
        Dim OrderString As String
        Dim myDataReader As OleDbDataReader
        Dim myMonth, myDay As String

        ' The timer stays off until Button2 starts it, and the counters start fresh on each load.
        Timer1.Enabled = False
        SendNum = 0
        EntryNo = 0
        CalCacelFlg = False

        ListBox2.Items.Clear()
        Call CommonInitializeM("MailRaceList")
        Me.Label6.Text = "予想するレースを選択し、メール送信する時刻を設定してから、Entry（エントリ）ボタンを押すと、送信リストに追加されます。その後、開始ボタンをクリックすると、メール送信プログラムがスタートします。設定の時刻に予想計算が行われ、その結果が送信されます。"
        Me.Button1.Enabled = True
        Me.Button2.Enabled = True
        ' Button3 is enabled only while the timer is running; every other state in this form
        ' disables it.
        Me.Button3.Enabled = False
        Me.Button4.Enabled = True
        Me.Button5.Enabled = True
        Me.Button6.Enabled = True
        Me.Button7.Enabled = True
        Me.Button8.Enabled = True

        Try
            'コマンドオブジェクトの生成
            myconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            myconnection.Open()
            mycommand = New OleDbCommand("SELECT * FROM RaceRa", myconnection)
            'レースリストを取得する
            Me.ListBox1.Items.Clear()

            Me.ListBox2.Items.Clear()
            ' A fixed-pitch font, so the space-padded columns built below line up in both lists.
            Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.ListBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Try
                'ＤＢからデータを読む
                myDataReader = mycommand.ExecuteReader
                Do Until myDataReader.Read = False
                    ' Each line starts with "No." followed by RACE, so characters 4 to 15, which
                    ' Button1 and Button5 cut out with Mid, begin with the RACE value. Fields are
                    ' left-padded with spaces to a fixed width, e.g. Month 5 shows as " 5". HTIME
                    ' is read as HHmm, with characters 1-2 as the hour and 3-4 as the minute, so
                    ' "1535" shows as "15:35".
                    OrderString = "No." & myDataReader.Item("RACE").ToString & Space(1) & _
                                myDataReader.Item("YEAR").ToString.PadLeft(2, Space(1)) & "年" & _
                                myDataReader.Item("Month").ToString.PadLeft(2, Space(1)) & "月" & _
                                myDataReader.Item("Day").ToString.PadLeft(2, Space(1)) & "日" & Space(1) & _
                                myDataReader.Item("TRNAJ").ToString & myDataReader.Item("RaceNo").ToString.PadLeft(2, Space(1)) & "R" & Space(1) & _
                                myDataReader.Item("DGJ").ToString & Space(1) & myDataReader.Item("KYORI").ToString.PadLeft(4, Space(1)) & "m" & Space(1) & _
                                myDataReader.Item("TOUSUU").ToString.PadLeft(2, Space(1)) & "頭" & Space(3) & _
                                myDataReader.Item("TotalNoDatFlg").ToString.PadLeft(2, Space(1)) & _
                                Space(6) & VB.Mid(myDataReader.Item("HTIME"), 1, 2) & ":" & VB.Mid(myDataReader.Item("HTIME"), 3, 2)

                    'Listボックスに表示
                    Me.ListBox1.Items.AddRange(New Object() {OrderString})
                Loop
            Catch ex As OleDbException
                MessageBox.Show(ex.Message, "MailTrans's Data Error")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Other Error")
            Finally
                'オブジェクトを閉じる
                If Not IsNothing(myDataReader) Then
                    If Not myDataReader.IsClosed Then myDataReader.Close()
                End If
                mycommand.Dispose()
            End Try

            '備前取得先のDBに接続する
            myconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            myconnection.Open()

            mycommand = New OleDbCommand("SELECT RaceRa.Month as MyMonth FROM RaceRa GROUP BY RaceRa.Month;", myconnection)
            Try
                myDataReader = mycommand.ExecuteReader()
                Do Until myDataReader.Read = False
                    ' Months below 10 get a leading zero, so each part of the send time is two
                    ' digits: 5 becomes "05", and 11 stays "11". The picker ends up showing the
                    ' last month the query returns.
                    If myDataReader.Item("MyMonth") < 10 Then
                        myMonth = "0" & myDataReader.Item("MyMonth")
                    ElseIf myDataReader.Item("MyMonth") >= 10 Then
                        myMonth = myDataReader.Item("MyMonth")
                    Else
                        myMonth = ""
                    End If
                    Me.ComboBox1.Items.Add(myMonth)
                Loop
                Me.ComboBox1.Text = myMonth
            Catch ex As OleDbException
                MessageBox.Show(ex.Message, "ComboBox1 Error")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Other Error")
            Finally
                'オブジェクトを閉じる
                If Not IsNothing(myDataReader) Then
                    If Not myDataReader.IsClosed Then myDataReader.Close()
                End If
                mycommand.Dispose()
            End Try

            '備前取得先のDBに接続する
            myconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            myconnection.Open()


            mycommand = New OleDbCommand("SELECT RaceRa.Day as MyDay FROM RaceRa GROUP BY RaceRa.Day;", myconnection)
            Try
                myDataReader = mycommand.ExecuteReader()
                Do Until myDataReader.Read = False
                    ' Same two-digit rule as the month, for the days; the picker shows the last
                    ' day returned.
                    If myDataReader.Item("MyDay") < 10 Then
                        myDay = "0" & myDataReader.Item("MyDay")
                    ElseIf myDataReader.Item("MyDay") >= 10 Then
                        myDay = myDataReader.Item("MyDay")
                    Else
                        myDay = ""
                    End If
                    Me.ComboBox2.Items.Add(myDay)
                Loop
                Me.ComboBox2.Text = myDay
            Catch ex As OleDbException
                MessageBox.Show(ex.Message, "ComboBox1 Error")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Other Error")
            Finally
                'オブジェクトを閉じる
                If Not IsNothing(myDataReader) Then
                    If Not myDataReader.IsClosed Then myDataReader.Close()
                End If
                mycommand.Dispose()
            End Try

            ' Hours 08 to 21 and minutes in steps of five are already two digits, so they drop
            ' straight into the MMddHHmm string.
            Me.ComboBox3.Items.AddRange(New Object() {"08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"})
            Me.ComboBox3.Text = "08"
            Me.ComboBox4.Items.AddRange(New Object() {"00", "05", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55"})
            Me.ComboBox4.Text = "00"

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub


    'Entryボタンが押された時の動作
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        'データ書き込み用
        Dim mycommand As OleDbCommand
        Dim myconnection As OleDbConnection

        Dim RaceData, OrderString, Mail As String
        Dim Tim As String
        Dim SelectData As Object

        Try
            ' An entry needs at least one selected race, and a picker showing "-" counts as not
            ' set.
            If Me.ListBox1.SelectedItems.Count = 0 Then
                MsgBox("レースが選択されていません。1レース以上選択してからエントリしてください。")
                Exit Sub
            ElseIf Me.ComboBox1.Text = "-" Then
                MsgBox("月が正しく指定されていません。")
                Exit Sub
            ElseIf Me.ComboBox2.Text = "-" Then
                MsgBox("日付が正しく指定されていません。")
                Exit Sub
            ElseIf Me.ComboBox3.Text = "-" Or Me.ComboBox4.Text = "-" Then
                MsgBox("時刻が正しく指定されていません。")
                Exit Sub

            End If


            '採用リストの書き込み用コマンドオブジェクトの生成
            myconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            '選択したレースをエントリする
            For Each SelectData In Me.ListBox1.SelectedItems
                ' Each selected race gets its own number, even when several are entered in one
                ' click.
                EntryNo = EntryNo + 1
                ' Characters 4 to 15 of the list line, starting just after "No.", become the Race
                ' key; Button5 relies on this same cut.
                RaceData = VB.Mid(SelectData, 4, 12)

                ' Month, day, hour and minute are joined in that order as MMddHHmm; hour "14" and
                ' minute "30" make the string end in "1430", which Timer1_Elapsed compares
                ' against.
                Tim = ComboBox1.Text & ComboBox2.Text & ComboBox3.Text & ComboBox4.Text

                Mail = "INSERT INTO MailRaceList(EntryNo, Race, MailTime)"
                Mail = Mail & " VALUES (?, ?, ?)"

                mycommand = New OleDbCommand(Mail, myconnection)
                ' OleDb binds "?" placeholders by position, so the order of these Add calls must
                ' match the column order in the INSERT.
                mycommand.Parameters.Add("EntryNo", OleDbType.VarWChar).Value = CStr(EntryNo)
                mycommand.Parameters.Add("Race", OleDbType.VarWChar).Value = RaceData
                mycommand.Parameters.Add("MailTime", OleDbType.VarWChar).Value = Tim
                myconnection.Open()
                mycommand.ExecuteNonQuery()
                myconnection.Close()

                ' The ListBox2 line begins with the full ListBox1 text, so Button5 can recover the
                ' same Race key with Mid(…, 4, 12). The time is appended as MM/dd HH:mm.
                OrderString = SelectData & Space(12) & Me.ComboBox1.Text & "/" & Me.ComboBox2.Text & " " & Me.ComboBox3.Text & ":" & Me.ComboBox4.Text
                Me.ListBox2.Items.AddRange(New Object() {OrderString})
            Next SelectData

            Me.Button1.Enabled = True
            Me.Button2.Enabled = True
            Me.Button3.Enabled = False
            Me.Button4.Enabled = True
            Me.Button5.Enabled = True
            Me.Button6.Enabled = True
            Me.Button7.Enabled = True
            Me.Button8.Enabled = True

        Catch ex As Exception
            Me.Button1.Enabled = True
            Me.Button2.Enabled = True
            Me.Button3.Enabled = False
            Me.Button4.Enabled = True
            Me.Button5.Enabled = True
            Me.Button6.Enabled = True
            Me.Button7.Enabled = True
            Me.Button8.Enabled = True

            MsgBox(Err.Description)
        End Try

    End Sub

    'Deleteボタンをクリックしたときの動作
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' 変数の宣言
        Dim myCon As ADODB.Connection
        Dim myRs As ADODB.Recordset

        Dim myStrSQL As String
        Dim SelectData As Object
        Dim RaceNo As String
        Dim Racer As String

        'レコードの抽出
        Try
            myCon = New ADODB.Connection
            myRs = New ADODB.Recordset

            If Me.ListBox2.SelectedItems.Count = 0 Then
                MsgBox("削除するレースが選択されていません。下のエントリリストから削除するレースを選択してください。")
                Exit Sub
            Else

                ' Each selected line's key is compared with every MailRaceList row, and every row
                ' with that Race is deleted, including entries of the same race at other times.
                For Each SelectData In Me.ListBox2.SelectedItems
                    ' The entry counter stays as it is, so the next entry gets a number of its own.
                    RaceNo = VB.Mid(SelectData, 4, 12)

                    myCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB"
                    ' The connection is opened for each selected line and closed at the end of the
                    ' loop, because the recordset is reopened each time.
                    myCon.Open()

                    'SQL文を生成 
                    myStrSQL = "Select * From MailRaceList"
                    'レコードセットを取得 
                    With myRs
                        'カーソルタイプを決定
                        .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
                        'ロックタイプを決定
                        .LockType = ADODB.LockTypeEnum.adLockOptimistic
                        'SQL文を実行
                        .Open(myStrSQL, myCon)
                    End With

                    ' レコードの先頭行へ移動
                    myRs.MoveFirst()

                    ' レコードの繰り返し処理（EOF：レコードの最終行の判定）
                    Do Until myRs.EOF

                        With myRs
                            Racer = .Fields("Race").Value
                        End With

                        If RaceNo = Racer Then

                            With myRs
                                ' Deletes the current row through the optimistic dynamic cursor;
                                ' MoveNext then continues to the next row.
                                .Delete(ADODB.AffectEnum.adAffectCurrent)
                            End With
                        End If
                        myRs.MoveNext()
                    Loop
                    myRs.Close()
                    myCon.Close()
                Next SelectData
            End If

            ' Only the line at SelectedIndex, the lowest selected index, is removed from ListBox2.
            Me.ListBox2.Items.RemoveAt(Me.ListBox2.SelectedIndex)
        Catch ex As Exception
            MsgBox("Button5_Click Error!")
            MsgBox(Err.Description)
        End Try
    End Sub


    '開始ボタンが押されたときの動作（メール送信時刻検査プログラム起動）
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim myconnection As OleDbConnection
        Dim WaitTime As Integer

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            MyExplainText.Text = "Now Waiting !"
            MyExplainText.refresh()

            ' SendNum restarts, and CalFinishFlg opens the gate for the first tick.
            SendNum = 0
            CalFinishFlg = True
            CalCacelFlg = False

            ' Repeated DoEvents calls let the wait cursor and the "Now Waiting !" text paint
            ' before the buttons lock.
            For WaitTime = 1 To 1000
                System.Windows.Forms.Application.DoEvents()
            Next

            ' While running, only Button3 stays usable, so entries can't be added or deleted under
            ' the timer.
            Me.Button1.Enabled = False
            Me.Button2.Enabled = False
            Me.Button3.Enabled = True
            Me.Button4.Enabled = False
            Me.Button5.Enabled = False
            Me.Button6.Enabled = False
            Me.Button7.Enabled = False
            Me.Button8.Enabled = False
            myconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' ListNum is what DataCount returns for the Race column of MailRaceList; the timer
            ' treats it as the number of rows to send.
            ListNum = DataCount("\HTExpectation.MDB", "MailRaceList", "Race")

            ' Indexes run from 0 to EntryNo, the highest number given to an entry, so every EntryNo
            ' in MailRaceList indexes AlreadySend directly.
            ReDim AlreadySend(EntryNo)
            For WaitTime = 1 To ListNum
                AlreadySend(WaitTime) = False
            Next

            ' At 30000 ms the table is checked every 30 seconds, so a send starts up to about half
            ' a minute after its set minute is reached.
            With Timer1
                .Enabled = True
                .Interval = 30000
                .Start()
            End With
        Catch ex As Exception
            Me.Button1.Enabled = True
            Me.Button2.Enabled = True
            Me.Button3.Enabled = False
            Me.Button4.Enabled = True
            Me.Button5.Enabled = True
            Me.Button6.Enabled = True
            Me.Button7.Enabled = True
            Me.Button8.Enabled = True

            MsgBox(Err.Description)
        End Try

    End Sub

    'メール送信時刻になれば予想プログラム起動
    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        Dim myconnection As OleDbConnection
        Dim mycommand As OleDbCommand
        Dim myDataReader As OleDbDataReader

        Dim HourData, MinutesData, TimeString As String
        Dim Tim As Long

        Try
            myconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            ' CalFinishFlg is False during a calculation and after the last row has been handled.
            If CalFinishFlg = False Then Exit Sub

            ' Hour and minute are padded to two digits to match the stored format, e.g. 9:05 gives
            ' "09" and "05".
            HourData = Hour(TimeOfDay)
            If HourData < 10 Then HourData = "0" & HourData
            MinutesData = Minute(TimeOfDay)
            If MinutesData < 10 Then MinutesData = "0" & MinutesData
            ' Characters 6-7 and 9-10 of Now() are taken as month and day. This holds for a date
            ' string laid out as yyyy/MM/dd, and gives an MMddHHmm value comparable with MailTime.
            TimeString = Mid(Now(), 6, 2) & Mid(Now(), 9, 2) & HourData & MinutesData

            myconnection.Open()
            mycommand = New OleDbCommand("SELECT MailRaceList.EntryNo, MailRaceList.Race, MailRaceList.MailTime FROM MailRaceList;", myconnection)
            myDataReader = mycommand.ExecuteReader
            Do Until myDataReader.Read = False
                If Mid(myDataReader.Item("MailTime"), 72) = "00" Then
                    ' Subtracting 100 and adding 59 steps an on-the-hour time back to minute 59 of
                    ' the previous hour, e.g. a MailTime ending in 1400 becomes one ending in
                    ' 1359.
                    Tim = CLng(myDataReader.Item("MailTime")) - 100 + 59
                Else
                    ' Otherwise the time is one minute earlier, e.g. a value ending in 1430
                    ' becomes one ending in 1429.
                    Tim = CLng(myDataReader.Item("MailTime")) - 1
                End If

                ' Both values are whole numbers, so "current > MailTime - 1" holds once the set
                ' minute has been reached. AlreadySend stops a row from being handled again on
                ' later ticks.
                If CLng(TimeString) > Tim And AlreadySend(myDataReader.Item("EntryNo")) = False Then
                    MyExplainText.Text = "Started the calculating!"
                    MyExplainText.refresh()
                    ' Closes the gate, so ticks that arrive during the calculation return at the
                    ' top.
                    CalFinishFlg = False

                    ' MailTransCal2 and MailTrans run only when MailTransCal returns True for this
                    ' race.
                    If MailTransCal(myDataReader.Item("Race")) Then
                        Call MailTransCal2(myDataReader.Item("Race"))
                        Call MailTrans()
                    End If

                    ' The row is marked and counted even when MailTransCal returns False, so it is
                    ' not retried.
                    AlreadySend(myDataReader.Item("EntryNo")) = True
                    SendNum = SendNum + 1
                    ' When the count reaches ListNum, the buttons return to their idle state and
                    ' the timer stops. CalFinishFlg stays False, so a tick that is already queued
                    ' returns at once.
                    If SendNum = ListNum Then
                        Me.Button1.Enabled = True
                        Me.Button2.Enabled = True
                        Me.Button3.Enabled = False
                        Me.Button4.Enabled = True
                        Me.Button5.Enabled = True
                        Me.Button6.Enabled = True
                        Me.Button7.Enabled = True
                        Me.Button8.Enabled = True

                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Timer1.Stop()
                        ' Exit Sub still runs the Finally block, which closes the reader and the
                        ' connection.
                        Exit Sub
                    Else
                        CalFinishFlg = True
                    End If
                End If

            Loop
            myDataReader.Close()
            myconnection.Close()
        Catch ex As Exception
            MsgBox("Timer1_Elapsed Error!")
            MsgBox(Err.Description)
        Finally
            ' The Finally block closes both objects on every path, including the early exit and
            ' the error path.
            If myDataReader IsNot Nothing Then myDataReader.Close()
            If myconnection IsNot Nothing Then myconnection.Close()
        End Try

    End Sub


End Class
