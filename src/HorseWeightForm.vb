' Shows a fixed-size window that lists each horse's body weight and weight change for the current
' race. On load it lays out the form and runs an import through the ActiveX link control into the
' JVDHorseWeight table of HTExpectation.MDB. It then reads that table back and builds four labels
' per row, while the Paint handler draws the background and row rules behind them.
' HorseWeightDataFlg is shared state: the import clears it when no data comes back, which leaves
' the no-data message on screen and makes MkJVDHorseWeightM skip its inserts. MkJVDHorseWeightM
' turns one fixed-layout record of up to 18 horse slots into rows of that table.
Imports AxJVDTLabLib

Public Class HorseWeightForm

    ''' <summary>
    ''' Set True at load and set False only by WeightImportM when the import reports no data. While
    ''' False, the load keeps Label1's no-data text and MkJVDHorseWeightM inserts nothing.
    ''' </summary>
    Private HorseWeightDataFlg As Boolean

    Private MyFormSizeX As Integer
    Private MyFormSizeY As Integer
    ''' <summary>
    ''' Assigned at load but never read in this file.
    ''' </summary>
    Private XUnit As Integer
    ''' <summary>
    ''' Row pitch in pixels, shared by the label rows in WeightDrawM and the rule lines in
    ''' HorseWeightForm_Paint so the two stay aligned.
    ''' </summary>
    Private YUnit As Integer
    Private WeightImportFlg As Boolean

    ''' <summary>
    ''' Steps run in a fixed order: layout, then import, then draw. WeightDrawM always runs, even
    ''' when the import found nothing, so it simply shows whatever rows the table holds.
    ''' </summary>
    Private Sub HorseWeightForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Shown before the blocking import starts; the DoEvents call below lets this text
            ' actually paint first.
            Label1.Text = "馬体重取込中!"
            '**** 画面サイズの設定
            MyFormSizeX = 300
            MyFormSizeY = 600
            '**** 馬名セルの高さ
            XUnit = 85
            YUnit = 20
            '----- ビジー状態
            Cursor.Current = Cursors.WaitCursor
            '========== 馬体重データ 検索フラグ ==========
            '----- 馬体重データは、有り!
            HorseWeightDataFlg = True
            '---- 画面再表示
            Application.DoEvents()
            '========== フォーム スタイル 設定 ==========
            MyFormStyleM()
            '========== 馬体重データ インポート ==========
            Call WeightImportM()
            '========== 馬体重収得済みの場合・・・ ==========
            '----- 馬体重、描画
            Call WeightDrawM()
            '----- ラベル初期化 (the no-data message stays)
            If HorseWeightDataFlg = True Then Label1.Text = ""
        Catch ex As Exception
            ' Any failure in the steps after it is reported here, so later steps in the sequence
            ' are skipped.
            MsgBox(Err.Description)
        End Try
    End Sub

    '///// フォーム スタイル 設定 /////
    Private Sub MyFormStyleM()
        Try

            '***** フォームスタイル
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            '***** フォームサイズ
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)
            '***** スタート ポジション
            Me.StartPosition = FormStartPosition.CenterParent

            '***** Marquee ラベル
            Label1.Location = New Point((MyFormSizeX / 2) - 40, MyFormSizeY - 80)
            Label1.AutoSize = True

            '***** 閉じるボタン
            Button1.Location = New Point(MyFormSizeX - 95, MyFormSizeY - 65)
            Button1.Size = New Size(80, 24)
            Button1.Text = "閉じる"

            '***** Label2
            Label2.AutoSize = True
            Label2.Size = New Size(MyFormSizeX - 50, 16)
            Label2.Location = New Point(10, 10)
            Label2.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' Builds the title from the shared date parts, NowTrnaJ and characters 11–12 of
            ' NowRace followed by "R".
            Label2.Text = "馬体重   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R "

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row of JVDHorseWeight in table order and adds four labels per row: number, name,
    ''' weight and sign-plus-difference. They are placed at y = MyX*YUnit+102, so the third row
    ''' (MyX=2) sits at 142, just below the rule Paint draws at 140. The column headings are set
    ''' only after the loop completes.
    ''' </summary>
    Private Sub WeightDrawM()
        Dim MyXObj As Label
        Dim MyYObj As Label
        Dim MyV101 As Label
        Dim MyPM As Label

        Dim MyConnection As OleDb.OleDbConnection
        Dim MyCommand As OleDb.OleDbCommand
        Dim MyDataReader As OleDb.OleDbDataReader
        Dim MySQL As String
        Dim MyTab1 As Integer
        Dim MyTab2 As Integer
        Dim MyTab3 As Integer
        Dim MyTab4 As Integer
        Dim MyX As Integer
        Dim MyV1 As String
        Dim MyHName As String
        Dim MyHNo As Single
        Dim MyWeight As String
        Dim MyWeightDiff As String
        Dim MyPMV As String

        Try
            ' The inner handler closes the reader and connection before reporting. The outer
            ' handler only catches errors raised while that cleanup runs.
            Try
                '========== レコード読込み処理 ==========
                MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
                MySQL = "SELECT * from JVDHorseWeight"
                MyCommand = MyConnection.CreateCommand
                MyCommand.CommandText = MySQL
                '----- MDBファイルオープン
                MyConnection.Open()
                MyDataReader = MyCommand.ExecuteReader
                '----- 初期設定
                MyX = 0

                Do While MyDataReader.Read()
                    ' Going through Single drops leading zeros, so a stored "01" is displayed as
                    ' "1".
                    MyHNo = CSng(MyDataReader("HNo"))
                    MyV1 = CStr(MyHNo)
                    MyHName = MyDataReader("HName")
                    MyWeight = MyDataReader("HWeight")
                    ' Both "000" and "0" mean cancelled. MkJVDHorseWeightM stores its weight
                    ' through CInt, so a zero weight arrives here as "0".
                    If MyWeight = "000" Or MyWeight = "0" Then
                        MyWeight = "取消"
                    ElseIf MyWeight = "999" Then
                        MyWeight = "-"
                    End If
                    MyPMV = MyDataReader("PM")
                    MyWeightDiff = MyDataReader("WeightDif")
                    ' A cancelled or unknown weight forces the same marker into the difference
                    ' column. A blank or space-led difference becomes "-".
                    If MyWeight = "取消" Then
                        MyWeightDiff = "取消"
                    ElseIf MyWeight = "-" Then
                        MyWeightDiff = "-"
                    ElseIf Mid(MyWeightDiff, 1, 1) = " " Or MyWeightDiff = "" Then
                        MyWeightDiff = "-"
                    Else
                        ' The integer goes back into a string, which strips padding. For example,
                        ' PM "+" with WeightDif "004" is displayed as "+4".
                        MyWeightDiff = CInt(MyWeightDiff)
                    End If
                    MyXObj = New Label
                    MyYObj = New Label
                    MyV101 = New Label
                    MyPM = New Label

                    With MyXObj
                        .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                        .BackColor = Color.WhiteSmoke
                        .ForeColor = Color.Black
                        .TextAlign = ContentAlignment.TopLeft
                        ' The tab counters start at zero and advance once per row, giving each
                        ' column its own 0,1,2… sequence.
                        .TabIndex = MyTab1
                        MyTab1 += 1
                    End With

                    With MyYObj
                        .Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                        .BackColor = Color.WhiteSmoke
                        .ForeColor = Color.Black
                        .TextAlign = ContentAlignment.TopLeft
                        .TabIndex = MyTab2
                        MyTab2 += 1
                    End With

                    With MyV101
                        .Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                        .BackColor = Color.WhiteSmoke
                        .ForeColor = Color.Black
                        .TextAlign = ContentAlignment.TopLeft
                        .TabIndex = MyTab3
                        MyTab3 += 1
                    End With

                    With MyPM
                        .Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                        .BackColor = Color.WhiteSmoke
                        .ForeColor = Color.Black
                        .TextAlign = ContentAlignment.TopLeft
                        .TabIndex = MyTab4
                        MyTab4 += 1
                    End With

                    With MyXObj
                        .Size = New Size(24, 18)
                        .BorderStyle = BorderStyle.FixedSingle
                        ' The row index in the name keeps each dynamically added label's name
                        ' unique within its column.
                        .Name = "MyLabel1" & MyX.ToString
                        .Location = New Point(15, MyX * YUnit + 102)
                        .Text = MyV1
                        .TextAlign = ContentAlignment.MiddleRight
                    End With
                    Me.Controls.Add(MyXObj)

                    With MyYObj
                        .Size = New Size(96, 14)
                        .Name = "MyLabel2" & MyX.ToString
                        .Location = New Point(41, MyX * YUnit + 102)
                        .Text = MyHName
                        .TextAlign = ContentAlignment.MiddleLeft
                    End With
                    Me.Controls.Add(MyYObj)

                    With MyV101
                        .Size = New Size(48, 14)
                        .Name = "MyLabel3" & MyX.ToString
                        .Location = New Point(141, MyX * YUnit + 102)
                        .Text = MyWeight
                        .TextAlign = ContentAlignment.MiddleRight
                    End With
                    Me.Controls.Add(MyV101)

                    With MyPM
                        .Size = New Size(48, 14)
                        .Name = "MyLabel4" & MyX.ToString
                        .Location = New Point(210, MyX * YUnit + 102)
                        .Text = MyPMV & MyWeightDiff
                        .TextAlign = ContentAlignment.MiddleRight
                    End With
                    Me.Controls.Add(MyPM)

                    MyX += 1
                Loop
                '----- MDBファイルクローズ
                MyDataReader.Close()
                MyConnection.Close()

                '========== ラベル ==========
                Label3.BackColor = Color.WhiteSmoke
                Label3.AutoSize = True
                Label3.Size = New Size(24, 16)
                Label3.Location = New Point(15, 80)
                Label3.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                Label3.Text = "馬番"
                Label4.BackColor = Color.WhiteSmoke
                Label4.AutoSize = True
                Label4.Size = New Size(24, 16)
                Label4.Location = New Point(70, 80)
                Label4.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                Label4.Text = "馬　名"
                Label5.BackColor = Color.WhiteSmoke
                Label5.AutoSize = True
                Label5.Size = New Size(24, 16)
                Label5.Location = New Point(150, 80)
                Label5.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                Label5.Text = "体重(kg)"
                Label6.BackColor = Color.WhiteSmoke
                Label6.AutoSize = True
                Label6.Size = New Size(24, 16)
                Label6.Location = New Point(220, 80)
                Label6.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                Label6.Text = "増減(kg)"

            Catch ex As Exception
                If MyDataReader IsNot Nothing Then MyDataReader.Close()
                If MyConnection IsNot Nothing Then MyConnection.Close()
                MsgBox(Err.Description)
                MsgBox("MyValueDrawM Error!")
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Odds Drawing Form Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Repaints the list background and row rules on every paint. The row count comes from NowHnum,
    ''' not from the rows WeightDrawM actually read.
    ''' </summary>
    Private Sub HorseWeightForm_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim MyI As Integer
        Dim MyY As Integer
        Dim MyPen As Pen
        Dim MyPen2 As Pen

        Try
            '----- Ｙ軸　縦罫線
            MyI = 0
            MyPen = New Pen(Color.Black, 3)
            MyPen2 = New Pen(Color.Black, 1)

            ' The panel starts at y=57 and is NowHnum*YUnit+53 tall. With 10 horses it is 253
            ' pixels high and ends at 310, 10 pixels below the last rule at 300.
            e.Graphics.FillRectangle(Brushes.WhiteSmoke, 7, 57, MyFormSizeX - 20, NowHnum * YUnit + 53)
            ' A 3-pixel line separates the headings from the first row.
            e.Graphics.DrawLine(MyPen, 13, 100, MyFormSizeX - 15, 100)
            MyPen.Dispose()
            For MyI = 1 To NowHnum
                ' For MyI = 1..NowHnum this gives y = 120, 140, …, one rule under each label row,
                ' which start 2 pixels below the previous rule.
                MyY = MyI * YUnit + 100
                e.Graphics.DrawLine(MyPen2, 16, MyY, MyFormSizeX - 25, MyY)
            Next
            MyPen2.Dispose()
        Catch ex As Exception
            'キャッチした例外が発生したときの処理
            MsgBox("HorseWeightForm_Paint Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    '///// 馬体重データ　インポート /////
    Private Sub WeightImportM()
        Dim MyTimeOut As Long
        Dim MydcCode As Integer
        Dim JVDret As Long
        Dim CSV As String
        Dim MyOption As Integer
        Dim MyFromTime As String
        Dim MyJVLink As AxJVLink
        Dim blMessage As Boolean
        Dim MytoTableName As String
        Dim MydcDateYMD As String

        Try
            '----- ビジー状態
            Cursor.Current = Cursors.WaitCursor
            '========== テーブル初期設定 ==========
            MytoTableName = "JVDHorseWeight"
            ' Called before the import with the table name, so what the import writes is not mixed
            ' with earlier contents.
            Call InitialTableM.CommonInitializeM(MytoTableName)
            '========== 馬体重データをダウンロードするか、確認する ==========
            MydcDateYMD = CStr(DataCorrectClass.YMD(CInt(NowYear), NowMonth, NowDay))
            CSV = "0B11"
            MyFromTime = MydcDateYMD
            ' Starts False, so only the import call can switch the no-data branch below on.
            blMessage = False
            MyJVLink = AxJVLink1
            MydcCode = 19
            MyOption = 1
            MyTimeOut = 2000
            JVDret = 0
            JVDAccess.JVDImport(MyJVLink, MyTimeOut, CSV, MyFromTime, CInt(JVDret), blMessage, MyOption, MydcCode)

            '---- 該当年月日のデータがサーバーになかった場合
            If blMessage = True Then
                HorseWeightDataFlg = False
                Label1.Text = "該当する馬体重データがありません!"
                ' Exits before Label1 is cleared, so the message survives. The load step then sees
                ' the flag is False and leaves it too.
                Exit Sub
            End If

            '----- マーキー初期化
            Label1.Text = ""

            MyExplainText.Text = "Ready!"
        Catch ex As Exception
            MsgBox("WeightImportM Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    '///// JVDSnapHorseWeight データ作成 (JVRead) /////
    Private Function MkJVDHorseWeightM(ByVal HorseWeightData As String)
        Dim MydcData() As Byte
        Dim MyConnection As OleDb.OleDbConnection
        Dim MyCommand As OleDb.OleDbCommand
        Dim MySQL As String
        Dim MyNum As Integer
        Dim MyHno As Integer
        Dim MyHname As String
        Dim MySex As String
        Dim MyWeight As Integer
        Dim MyWeightDiff As String
        Dim MyRace As String
        Dim MyTanshno As Long
        Dim MyTamshno As Long
        Dim MyJyo As Integer
        Dim MyKai As Integer

        Try
            '----- レコードがある場合すべてのレコードをinsertする
            If HorseWeightDataFlg = True Then
                '*************************************************************

                '***** MDBファイルがオープンしている場合にのみテーブルを追加(Insert)
                MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

                MydcData = Str2Byte(HorseWeightData)

                '----- データキーのデータ取り出し
                '----- Race No
                MyRace = MidB2S(MydcData, 20, 2) & MidB2S(MydcData, 12, 4) & MidB2S(MydcData, 22, 6)

                MyTanshno = CLng(MidB2S(MydcData, 12, 4))
                MyTamshno = CLng(MidB2S(MydcData, 16, 4))

                '----- 場コード
                MyJyo = CInt(MidB2S(MydcData, 20, 2))

                MyKai = CInt(MidB2S(MydcData, 26, 2))

                '----- １頭当りの情報部１８頭分
                For MyNum = 1 To 18
                    '----- 馬番号
                    MyHno = CInt(MidB2S(MydcData, 45 * MyNum - 9, 2))
                    ' A zero horse number marks an empty slot, which is skipped without an insert.
                    If MyHno <> 0 Then
                        '----- 馬名
                        MyHname = MidB2S(MydcData, 45 * MyNum - 7, 36)
                        '----- 体重
                        MyWeight = CInt(MidB2S(MydcData, 45 * MyNum + 29, 3))
                        ' This one-character field is stored in the PM column, which WeightDrawM
                        ' shows in front of the difference.
                        MySex = MidB2S(MydcData, 45 * MyNum + 32, 1)

                        MyWeightDiff = MidB2S(MydcData, 45 * MyNum + 33, 3)
                        ' OleDb binds "?" placeholders by position, so the AddWithValue calls must
                        ' stay in column order. Their names are not used for matching.
                        MySQL = "INSERT INTO JVDHorseWeight(RACE,HNo,HName,HWeight,PM,WeightDif) VALUES (?,?,?,?,?,?)"
                        MyCommand = New OleDb.OleDbCommand(MySQL, MyConnection)
                        MyCommand.Parameters.AddWithValue("@RACE", MyRace)
                        MyCommand.Parameters.AddWithValue("@HNo", CStr(MyHno))
                        MyCommand.Parameters.AddWithValue("@HName", MyHname)
                        MyCommand.Parameters.AddWithValue("@HWeight", CStr(MyWeight))
                        MyCommand.Parameters.AddWithValue("@PM", MySex)
                        MyCommand.Parameters.AddWithValue("@WeightDif", MyWeightDiff)
                        ' The connection is opened and closed around each single insert, and
                        ' the catch closes it when a slot fails and the loop stops.
                        MyConnection.Open()
                        MyCommand.ExecuteNonQuery()
                        MyConnection.Close()
                    End If
                Next
                '*************************************************************
            End If

        Catch ex As Exception
            ' Closing here covers a failure between Open and Close.
            If MyConnection IsNot Nothing Then MyConnection.Close()
            MsgBox("MkJVDHorseWeightM Error!")
            MsgBox(Err.Description)
        End Try
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closing the form releases the dynamically added labels along with the other controls.
        Me.Close()
    End Sub

    '///// ヘルプ ハイパーリンク /////
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        Dim IE As Object
        Try
            '***** インターネットエクスプローラーを開く
            IE = CreateObject("InternetExplorer.application")
            IE.Visible = True
            '***** ナビゲート
            IE.Navigate("http://www.help-manual.example/manual/HTWindows/W11.html")

        Catch ex As Exception
            ' A failure to create or drive the browser object is only reported; the form stays
            ' open.
            MsgBox(Err.Description)

        End Try
    End Sub

End Class
