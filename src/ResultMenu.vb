' Shows a small menu form at the top-left of the screen that lists races under one of three modes
' held in the shared MyExpMethod: 1 for the latest results, 2 for today's and 3 for the latest
' week's. Label1 names the current mode, and Button2 and Button3 carry the other two. Clicking one
' of them switches the mode, restyles the form and calls MenuDraw.MenuDataDrawM1 again. Picking a
' race looks up its race ID and rebuilds the working tables ResultMain and ExpIndexMain, plus
' ResultIndex and ResultPastData in modes 1 and 2. It then runs the ticket-choice routines and
' opens ResultForm modally.
Option Strict Off
Option Explicit On
Public Class ResultMenu
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Client width and height computed by MyFormStyleM and reused there to place every control.
    ''' </summary>
    Dim MyFormSizeX, MyFormSizeY As Integer 'フォームの大きさ
    ''' <summary>
    ''' The three mode captions, indexed by mode: ButtonText1 for mode 1, ButtonText2 for 2,
    ''' ButtonText3 for 3. The mode is read back by comparing control texts with these strings, so
    ''' they must stay distinct.
    ''' </summary>
    Dim ButtonText1, ButtonText2, ButtonText3 As String 'ボタンテキスト

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sets up captions and layout, then fills the list for the current mode. Any exception is
    ''' shown in a message box instead of stopping the form from loading.
    ''' </summary>
    Private Sub ResultMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Exposes this form's list box through the shared MyListBox1 before MenuDataDrawM1
            ' runs.
            MyListBox1 = ListBox1
            ToolTip1.SetToolTip(Me, "このフォームは最新の予想結果、本日の予想結果または最新週の予想結果のリストを表示するフォームです。" + ControlChars.CrLf + _
                                    "レースのリストをクリックすると該当するレースの予想結果が表示されます。")

            ButtonText1 = "最新の予想結果"
            ButtonText2 = "本日の予想結果"
            ButtonText3 = "最新週の予想結果"
            Button2.Text = ButtonText2
            Button3.Text = ButtonText3
            Call MyFormStyleM()
            ' A mode outside 1–3 falls back to 1 before the list is drawn.
            If MyExpMethod <> 1 And MyExpMethod <> 2 And MyExpMethod <> 3 Then MyExpMethod = 1

            Call MenuDraw.MenuDataDrawM1()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ResultMenu Load Error")
        End Try

    End Sub
    ' --DESCRIPTION-------------------------------------------------------------
    ' 機能      : フォームのスタイル設定 Main
    ' -------------------------------------------------------------------------
    Private Sub MyFormStyleM()
        On Error GoTo MyFormStyleM_Err
        ' With a width of 140, each 120-wide control placed at X = 140 / 2 - 60 = 10 spans 10 to
        ' 130, so it is centred.
        MyFormSizeX = 140
        ' The height follows the shared MyWindowHeight. The list box gets that height minus 120,
        ' leaving room for the label above and three stacked buttons below.
        MyFormSizeY = MyWindowHeight - 100
        ' フォームのサイズと位置
        Me.ClientSize = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Location = New Point(0, 0)
        Me.Refresh()

        ' フォーム上のオブジェクトのスタイル設定
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(5, 25)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(MyFormSizeX - 10, MyFormSizeY - 120)
        Me.ListBox1.TabIndex = 42

        Me.Label1.Location = New System.Drawing.Point(MyFormSizeX / 2 - 60, 5)
        Me.Label1.Size = New System.Drawing.Size(120, 16)

        ' The buttons stack upward from the bottom in 30-pixel steps: Button1 (close) at height -
        ' 30, Button2 at - 60, Button3 at - 90.
        Me.Button1.Location = New System.Drawing.Point(MyFormSizeX / 2 - 60, MyFormSizeY - 30)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 24)
        Me.Button1.TabIndex = 52
        Me.Button1.Text = "閉じる"

        Me.Button2.Location = New System.Drawing.Point(MyFormSizeX / 2 - 60, MyFormSizeY - 60)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 24)
        Me.Button2.TabIndex = 52

        Me.Button3.Location = New System.Drawing.Point(MyFormSizeX / 2 - 60, MyFormSizeY - 90)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 24)
        Me.Button3.TabIndex = 52

        ' The label takes the current mode's caption and the two buttons take the other two, in
        ' ascending mode order. For example, in mode 3 the label reads ButtonText3, Button2 reads
        ' ButtonText1 and Button3 reads ButtonText2.
        Select Case MyExpMethod
            Case Is = 1
                Label1.Text = ButtonText1
                Button2.Text = ButtonText2
                Button3.Text = ButtonText3
            Case Is = 2
                Label1.Text = ButtonText2
                Button2.Text = ButtonText1
                Button3.Text = ButtonText3
            Case Is = 3
                Label1.Text = ButtonText3
                Button2.Text = ButtonText1
                Button3.Text = ButtonText2
        End Select
        Exit Sub

        '------ Error Process ------
