' Shows the prediction result for one race as a fixed-size grid of labels built at run time from
' the ResultMain table of HTExpectation.MDB, and serves as the launcher for the graph, odds,
' result and analysis windows. On load the form is sized and its buttons laid out, the runner
' count is read, and then MyValueDrawM walks every ResultMain row. For each row it copies
' race-wide values into shared module variables and per-horse values into the private fields, then
' turns them into one row of labels plus a coloured bracket label. ResultForm_Paint draws the row
' backdrop and separators from the module-level runner count, so that count must be stored before
' the first full repaint. MyExpMethod decides which buttons stay enabled and what Button4 opens,
' and ResultFormOpenFlg is raised on load and cleared on closing.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Public Class ResultForm
    ''' <summary>
    ''' Per-horse values for the ResultMain row being drawn. MyValueDrawM overwrites them on every
    ''' row, so after drawing they hold only the last row's data.
    ''' </summary>
    Private Hno As Integer
    Private Bno As Integer
    Private HName As String
    Private TCKRank As String
    Private ProbRank As String
    Private NoDatFlgJ As Integer
    Private DataNum As Integer
    Private MFKanji As String
    Private HAGE As Integer
    Private JockeyWeight As Integer
    Private KISKANJI As String
    Private CHOKANJI As String
    Private RunChar2 As String
    Private BaseAbl2Lst As Single
    Private AvgL3FAblLst As Single
    Private Probability As Single
    Private ProbOrder As Integer
    Private Expectation As Single
    Private ExpectOrder As Integer
    Private AvgOrderRateLst As Single
    Private Odds As Single
    ''' <summary>
    ''' Holds the analysis time with its caption text already prefixed. MyValueDrawM builds it and
    ''' Label4 shows it.
    ''' </summary>
    Dim OddsGetTime As String
    ''' <summary>
    ''' Passed to JVDAccess.JVDImport in TodaySeisekiImport. Button4_Click checks it right after
    ''' that call to choose between opening the result window and reporting that no confirmed data
    ''' exists.
    ''' </summary>
    Private NoDataFlg As Boolean
    Private TabName As String
    Dim KeyField As String

    Dim NoOddsFlg As Boolean
    '===================================================
    'オッズ取得
    Private MyJVLink As AxJVDTLabLib.AxJVLink


    '===========================================
    'フォームサイズ変更
    Dim MyFormSizeX As Integer = 792
    ''' <summary>
    ''' Base layout size in pixels. MyFormStyleM applies 792 by 566 to the form, and nearly every
    ''' button, frame and caption position is an offset from these two values, so changing them
    ''' moves the lower button band and the painted frames together.
    ''' </summary>
    Dim MyFormSizeY As Integer = 566

    '===========================================
    '単位の設定
    Dim XUnit As Single = 19.8
    ''' <summary>
    ''' Grid units for the horse rows. Each label column starts at 4 + column unit × XUnit, so unit
    ''' 2 lands at 4 + 39.6 ≈ 44 px. YUnit sets the height of the right-hand buttons and their row
    ''' step (20 + 2 = 22 px).
    ''' </summary>
    Dim YUnit As Single = 20
    '=========================================
    Private Sub ResutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order of steps matters: the size is fixed before centring, the runner count is
        ' stored before the rows are drawn and repainted, and the mode-specific button changes
        ' come last. Any failure shows a generic message followed by the error text.
        Try

            ' Marks the form as open in shared state; ResultForm_Closing sets the flag back to
            ' False.
            ResultFormOpenFlg = True
            ' MyFormStyleM has to run before the centring below, because it sets the size that the
            ' centring reads from Me.Width and Me.Height.
            MyFormStyleM()
            MyToolTipsText()

            'フォームを中央に配置
            Dim dsply_bounds As Rectangle
            dsply_bounds = Screen.PrimaryScreen.Bounds
            ' With a 1920×1080 primary screen the 792×566 form lands at Left (1920 − 792) \ 2 =
            ' 564 and Top (1080 − 566) \ 2 = 257. Integer division drops any odd pixel.
            Me.Left = (dsply_bounds.Width - Me.Width) \ 2
            Me.Top = (dsply_bounds.Height - Me.Height) \ 2
            ' Lets pending window messages be processed before the database work begins.
            System.Windows.Forms.Application.DoEvents()

            Dim TmpConnect As OleDbConnection
            Dim SqlString As String
            Dim TmpRecordcommand As OleDbCommand
            Dim TmpRecordReader As OleDbDataReader
            Dim NowHnum As Integer


            ' The Jet OLE DB provider opens the .MDB file in the MyPath folder directly;
            ' MyValueDrawM opens the same file again with its own connection.
            TmpConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            SqlString = "SELECT * From ResultMain;"
            TmpRecordcommand = TmpConnect.CreateCommand()
            TmpRecordcommand.CommandText = SqlString
            TmpConnect.Open()
            Try
                TmpRecordReader = TmpRecordcommand.ExecuteReader
                ' Every ResultMain row carries the runner count, so the loop keeps the value from
                ' the last row read. With no rows it stays 0: the painted backdrop shrinks to its
                ' 53 px header and no row lines are drawn.
                While TmpRecordReader.Read
                    NowHnum = CInt(TmpRecordReader.Item("TOUSUU"))
                End While
            Finally
                ' Reader and connection are closed in Finally so the file is released even if a
                ' CInt conversion throws, for example on a null TOUSUU value.
                If TmpRecordReader IsNot Nothing Then TmpRecordReader.Close()
                TmpConnect.Close()
            End Try

            ' The local count is copied into the module-level NowHnum that ResultForm_Paint uses.
            ' The module prefix is needed because the unqualified name here refers to the local
            ' variable.
            Module2.NowHnum = NowHnum

            ' Builds all row labels and header captions. It ends with a Refresh, which triggers a
            ' full paint using the runner count stored just above.
            MyValueDrawM()

            ' MyExpMethod selects the mode. 1 leaves every button active. 2 and 3 disable the
            ' pedigree, horse-weight, aptitude, past-race and past-time graph buttons. 4 also
            ' disables all six odds buttons and relabels Button4 to match the ResultPastForm
            ' branch in Button4_Click.
            If MyExpMethod = 1 Then
                Button4.Text = "結果速報"
            ElseIf MyExpMethod = 2 Or MyExpMethod = 3 Then
                Button5.Enabled = False
                Button6.Enabled = False
                Button7.Enabled = False
                Button8.Enabled = False
                Button15.Enabled = False
                Button4.Text = "結果速報"

            ElseIf MyExpMethod = 4 Then
                Button5.Enabled = False
                Button6.Enabled = False
                Button7.Enabled = False
                Button8.Enabled = False
                Button15.Enabled = False
                Button10.Enabled = False
                Button18.Enabled = False
                Button19.Enabled = False
                Button20.Enabled = False
                Button21.Enabled = False
                Button22.Enabled = False

                Button4.Text = "レース結果"

            End If


        Catch ex As Exception
            MsgBox("ResutForm_Load Error!")
            MsgBox(Err.Description)

        End Try

    End Sub
    '=========================================================================================================
    '================================================================================================
    'フォームの大きさ整形 
    Private Sub MyFormStyleM()
        ' Fixes the border so the user cannot resize the form, then lays out buttons in a band
        ' starting 95 px above the bottom. There are two rows of four navigation buttons on the
        ' left, then two groups of 2×3 smaller buttons (graphs, then odds). Each block moves left
        ' to right by advancing LeftLocation.
        Try

            'フォームの設定
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)
            Dim LeftLocation As Integer
            Dim TopLocation As Integer
            Dim MyButtonSizeX As Integer
            Dim MyButtonSizeY As Integer
            Dim MySpce As Integer
            Dim TopSpce As Integer

            LeftLocation = 10
            ' 566 − 95 = 471 is the top of the first button row; the second row sits TopSpce = 28
            ' px lower, at 499.
            TopLocation = MyFormSizeY - 95
            MySpce = 70
            TopSpce = 28
            MyButtonSizeX = 66
            MyButtonSizeY = 24

            '=============================================
            Dim FirstTop As Integer

            FirstTop = TopLocation
            '================================開閉ボタン
            Button1.Location = New Point(MyFormSizeX - 80, MyFormSizeY - 66)
            Button1.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            ' The close button and the browser button share a column at x = 792 − 80 = 712, with
            ' Button11 at y = 470 above Button1 at y = 500.
            Button11.Location = New Point(MyFormSizeX - 80, MyFormSizeY - 96)
            Button11.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            '=========================================================ボタン
            Button2.Location = New Point(LeftLocation, TopLocation)
            Button2.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            ' Each step is one button width plus a 4 px gap (66 + 4 = 70), giving x = 10, 80, 150,
            ' 220 in both rows.
            LeftLocation = LeftLocation + MySpce
            Button3.Location = New Point(LeftLocation, TopLocation)
            Button3.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            LeftLocation = LeftLocation + MySpce
            Button4.Location = New Point(LeftLocation, TopLocation)
            Button4.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            LeftLocation = LeftLocation + MySpce
            Button5.Location = New Point(LeftLocation, TopLocation)
            Button5.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            LeftLocation = 10
            ' Resets to the left margin and drops to the second row at y = 471 + 28 = 499.
            TopLocation = FirstTop + TopSpce
            Button6.Location = New Point(LeftLocation, TopLocation)
            Button6.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            LeftLocation = LeftLocation + MySpce
            Button7.Location = New Point(LeftLocation, TopLocation)
            Button7.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            LeftLocation = LeftLocation + MySpce
            Button8.Location = New Point(LeftLocation, TopLocation)
            Button8.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            LeftLocation = LeftLocation + MySpce
            Button9.Location = New Point(LeftLocation, TopLocation)
            Button9.Size = New Size(MyButtonSizeX, MyButtonSizeY)
            LeftLocation = LeftLocation + MySpce
            '==============================================================右側（１）
            LeftLocation = LeftLocation + 18
            ' Switches to the smaller 60 × 20 buttons used by the graph and odds groups. The
            ' spacing equals the width, so these buttons touch side by side. After the left block
            ' LeftLocation is 290, and the extra 18 px puts the graph group at x = 308.
            MyButtonSizeX = 60
            MyButtonSizeY = YUnit
            MySpce = 60
            ' YUnit is a Single. Option Strict Off allows the implicit conversion to Integer,
            ' which makes this 22.
            TopSpce = YUnit + 2
            Dim SaveLeft As Integer
            ' SaveLeft remembers the group's left edge so the group's second row restarts under
            ' its first button.
            SaveLeft = LeftLocation
            ' The group's first row sits 6 px below the navigation row, at y = 477, so it falls
            ' inside the frame ResultForm_Paint draws from y = 472.
            TopLocation = FirstTop + 6

            With Button12
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "勝率"
                ' 32 is ContentAlignment.MiddleCenter, accepted as a plain integer because Option
                ' Strict is Off.
                .TextAlign = 32
            End With

            LeftLocation = LeftLocation + MySpce
            With Button13
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "期待値"
                .TextAlign = 32
            End With
            LeftLocation = LeftLocation + MySpce
            With Button14
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "単勝"
                .TextAlign = 32
            End With


            LeftLocation = LeftLocation + MySpce
            '===========================================================右側（２）


            TopLocation = FirstTop + TopSpce + 6
            ' The second row of the graph group sits at y = 471 + 22 + 6 = 499, with buttons at x
            ' = 308, 368 and 428.
            LeftLocation = SaveLeft

            With Button15
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "過去"
                .TextAlign = 32
            End With
            LeftLocation = LeftLocation + MySpce

            With Button16
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "タイム"
                .TextAlign = 32
            End With
            LeftLocation = LeftLocation + MySpce

            With Button17
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "Ｌ３ＦＴ"
                .TextAlign = 32
            End With


            LeftLocation = LeftLocation + MySpce
            '========================================== オッズ等のボタン（１）

            LeftLocation = LeftLocation + 22
            ' After the graph group LeftLocation is 488, and the extra 22 px places the odds group
            ' at x = 510. That is inside the second painted frame, which starts at 792 − 289 =
            ' 503.
            MyButtonSizeX = 60
            MyButtonSizeY = YUnit
            MySpce = 60
            TopSpce = YUnit + 2
            ' SaveLeft is reused here for the odds group's left edge, 510.
            SaveLeft = LeftLocation
            TopLocation = FirstTop + 6

            With Button10
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "単複枠"
                .TextAlign = 32
            End With

            LeftLocation = LeftLocation + MySpce
            With Button18
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "馬連"
                .TextAlign = 32
            End With
            LeftLocation = LeftLocation + MySpce
            With Button19
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "ワイド"
                .TextAlign = 32
            End With


            LeftLocation = LeftLocation + MySpce
            '===========================================================オッズ等のボタン（２）


            TopLocation = FirstTop + TopSpce + 6
            ' The second odds row starts again at x = 510, y = 499, holding the exacta, trio and
            ' trifecta buttons.
            LeftLocation = SaveLeft

            With Button20
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "馬単"
                .TextAlign = 32
            End With
            LeftLocation = LeftLocation + MySpce

            With Button21
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "３連複"
                .TextAlign = 32
            End With
            LeftLocation = LeftLocation + MySpce

            With Button22
                .Size = New Size(MyButtonSizeX, MyButtonSizeY)
                .Location = New Point(LeftLocation, TopLocation)
                .Text = "３連単"
                .TextAlign = 32
            End With


            LeftLocation = LeftLocation + MySpce

        Catch ex As Exception
            MsgBox("MyFormStyleM Error!")
            MsgBox(Err.Description)

        End Try

    End Sub

    '================================================================================================
    '================================================================================================
    Private Sub ResultForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Runs on every paint. It redraws the grid backdrop and row rules sized by the
        ' module-level NowHnum, plus the two layered frames around the right-hand button groups.
        Try
            Dim i As Integer = 0
            Dim NowLine As Integer

            Dim myPen1 As New System.Drawing.Pen( _
               System.Drawing.Color.Black, 3) '黒のペン

            Dim myPen2 As New System.Drawing.Pen( _
                System.Drawing.Color.Black, 2) '黒のペン

            Dim myPen3 As New System.Drawing.Pen( _
                System.Drawing.Color.Black, 1) '黒のペン
            Try

            With e.Graphics

                ' The backdrop covers the header plus one 20 px band per runner. With 16 runners
                ' it is 16 × 20 + 53 = 373 px tall, from y = 57 to 430.
                .FillRectangle(Brushes.WhiteSmoke, 7, 57, MyFormSizeX - 20, NowHnum * 20 + 53)

            End With
            ' Heavy rule at y = 100, under the column captions that FieldNameM places on two
            ' staggered lines at y = 64 and 83.
            e.Graphics.DrawLine(myPen1, 13, 100, MyFormSizeX - 22, 100)
            myPen1.Dispose()
            For i = 1 To NowHnum
                ' Row rules fall at 120, 140, … up to 100 + 20 × NowHnum. Each one sits under a
                ' label row that MyValueDrawM places at 104 + 20 × row index.
                NowLine = i * 20 + 100
                e.Graphics.DrawLine(myPen3, 16, NowLine, MyFormSizeX - 25, NowLine)
            Next

            myPen3.Dispose()

            '===================================

            'グラフ
            With e.Graphics

                ' Four 195 × 54 rectangles, each offset by one pixel, form a layered border around
                ' the graph buttons Button12 to Button17. The gray one starts at x = 302, y = 472.
                .DrawRectangle(Pens.Gray, MyFormSizeX - 490, MyFormSizeY - 94, 195, 54)
                .DrawRectangle(Pens.Orange, MyFormSizeX - 491, MyFormSizeY - 95, 195, 54)
                .DrawRectangle(Pens.Yellow, MyFormSizeX - 492, MyFormSizeY - 96, 195, 54)
                .DrawRectangle(Pens.WhiteSmoke, MyFormSizeX - 493, MyFormSizeY - 97, 195, 54)

            End With
            Label6.AutoSize = True
            ' The caption label is repositioned on each paint to sit 10 px above the frame's top
            ' edge (566 − 104 = 462).
            Label6.Location = New Point(MyFormSizeX - 488, MyFormSizeY - 104)
            Label6.Font = New System.Drawing.Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label6.Text = "Graph"

            With e.Graphics

                ' The same layered border, starting at x = 503, encloses the odds buttons Button10
                ' and Button18 to Button22.
                .DrawRectangle(Pens.Gray, MyFormSizeX - 289, MyFormSizeY - 94, 195, 54)
                .DrawRectangle(Pens.Orange, MyFormSizeX - 290, MyFormSizeY - 95, 195, 54)
                .DrawRectangle(Pens.Yellow, MyFormSizeX - 291, MyFormSizeY - 96, 195, 54)
                .DrawRectangle(Pens.WhiteSmoke, MyFormSizeX - 292, MyFormSizeY - 97, 195, 54)

            End With

            Label7.AutoSize = True
            Label7.Location = New Point(MyFormSizeX - 287, MyFormSizeY - 104)
            Label7.Font = New System.Drawing.Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label7.Text = "Odds and Expectation"

            Finally
                myPen1.Dispose()
                myPen2.Dispose()
                myPen3.Dispose()
            End Try

        Catch ex As Exception
            MsgBox("ResultForm_Paint Error!")
            MsgBox(Err.Description)

        End Try

    End Sub
    '================================================================================================
    'ここにフォームの値を移していく作業を行う----------------------------------------------------------
    Private Sub MyValueDrawM()
        ' Reads every ResultMain row and turns each into one grid row. Race-wide fields go into
        ' module-level variables, where the last row wins; per-horse fields go into this form's
        ' private fields; then labels are created and added to Controls. TmpLabelNo counts rows
        ' and places row n at y = 104 + 20 × n. After the reader closes, the title and condition
        ' captions are filled from the module values and FieldNameM adds the column headers.
        Try
            Dim TmpConnect As OleDbConnection
            Dim SqlString As String
            Dim TmpRecordcommand As OleDbCommand
            Dim TmpRecordReader As OleDbDataReader
            Dim TmpLabel As Label
            Dim TmpLabelNo As Integer
            Dim BlanketLabelNo As Integer
            Dim ControlNo As Integer
            Dim i As Integer

            TmpConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            SqlString = "SELECT * From ResultMain;"
            TmpRecordcommand = TmpConnect.CreateCommand()
            TmpRecordcommand.CommandText = SqlString
            TmpConnect.Open()
            Try
            TmpRecordReader = TmpRecordcommand.ExecuteReader
            ' Rows appear on screen in the order the reader returns them, since the query has no
            ' ORDER BY.
            While TmpRecordReader.Read


                ' The race-level columns repeat on every row and are reassigned each time. They
                ' end with the last row's values, which Label1 to Label4 and Button4_Click use
                ' later.
                NowRace = CStr(TmpRecordReader.Item("RACE"))
                NowYear = CLng(TmpRecordReader.Item("Year"))
                NowMonth = CInt(TmpRecordReader.Item("Month"))
                NowDay = CInt(TmpRecordReader.Item("Day"))
                NowTrnaJ = CStr(TmpRecordReader.Item("TrnaJ"))
                NowTrna = CInt(TmpRecordReader.Item("Trna"))
                NowDGJ = CStr(TmpRecordReader.Item("DGJ"))
                NowKyori = CInt(TmpRecordReader.Item("Kyori"))
                NowTRACKJ = CStr(TmpRecordReader.Item("TRACKJ"))
                NowSHUBETUJ = CStr(TmpRecordReader.Item("SHUBETUJ"))
                NowRaceNo = CInt(TmpRecordReader.Item("RaceNo"))
                NowHonDai = CStr(TmpRecordReader.Item("HONDAI"))
                NowGradeJ = CStr(TmpRecordReader.Item("GRADEJ"))
                '-------------------------------------------------
                'コードの戻し
                NowGracdJ = DataCorrectClass.GRCDM(CInt(TmpRecordReader.Item("CondGrcd")))
                ' DataCorrectClass maps stored integer codes to display text: track condition,
                ' weather, expected roughness and run development here, and running style further
                ' down.
                NowWeatherJ = DataCorrectClass.WeatherChangeM(CInt(TmpRecordReader.Item("CondWeather")))
                NowCondHnoJ = DataCorrectClass.HnoChangeM(CInt(TmpRecordReader.Item("CondHno")))
                NowHnum = CInt(TmpRecordReader.Item("TOUSUU"))
                NowTenkaiJ = DataCorrectClass.TenkaiChangeM(CInt(TmpRecordReader.Item("Tenkai")))
                ' The caption prefix is added here, so OddsGetTime holds display text rather than
                ' a raw time value.
                OddsGetTime = CStr("解析時刻:" & TmpRecordReader.Item("OddsGetTime"))
                ' HTIME is split as two-digit hour and minute, so a stored "1540" becomes
                ' "発走時刻:15:40". Mid returns shorter or empty pieces if the text has fewer than
                ' four characters.
                NowHTIME = "発走時刻:" & Mid(CStr(TmpRecordReader.Item("HTIME")), 1, 2) & ":" & Mid(CStr(TmpRecordReader.Item("HTIME")), 3, 2)
                Hno = CInt(TmpRecordReader.Item("HNO"))
                Bno = CInt(TmpRecordReader.Item("BNO"))
                HName = CStr(TmpRecordReader.Item("HNAME"))
                ' Both rank columns are read by their Japanese column names, exactly as they are
                ' stored in the table.
                TCKRank = CStr(TmpRecordReader.Item("馬券ランク"))
                ProbRank = CStr(TmpRecordReader.Item("勝率ランク"))
                NoDatFlgJ = CInt(TmpRecordReader.Item("NoDatFlg"))
                DataNum = CInt(TmpRecordReader.Item("DataNum"))
                MFKanji = CStr(TmpRecordReader.Item("MFKanji"))
                HAGE = CInt(TmpRecordReader.Item("HAGE"))
                JockeyWeight = CInt(TmpRecordReader.Item("JockeyWeight"))
                ' Jockey and trainer names are cut to their first four characters to fit the 60 px
                ' labels.
                KISKANJI = Mid(CStr(TmpRecordReader.Item("KISKANJI")), 1, 4)
                CHOKANJI = Mid(CStr(TmpRecordReader.Item("CHOKANJI")), 1, 4)

                RunChar2 = DataCorrectClass.RunCharChangeM(CInt(TmpRecordReader.Item("RunChar2")))
                BaseAbl2Lst = CSng(TmpRecordReader.Item("BaseAbl2Lst"))
                AvgL3FAblLst = CSng(TmpRecordReader.Item("AvgL3FAblLst"))
                Probability = CSng(TmpRecordReader.Item("Probability"))
                ProbOrder = CInt(TmpRecordReader.Item("ProbOrder"))
                Expectation = CSng(TmpRecordReader.Item("Expectation"))
                ExpectOrder = CInt(TmpRecordReader.Item("ExpectOrder"))
                AvgOrderRateLst = CSng(TmpRecordReader.Item("AvgOrderRateLst"))
                Odds = CSng(TmpRecordReader.Item("Odds"))

                ' i walks column units across the row, not label indexes. Each Case places one
                ' label at 4 + i × XUnit and then advances i by the number of units that label
                ' spans, so the 36 units hold 18 labels. For example, the 100 px name at unit 2
                ' advances i to 7. The loop stops once i passes 36.
                i = 1
                Do While i < 37 'ラベル36個

                    TmpLabel = New Label
                    With TmpLabel
                        .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                        .Size = New Size(20, 16)
                        ' Rows with a nonzero NoDatFlg get a light gray background instead of
                        ' WhiteSmoke, so they stand out against the painted backdrop.
                        If NoDatFlgJ = 0 Then
                            .BackColor = Color.WhiteSmoke
                        Else
                            .BackColor = Color.LightGray
                        End If

                        .ForeColor = Color.Black
                        ' 1 is ContentAlignment.TopLeft, the default here. Most cases override it
                        ' with 4 (TopRight), 2 (TopCenter) or 32 (MiddleCenter).
                        .TextAlign = 1
                        ' Names join the row number and the column unit, so row 3, unit 13 becomes
                        ' "MyLabel313".
                        .Name = "MyLabel" & TmpLabelNo.ToString & i.ToString
                        ' ControlNo keeps counting across all rows, so every created row label
                        ' gets a distinct, increasing TabIndex.
                        .TabIndex = ControlNo
                        ControlNo = ControlNo + 1

                    End With
                    '===========================================表示
                    Select Case i
                        Case 1

                            With TmpLabel
                                .Size = New Size(19, 16)
                                ' Only the horse-number cell gets a border; it is 19 px wide so
                                ' the border stays inside its 19.8 px unit.
                                .BorderStyle = BorderStyle.FixedSingle
                                ' For i = 1 this gives x = 4 + 19.8 = 23.8, rounded to 24 on
                                ' conversion to Integer. For the first row, y = 104.
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Text = CStr(Hno)
                                .TextAlign = 32
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 1

                        Case 2 'Name--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(100, 16)
                                .Text = CStr(HName)
                            End With
                            Me.Controls.Add(TmpLabel)
                            ' The name label spans five units (100 px ≈ 5 × 19.8), so the next
                            ' label starts at unit 7.
                            i = i + 5

                        Case 7 'Sex、Age--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(40, 16)
                                ' Sex text and age share one cell, e.g. "牡 4才".
                                .Text = CStr(MFKanji & " " & HAGE.ToString & "才")
                                .TextAlign = 4
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 2

                        Case 9 'BaseAbility2--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(40, 16)
                                ' Shown with three decimals, so 0.5 becomes "0.500". "#0" keeps at
                                ' least one digit before the point.
                                .Text = CStr(Format(BaseAbl2Lst, "#0.000"))
                                .TextAlign = 4
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 2

                        Case 11 'AvgL3FAbility--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(40, 16)
                                .Text = CStr(Format(AvgL3FAblLst, "#0.000"))
                                .TextAlign = 4
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 2

                        Case 13 'Probabirity--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(40, 16)
                                ' Probability is shown as stored, with one decimal and a percent
                                ' sign appended, so 12.34 becomes "12.3%". Format does not
                                ' multiply it by 100.
                                .Text = CStr(Format(Probability, "#0.0") & "%")
                                .TextAlign = 4
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 2

                        Case 15 'ProbabilirityOrder--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(20, 16)
                                ' Order values are whole numbers right-aligned in a one-unit, 20
                                ' px cell.
                                .Text = CStr(Format(ProbOrder, "#0"))
                                .TextAlign = 4
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 1

                        Case 16 'Expectation--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(40, 16)
                                ' The expectation value keeps two decimals, so 1.234 becomes
                                ' "1.23".
                                .Text = CStr(Format(Expectation, "#0.00"))
                                .TextAlign = 4
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 2

                        Case 18 'ExpecrationOrder--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(20, 16)
                                .Text = CStr(Format(ExpectOrder, "#0"))
                                .TextAlign = 4
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 1

                        Case 19 'AvgOrderRateLst--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(40, 16)
                                .Text = CStr(Format(AvgOrderRateLst, "#0.00"))
                                ' 2 is ContentAlignment.TopCenter, used for the rank and ratio
                                ' cells.
                                .TextAlign = 2
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 2

                        Case 21 'TCKRank--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Text = CStr(TCKRank)
                                .Size = New Size(40, 16)
                                .TextAlign = 2
                            End With
                            Me.Controls.Add(TmpLabel)

                            i = i + 2

                        Case 23 'ProbRank--------------------------------

                            ' No Size is set here, so this label keeps the 20 × 16 size assigned
                            ' before the Select.
                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Text = CStr(ProbRank)
                                .TextAlign = 2
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 1

                        Case 24 'Odds--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(40, 16)
                                ' The "###.0" pattern has no required integer digit, so odds below
                                ' 1 show as ".5", while 12.3 shows as "12.3".
                                .Text = Format(Odds, "###.0")
                                .TextAlign = 4
                            End With
                            Me.Controls.Add(TmpLabel)
                            i = i + 2

                        Case 26 'DataNum--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(20, 16)
                                ' "##0" prints a data count of 0 as "0" rather than an empty
                                ' string.
                                .Text = CStr(Format(DataNum, "##0"))
                                .TextAlign = 4
                            End With
                            Me.Controls.Add(TmpLabel)

                            i = i + 1

                        Case 27 'JockeyWeight--------------------------------

                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(60, 16)
                                ' JockeyWeight is an Integer, so the decimal is always zero: 55
                                ' becomes "55.0kg".
                                .Text = CStr(Format(JockeyWeight, "###.0") & "kg")
                                .TextAlign = 2
                            End With
                            Me.Controls.Add(TmpLabel)

                            i = i + 3

                        Case 30 'Running Char--------------------------------
                            '===========================================表示
                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(60, 16)
                                ' RunChar2 holds running-style text that has already been
                                ' converted by DataCorrectClass.RunCharChangeM.
                                .Text = CStr(RunChar2)

                            End With
                            Me.Controls.Add(TmpLabel)

                            i = i + 3

                        Case 33 'KISKANJI--------------------------------
                            '===========================================表示
                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(60, 16)
                                .Text = CStr(KISKANJI)

                            End With
                            Me.Controls.Add(TmpLabel)

                            i = i + 3

                        Case 36 'CHOKANJI--------------------------------
                            '===========================================表示
                            With TmpLabel
                                .Location = New Point(4 + (i * XUnit), 104 + (20 * TmpLabelNo))
                                .Size = New Size(60, 16)
                                .Text = CStr(CHOKANJI)

                            End With
                            Me.Controls.Add(TmpLabel)

                            i = i + 3

                        Case Else
                            i = i + 1

                    End Select
                Loop

                ' After the columns, a separate bracket label is placed at x = 14, 2 px higher
                ' than the row's other labels, and coloured by bracket number.
                TmpLabel = New Label
                With TmpLabel
                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Location = New Point(14, 102 + (20 * TmpLabelNo))
                    .Size = New Size(10, 16)

                    .TextAlign = 32
                    ' Brackets 2, 4 and 6 use white text because their backgrounds (black, blue,
                    ' green) are dark. A number outside 1 to 8 keeps the label's default
                    ' background.
                    If Bno = 2 Or Bno = 4 Or Bno = 6 Then
                        .ForeColor = Color.White
                    Else
                        .ForeColor = Color.Black
                    End If


                    If Bno = 1 Then
                        .BackColor = Color.White
                    ElseIf Bno = 2 Then
                        .BackColor = Color.Black
                    ElseIf Bno = 3 Then
                        .BackColor = Color.Red
                    ElseIf Bno = 4 Then
                        .BackColor = Color.Blue
                    ElseIf Bno = 5 Then
                        .BackColor = Color.Yellow
                    ElseIf Bno = 6 Then
                        .BackColor = Color.Green
                    ElseIf Bno = 7 Then
                        .BackColor = Color.Orange
                    ElseIf Bno = 8 Then
                        .BackColor = Color.Pink
                    End If


                    .Text = CStr(Bno)
                    ' Bracket labels have their own name pattern and TabIndex sequence, separate
                    ' from the row labels.
                    .Name = "MyBlanket" & TmpLabelNo.ToString
                    .TabIndex = BlanketLabelNo
                    BlanketLabelNo = BlanketLabelNo + 1

                End With
                Me.Controls.Add(TmpLabel)
                ' Advancing the row counter moves the next horse 20 px down, matching the rules
                ' drawn in ResultForm_Paint.
                TmpLabelNo = TmpLabelNo + 1

            End While
            Finally
                ' Closing in Finally releases the database even when a conversion above throws,
                ' for example CInt or CStr on a null column value.
                If TmpRecordReader IsNot Nothing Then TmpRecordReader.Close()
                TmpConnect.Close()
            End Try
            '========================================================================
            'レース名
            Label1.AutoSize = True
            ' AutoSize is turned on, so the label grows to fit the title and the fixed Size has no
            ' lasting effect.
            Label1.Size = New Size(400, 16)
            Label1.Location = New Point(10, 2)
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 14, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
            ' Mid(NowRace, 11, 2) takes characters 11 and 12 of the RACE key as the race number
            ' shown before "R".
            Label1.Text = "予想結果 " & CStr(NowYear) & "-" & CStr(NowMonth) & "-" & CStr(NowDay) & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai

            'レース条件１列目
            Label2.AutoSize = True
            Label2.Size = New Size(400, 12)
            Label2.Location = New Point(10, 24)
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' NowHnum here is the count from the last row read, the same value Paint uses for the
            ' backdrop.
            Label2.Text = NowDGJ & " " & CStr(NowKyori) & "m " & NowTRACKJ & " Grade:" & NowGradeJ & " " & NowSHUBETUJ & " " & CStr(NowHnum) & "頭" & vbCrLf

            'レース条件２列目
            Label3.AutoSize = True
            Label3.Size = New Size(300, 12)
            Label3.Location = New Point(10, 42)
            '保留
            Label3.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            '保留
            Label3.Text = "馬場状態:" & NowGracdJ & "   天候:" & NowWeatherJ & "   荒れ具合:" & NowCondHnoJ & "   展開予想:" & NowTenkaiJ


            Label4.AutoSize = True
            Label4.Size = New Size(200, 12)
            Label4.Location = New Point(520, 42)
            Label4.Font = New System.Drawing.Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' Shows the analysis time and the post time side by side on the right of the condition
            ' line.
            Label4.Text = OddsGetTime & "    " & NowHTIME
            FieldNameM()




            ' Refresh forces an immediate repaint so the backdrop and row rules match the newly
            ' added rows.
            Me.Refresh()
        Catch
            MsgBox(Err.Description)
            MsgBox("MyValueDrawM Error!")

        End Try
    End Sub
    '==============================================================================================
    'フィールドのラベル
    Private Sub FieldNameM()
        ' Adds the 20 column captions, most with explanatory tool tips. Odd-numbered captions go
        ' at y = TopLocation (64) and even-numbered ones at y = LeftLocation (83), so neighbouring
        ' captions alternate between two lines and long texts can overlap horizontally without
        ' colliding. Each x is hand-set to sit over its data column.
        Try
            Dim TopLocation As Integer
            Dim LeftLocation As Integer
            Dim FieldNo As Integer
            Dim ImportLabel As Label
            Dim ControlNo As Integer

            TopLocation = 64
            LeftLocation = 83

            For FieldNo = 1 To 20
                ImportLabel = New Label
                With ImportLabel
                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    ' With AutoSize on, each caption sizes itself to its text, so the Size values
                    ' set per case do not limit it.
                    .AutoSize = True
                    .Size = New Size(20, 16)
                    .BackColor = Color.WhiteSmoke
                    .ForeColor = Color.Black
                    .TextAlign = 1
                    .Name = "FieldLabel" & FieldNo.ToString
                    .TabIndex = ControlNo
                    ControlNo = ControlNo + 1

                End With
                Select Case FieldNo
                    Case 1
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(10, TopLocation)
                            .Text = "枠番"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "出走馬の枠番")


                    Case 2
                        With ImportLabel
                            .Size = New Size(20, 11)
                            ' LeftLocation is used as the Y coordinate here, which puts the even
                            ' captions on the lower line at 83.
                            .Location = New Point(22, LeftLocation)
                            .Text = "馬番"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "出走馬の馬番")

                    Case 3
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(50, TopLocation)
                            .Text = "馬　名"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "出走馬の馬名")

                    Case 4
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(140, LeftLocation)
                            .Text = "性別"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "出走馬の性別（牡、牝、せん馬）")

                    Case 5
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(158, TopLocation)
                            .Text = "馬齢"
                        End With
                        Me.Controls.Add(ImportLabel)


                    Case 6
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(180, LeftLocation)
                            .Text = "能力TIME"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "レボ理論による様々なレース条件を考慮した馬の能力を表す走破タイムの相対値")


                    Case 7
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(215, TopLocation)
                            .Text = "L3F能力TIME"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "レボ理論による様々なレース条件を考慮した馬の能力を表すラスト３ハロンタイムの相対値")


                    Case 8
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(261, LeftLocation)
                            .Text = "推定勝率"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "レボ理論による各出走馬の当該レースにおける勝つ確率")


                    Case 9
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(295, TopLocation)
                            .Text = "勝率順位"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "推定勝率の大きい順番")


                    Case 10
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(328, LeftLocation)
                            .Text = "期待値"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "レボ理論による各出走馬の当該レースにおける期待値（単勝オッズ×推定勝率）")

                    Case 11
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(355, TopLocation)
                            .Text = "期待値順位"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "推定期待値の大きい順番")

                    Case 12
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(380, LeftLocation)
                            .Text = "着順比"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "着順／出走頭数")

                    Case 13
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(420, TopLocation)
                            .Text = "馬券ランク"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ' The tool tip spans three lines joined with vbCrLf to explain how the
                        ' letter and number parts of the rank are formed.
                        ToolTip1.SetToolTip(ImportLabel, "推定勝率と期待値から算出した記号" & vbCrLf & _
                        "(勝率の大きい順にA,B,C,D,E,Fとなり、期待値の大きい順に1,2,3,4,5,6,X,XXが各アルファベットに付加された記号)" & vbCrLf & _
                        "(X,XXは期待値が小さい場合に付加される記号) ")

                    Case 14
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(447, LeftLocation)
                            .Text = "勝率ランク"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "推定勝率から算出した記号" & vbCrLf & "(勝率の大きさによってA1,A2・・・・F1,F2の記号となる)")

                    Case 15
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(487, TopLocation)
                            .Text = "単勝オッズ"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "分析時点の単勝オッズ")

                    Case 16
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(513, LeftLocation)
                            .Text = "データ数"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "分析に用いた過去のデータ数（中央競馬会主催レースでの芝ダート別過去のデータ数）")

                    Case 17
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(548, TopLocation)
                            .Text = "負担重量"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "予定されている斤量(kg)")


                    Case 18
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(600, LeftLocation)
                            .Text = "脚質"
                        End With
                        Me.Controls.Add(ImportLabel)
                        ToolTip1.SetToolTip(ImportLabel, "過去のレースの走破タイムとラスト３ハロンタイムの比から導かれた当レースにおける脚質（逃げ・追込など）")

                    Case 19
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(668, TopLocation)
                            .Text = "騎手"
                        End With
                        Me.Controls.Add(ImportLabel)
                    Case 20
                        With ImportLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(720, LeftLocation)
                            .Text = "調教師"
                        End With
                        Me.Controls.Add(ImportLabel)

                End Select
            Next

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub
    '================================================================================================
    '結果を呼び出して表示するモジュール。
    Private Function TodaySeisekiImport(ByVal LastDateS As String)
        ' Requests result data for the given date through JVDAccess.JVDImport, using the AxJVLink2
        ' control and the spec, option and flag values set below. A busy cursor and a status text
        ' are shown meanwhile. The function returns no value; Button4_Click reads NoDataFlg after
        ' the call instead.
        Try
            '================================================================================================
            'RACE処理
            Dim WaitTime As Long
            Dim Option1 As Long
            Dim FromTime As String
            Dim DingFileFlg As Integer
            Dim CodeFlg As Integer
            Dim SetDataFlg As Boolean
            Dim TmpImportDataSpec As String

            ' The status text and cursor change here are reset at the end of the Try block.
            Me.Cursor = Cursors.AppStarting
            MyExplainText.Text = "Setting Result Data!"

            '=========================================================================
            TmpImportDataSpec = "0B12"
            SetDataFlg = False


            CodeFlg = 7
            '==========================================
            'データ取得用の前時間設定---------------------------------------------------
            '================================================================================================
            '指定された取得年月日データを取得
            DingFileFlg = 1
            Option1 = 1
            ' FromTime is the date string Button4_Click builds from the race's year, month and
            ' day.
            FromTime = LastDateS
            SetDataFlg = False


            ' WaitTime, FromTime and the flags are handed straight to the import routine; this
            ' method changes none of them after the call.
            WaitTime = 8000
            '=================================================================XARIMPORT
            Call JVDAccess.JVDImport(AxJVLink2, WaitTime, TmpImportDataSpec, FromTime, Option1, NoDataFlg, DingFileFlg, CodeFlg)
            MyExplainText.Text = "Ready!"
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Errors show the exception message with a caption, followed by the same error's
            ' description.
            MessageBox.Show(ex.Message, "データを追加できません！", MessageBoxButtons.OK)
            MsgBox(Err.Description)
        End Try
    End Function
    '================================================================================================

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closing raises ResultForm_Closing, which clears ResultFormOpenFlg.
        Try

            Me.Close()

        Catch
            MsgBox(Err.Description)

        End Try

    End Sub

    '=============================================================================================================
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ' Each graph button opens a new modeless window: Button12 opens Graph01, Button13 Graph02,
        ' Button14 Graph03, Button15 Graph04, Button16 Graph05 and Button17 Graph06. Repeated
        ' clicks open additional copies.
        Try

            Dim GraphWin04 As New Graph02
            GraphWin04.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    '=============================================================================================================
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Try

            Dim GraphWin04 As New Graph03
            GraphWin04.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    '=============================================================================================================
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Try

            Dim GraphWin04 As New Graph04
            GraphWin04.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    '=============================================================================================================
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Try

            Dim GraphWin04 As New Graph05
            GraphWin04.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    '=============================================================================================================
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Try

            Dim GraphWin04 As New Graph06
            GraphWin04.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Try

            Dim GraphWin04 As New Graph01
            GraphWin04.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Opens BloodForm modeless; this button is disabled in modes 2, 3 and 4.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try

            Dim GraphWin04 As New BloodForm
            GraphWin04.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub
    '=========================================================================================================
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Opens the index window; this form passes it nothing directly.
        Try

            Dim WinLoadFrom As New ExpIndexForm
            WinLoadFrom.Show()


        Catch
            MsgBox(Err.Description)

        End Try
    End Sub
    '=========================================================================================================
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try

            Dim WinLoadFrom As New TicketChoiceF
            WinLoadFrom.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try


            Dim WinLoadFrom As New HorseWeightForm
            WinLoadFrom.Show()

        Catch
            MsgBox(Err.Description)
        End Try
    End Sub

    '=========================================================================================================
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            Dim WinLoadFrom As New AptitudeIndexForm
            WinLoadFrom.Show()

        Catch
            MsgBox(Err.Description)
        End Try
    End Sub
    '=========================================================================================================
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' In modes 1 to 3, result data for the race date is imported first, and ResultTodayForm
        ' opens only when NoDataFlg comes back False. Mode 4 opens ResultPastForm directly. In
        ' both paths ResultKind is set before Show.
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim MyLastDate As String

            Select Case MyExpMethod

                Case 1, 2, 3
                    '結果入力
                    MyLastDate = CStr(DataCorrectClass.YMD(NowYear, NowMonth, NowDay))
                    ' DataCorrectClass.YMD builds the date from the NowYear, NowMonth and NowDay
                    ' values left by MyValueDrawM, which is the race's own date.
                    TodaySeisekiImport(MyLastDate)

                    ' NoDataFlg is tested only after the import call returns, so its state at that
                    ' moment decides which branch runs.
                    If NoDataFlg = False Then

                        Dim WinLoadFrom As New ResultTodayForm
                        ResultKind = 1
                        WinLoadFrom.Show()

                    ElseIf NoDataFlg = True Then
                        MsgBox("確定情報はありません！")

                    End If

                Case 4
                    ' Mode 4 needs no import; the past-result window is opened with ResultKind =
                    ' 2.
                    Dim WinLoadFrom As New ResultPastForm
                    ResultKind = 2
                    WinLoadFrom.Show()

            End Select
            ' Restores the wait cursor set at the start of the handler.
            Cursor.Current = Cursors.Default
        Catch
            MsgBox(Err.Description)

        End Try
    End Sub
    Private Sub IpatHTMLOpen()
        ' Reads the URL stored in the IpatId table of HTSource.MDB and opens it in a new Internet
        ' Explorer window. If the table has several rows, the last row's value is used. The
        ' browser is created through late-bound COM automation, which compiles because Option
        ' Strict is Off.
        Try
            Dim TmpConnect As OleDbConnection
            Dim TmpRecordcommand As OleDbCommand
            Dim TmpRecordReader As OleDbDataReader
            Dim TmpJraUrl As String
            Dim IE As Object

            TmpConnect = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource.MDB")

            TmpConnect.Open()
            Try
                TmpRecordcommand = New OleDbCommand("SELECT * FROM IpatId", TmpConnect)
                TmpRecordReader = TmpRecordcommand.ExecuteReader

                ' The loop keeps the value from the last row read.
                While TmpRecordReader.Read()

                    TmpJraUrl = CStr(TmpRecordReader.Item("JraURL"))

                End While
            Finally
                If TmpRecordReader IsNot Nothing Then TmpRecordReader.Close()
                TmpConnect.Close()
            End Try

            '========================================================================================
            'I.E.起動
            IE = CreateObject("InternetExplorer.application", "")

            ' Visible has to be set, because a browser created through automation starts hidden.
            With IE
                .Visible = True
                .Navigate(TmpJraUrl)


            End With

        Catch
            MsgBox(Err.Description)
        End Try

    End Sub
    '==========================================================================================================================
    'Q。オッズ取得-単勝・複勝----------------------------------------------------------------------------------------------------------------
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try

            ' MyOddsKind tells the odds windows which bet type to show: 1 win/place/bracket, 2
            ' quinella, 3 wide, 4 exacta, 5 trio, 6 trifecta (Button10 and Button18 to Button22).
            ' It is set before the window is created.
            MyOddsKind = 1
            Dim WinLoadFrom As New ProbExpWin
            WinLoadFrom.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Try

            MyOddsKind = 2
            Dim WinLoadFrom As New ProbExpQu
            WinLoadFrom.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Try

            MyOddsKind = 3
            Dim WinLoadFrom As New ProbExpWd
            WinLoadFrom.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Try

            MyOddsKind = 4
            Dim WinLoadFrom As New ProbExpQw
            WinLoadFrom.Show()

        Catch
            MsgBox(Err.Description)

        End Try

    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Try

            MyOddsKind = 5
            Dim WinLoadFrom As New ProbExp3Q
            WinLoadFrom.Show()


        Catch
            MsgBox(Err.Description)

        End Try

    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Try

            MyOddsKind = 6
            Dim WinLoadFrom As New ProbExp3QW
            WinLoadFrom.Show()


        Catch
            MsgBox(Err.Description)

        End Try

    End Sub

    Private Sub ResultForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try

            ' Pairs with the True set in ResutForm_Load, clearing the shared open flag when the
            ' form closes.
            ResultFormOpenFlg = False

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Try

            Dim WinLoadFrom As New PastRaceForm
            WinLoadFrom.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try

            Dim WinLoadFrom As New StatisticForm
            WinLoadFrom.Show()

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            ' Exceptions escaping IpatHTMLOpen are ignored here; IpatHTMLOpen already shows its
            ' own error messages.
            IpatHTMLOpen()

        Catch ex As Exception

        End Try
    End Sub
    Private Sub MyToolTipsText()
        Try
            ' Tool tips for the fixed controls are attached once at load; the column captions get
            ' theirs in FieldNameM.
            ToolTip1.SetToolTip(Label1, "このフォームは予想結果のメインフォームです。")

            ToolTip1.SetToolTip(Button2, "単・複それぞれの回収指数を表示します。" & vbCrLf & "様々なケースの買い目情報なども同画面に表示されます。")
            ToolTip1.SetToolTip(Button1, "フォームを閉じます。")
            ToolTip1.SetToolTip(Button3, "推定勝率、期待値、回収指数など根拠とした実際の買い目情報が表示されます。")
            ToolTip1.SetToolTip(Button4, "レース結果が発表されている場合にレース結果を表示します。" & vbCrLf & "結果発表前の場合は情報無しフォームのみが表示されます。")
            ToolTip1.SetToolTip(Button5, "出走馬の父・母・父の父・父の母・母の父・母の母の名が表示されます。" & vbCrLf & "さらに選択ボタンによって、父・父の父・母の父の成績を見ることができます。")
            ToolTip1.SetToolTip(Button6, "馬体重が発表されている場合に馬体重及び前走との増減差を表示します。" & vbCrLf & "馬体重発表前の場合は情報無しフォームのみが表示されます。")
            ToolTip1.SetToolTip(Button7, "各出走馬の様々な条件に対する適性指数や過去の実績指数が表示されます。")
            ToolTip1.SetToolTip(Button8, "各出走馬の過去のレース結果（中央競馬主催レースのみ）が表示されます。")
            ToolTip1.SetToolTip(Button9, "各出走馬ごとに、過去のレース結果と予想結果から分析した的中率、回収率等を表示されます。" & vbCrLf & "分析条件を指定して検証することができます。")
            ToolTip1.SetToolTip(Button11, "Web上のI-PATのログインページを開きます。")
            ToolTip1.SetToolTip(Button12, "レボ理論により算出された推定勝率のグラフが表示されます。")
            ToolTip1.SetToolTip(Button13, "レボ理論により算出された推定期待値のグラフが表示されます。")
            ToolTip1.SetToolTip(Button14, "分析時点の単勝オッズのグラフが表示されます。")
            ToolTip1.SetToolTip(Button15, "各出走馬の過去のレースにおける走破タイム（相対値）の折れ線グラフが表示されます。")
            ToolTip1.SetToolTip(Button16, "レボ理論で予測される走破タイムのグラフが表示されます。")
            ToolTip1.SetToolTip(Button17, "レボ理論で予測されるラスト３ハロンタイムのグラフが表示されます。")
            ToolTip1.SetToolTip(Button10, "現在の単勝・複勝・枠連オッズが表示されます。")
            ToolTip1.SetToolTip(Button18, "現在の馬連オッズが表示されます。表示まで若干の時間がかかります。")
            ToolTip1.SetToolTip(Button19, "現在のワイドオッズが表示されます。表示まで若干の時間がかかります。")
            ToolTip1.SetToolTip(Button20, "現在の馬単オッズが表示されます。表示まで若干の時間がかかります。")
            ToolTip1.SetToolTip(Button21, "現在の３連複オッズが表示されます。表示まで若干の時間がかかります。")
            ToolTip1.SetToolTip(Button22, "現在の３連単オッズが表示されます。表示まで若干の時間がかかります。")

        Catch
            MsgBox(Err.Description)

        End Try
    End Sub
    '===========================================
    'ヘルプ
    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        ' Opens the help page for this window in a new browser window, using the same COM
        ' automation as IpatHTMLOpen.
        Try
            Dim IE As Object
            IE = CreateObject("InternetExplorer.application", "")
            With IE
                .Visible = True
                .Navigate("http://www.vendor.example/manual/HTWindows/W04.html")
            End With

        Catch
            MsgBox(Err.Description)
        End Try

    End Sub
End Class
