' Displays the past race records of the horses in the current race in a fixed-layout list. On load
' the form sizes and centres itself, lays out its controls from two size fields and adds 23 column
' captions. When the display button is pressed, a chosen horse number, or 99 for all horses, goes
' to DataDrawM. DataDrawM first reads horse names into NowHName, then writes one header line per
' horse and one padded text row per past race. Clicking a list line parses that text back into
' shared values and opens a horse-detail form or a race-result form.
Imports System.Data.OleDb

Public Class PastRaceForm

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加

    End Sub

    ''' <summary>
    ''' Width and height of the form in pixels; every control position and the separator line in
    ''' Paint are computed from these two fields, so changing them moves the whole layout.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792 ''＊＊サイズ
    Dim MyFormSizeY As Integer = 566 ''

    ''' <summary>
    ''' Runs once when the form is shown: first the layout, then explicit centring, then the
    ''' captions. Any exception is shown in a message box and the rest of the method is skipped.
    ''' </summary>
    Private Sub PastRaceForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Me.Cursor = Cursors.WaitCursor

            ' MyFormStyleM must run before the centring below because it sets the final 792x566
            ' size that the centring arithmetic uses.
            MyFormStyleM()
            Application.DoEvents()
            Dim r As Rectangle

            ' Centres on the primary screen using integer division; for a 1920x1080 screen, Left =
            ' (1920-792)\2 = 564 and Top = (1080-566)\2 = 257.
            r = System.Windows.Forms.Screen.PrimaryScreen.Bounds
            Me.Left = (r.Width - Me.Width) \ 2
            Me.Top = (r.Height - Me.Height) \ 2

            Application.DoEvents()
            FieldNameM()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Applies the fixed border, size and position of every designer control, fills the title from
    ''' the shared current-race values and fills the horse selector.
    ''' </summary>
    Private Sub MyFormStyleM()
        Dim I As Integer

        Try

            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            With Me

                ' StartPosition is set here as well, but the Load handler still positions the form
                ' by hand afterwards.
                .Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
                .StartPosition = FormStartPosition.CenterScreen

                With Label1
                    .AutoSize = True
                    .Size = New System.Drawing.Size(400, 16)
                    .Location = New System.Drawing.Point(10, 2)
                    .Font = New System.Drawing.Font("MS UI Gothic", 14, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                    ' The title joins the shared current-race date, venue, race number and race
                    ' name; none of these values is checked for being empty.
                    .Text = "過去の成績 " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & NowRaceNo & "R " & NowHonDai
                End With

                With Label2
                    .AutoSize = True ''文字が入りきらない時にｳｨﾝﾄﾞｳｻｲｽﾞにあわせる
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Size = New System.Drawing.Size(120, 18)
                    ' Placed 50 pixels above the bottom edge of the form, so it follows
                    ' MyFormSizeY.
                    .Location = New System.Drawing.Point(10, MyFormSizeY - 50)
                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Text = "表示する馬の馬番を選んで表示ボタンをクリックしてください！"
                End With

                With Button1
                    ' Anchored 100 pixels from the right edge and 60 from the bottom, so it moves
                    ' with the form size fields.
                    .Location = New System.Drawing.Point(MyFormSizeX - 100, MyFormSizeY - 60)
                    .Size = New System.Drawing.Size(80, 24)
                    .Text = "閉じる"
                End With


                With ListBox1
                    .ItemHeight = 12
                    .Location = New System.Drawing.Point(3, 60)
                    .Name = "ListBox1"
                    ' With MultiExtended, SelectedItem in the click handler returns the first
                    ' selected line, not necessarily the line just clicked.
                    .SelectionMode = SelectionMode.MultiExtended

                    ' The list starts at y=60, just below the 3-pixel line drawn at y=59 in Paint,
                    ' and fills the form minus a 12-pixel margin and a 128-pixel strip for the
                    ' labels at the bottom.
                    .Size = New System.Drawing.Size(MyFormSizeX - 12, MyFormSizeY - 128)

                    ' A fixed-pitch font is used because each record row is aligned by padding
                    ' with spaces; the caption positions in FieldNameM assume these character
                    ' widths.
                    .Font = New System.Drawing.Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                End With

                With Button2
                    .Location = New System.Drawing.Point(MyFormSizeX - 50, 3)
                    .Name = "Button2"
                    .Size = New System.Drawing.Size(40, 20)
                    .TabIndex = 108
                    .Text = "表示"
                End With

                ' The selector holds "全馬" (all horses) followed by the numbers 1 to NowHnum.
                ' Button2_Click turns "全馬" into 99 and any other text into a horse number.
                With ComboBox1
                    .Location = New System.Drawing.Point(MyFormSizeX - 105, 3)
                    .Name = "ComboBox1"
                    .Size = New System.Drawing.Size(50, 20)
                    .TabIndex = 107
                    .Text = "ComboBox1"
                    .Items.Add("全馬")
                    ' If NowHnum is 0 or negative the loop does not run, so the text stays
                    ' "ComboBox1" rather than "1".
                    For I = 1 To NowHnum
                        .Items.Add(I.ToString())
                        .Text = "1"
                    Next
                End With
            End With

        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Horse names indexed by HNO, filled from ResultMain at the start of each DataDrawM call;
    ''' valid indexes are 0 to 28.
    ''' </summary>
    Dim NowHName(28) As String

    ''' <summary>
    ''' Rebuilds the list for one horse number, or for every horse when MyNo is 99. It makes a full
    ''' pass over ResultMain for names, then a full pass over ResultPastData, filtering rows in code
    ''' rather than in SQL.
    ''' </summary>
    Private Sub DataDrawM(ByVal MyNo)

        Dim MyKey As String
        Dim MyShubetu As String
        Dim MyTrack As String
        Dim MyGrcd As String
        Dim MyTenkou As String
        Dim MyDg As String
        Dim MyRaceNo As Integer

        ''****　OleDbLib指定

        Dim objConnection As OleDbConnection
        Dim MysqlCom As OleDbCommand

        Dim objConnection2 As OleDbConnection

        Dim sql As String
        Dim MyreadRs As OleDbDataReader
        Dim MyreadRs2 As OleDbDataReader

        Dim ShussoubaTotal As Integer

        Try
            Me.Cursor = Cursors.WaitCursor
            Label2.Text = "過去の成績データを抽出中！"

            Dim MyYear As Integer
            Dim MyTuki As String
            Dim MyBasho As String
            Dim MyGrade As String
            Dim BangumiNO As Integer
            Dim MyHno As Integer
            Dim GetBasyo As Integer

            Dim Start1 As Integer
            Dim KiriageF3 As String
            Dim HenkanTime As Single
            Dim HenkanTimeF3 As Single
            Dim TimeF As String

            Dim KiriageTotal As String
            Dim GetWeight As Integer '' Integer型へ

            Dim TransKinryo As Single

            ' Clears the previous results first, so each press of the display button replaces the
            ' list instead of adding to it.
            ListBox1.Items.Clear()

            Application.DoEvents()

            ' Two separate connections to the same database file in MyPath. The name pass opens,
            ' reads and closes objConnection2 before objConnection is opened for the past data.
            objConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            objConnection2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            sql = "SELECT * From ResultMain;"
            MysqlCom = objConnection2.CreateCommand()
            MysqlCom.CommandText = sql
            objConnection2.Open()
            MyreadRs2 = MysqlCom.ExecuteReader()

            With MyreadRs2
                While MyreadRs2.Read()

                    ' Stores each name by its HNO value, so a horse number taken from the past
                    ' data can look up its name directly.
                    NowHName(CType(.Item("HNO"), Integer)) = .Item("HNAME")

                End While
            End With

            MyreadRs2.Close()
            objConnection2.Close()

            ''***** スタート -> 過去戦績データを読込み、条件に合けば出力

            objConnection.Open()
            sql = "SELECT * from ResultPastData;"

            Dim command As New OleDbCommand(sql, objConnection)

            Dim MyCord As String
            Dim GetKyori As Integer

            Dim TyakuN As Integer ''*
            Dim TyakuN2 As Integer ''*
            Dim TimeH As Integer

            Dim TimeF3 As Integer

            Dim Ninki As Integer ''人気
            Dim TANSHO As Single

            Dim MyAcd As String
            Dim MyShussoubaHno As Integer

            Dim MyJockey As String
            Dim MyTranad As String
            Dim MyJouken As String
            Dim Noryoku As Single
            Dim F3FAbl As Single

            Dim TyakujunHirei As Single

            Dim HoushiStr As String

            MyreadRs = command.ExecuteReader()

            With MyreadRs

                While MyreadRs.Read()

                    ' Keeps a row when its horse number matches MyNo; the value 99 keeps every
                    ' row.
                    If ((.Item("馬番") = MyNo) Or (MyNo = 99)) Then

                        ' Start1 holds the horse number of the last kept row, so a "■" header line
                        ' is written each time the number changes. Rows for one horse are grouped
                        ' only when the table returns them one after another, because the query
                        ' has no ORDER BY.
                        If (.Item("馬番") <> Start1) Then

                            ' The header layout is "■", then the number padded to two characters,
                            ' then the name. The click handler reads characters 2 and 3 back as
                            ' the horse number, e.g. "■ 5 …" gives " 5", which is 5.
                            MyKey = "■" & .Item("馬番").ToString().PadLeft(2, " ") & " " & NowHName(.Item("馬番")) '' 本馬名の描画

                            ListBox1.Items.AddRange(New Object() {MyKey})

                        End If

                        MyYear = .Item("年")
                        MyTuki = .Item("月日")
                        GetBasyo = .Item("場所")
                        ' The numeric and code columns are turned into display text by
                        ' DataCorrectClass helpers before they are placed in the row.
                        MyBasho = DataCorrectClass.BashoInt(GetBasyo)

                        MyShubetu = DataCorrectClass.SHUBETUM(.Item("種別"))
                        MyTrack = DataCorrectClass.TRACKM(.Item("TRACK"))

                        MyDg = DataCorrectClass.DGM(.Item("芝ダート"))

                        MyShussoubaHno = .Item("馬番")
                        GetKyori = .Item("距離")
                        MyGrade = DataCorrectClass.GRADEM2(Mid(.Item("グレード"), 1, 1))
                        MyGrcd = DataCorrectClass.GRCDM(.Item("馬状"))
                        MyTenkou = DataCorrectClass.WeatherChangeM(.Item("天候")) ''変換する
                        ShussoubaTotal = .Item("頭数")
                        BangumiNO = .Item("BNO")
                        MyHno = .Item("HNO")

                        TyakuN2 = .Item("着順")

                        MyRaceNo = Mid(.Item("レース番号"), 11, 12) ''末尾のBangumiNO末尾２文字を削除、レースNoのみ抽出へ

                        TyakuN = .Item("着順2")
                        MyAcd = DataCorrectClass.AcdM2(.Item("事故"))
                        TimeH = .Item("タイム")

                        ' The タイム column is in tenths of a second. For example, 1234 becomes
                        ' 123.4, which prints as "2:03.4": minutes = Fix(123.4/60) = 2, seconds =
                        ' Fix(123.4-120) = 3 padded to "03", tenths = (123.4-123)*10 = 4.
                        HenkanTime = CType((TimeH) / 10, Single)
                        TimeF = CType(Fix(HenkanTime / 60), String) & ":" & Format(Fix(HenkanTime - (60 * Fix(HenkanTime / 60))), "0#") & "." & Format(((HenkanTime - Fix(HenkanTime)) * 10), "0")

                        TimeF3 = .Item("L3FTime")
                        MyCord = .Item("Cord") ''コーナー順位

                        GetWeight = .Item("馬体重")

                        TransKinryo = Format(.Item("斤量"), "#0.0")

                        ' L3FTime is also in tenths of a second. For example, 345 becomes 34.5;
                        ' the first format gives "34" & "." & (345-340) = "34.5".
                        HenkanTimeF3 = .Item("L3FTime") / 10

                        KiriageF3 = Format(Fix(HenkanTimeF3), "0#") & "." & Format((.Item("L3FTime") - (10 * Fix(HenkanTimeF3))), "0")

                        Ninki = .Item("人気")
                        TANSHO = .Item("単勝")

                        MyJockey = DataCorrectClass.JockeyM(.Item("JNO"))
                        MyTranad = DataCorrectClass.TranerM(.Item("TRNO"))

                        MyJouken = DataCorrectClass.JoukenM(.Item("JOUKENCLASS"))
                        Noryoku = .Item("能力２")

                        F3FAbl = .Item("L3FAbl")

                        TyakujunHirei = .Item("着順比")

                        ' A zero in 着順2 means the time, last-3F time, corner order and horse
                        ' weight are shown as "-" instead of the values read above. Otherwise the
                        ' last-3F time is re-formatted with "#0.0".
                        If (TyakuN <> 0) Then

                            TimeF = TimeF
                            KiriageF3 = Format((HenkanTimeF3), "#0.0")
                            MyCord = MyCord
                            HoushiStr = GetWeight.ToString()
                        Else

                            TimeF = "-"
                            KiriageF3 = "-"
                            MyCord = "-"
                            HoushiStr = "-"

                        End If

                        ' Builds one fixed-width row, with each field padded to keep the columns
                        ' aligned under the captions. The first twelve characters are parsed back
                        ' by the click handler: two-digit year, space, month-day, space,
                        ' two-character venue, race number padded to two. Changing those widths
                        ' breaks that parsing.
                        KiriageTotal = Mid(MyYear.ToString(), 3, 2) & " " & MyTuki & " " & Mid(MyBasho, 1, 2) & MyRaceNo.ToString().PadLeft(2, " ") & " " & MyDg & GetKyori.ToString.PadLeft(4, " ") & MyTrack.PadRight(1, "　") & MyShubetu.PadRight(4, " ") & " " & MyJouken & " " & MyGrade.PadRight(2, "　") & " " & Mid(MyGrcd, 1, 1).PadRight(2, " ") & Mid(MyTenkou, 1, 1).PadRight(2, " ") & ShussoubaTotal.ToString.PadLeft(2, " ") & " " & MyHno.ToString.PadLeft(2, " ") & TyakuN.ToString.PadLeft(3, " ") & " " & Ninki.ToString.PadLeft(2, " ") & " " & Format(CType(TANSHO, Single), "##0.0").PadLeft(5, " ") & " " & TimeF.PadLeft(6, " ") & " " & KiriageF3.PadLeft(4, " ") & " " & Mid(MyCord, 1, 2).PadRight(2, " ") & "-" & Mid(MyCord, 3, 2).PadRight(2, " ") & "-" & Mid(MyCord, 5, 2).PadRight(2, " ") & "-" & Mid(MyCord, 7, 2).PadRight(2, " ") & " " & TyakuN2.ToString().PadLeft(2, " ") & " " & HoushiStr.PadRight(3, " ") & " " & Mid(TransKinryo.ToString(), 1, 2) & "." & Mid(TransKinryo.ToString(), 3, 1) & " " & Mid(MyJockey, 1, 3).PadRight(3, "　") & " " & Format(TyakujunHirei, "#0.00") & " " & Format(Noryoku, "#0.000") & " " & Format(F3FAbl, "#0.000") & " " & MyAcd

                        ListBox1.Items.AddRange(New Object() {KiriageTotal})

                        ' Remembered after the row is written, so the next row can tell whether a
                        ' new header line is needed.
                        Start1 = .Item("馬番")

                    End If

                End While


            End With

            MyreadRs.Close() ''過去データ
            objConnection.Close() ''過去データ


            ' The explanatory labels are placed only after the first successful load, and Label2
            ' is repositioned and emptied to make room for them.
            With Label3
                .AutoSize = True ''文字が入りきらない時にｳｨﾝﾄﾞｳｻｲｽﾞにあわせる
                .Size = New System.Drawing.Size(300, 12)
                .Location = New System.Drawing.Point(5, MyFormSizeY - 45)
                .Font = New System.Drawing.Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Text = "※賞金条件の新/未は新馬、未勝利、未出走。グレードの「-」は一般競走。天候の「小」は小雨または小雪。騎手の「－」は現時点未登録騎手。"
            End With

            With Label4
                .AutoSize = True ''文字が入りきらない時にｳｨﾝﾄﾞｳｻｲｽﾞにあわせる
                .Size = New System.Drawing.Size(300, 12)
                .Location = New System.Drawing.Point(5, MyFormSizeY - 60)
                .Font = New System.Drawing.Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Text = "馬名をクリックすると競走馬データに、レース項目をクリックするとそのレースにおける今週の出走馬との比較データにリンクします。"
            End With

            With Label2
                .AutoSize = True ''文字が入りきらない時にｳｨﾝﾄﾞｳｻｲｽﾞにあわせる
                .Size = New System.Drawing.Size(300, 12)
                .Location = New System.Drawing.Point(5, MyFormSizeY - 57)
                .Text = ""
                .Font = New System.Drawing.Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            End With

            Me.Cursor = Cursors.Default
            Me.Refresh()

        Catch ex As Exception
            ' On any failure, whichever readers and connections were already created are closed
            ' before the message boxes are shown.
            If Not (IsNothing(MyreadRs2)) Then MyreadRs2.Close()
            If Not (IsNothing(objConnection2)) Then objConnection2.Close()
            If Not (IsNothing(MyreadRs)) Then MyreadRs.Close()
            If Not (IsNothing(objConnection)) Then objConnection.Close()
            MsgBox(Err.Description)
            MsgBox("MyValueDrawM Error!")
        End Try

    End Sub

    ''' <summary>
    ''' Adds 23 caption labels above the list. Each label is created with shared font and style
    ''' settings, then the Select Case gives it its own position and text.
    ''' </summary>
    Private Sub FieldNameM()
        Dim TabIndex2 As Integer

        Dim MyLabel As System.Windows.Forms.Label
        Dim Start_10 As Integer
        Dim Start_10F As Integer
        Dim Z As Integer

        Try

            ' Captions sit on two rows, y=27 and y=43, mostly alternating, so that captions with
            ' close x positions do not overlap. The x values are placed by hand to line up with
            ' the fixed-width columns of the rows built in DataDrawM.
            Start_10 = 27 ''開始位置
            Start_10F = 43

            For Z = 1 To 23
                MyLabel = New System.Windows.Forms.Label

                With MyLabel
                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    ' AutoSize is True, so each label's final size comes from its text; the Size
                    ' values set here and in each case have no lasting effect.
                    .AutoSize = True ''文字が入りきらない時にｳｨﾝﾄﾞｳｻｲｽﾞにあわせる
                    .Size = New System.Drawing.Size(20, 16)
                    .ForeColor = Color.Black
                    .TextAlign = ContentAlignment.TopLeft
                    .Name = "FieldLabel" & Z.ToString()
                    ' Tab indexes count up from 0 in creation order.
                    .TabIndex = TabIndex2
                    TabIndex2 = TabIndex2 + 1
                End With

                Select Case Z

                    Case 1
                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(5, Start_10)
                            .Text = "年 月日"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 2
                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(55, Start_10F)
                            .Text = "場名"
                        End With

                        Me.Controls.Add(MyLabel)
                    Case 3

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(60, Start_10)
                            .Text = "レース番号"

                        End With

                        Me.Controls.Add(MyLabel)
                    Case 4

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(100, Start_10F)
                            .Text = "コース"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 5

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(160, Start_10)
                            .Text = "条 件"
                        End With
                        Me.Controls.Add(MyLabel) ''★項目

                    Case 6

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(203, Start_10F)
                            .Text = "グレード"
                        End With
                        Me.Controls.Add(MyLabel)

                    Case 7


                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(221, Start_10)
                            .Text = "馬場状態"
                        End With
                        Me.Controls.Add(MyLabel)

                    Case 8


                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(253, Start_10F)
                            .Text = "天候   馬番"
                        End With
                        Me.Controls.Add(MyLabel)

                    Case 9


                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(277, Start_10)
                            .Text = "頭数"
                        End With
                        Me.Controls.Add(MyLabel)

                    Case 10

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(311, Start_10)
                            .Text = "着順"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 11

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(325, Start_10F)
                            .Text = "人気"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 12

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(358, Start_10)
                            .Text = "単勝"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 13

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(388, Start_10F)
                            .Text = "タイム"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 14

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(418, Start_10)
                            .Text = "ラスト３Ｆ"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 15

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(460, Start_10F)
                            .Text = "コーナー順位"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 16


                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(510, Start_10)
                            .Text = "入線着順"
                        End With
                        Me.Controls.Add(MyLabel)

                    Case 17

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(538, Start_10F)
                            .Text = "馬体重"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 18

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(573, Start_10)
                            .Text = "斤量"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 19


                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(605, Start_10F)
                            .Text = "騎 手"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 20

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(637, Start_10)
                            .Text = "着順比"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 21

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(665, Start_10F)
                            .Text = "能力タイム"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 22

                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(685, Start_10)
                            .Text = "ラスト３Ｆ能力"
                        End With
                        Me.Controls.Add(MyLabel)
                    Case 23
                        With MyLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(743, Start_10F)
                            .Text = "備 考"
                        End With
                        Me.Controls.Add(MyLabel)

                End Select

            Next Z

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Draws a 3-pixel black line at y=59 from x=3 to MyFormSizeX-12 on every repaint, separating
    ''' the captions from the list that starts at y=60.
    ''' </summary>
    Private Sub PastRaceForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Try

            Dim MyPen As New Pen(Color.Black, 3)
            e.Graphics.DrawLine(MyPen, 3, 59, MyFormSizeX - 12, 59)
            ' The pen is disposed right after drawing, because a new one is created on each paint.
            MyPen.Dispose()

        Catch ex As Exception
            MsgBox("OddsForm_Paint Error!")
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Creates a label whose width is two X units and whose height is three pixels less than one Y
    ''' unit. It is coloured light gray when Acd is nonzero; otherwise light green for Dg 1, light
    ''' yellow for Dg 2, and the default colour for any other Dg. The tab index passed in is used,
    ''' then incremented for the caller.
    ''' </summary>
    Private Sub CommonObjLabel(ByRef objLabel As Object, ByRef intTabIndex As Integer, ByVal XUnit As Single, ByVal YUnit As Single, ByVal Dg As Integer, ByVal Acd As Integer, ByVal i As Integer, ByVal j As Integer)
        Try
            objLabel = New System.Windows.Forms.Label()
            With objLabel
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Size = New System.Drawing.Size(CType(XUnit * 2, Integer), CInt(YUnit - 3))
                If Acd <> 0 Then
                    .BackColor = Color.LightGray
                ElseIf Dg = 1 And Acd = 0 Then
                    .BackColor = Color.LightGreen
                ElseIf Dg = 2 And Acd = 0 Then
                    .BackColor = Color.LightYellow
                End If

                .ForeColor = Color.Black
                .TextAlign = ContentAlignment.TopLeft

                ' The name joins i and j with no separator.
                .Name = "MyLabel" & i.ToString() & j.ToString()
                .TabIndex = intTabIndex
                intTabIndex = intTabIndex + 1
            End With
        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Turns the selector text into the horse number for DataDrawM: 99 for "全馬", otherwise the
    ''' number typed or chosen. Text that is not a number makes CInt throw, and the error is shown
    ''' in a message box.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim MyNo As Integer

        Try

            If ComboBox1.Text <> "全馬" Then

                MyNo = CInt(ComboBox1.Text)

            ElseIf ComboBox1.Text = "全馬" Then

                MyNo = 99

            End If

            DataDrawM(MyNo)

        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Decides what a clicked line is from its first character: a "■" header opens the horse-detail
    ''' form, and any other line is treated as a race row and opens the past-result form.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        Dim selectText As String
        Dim MysqlCom As OleDbCommand
        Dim objConnection As OleDbConnection
        Dim readRs As OleDbDataReader
        Dim sql As String
        Dim MyNo As Integer

        Try

            ' Clearing the list in DataDrawM also raises this event with no selection, so it exits
            ' early in that case.
            If IsNothing(ListBox1.SelectedItem) Then Exit Sub

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            objConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            selectText = ListBox1.SelectedItem

            If (Mid(selectText, 1, 1) = "■") Then

                ' Reads the two characters after "■", which DataDrawM pads to two, as the horse
                ' number.
                MyNo = CInt(Mid(selectText, 2, 2))

                sql = "SELECT * FROM ResultMain"
                objConnection.Open()

                MysqlCom = New OleDbCommand(sql, objConnection)
                readRs = MysqlCom.ExecuteReader()

                With readRs
                    ' Scans ResultMain until it finds the first row whose HNO matches, then copies
                    ' its BLN into the shared ShussoubaBLN before the detail form is shown. If no
                    ' row matches, ShussoubaBLN keeps its previous value.
                    While readRs.Read()
                        If MyNo = readRs.Item("HNO") Then
                            ShussoubaBLN = .Item("BLN")
                            Exit While
                        End If
                    End While
                End With

                If Not (IsNothing(readRs)) Then
                    If Not readRs.IsClosed Then
                        readRs.Close()
                    End If
                End If
                MysqlCom.Dispose()
                objConnection.Close()

                Dim fm As New ThisWeekHorseInfo

                fm.Show()

            Else

                ' Rebuilds the race key from the fixed row layout. For example, a row starting "05
                ' 0312 XX 7" gives year "2005" plus characters 4–7, "0312"; the venue comes from
                ' characters 9–10 and the race number from characters 11–12, which is 7.
                ShussoubaYMD = "20" & Mid(selectText, 1, 2) & Mid(selectText, 4, 4)
                ShussoubaTrnaJ = Mid(selectText, 9, 2)
                ShussoubaRaceNo = CInt(Mid(selectText, 11, 2))

                Dim fm As New ResultPastForm

                ' ResultKind is set to 3 before Show, together with the three values above, so
                ' that they are in place when the result form starts.
                ResultKind = 3
                fm.Show()

            End If

            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            If Not (IsNothing(readRs)) Then
                If Not readRs.IsClosed Then
                    readRs.Close()
                End If
            End If
            ' On failure, an open reader and connection from the horse-header branch are closed
            ' before the message is shown.
            If Not (IsNothing(objConnection)) Then objConnection.Close()
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Opens the help page in a new, visible browser window through late-bound COM automation; if
    ''' the object cannot be created, the error is shown in a message box.
    ''' </summary>
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

        Dim ie As Object

        Try

            ie = CreateObject("InternetExplorer.application", "")
            ie.Visible = True
            ie.Navigate("http://www.htwindows-help.example/manual/HTWindows/W13.html")

        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub

End Class