MyFormStyleM_Err:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Selecting a race runs the whole preparation pipeline against HTExpectation.MDB and then
    ''' shows ResultForm. Each step opens and closes cn1 around one command. Any error not caught
    ''' locally jumps to the handler at the end, which closes the reader and connection and reports
    ''' the error.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim MyRaceID, Sql As String
        Dim cn1 As System.Data.OleDb.OleDbConnection = Nothing
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing

        On Error GoTo ListBox1_SelectedIndexChanged_Err
        MyExplainText.Text = "Analizing Expected Data！"
        MyExplainText.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Takes the mode from the label text so the queries below match the list the user actually
        ' sees.
        If Me.Label1.Text = ButtonText1 Then MyExpMethod = 1
        If Me.Label1.Text = ButtonText2 Then MyExpMethod = 2
        If Me.Label1.Text = ButtonText3 Then MyExpMethod = 3

        ' Nothing is done while ResultFormOpenFlg is set.
        If ResultFormOpenFlg = False Then
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' -- 最新のレースのリストをクリック 
            Dim SelectedItem As String = CType(ListBox1.SelectedItem, String)

            cn1 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                                             "Data Source=" & MyPath & "\HTExpectation.MDB")

            ' -- データベースの接続
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            cn1.Open()
            ' Mode 1 reads ResultTable row by row. Modes 2 and 3 read LastTableStock, grouped to
            ' one row per race with its NoDatFlg values summed.
            Select Case MyExpMethod
                Case Is = 1
                    Sql = "SELECT * FROM ResultTable"
                Case Is = 2, 3
                    Sql = "SELECT LastTableStock.RACE, LastTableStock.YEAR, LastTableStock.Month, LastTableStock.Day, LastTableStock.TRNAJ,"
                    Sql = Sql & " LastTableStock.RaceNo, LastTableStock.DGJ, LastTableStock.KYORI, LastTableStock.TOUSUU,"
                    Sql = Sql & " Sum(LastTableStock.NoDatFlg) AS TotalNoDatFlg"
                    Sql = Sql & " FROM LastTableStock "
                    Sql = Sql & " GROUP BY LastTableStock.RACE, LastTableStock.YEAR, LastTableStock.Month, LastTableStock.Day,"
                    Sql = Sql & " LastTableStock.TRNAJ, LastTableStock.RaceNo, LastTableStock.DGJ, LastTableStock.KYORI,"
                    Sql = Sql & " LastTableStock.TOUSUU;"
            End Select
            Dim cm1 As New System.Data.OleDb.OleDbCommand(Sql, cn1)
            dr = cm1.ExecuteReader()
            Do While dr.Read()
                ' The list item is parsed by fixed positions: characters 1–4 are the year, 6–7 the
                ' month, 9–10 the day, 12–13 the first two characters of TRNAJ and 15–16 the race
                ' number. Every row is scanned, so when several rows match, the last one read
                ' supplies MyRaceID.
                If Mid(SelectedItem, 1, 4) = dr("YEAR") And _
                    Mid(SelectedItem, 6, 2) = dr("Month") And _
                    Mid(SelectedItem, 9, 2) = dr("Day") And _
                    Mid(SelectedItem, 12, 2) = Mid(dr("TRNAJ"), 1, 2) And _
                    Mid(SelectedItem, 15, 2) = dr("RaceNo") Then
                    ' The race key column differs by source: RaNo in ResultTable, RACE in
                    ' LastTableStock.
                    If MyExpMethod = 1 Then
                        MyRaceID = CType(dr("RaNo"), String)
                    ElseIf MyExpMethod = 2 Or MyExpMethod = 3 Then
                        MyRaceID = CType(dr("RACE"), String)
                    End If
                End If
            Loop
            ' -- データベースとの接続切断(close)でデータベース中にロックされるのを解除
            If Not IsNothing(dr) Then
                If Not dr.IsClosed Then
                    dr.Close()
                End If
            End If
            cm1.Dispose()
            cn1.Close()

            ' -- 最新の予想結果の削除クエリー
            Sql = "Drop table ResultMain"
            Dim cm2 As New System.Data.OleDb.OleDbCommand(Sql, cn1)
            ' Dropping a table that does not exist raises an error. That error is caught here and
            ' execution continues at Label1, so the drop only has to succeed when the table is
            ' present.
            On Error GoTo Label1
            cn1.Open()
            cm2.ExecuteNonQuery()
' Reached both after a successful drop and after a failed one, so the connection is closed on
' either path.
Label1:     ' -- データベースとの接続切断(close)でデータベース中にロックされるのを解除
            cn1.Close()
            ' On Error GoTo -1 clears the pending error before the general handler is re-armed.
            ' Without it, the later SELECT INTO would run with the drop's error still active.
            On Error GoTo -1
            On Error GoTo ListBox1_SelectedIndexChanged_Err
            ' Recreates ResultMain holding only the chosen race's rows, ordered by HNO, from
            ' LastTable in mode 1 or LastTableStock otherwise. If no row matched, MyRaceID is
            ' Nothing and If() still supplies a parameter value.
            If MyExpMethod = 1 Then
                Sql = "SELECT LastTable.* INTO ResultMain" & _
                      " FROM LastTable WHERE (((LastTable.RACE)=?)) ORDER BY LastTable.HNO;"

                cm2 = New System.Data.OleDb.OleDbCommand(Sql, cn1)
                cm2.Parameters.AddWithValue("@RaceID", If(MyRaceID, ""))
            ElseIf MyExpMethod = 2 Or MyExpMethod = 3 Then
                Sql = "SELECT LastTableStock.* INTO ResultMain" & _
                        " FROM LastTableStock WHERE (((LastTableStock.RACE)=?)) ORDER BY LastTableStock.HNO;"
                cm2 = New System.Data.OleDb.OleDbCommand(Sql, cn1)
                cm2.Parameters.AddWithValue("@RaceID", If(MyRaceID, ""))
            End If
            cn1.Open()
            cm2.ExecuteNonQuery()
            ' -- データベースとの接続切断(close)でデータベース中にロックされるのを解除
            cn1.Close()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            MyExplainText.Text = "Wait for a few minutes!  "
            MyExplainText.Refresh()
            ' -- 2重実行された関数をループさせる 
            System.Windows.Forms.Application.DoEvents()
            ' Waits, keeping the UI responsive through DoEvents, until other code clears
            ' ThreadMoveFlg. Only after that are ExpIndexMain and the tables that follow rebuilt.
            While ThreadMoveFlg = True
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            End While


            ' -- 指数 削除クエリー
            Sql = "Drop table ExpIndexMain"
            Dim cm21 As New System.Data.OleDb.OleDbCommand(Sql, cn1)
            On Error GoTo Label2
            cn1.Open()
            cm21.ExecuteNonQuery()
Label2:     ' -- データベースとの接続切断(close)でデータベース中にロックされるのを解除
            cn1.Close()

            On Error GoTo -1
            On Error GoTo ListBox1_SelectedIndexChanged_Err
            '--  -- データベース接続部分
            If MyExpMethod = 1 Then
                Sql = "SELECT ResultMain.RACE, ResultMain.Year, ResultMain.Month, ResultMain.Day, ResultMain.TRNAJ, ResultMain.RaceNo, ResultMain.HONDAI, ResultMain.BNO, ResultMain.HNO,"
                Sql = Sql & " ResultMain.HNAME, ExpIndex.ExpIndex, ExpIndex.ExpIndexWin, ResultMain.Odds AS WinOdds, ResultMain.Probability,"
                Sql = Sql & " ResultMain.ProbOrder, ResultMain.Expectation, ResultMain.ExpectOrder, ResultMain.NoDatFlg,"
                Sql = Sql & " ResultMain.DataNum INTO ExpIndexMain"
                Sql = Sql & " FROM ExpIndex INNER JOIN ResultMain ON (ExpIndex.RACE = ResultMain.RACE)"
                Sql = Sql & " AND (ExpIndex.HNO = ResultMain.HNO) AND (ExpIndex.BLN = ResultMain.BLN)"
                Sql = Sql & " ORDER BY ResultMain.HNO;"

                cm2 = New System.Data.OleDb.OleDbCommand(Sql, cn1)
            ElseIf MyExpMethod = 2 Or MyExpMethod = 3 Then
                Sql = "SELECT ResultMain.RACE, ResultMain.Year, ResultMain.Month, ResultMain.Day, ResultMain.TRNAJ, ResultMain.RaceNo, ResultMain.HONDAI, ResultMain.BNO, ResultMain.HNO,"
                Sql = Sql & " ResultMain.HNAME, ExpIndexStock.ExpIndex, ExpIndexStock.ExpIndexWin, ResultMain.Odds AS WinOdds, ResultMain.Probability,"
                Sql = Sql & " ResultMain.ProbOrder, ResultMain.Expectation, ResultMain.ExpectOrder, ResultMain.NoDatFlg,"
                Sql = Sql & " ResultMain.DataNum INTO ExpIndexMain"
                Sql = Sql & " FROM ExpIndexStock INNER JOIN ResultMain ON (ExpIndexStock.RACE = ResultMain.RACE)"
                Sql = Sql & " AND (ExpIndexStock.HNO = ResultMain.HNO) AND (ExpIndexStock.BLN = ResultMain.BLN)"
                Sql = Sql & " ORDER BY ResultMain.HNO;"
                cm2 = New System.Data.OleDb.OleDbCommand(Sql, cn1)
            End If
            cn1.Open()
            cm2.ExecuteNonQuery()
            ' -- データベースとの接続切断(close)でデータベース中にロックされるのを解除
            cn1.Close()


            ' Mode 3 skips rebuilding ResultIndex and ResultPastData, so those tables keep
            ' whatever a previous selection left in them.
            If MyExpMethod = 1 Or MyExpMethod = 2 Then

                Dim str As String
                str = "ResultIndex" ' -- 最新の予想結果の初期化
                ' The table name is passed in so the shared initializer prepares ResultIndex
                ' before the INSERT below appends to it.
                Call InitialTableM.CommonInitializeM(str)

                ' Copies the chosen race's aptitude rows into ResultIndex, ordered by 馬番.
                Sql = "INSERT INTO ResultIndex SELECT ExpAptitudeIndex.* FROM ExpAptitudeIndex WHERE (((ExpAptitudeIndex.RACE)=?)) ORDER BY ExpAptitudeIndex.馬番;"
                cm2 = New System.Data.OleDb.OleDbCommand(Sql, cn1)
                cm2.Parameters.AddWithValue("@RaceID", If(MyRaceID, ""))
                cn1.Open()
                cm2.ExecuteNonQuery()
                ' -- データベースとの接続切断(close)でデータベース中にロックされるのを解除
                cn1.Close()

                MyExplainText.Text = "Handing Past Data!"
                System.Windows.Forms.Application.DoEvents()
                ' -- 過去成績のテーブルから一時テーブルを作って該当するレースの過去成績をコピーする
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' -- 一時ディレクトを初期化してコピーする。一時ディレクトはExpAccessのリンクテーブル
                Sql = "Drop table ResultPastData"
                Dim cm20 As New System.Data.OleDb.OleDbCommand(Sql, cn1)
                On Error GoTo Label0
                cn1.Open()
                cm20.ExecuteNonQuery()
Label0:         ' -- データベースとの接続切断(close)でデータベース中にロックされるのを解除
                cn1.Close()

                On Error GoTo -1
                On Error GoTo ListBox1_SelectedIndexChanged_Err
                ' ResultPastData pairs each ResultMain horse with its ExpPastData rows on RACE and
                ' 血統番号 = BLN. The 3F columns are aliased as L3FTime and L3FAbl, and rows are
                ' ordered by race descending, then 馬番, then year and 月日 newest first.
                Sql = "SELECT ResultMain.YEAR, ResultMain.Month, ResultMain.Day, ResultMain.TRNAJ, ResultMain.RaceNo, ResultMain.HONDAI,"
                Sql = Sql & " ResultMain.GRADEJ, ResultMain.DGJ, ResultMain.KYORI, ResultMain.TRACKJ, ResultMain.SHUBETUJ,"
                Sql = Sql & " ResultMain.TOUSUU, ResultMain.CondGrcd, ResultMain.CondWeather, ResultMain.CondHno, ResultMain.Tenkai,"
                Sql = Sql & " ExpPastData.*, ExpPastData.[３Ｆタイム] AS L3FTime, ExpPastData.[３Ｆ能力] AS L3FAbl INTO ResultPastData"
                Sql = Sql & " FROM ExpPastData INNER JOIN ResultMain ON (ExpPastData.RACE = ResultMain.RACE)"
                Sql = Sql & "  AND (ExpPastData.血統番号 = ResultMain.BLN)"
                Sql = Sql & " ORDER BY ExpPastData.RACE DESC, ExpPastData.馬番, ExpPastData.年 DESC, ExpPastData.月日 DESC;"
                cm2 = New System.Data.OleDb.OleDbCommand(Sql, cn1)
                cn1.Open()
                cm2.ExecuteNonQuery()
                cn1.Close()

            End If


            MyExplainText.Text = "Calcurating Recommended Horse!"
            System.Windows.Forms.Application.DoEvents()
            ' Runs only after the working tables above have been rebuilt, and receives the same
            ' MyRaceID that selected them.
            Call TicketChice.TicketChoiceM(MyRaceID)
            Call TicketChice.TicketChoicePelveBexM(MyRaceID)

            MyExplainText.Text = ""
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            Dim MyForm As ResultForm
            MyForm = New ResultForm
            ' ShowDialog blocks until ResultForm closes, and the form is disposed afterwards.
            MyForm.ShowDialog()
            MyForm.Dispose()

        End If
        Exit Sub
' Closes whichever of the reader and connection are still open, then reports the error in two
' message boxes.
ListBox1_SelectedIndexChanged_Err:
        If Not IsNothing(dr) Then
            If Not dr.IsClosed Then dr.Close()
        End If
        If Not IsNothing(cn1) Then cn1.Close()
        MsgBox("ResultMenu ListBox1_SelectedIndexChanged Error")
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Sets the shared ResultMenuFlg before closing the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo Button1_Click_Err
        '-------メイン-------
        ResultMenuFlg = True
        Me.Close()
        Exit Sub
        '-------エラー-------
Button1_Click_Err:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' The button's own caption decides the new mode, so clicking it swaps that mode into the label
    ''' and the previous mode onto a button. For example, in mode 1, clicking Button3 (ButtonText3)
    ''' moves to mode 3, after which Button2 reads ButtonText1 and Button3 reads ButtonText2.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            If Me.Button2.Text = ButtonText1 Then
                MyExpMethod = 1
            ElseIf Me.Button2.Text = ButtonText2 Then
                MyExpMethod = 2
            ElseIf Me.Button2.Text = ButtonText3 Then
                MyExpMethod = 3
            End If
            Call MyFormStyleM()
            Call MenuDraw.MenuDataDrawM1()
            Me.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same mode switch as Button2_Click, driven by Button3's caption.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            If Me.Button3.Text = ButtonText1 Then
                MyExpMethod = 1
            ElseIf Me.Button3.Text = ButtonText2 Then
                MyExpMethod = 2
            ElseIf Me.Button3.Text = ButtonText3 Then
                MyExpMethod = 3
            End If
            Call MyFormStyleM()
            Call MenuDraw.MenuDataDrawM1()
            Me.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub


End Class
