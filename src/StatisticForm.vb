' Implements the statistics analysis dialog. The user ticks up to three conditions, taken from the
' current race (year, venue, grade, distance, going, weather and so on) and from each runner
' (horse number, sex, age, odds group, index groups and so on). Button2_Click first calls
' ItemDrawM, which resets the shared column list SQLParts and the counter ItemNum and adds the
' race-level columns. It then calls DataDrawM, which adds the horse-level columns, builds the
' grouped table StatisticBase in the statistics database with SELECT INTO, and draws matching
' result rows in Panel2. Paired CheckedChanged handlers keep alternative groupings of the same
' attribute from being ticked together. On load the form can fetch and unpack a fresh statistics
' archive.
Imports System.Data.OleDb
Public Class StatisticForm

    ''' <summary>
    ''' Client size that every layout position in MyFormStyleM and the Panel1 paint line is computed
    ''' from, so resizing the form means changing only these two values.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566
    ''' <summary>
    ''' Row pitch base: DataDrawM places each result label YUnit / 3 pixels apart, so 48 gives
    ''' 16-pixel rows.
    ''' </summary>
    Dim YUnit As Integer
    ''' <summary>
    ''' Race-level comparison values copied from the Now* globals by ItemDrawM, and only for ticked
    ''' boxes. DataDrawM reads them only under the same checkbox tests, so a stale value from an
    ''' unticked box is never compared.
    ''' </summary>
    Dim MyYear As Integer
    Dim MyTrnaJ As String
    Dim MyGradeJ As String
    Dim MyDGJ As String
    Dim MySHUBETUJ As String
    Dim MyTOUSUU As Integer
    Dim MyRaceNo As Integer
    Dim MyKyori As Integer
    Dim MyKyorikubun As String
    Dim MyGrcd As Integer
    Dim MyGrcdGroup As Integer
    Dim MyWeather As Integer
    Dim MyWeatherGroup As Integer
    ''' <summary>
    ''' Horse-level values, overwritten for every row read from the expectation database in
    ''' DataDrawM. The *Group, *Index and *Exp fields hold RankM category labels that must equal the
    ''' group columns stored in StatisticBase.
    ''' </summary>
    Dim MyHno As Integer
    Dim MyMF As Integer
    Dim MyHAge As Integer
    Dim MyJno As Long
    Dim MyTrNo As Long
    Dim MyAblGroup As String
    Dim MyL3FGroup As String
    Dim MyOddsGroup As String
    Dim MyDataNumGroup As String
    Dim MyExpGroup1 As String
    Dim MyExpGroup2 As String
    Dim MyProbGroup1 As String
    Dim MyProbGroup2 As String
    Dim MyExpIndex1 As String
    Dim MyExpIndex2 As String
    Dim MyExpIndex3 As String
    Dim MyExpIndex1Win As String
    Dim MyExpIndex2Win As String
    Dim MyExpIndex3Win As String
    Dim MyHName As String
    ''' <summary>
    ''' SQLParts is a list of qualified column names, each followed by a comma, used as the leading
    ''' SELECT columns. SQLParts2 is the same list without the final comma, used for GROUP BY.
    ''' </summary>
    Dim SQLParts As String
    Dim SQLParts2 As String
    ''' <summary>
    ''' Number of ticked conditions. It is reset in ItemDrawM and increased again in DataDrawM, so
    ''' the limit of three checked in DataDrawM covers race and horse conditions together.
    ''' </summary>
    Dim ItemNum As Integer

    Public Sub New()
        MyBase.New()

        '    この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '    InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Runs the startup sequence: row pitch, tooltips and fixed layout first, then the optional
    ''' statistics download. The download runs without asking when StatisticDateMin is 0, which is
    ''' taken to mean no statistics have been unpacked yet.
    ''' </summary>
    Private Sub StatisticForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim StatDownLoad As Boolean
        Dim WaitCount As Long
        Try

            ' Gives DataDrawM a 16-pixel row step (48 / 3).
            YUnit = 48

            '各ボタンのツールチップテキストを設定する
            MyToolTipsText()

            ' Layout must come before the download block, because MyFormStyleM writes Label2 from
            ' the old StatisticDateMin and the download block overwrites it with the refreshed
            ' value.
            Call MyFormStyleM()

            ' The question is asked only while StaDownLoadFlg is False. The flag is set before the
            ' dialog is shown, so later loads skip the question until something else clears the
            ' flag.
            If StaDownLoadFlg = False And StatisticDateMin <> 0 Then
                StaDownLoadFlg = True
                Select Case MessageBox.Show("最新の統計データをダウンロードしますか？" + vbCrLf + "統計データは1週間に1度（通常は金曜日に）更新されます。", "Statistic-Data Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    Case DialogResult.Yes '「はい」が押された時
                        Cursor.Current = Cursors.WaitCursor
                        StatDownLoad = True
                        ' Pumps the message queue 1000 times so the form can repaint under the
                        ' wait cursor after the message box closes and before the blocking
                        ' download starts.
                        For WaitCount = 1 To 1000
                            Application.DoEvents()
                        Next WaitCount
                    Case DialogResult.No '「いいえ」が押された時
                        StatDownLoad = False
                End Select
            End If

            ' Reached either when the user answered Yes or when there is no statistics date at
            ' all; StatDownLoad stays False when the question was skipped.
            If StatDownLoad Or StatisticDateMin = 0 Then
                ' Order matters: download the archive, unpack it into MyPath, refresh
                ' StatisticDateMin from the unpacked data, rebuild the date note from it, then
                ' delete the archive.
                DownLoadM.DownLoadHTStatisticM()
                Dim ZipFilepath, ZipFilename As String
                ' The archive is expected under MyPath and is unpacked into the same folder; the
                ' trailing backslash marks the target as a directory.
                ZipFilepath = MyPath & "\HTStatistic.lzh"
                ZipFilename = MyPath & "\"
                Call UnLha32Class.LzhThawM(ZipFilepath, ZipFilename)
                StaisticDate.statisticDateM()
                ' StatisticDateMin is treated as a digit string: its first four characters go in
                ' front of the year marker and the next two in front of the month marker, so it
                ' needs at least six digits.
                Label2.Text = "※このデータは、" & Mid(StatisticDateMin.ToString, 1, 4) & "年" & Mid(StatisticDateMin.ToString, 5, 2) & "月以降の中央競馬主催レースについて、現在と同様の方法で予想を行った場合の検証結果です。"
                Kill(ZipFilepath)

            End If
            ' Status strip text goes back to ready whether or not a download happened.
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Inside a Catch block, the VB Err object holds the caught exception, so
            ' Err.Description shows its message.
            MsgBox(Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Applies a fixed layout: a non-resizable border, a title built from the current race globals,
    ''' an instruction box, three note lines and three buttons placed relative to MyFormSizeX and
    ''' MyFormSizeY.
    ''' </summary>
    Private Sub MyFormStyleM()
        Try

            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.Size = New Size(MyFormSizeX, MyFormSizeY) '幅
            Me.StartPosition = FormStartPosition.WindowsDefaultLocation
            Label1.AutoSize = True
            Label1.Size = New Size(400, 16)
            Label1.Location = New Point(10, 6)
            Label1.Font = New Font("MS UI Gothic", 14, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
            ' The race number shown before the R is the two characters starting at position 11 of
            ' NowRace; a shorter NowRace would give a shorter or empty segment.
            Label1.Text = "統計分析   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai
            Label1.Refresh()

            'Label5の設定
            Label5.AutoSize = False
            Label5.Size = New Size(400, 60)
            Label5.BackColor = Color.WhiteSmoke
            Label5.ForeColor = Color.Blue
            ' Centres the 400 x 60 instruction box: x = 792 / 2 - 200 = 196 and y = 566 / 2 - 20 =
            ' 263. The Double results are converted to Integer for Point.
            Label5.Location = New Point(Me.MyFormSizeX / 2 - 200, Me.MyFormSizeY / 2 - 20)
            Label5.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label5.Text = "抽出する条件を選択（３項目以内）して「分析」ボタンをクリックしてください。レース条件および各出走馬の予想結果・出走条件に合致する選択項目条件の検証結果が表示されます。 選択項目によっては時間がかかる場合がありますのでご注意ください。 "

            ' Anchored from the bottom-right corner: x = 792 - 93 = 699 and y = 566 - 52 = 514.
            ' Button3 sits 84 pixels to its left at x = 615.
            Button1.Location = New Point(MyFormSizeX - 93, MyFormSizeY - 52)
            Button1.Size = New Size(80, 24)
            Button1.Text = "閉じる"
            Button1.Refresh()

            Button3.Location = New Point(MyFormSizeX - 177, MyFormSizeY - 52)
            Button3.Size = New Size(80, 24)
            Button3.Text = "マルチ検証"
            Button3.Refresh()
            ' Panel1 (y 160, height 50) holds the condition summary and column header. Panel2
            ' starts exactly at its bottom edge (160 + 50 = 210) and holds the result rows.
            Panel1.Location = New Point(7, 160)
            Panel1.BackColor = Color.WhiteSmoke
            Panel1.Size = New Size(MyFormSizeX - 20, 50)

            Panel2.Location = New Point(7, 210)
            Panel2.BackColor = Color.WhiteSmoke
            Panel2.Size = New Size(MyFormSizeX - 20, 270)
            Label2.AutoSize = True
            Label2.Size = New Size(50, 16)
            ' The three note lines sit at y = 482, 498 and 514, 16 pixels apart, and share the
            ' bottom band with Button1 and Button3.
            Label2.Location = New Point(12, MyFormSizeY - 84)
            Label2.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' Same text that the load handler rebuilds after a download; both copies must be
            ' changed together.
            Label2.Text = "※このデータは、" & Mid(StatisticDateMin.ToString, 1, 4) & "年" & Mid(StatisticDateMin.ToString, 5, 2) & "月以降の中央競馬主催レースについて、現在と同様の方法で予想を行った場合の検証結果です。"

            Label3.AutoSize = True
            Label3.Size = New Size(50, 16)
            Label3.Location = New Point(12, MyFormSizeY - 68)
            Label3.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = "　回収指数の計算方法およびこの検証の元になるデータは過去のデータによって決定されるため、成績データ追加ごとに毎週更新されます。"

            Label4.AutoSize = True
            Label4.Size = New Size(50, 16)
            Label4.Location = New Point(12, MyFormSizeY - 52)
            Label4.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label4.Text = "　この検証の対象レースは、過去のデータがない出走馬がいない「平地競走」に限定されています。"

            ' Analyse button at x = 792 - 49 = 743, above the right end of Panel1.
            Button2.Location = New Point(MyFormSizeX - 49, 108)
            Button2.Size = New Size(40, 44)
            Button2.Text = "分析"
            Button2.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Handles Panel1.Paint, not the form's own paint, even though the name suggests otherwise. It
    ''' draws a 3-pixel rule at y = 48 from x = 2 to 768 (792 - 24), separating the header text from
    ''' the results area.
    ''' </summary>
    Private Sub StatisticForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Try
            Dim CenterY As Integer = 0

            Dim MyPen4 As New Pen(Color.Black, 3)
            Dim MyPen2 As New Pen(Color.Black, 2)
            Dim MyPen1 As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(MyPen4, 2, 48, MyFormSizeX - 24, 48)
            ' Pens hold GDI handles, so they are released right after drawing instead of waiting
            ' for finalisation.
            MyPen4.Dispose()
            MyPen2.Dispose()
            MyPen1.Dispose()

        Catch ex As Exception
            MsgBox("StatisticForm_Paint Error!")
            MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the race-condition summary in Panel1 and starts a new SQL column list. For each
    ''' ticked race-level box it appends display text, copies the current Now* value into the
    ''' matching My* field and adds the column. Example: with Year and DG ticked, SQLParts becomes "
    ''' ItemsAnalize2.YEAR, ItemsAnalize2.DGJ," and ItemNum is 2.
    ''' </summary>
    Private Sub ItemDrawM()
        Dim i As Label
        Dim MyName1 As String
        Dim MyText As String
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Removes every label from the previous run, including the column header that
            ' DataDrawM also places in Panel1.
            Panel1.Controls.Clear()
            SQLParts = ""
            ItemNum = 0
            MyText = "分析に採用したレース条件:"
            i = New Label
            ' The order of these blocks fixes the order of columns in the SELECT and GROUP BY
            ' built later; the filters in DataDrawM look columns up by name, so that order does
            ' not matter there.
            If CheckBoxYear.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " " & NowYear.ToString & "年"
                MyYear = NowYear
                SQLParts = SQLParts & " ItemsAnalize2.YEAR,"
            End If
            If CheckBoxTrna.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " " & NowTrnaJ
                MyTrnaJ = NowTrnaJ
                SQLParts = SQLParts & " ItemsAnalize2.TRNAJ,"
            End If
            If CheckBoxGrade.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " " & NowGradeJ & "競走"
                MyGradeJ = NowGradeJ
                SQLParts = SQLParts & " ItemsAnalize2.GRADEJ,"
            End If
            If CheckBoxAgeJouken.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " " & NowSHUBETUJ
                MySHUBETUJ = NowSHUBETUJ
                SQLParts = SQLParts & " ItemsAnalize2.SHUBETUJ,"
            End If
            If CheckBoxHnum.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " " & NowHnum.ToString & "頭立"
                MyTOUSUU = NowHnum
                SQLParts = SQLParts & " ItemsAnalize2.TOUSUU,"
            End If
            If CheckBoxDG.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " " & NowDGJ
                MyDGJ = NowDGJ
                SQLParts = SQLParts & " ItemsAnalize2.DGJ,"
            End If
            If CheckBoxKyori.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " 距離:" & NowKyori.ToString & "m"
                MyKyori = NowKyori
                SQLParts = SQLParts & " ItemsAnalize2.KYORI,"
            End If

            ' The summary shows the bucket text from KYORIChangeM, while the value compared later
            ' comes from DataCorrectClass.KYORISM; both are derived from NowKyori.
            If CheckBoxKyorikubun.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " 距離区分:" & KYORIChangeM() & "m"
                MyKyorikubun = DataCorrectClass.KYORISM(NowKyori)
                SQLParts = SQLParts & " ItemsAnalize2.KyoriGroup,"
            End If
            If CheckBoxRaceNo.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " 第" & NowRaceNo.ToString & "R"
                MyRaceNo = NowRaceNo
                SQLParts = SQLParts & " ItemsAnalize2.RaceNo,"
            End If

            ' Going is turned into a code by DataCorrectClass so it can be compared with the
            ' numeric CondGrcd column; GRCD2RevsM below yields the two-way group instead.
            If CheckBoxGracd4D.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " 馬場状態:" & NowGracdJ
                MyGrcd = DataCorrectClass.GRCDRevsM(NowGracdJ)
                SQLParts = SQLParts & " ItemsAnalize2.CondGrcd,"
            End If
            If CheckBoxGracd2D.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " 馬場状態:" & GrcdChangeTo2D()
                MyGrcdGroup = DataCorrectClass.GRCD2RevsM(NowGracdJ)
                SQLParts = SQLParts & " ItemsAnalize2.GrcdGroup,"
            End If
            ' Weather is handled like going: the text is shown, and a converted code is compared
            ' with CondWeather or WeatherGroup.
            If CheckBoxWeather6D.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " 天候:" & NowWeatherJ
                MyWeather = DataCorrectClass.WeatherChangeRevsM(NowWeatherJ)
                SQLParts = SQLParts & " ItemsAnalize2.CondWeather,"
            End If
            If CheckBoxWeather2D.Checked Then
                ItemNum = ItemNum + 1
                MyText = MyText & " 天候:" & WeatherChangeTo2D()
                MyWeatherGroup = DataCorrectClass.Weather2ChangeRevsM(NowWeatherJ)
                SQLParts = SQLParts & " ItemsAnalize2.WeatherGroup,"
            End If
            MyName1 = "Race"
            ' CommonObjLabel replaces i through ByRef with a freshly styled label, so the label
            ' created above is discarded and the styling comes from the helper.
            CommonObjLabel(i, 0, MyName1)
            i.Location = New Point(6, 6)
            i.Text = MyText
            Panel1.Controls.Add(i)

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox("Statistic ItemDraw Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Completes the column list with horse-level conditions and enforces one to three conditions.
    ''' It rebuilds StatisticBase as totals of tickets, hits and returns for each combination of the
    ''' chosen columns. Then, for each runner in the expectation database, it scans every
    ''' StatisticBase row and draws a block for each row whose ticked columns all equal the runner's
    ''' values. Panel2 rows are positioned from csvRecord, and every exit goes through the L1
    ''' cleanup.
    ''' </summary>
    Private Sub DataDrawM()
        Dim Cn2 As System.Data.OleDb.OleDbConnection
        Dim CMD2 As System.Data.OleDb.OleDbCommand
        Dim Cn3 As System.Data.OleDb.OleDbConnection
        Dim CMD3 As System.Data.OleDb.OleDbCommand
        Dim DR2 As System.Data.OleDb.OleDbDataReader
        Dim DR3 As System.Data.OleDb.OleDbDataReader
        Dim SQL2, SQL3, MyName As String
        Dim MyExpWin, MyExpPlace As Single
        Dim csvRecord As Integer
        Dim i As Integer
        Dim DrawNum As Long
        Dim ArySQL(4) As String

        ' Uses unstructured error handling: any runtime error jumps to L1, which reports Err and
        ' closes whatever readers and connections were opened.
        On Error GoTo L1
        DrawNum = 0
        Cursor.Current = Cursors.WaitCursor
        Panel2.Controls.Clear()
        ' A large busy label in Panel2 is shown while the query runs. Button1 is disabled so the
        ' form cannot be closed mid-run, and L1 hides the label and re-enables the button.
        Dim ExpObjLabel As New Label
        With ExpObjLabel
            .AutoSize = True
            .Name = "ExpObjLabel"
            .BackColor = Color.WhiteSmoke
            .Size = New Size(50, 16)
            .TabIndex = i
            ' Text is assigned after this line, so Len returns 0 here. The label lands at x = 396
            ' - 0 - 150 = 246 and y = 283 - 200 = 83.
            .Location = New Point(Me.MyFormSizeX / 2 - Len(ExpObjLabel.Text) * 60 / 2 - 150, Me.MyFormSizeY / 2 - 200)
            .Font = New Font("MS UI Gothic", 30, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
            .Text = "データ集計中！"
            Panel2.Controls.Add(ExpObjLabel)
            Button1.Enabled = False
            ExpObjLabel.Show()
            ExpObjLabel.Refresh()
            MyExplainText.Text = "Calculating Data!"
            MyExplainText.Refresh()
        End With

        '項目内容表示（列タイトル）
        Dim ResultItemStr As String
        ' The column header starts with nine spaces of indent; each header entry below has a
        ' matching value entry, padded to a fixed width, in the matched-condition line built per
        ' row.
        ResultItemStr = Space(9)
        Dim ItemObjLabel As New Label
        Dim intTabIndex As Integer
        ' Horse-level columns are appended after the race-level ones already in SQLParts.
        ' Per-entry attributes come from ItemsAnalize3, estimate ranks from ItemsAnalize1, place
        ' index groups from ItemsAnalize4 and win index groups from ItemsAnalize5.
        If CheckBoxHno.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "馬番"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize3.HNO,"
        End If
        If CheckBoxMF.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "性別"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize3.MF,"
        End If
        If CheckBoxHAge.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "馬齢"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize3.HAGE,"
        End If
        If CheckBoxJno.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "騎手"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize3.JNO,"
        End If
        If CheckBoxTrNo.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "調教師"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize3.TRNO,"
        End If
        If CheckBoxAbl.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "  タイム   "
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize3.AblGroup,"
        End If
        If CheckBoxL3F.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & " ラスト3F  "
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize3.L3FAblGroup,"
        End If
        If CheckBoxOdds.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & " 単オッズ  "
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize3.OddsGroup,"
        End If
        If CheckBoxDataNum.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "データ数"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize3.DataNumGroup,"
        End If
        If CheckBoxExp1.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "推定期待値"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize1.ExpRank1,"
        End If
        If CheckBoxExp2.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "推定期待値"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize1.ExpRank2,"
        End If
        If CheckBoxProb1.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & " 推定勝率 "
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize1.ProbRank1,"
        End If
        If CheckBoxProb2.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & " 推定勝率 "
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize1.ProbRank2,"
        End If
        If CheckBoxIndex1.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "回収・複"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize4.IndexGroup,"
        End If
        If CheckBoxIndex2.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "回収・複"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize4.IndexGroup2,"
        End If
        If CheckBoxIndex3.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "回収・複"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize4.IndexGroup3,"
        End If

        If CheckBoxIndex1Win.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "回収・単"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize5.IndexGroupWin,"
        End If
        If CheckBoxIndex2Win.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "回収・単"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize5.IndexGroupWin2,"
        End If
        If CheckBoxIndex3Win.Checked Then
            ResultItemStr = ResultItemStr & Space(1) & "回収・単"
            ItemNum = ItemNum + 1
            SQLParts = SQLParts & " ItemsAnalize5.IndexGroupWin3,"
        End If

        ' With nothing ticked, the jump to L1 skips all database work. Err.Number is still 0
        ' there, so only this message appears before the cleanup.
        If ItemNum = 0 Then
            MsgBox("1つ以上の条件を選択してください！")
            GoTo L1
        End If

        ' The limit counts both groups: for example, two race conditions plus two horse conditions
        ' give ItemNum = 4 and are rejected.
        If ItemNum >= 4 Then
            MsgBox("選択条件は３項目以内にしてください！")
            GoTo L1
        End If
        ' The header goes into Panel1 at y = 28, between the summary at y = 6 and the rule drawn
        ' at y = 48.
        MyName = "ItemUma2"
        CommonObjLabel(ItemObjLabel, intTabIndex, MyName)
        ItemObjLabel.Location = New Point(6, 28)
        ItemObjLabel.Text = ResultItemStr
        Panel1.Controls.Add(ItemObjLabel)

        ' ItemNum is at least 1 here, so SQLParts ends with a comma that can be stripped: "
        ' ItemsAnalize2.YEAR, ItemsAnalize3.HNO," becomes " ItemsAnalize2.YEAR,
        ' ItemsAnalize3.HNO".
        SQLParts2 = Mid(SQLParts, 1, Len(SQLParts) - 1)
        Cn2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTStatistic.MDB")
        ' SELECT INTO below fails if the target table exists, so the old StatisticBase is dropped
        ' first.
        SQL2 = "Drop table StatisticBase"
        CMD2 = New System.Data.OleDb.OleDbCommand(SQL2, Cn2)
        Cn2.Open()
        ' Errors are ignored only for the DROP, so a missing StatisticBase (for example on the
        ' first run after unpacking) does not abort the analysis.
        On Error Resume Next
        CMD2.ExecuteNonQuery()
L0:
        ' Restores jump-to-L1 handling before the real work continues.
        On Error GoTo L1
        Cn2.Close()

        ' Assembled as SELECT <chosen columns>, <aggregates> INTO StatisticBase FROM <joins> GROUP
        ' BY <chosen columns>. The comma that ends SQLParts separates the chosen columns from the
        ' aggregate list.
        ArySQL(0) = "SELECT "
        ArySQL(1) = SQLParts
        ' The aliases (TicketNum, ToatalHitWin, TotalIncomeWin, ToatalHitPlace, TotalIncomePlace)
        ' are read back by exactly these spellings when the rows are drawn, so renaming one means
        ' changing both places.
        ArySQL(2) = "Count([Hit&InCome]!RACE) AS TicketNum, Sum([Hit&Income].HitWin) AS ToatalHitWin, Sum([Hit&Income].IncomeWin) AS TotalIncomeWin, Sum([Hit&Income].HitPlace) AS ToatalHitPlace, Sum([Hit&Income].IncomePlace) AS TotalIncomePlace "
        ' ItemsAnalize2 joins on RACE only, because its columns describe the race. The other
        ' analysis tables join on RACE and BLN, so each Hit&Income row is counted once in its
        ' group.
        ArySQL(3) = "INTO StatisticBase FROM (((([Hit&Income] INNER JOIN ItemsAnalize2 ON [Hit&Income].RACE = ItemsAnalize2.RACE) INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) INNER JOIN ItemsAnalize3 ON (ItemsAnalize3.BLN = [Hit&Income].BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) INNER JOIN ItemsAnalize5 ON (ItemsAnalize5.BLN = [Hit&Income].BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)) INNER JOIN ItemsAnalize4 ON ([Hit&Income].RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) GROUP BY "
        ArySQL(4) = SQLParts2 & ";"
        SQL2 = ArySQL(0) & ArySQL(1) & ArySQL(2) & ArySQL(3) & ArySQL(4)
        CMD2 = New System.Data.OleDb.OleDbCommand(SQL2, Cn2)
        Cn2.Open()
        CMD2.ExecuteNonQuery()
        Cn2.Close()

        ' The second database supplies the runners: ResultMain joined to ExpIndexMain on HNO and
        ' RACE, giving each runner's raw values plus its place and win recovery indices.
        Cn3 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
        SQL3 = "SELECT ResultMain.*, ExpIndexMain.ExpIndex, ExpIndexMain.ExpIndexWin"
        SQL3 = SQL3 & " FROM ExpIndexMain INNER JOIN ResultMain ON (ExpIndexMain.HNO = ResultMain.HNO) AND"
        SQL3 = SQL3 & " (ExpIndexMain.RACE = ResultMain.RACE);"
        CMD3 = Cn3.CreateCommand
        CMD3.CommandText = SQL3
        Cn3.Open()
        DR3 = CMD3.ExecuteReader()
        MyExplainText.Text = "Reading Data! : "
        MyExplainText.Refresh()

        'レコードの表示
        csvRecord = 1
        ' One statistics connection stays open for the whole runner loop. Each runner opens a new
        ' reader on it, and that reader is closed before the next runner starts.
        Cn2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTStatistic.MDB")
        Cn2.Open()
        Do While DR3.Read()
            ' Raw runner values are copied as they are, while continuous values are turned into
            ' category labels by RankM so they can equal the group columns stored in
            ' StatisticBase. Probability is divided by 100 before ranking.
            MyHno = DR3("HNO")
            MyMF = DR3("MF")
            MyHAge = DR3("HAGE")
            MyJno = DR3("JNO")
            MyTrNo = DR3("TRNO")
            MyOddsGroup = RankM.OddsGroupM(DR3("Odds"))
            MyDataNumGroup = RankM.DataNumM(DR3("DataNum"))
            MyExpGroup1 = RankM.KITAICHIR(DR3("Expectation"))
            MyExpGroup2 = RankM.KITAICHIR2(DR3("Expectation"))
            MyProbGroup1 = RankM.shouritubunrui(DR3("Probability") / 100)
            MyProbGroup2 = RankM.shouritubunrui2(DR3("Probability") / 100)
            MyExpIndex1 = RankM.KAISHUUSISUU(DR3("ExpIndex"))
            MyExpIndex2 = RankM.KAISHUUSISUU2(DR3("ExpIndex"))
            MyExpIndex3 = RankM.KAISHUUSISUU3(DR3("ExpIndex"))

            MyExpIndex1Win = RankM.KAISHUUSISUU(DR3("ExpIndexWin"))
            MyExpIndex2Win = RankM.KAISHUUSISUU2(DR3("ExpIndexWin"))
            MyExpIndex3Win = RankM.KAISHUUSISUU3(DR3("ExpIndexWin"))

            ' Both the time ability value and the last-3F value go through the same grouping
            ' function, AblGroupM.
            MyAblGroup = RankM.AblGroupM(DR3("BaseAbl2Lst"))
            MyL3FGroup = RankM.AblGroupM(DR3("AvgL3FAblLst"))
            MyHName = DR3("HNAME")

            '①テーブルからデータを読み込む
            'SELECT文の作成
            SQL2 = "SELECT * from StatisticBase"
            CMD2 = Cn2.CreateCommand
            CMD2.CommandText = SQL2
            'SQLの実行
            DR2 = CMD2.ExecuteReader()
            ' Each StatisticBase row is one combination of the chosen columns with its totals.
            ' Every DR2 column read below sits under the same checkbox that added that column to
            ' SQLParts, so only columns present in the table are read.
            Do While DR2.Read()
                MyExplainText.Text = "Reading Data! : " & DrawNum.ToString
                MyExplainText.Refresh()
                ' DrawNum only feeds the status text; it grows by NowHnum for every StatisticBase
                ' row read, matched or not.
                DrawNum = DrawNum + NowHnum
                If CheckBoxYear.Checked Then
                    ' A mismatch on any ticked condition jumps to L2, which skips the drawing for
                    ' this row and moves on to the next.
                    If MyYear <> DR2("YEAR") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxTrna.Checked Then
                    If MyTrnaJ <> DR2("TRNAJ") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxGrade.Checked Then
                    If MyGradeJ <> DR2("GRADEJ") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxDG.Checked Then
                    If MyDGJ <> DR2("DGJ") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxAgeJouken.Checked Then
                    If MySHUBETUJ <> DR2("SHUBETUJ") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxHnum.Checked Then
                    If MyTOUSUU <> DR2("TOUSUU") Then
                        GoTo L2
                    End If
                End If

                If CheckBoxDG.Checked Then
                    If MyDGJ <> DR2("DGJ") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxRaceNo.Checked Then
                    If MyRaceNo <> DR2("RaceNo") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxKyori.Checked Then
                    If MyKyori <> DR2("KYORI") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxKyorikubun.Checked Then
                    If MyKyorikubun <> DR2("KyoriGroup") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxGracd4D.Checked Then
                    If MyGrcd <> DR2("CondGrcd") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxGracd2D.Checked Then
                    If MyGrcdGroup <> DR2("GrcdGroup") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxWeather6D.Checked Then
                    If MyWeather <> DR2("CondWeather") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxWeather2D.Checked Then
                    If MyWeatherGroup <> DR2("WeatherGroup") Then
                        GoTo L2
                    End If
                End If
                ' Horse-level filters compare against the current runner's values rather than the
                ' race snapshot, so one StatisticBase row can match several runners.
                If CheckBoxHno.Checked Then
                    If MyHno <> DR2("HNO") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxMF.Checked Then
                    If MyMF <> DR2("MF") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxHAge.Checked Then
                    If MyHAge <> DR2("HAGE") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxJno.Checked Then
                    If MyJno <> DR2("JNO") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxTrNo.Checked Then
                    If MyTrNo <> DR2("TRNO") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxAbl.Checked Then
                    If MyAblGroup <> DR2("AblGroup") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxL3F.Checked Then
                    If MyL3FGroup <> DR2("L3FAblGroup") Then
                        GoTo L2
                    End If
                End If

                If CheckBoxOdds.Checked Then
                    If MyOddsGroup <> DR2("OddsGroup") Then
                        GoTo L2
                    End If
                End If

                If CheckBoxDataNum.Checked Then
                    If MyDataNumGroup <> DR2("DataNumGroup") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxExp1.Checked Then
                    If MyExpGroup1 <> DR2("ExpRank1") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxExp2.Checked Then
                    If MyExpGroup2 <> DR2("ExpRank2") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxProb1.Checked Then
                    If MyProbGroup1 <> DR2("ProbRank1") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxProb2.Checked Then
                    If MyProbGroup2 <> DR2("ProbRank2") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxIndex1.Checked Then
                    If MyExpIndex1 <> DR2("IndexGroup") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxIndex2.Checked Then
                    If MyExpIndex2 <> DR2("IndexGroup2") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxIndex3.Checked Then
                    If MyExpIndex3 <> DR2("IndexGroup3") Then
                        GoTo L2
                    End If
                End If

                If CheckBoxIndex1Win.Checked Then
                    If MyExpIndex1Win <> DR2("IndexGroupWin") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxIndex2Win.Checked Then
                    If MyExpIndex2Win <> DR2("IndexGroupWin2") Then
                        GoTo L2
                    End If
                End If
                If CheckBoxIndex3Win.Checked Then
                    If MyExpIndex3Win <> DR2("IndexGroupWin3") Then
                        GoTo L2
                    End If
                End If

                '馬ラベルの表示
                ItemObjLabel = New Label
                MyName = "ItemUmaName"
                CommonObjLabel(ItemObjLabel, intTabIndex, MyName)
                ' y = csvRecord * 16 - 12: the first line (csvRecord = 1) sits at y = 4, and a
                ' second matched block starts at csvRecord = 5, y = 68.
                ItemObjLabel.Location = New Point(6, csvRecord * (YUnit / 3) - 12)
                ' The horse number is right-aligned to two characters, so 3 shows as " 3" followed
                ' by the name.
                ItemObjLabel.Text = MyHno.ToString.PadLeft(2, " "c) & " " & MyHName
                ItemObjLabel.Font = New Font("ＭＳ ゴシック", 10, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                Panel2.Controls.Add(ItemObjLabel)
                csvRecord = csvRecord + 1

                ' Values are padded to the same widths used for the column header, so they line up
                ' under it in the monospaced font.
                ResultItemStr = "合致条件:"
                ItemObjLabel = New Label
                If CheckBoxHno.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyHno.ToString.PadLeft(4, " "c)
                End If
                If CheckBoxMF.Checked Then
                    ' The stored sex code is turned into display text by DataCorrectClass.MFM
                    ' before padding.
                    ResultItemStr = ResultItemStr & Space(1) & DataCorrectClass.MFM(MyMF).PadRight(3, " "c)
                End If
                If CheckBoxHAge.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyHAge.ToString.PadLeft(4, " "c)
                End If
                If CheckBoxJno.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyJno.ToString.PadLeft(5, " "c)
                End If
                If CheckBoxTrNo.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyTrNo.ToString.PadLeft(5, " "c)
                End If
                If CheckBoxAbl.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyAblGroup.PadLeft(11, " "c)
                End If
                If CheckBoxL3F.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyL3FGroup.PadLeft(11, " "c)
                End If

                If CheckBoxOdds.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyOddsGroup.PadLeft(11, " "c)
                End If

                If CheckBoxDataNum.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyDataNumGroup.PadLeft(8, " "c)
                End If
                If CheckBoxExp1.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyExpGroup1.PadLeft(10, " "c)
                End If
                If CheckBoxExp2.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyExpGroup2.PadLeft(10, " "c)
                End If
                If CheckBoxProb1.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyProbGroup1.PadLeft(9, " "c)
                End If
                If CheckBoxProb2.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyProbGroup2.PadLeft(9, " "c)
                End If
                If CheckBoxIndex1.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyExpIndex1.PadLeft(8, " "c)
                End If
                If CheckBoxIndex2.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyExpIndex2.PadLeft(8, " "c)
                End If
                If CheckBoxIndex3.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyExpIndex3.PadLeft(8, " "c)
                End If

                If CheckBoxIndex1Win.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyExpIndex1Win.PadLeft(8, " "c)
                End If
                If CheckBoxIndex2Win.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyExpIndex2Win.PadLeft(8, " "c)
                End If
                If CheckBoxIndex3Win.Checked Then
                    ResultItemStr = ResultItemStr & Space(1) & MyExpIndex3Win.PadLeft(8, " "c)
                End If

                '馬内容表示（列１）
                MyName = "ItemUma" & csvRecord.ToString
                CommonObjLabel(ItemObjLabel, intTabIndex, MyName)
                ItemObjLabel.Location = New Point(6, csvRecord * (YUnit / 3) - 12)
                ItemObjLabel.Text = ResultItemStr
                Panel2.Controls.Add(ItemObjLabel)
                csvRecord = csvRecord + 1

                '馬内容表示（列２）
                '複勝
                MyExpPlace = CSng(100 * DR2("TotalIncomePlace") / DR2("TicketNum"))
                ' Hit rate uses the same base: 10 place hits out of 40 tickets show as 25.0%.
                ' "##0.0" gives one decimal, and PadLeft(5) keeps values up to 999.9 aligned.
                ResultItemStr = "複勝   該当数:" & DR2("TicketNum").ToString.PadRight(7, " "c) & Space(2) & "的中数:" & DR2("ToatalHitPlace").ToString.PadRight(6, " "c) & Space(1) & "回収数:" & Format(DR2("TotalIncomePlace"), "##0.0").PadRight(9, " "c) & Space(1) & "的中率:" & Format(100 * DR2("ToatalHitPlace") / DR2("TicketNum"), "##0.0").PadLeft(5, " "c) & "%" & Space(3) & "回収率:" & Format(MyExpPlace, "##0.0").PadLeft(5, " "c) & "%"
                ItemObjLabel = New Label
                MyName = "ItemResult" & csvRecord.ToString
                CommonObjLabel(ItemObjLabel, intTabIndex, MyName)
                ItemObjLabel.Location = New Point(6, csvRecord * (YUnit / 3) - 12)
                ItemObjLabel.Text = ResultItemStr
                ' Colour bands: 150 or more is green with yellow text, 100 to below 150 is light
                ' green, below 50 is slate grey. Values from 50 to below 100 keep the WhiteSmoke
                ' background set by CommonObjLabel.
                If MyExpPlace >= 150 Then
                    ItemObjLabel.BackColor = Color.Green
                    ItemObjLabel.ForeColor = Color.Yellow
                ElseIf MyExpPlace >= 100 Then
                    ItemObjLabel.BackColor = Color.LightGreen
                ElseIf MyExpPlace < 50 Then
                    ItemObjLabel.BackColor = Color.LightSlateGray
                End If
                Panel2.Controls.Add(ItemObjLabel)
                csvRecord = csvRecord + 1

                '単勝
                MyExpWin = CSng(100 * DR2("TotalIncomeWin") / DR2("TicketNum"))
                ResultItemStr = "単勝   該当数:" & DR2("TicketNum").ToString.PadRight(7, " "c) & Space(2) & "的中数:" & DR2("ToatalHitWin").ToString.PadRight(6, " "c) & Space(1) & "回収数:" & Format(DR2("TotalIncomeWin"), "##0.0").PadRight(9, " "c) & Space(1) & "的中率:" & Format(100 * DR2("ToatalHitWin") / DR2("TicketNum"), "##0.0").PadLeft(5, " "c) & "%" & Space(3) & "回収率:" & Format(MyExpWin, "##0.0").PadLeft(5, " "c) & "%"
                ItemObjLabel = New Label
                MyName = "ItemResult" & csvRecord.ToString
                CommonObjLabel(ItemObjLabel, intTabIndex, MyName)
                ItemObjLabel.Location = New Point(6, csvRecord * (YUnit / 3) - 12)
                ItemObjLabel.Text = ResultItemStr
                ' Same colour bands as the place line, applied to the win recovery rate.
                If MyExpWin >= 150 Then
                    ItemObjLabel.BackColor = Color.Green
                    ItemObjLabel.ForeColor = Color.Yellow
                ElseIf MyExpWin >= 100 Then
                    ItemObjLabel.BackColor = Color.LightGreen
                ElseIf MyExpWin < 50 Then
                    ItemObjLabel.BackColor = Color.LightSlateGray
                End If
                Panel2.Controls.Add(ItemObjLabel)
                csvRecord = csvRecord + 1
' Target of every failed condition test; falling through to Loop reads the next StatisticBase row.
L2:
            Loop
            ' The per-runner reader must be closed before the outer loop opens the next one on the
            ' same connection.
            DR2.Close()
        Loop
        Cn2.Close()

        DR3.Close()
        Cn3.Close()
' Shared exit for normal completion, validation failures and runtime errors. The message appears
' only when Err holds an error, and each reader and connection is closed if it was ever assigned.
' Closing an already closed OleDb connection is allowed, so the repeated closes after a normal run
' do no harm.
L1:
        If Err.Number <> 0 Then MsgBox(Err.Description)
        If Not DR2 Is Nothing Then DR2.Close()
        If Not DR3 Is Nothing Then DR3.Close()
        If Not Cn2 Is Nothing Then Cn2.Close()
        If Not Cn3 Is Nothing Then Cn3.Close()
        ' Undoes the busy state set at the start: hides the busy label, re-enables Button1 and
        ' resets the status text and cursor.
        ExpObjLabel.Hide()
        Button1.Enabled = True
        MyExplainText.Text = "Ready!"
        MyExplainText.Refresh()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Maps NowKyori to the distance bucket text shown in the summary. For example, 1800 falls in
    ''' 1800 to 2299 and 2500 in the open-ended top bucket. A distance below 700 matches no range
    ''' and returns an empty string.
    ''' </summary>
    Private Function KYORIChangeM() As String
        Try
            ' Sets the default result so that an unmatched distance returns an empty string.
            KYORIChangeM = ""
            If NowKyori >= 700 And NowKyori < 1400 Then
                KYORIChangeM = "0～1399"
                Exit Function
            End If
            If NowKyori >= 1400 And NowKyori < 1600 Then
                KYORIChangeM = "1400～1599"
                Exit Function
            End If
            If NowKyori >= 1600 And NowKyori < 1800 Then
                KYORIChangeM = "1600～1799"
                Exit Function
            End If
            If NowKyori >= 1800 And NowKyori < 2300 Then
                KYORIChangeM = "1800～2299"
                Exit Function
            End If
            If NowKyori >= 2300 Then
                KYORIChangeM = "2300～"
                Exit Function
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Classes the going by its first character: one value stands alone, three others share one
    ''' combined label, and anything else, including an empty NowGracdJ, returns an empty string.
    ''' </summary>
    Private Function GrcdChangeTo2D() As String
        Try
            GrcdChangeTo2D = ""
            If Mid(NowGracdJ, 1, 1) = "良" Then
                GrcdChangeTo2D = "良"
                Exit Function
            End If
            If (Mid(NowGracdJ, 1, 1) = "稍") Or (Mid(NowGracdJ, 1, 1) = "重") Or (Mid(NowGracdJ, 1, 1) = "不") Then
                GrcdChangeTo2D = "稍重-重-不良"
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Weather works the same way: two first characters map to one combined label, three others to
    ''' a second, and any other text returns an empty string.
    ''' </summary>
    Private Function WeatherChangeTo2D() As String
        Try
            WeatherChangeTo2D = ""
            If (Mid(NowWeatherJ, 1, 1) = "晴") Or (Mid(NowWeatherJ, 1, 1) = "曇") Then
                WeatherChangeTo2D = "晴-曇"
                Exit Function
            End If
            If (Mid(NowWeatherJ, 1, 1) = "雨") Or (Mid(NowWeatherJ, 1, 1) = "小") Or (Mid(NowWeatherJ, 1, 1) = "雪") Then
                WeatherChangeTo2D = "雨-小雨-雪-小雪"
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The order matters: ItemDrawM resets SQLParts and ItemNum and adds the race columns, and
    ''' DataDrawM adds the horse columns and runs the query. Calling DataDrawM alone would reuse the
    ''' list from the previous run.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            '分析計算を開始する
            Cursor.Current = Cursors.WaitCursor
            ' Hides the instruction box so it no longer covers the results area in Panel2.
            Label5.Hide()
            Label5.Enabled = False
            Call ItemDrawM()
            Call DataDrawM()
            Me.Refresh()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox("Statistic Data Cal Error!")
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Distance and distance bucket are alternatives. Ticking one clears the other; the cleared
    ''' box's handler then sees Checked = False and does nothing, so the pair does not loop.
    ''' </summary>
    Private Sub CheckBoxKyori_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxKyori.CheckedChanged
        Try
            If CheckBoxKyori.Checked Then
                CheckBoxKyorikubun.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    Private Sub CheckBoxKyorikubun_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxKyorikubun.CheckedChanged
        Try
            If CheckBoxKyorikubun.Checked Then
                CheckBoxKyori.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Four-way and two-way going are alternatives, kept exclusive in the same way as the distance
    ''' pair.
    ''' </summary>
    Private Sub CheckBoxGracd4D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGracd4D.CheckedChanged
        Try
            If CheckBoxGracd4D.Checked Then
                CheckBoxGracd2D.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxGracd2D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGracd2D.CheckedChanged
        Try
            If CheckBoxGracd2D.Checked Then
                CheckBoxGracd4D.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Six-way and two-way weather are alternatives, kept exclusive in the same way as the distance
    ''' pair.
    ''' </summary>
    Private Sub CheckBoxWeather6D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxWeather6D.CheckedChanged
        Try
            If CheckBoxWeather6D.Checked Then
                CheckBoxWeather2D.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxWeather2D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxWeather2D.CheckedChanged
        Try
            If CheckBoxWeather2D.Checked Then
                CheckBoxWeather6D.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The two expectation rankings group the same value with different bins, so only one may be
    ''' chosen.
    ''' </summary>
    Private Sub CheckBoxExp1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxExp1.CheckedChanged
        Try
            If CheckBoxExp1.Checked Then
                CheckBoxExp2.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxExp2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxExp2.CheckedChanged
        Try
            If CheckBoxExp2.Checked Then
                CheckBoxExp1.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The two win-probability rankings are exclusive for the same reason as the expectation pair.
    ''' </summary>
    Private Sub CheckBoxProb1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxProb1.CheckedChanged
        Try
            If CheckBoxProb1.Checked Then
                CheckBoxProb2.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxProb2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxProb2.CheckedChanged
        Try
            If CheckBoxProb2.Checked Then
                CheckBoxProb1.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The three place recovery-index groupings are exclusive. Ticking one clears the other two,
    ''' and their handlers do nothing when unchecked.
    ''' </summary>
    Private Sub CheckBoxIndex1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex1.CheckedChanged
        Try
            If CheckBoxIndex1.Checked Then
                CheckBoxIndex2.Checked = False
                CheckBoxIndex3.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxIndex2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex2.CheckedChanged
        Try
            If CheckBoxIndex2.Checked Then
                CheckBoxIndex1.Checked = False
                CheckBoxIndex3.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxIndex3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex3.CheckedChanged
        Try
            If CheckBoxIndex3.Checked Then
                CheckBoxIndex1.Checked = False
                CheckBoxIndex2.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Creates a new label through ByRef, replacing whatever the caller passed in. It applies the
    ''' shared style (auto size, 9-point font, WhiteSmoke background, black text) and names it
    ''' "MyLabel" plus the given suffix. It also gives it the caller's tab index and increases that
    ''' counter, so labels created in one DataDrawM run get 0, 1, 2 and so on.
    ''' </summary>
    Private Function CommonObjLabel(ByRef objLabel As Label, ByRef intTabIndex As Integer, ByVal LabelName As String)
        Try
            objLabel = New Label
            With objLabel
                .AutoSize = True
                .Font = New Font("ＭＳ ゴシック", 9.0#, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Size = New System.Drawing.Size(100, 16)
                .BackColor = Color.WhiteSmoke
                .ForeColor = Color.Black
                .TextAlign = ContentAlignment.MiddleLeft
                .Name = "MyLabel" & LabelName
                .TabIndex = intTabIndex
                intTabIndex = intTabIndex + 1
            End With
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' The three win recovery-index groupings are exclusive, like the place ones.
    ''' </summary>
    Private Sub CheckBoxIndex1Win_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex1Win.CheckedChanged
        Try
            If CheckBoxIndex1Win.Checked Then
                CheckBoxIndex2Win.Checked = False
                CheckBoxIndex3Win.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxIndex2Win_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex2Win.CheckedChanged
        Try
            If CheckBoxIndex2Win.Checked Then
                CheckBoxIndex1Win.Checked = False
                CheckBoxIndex3Win.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxIndex3Win_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex3Win.CheckedChanged
        Try
            If CheckBoxIndex3Win.Checked Then
                CheckBoxIndex1Win.Checked = False
                CheckBoxIndex2Win.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the shared InspectionKind to 1 before showing the multi-inspection form, so the new
    ''' form can read it when it loads, and then closes this dialog. Any exception is caught without
    ''' a message.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Dim InspectionForm As New MultiInspection
            InspectionKind = 1
            InspectionForm.Show()
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills the tooltips, which list the category boundaries each grouping option uses. Button2 is
    ''' given a tooltip twice, and the second SetToolTip call replaces the first.
    ''' </summary>
    Private Sub MyToolTipsText()
        Try
            ToolTip1.SetToolTip(Me.CheckBoxIndex3Win, "以下の回収指数単の分類" & vbCrLf & "000-059" & vbCrLf & "060-079" & vbCrLf & "080-099" & vbCrLf & "100-119" & vbCrLf & "120-159" & vbCrLf & "160-")
            ToolTip1.SetToolTip(Me.CheckBoxIndex2Win, "以下の回収指数単の分類" & vbCrLf & "000-059" & vbCrLf & "060-079" & vbCrLf & "080-099" & vbCrLf & "100-119" & vbCrLf & "120-139" & vbCrLf & "140-")
            ToolTip1.SetToolTip(Me.CheckBoxIndex1Win, "以下の回収指数単の分類" & vbCrLf & "000-059" & vbCrLf & "060-079" & vbCrLf & "080-099" & vbCrLf & "100-119" & vbCrLf & "120-139" & vbCrLf & "140-159" & vbCrLf & "160-179" & vbCrLf & "180-199" & vbCrLf & "200-")
            ToolTip1.SetToolTip(Me.CheckBoxL3F, "以下のラスト３ハロン能力タイムの分類" & vbCrLf & "-0.899" & vbCrLf & "0.900-0.939" & vbCrLf & "0.940-0.969" & vbCrLf & "0.970-0.989" & vbCrLf & "0.990-1.009" & vbCrLf & "1.010-1.029" & vbCrLf & "1.030-1.059" & vbCrLf & "1.060-1.099" & vbCrLf & "1.100-")

            ToolTip1.SetToolTip(Me.Button2, "分析計算を開始します。")
            ToolTip1.SetToolTip(Me.CheckBoxOdds, "以下の単勝オッズの分類" & vbCrLf & "  0.0-  1.4" & vbCrLf & "  1.5-  1.9" & vbCrLf & "  2.0-  3.9" & vbCrLf & "  4.0-  6.9" & vbCrLf & "  7.0-  9.9" & vbCrLf & " 10.0- 14.9" & vbCrLf & " 15.0- 29.9" & vbCrLf & " 30.0- 59.9" & vbCrLf & " 60.0- 99.9" & vbCrLf & "100.0-199.9" & vbCrLf & "200.0-     ")
            ToolTip1.SetToolTip(Me.CheckBoxHAge, "馬齢による分類")
            ToolTip1.SetToolTip(Me.CheckBoxAbl, "以下の相対的走破タイム（能力タイム）の分類" & vbCrLf & "-0.899" & vbCrLf & "0.900-0.939" & vbCrLf & "0.940-0.969" & vbCrLf & "0.970-0.989" & vbCrLf & "0.990-1.009" & vbCrLf & "1.010-1.029" & vbCrLf & "1.030-1.059" & vbCrLf & "1.060-1.099" & vbCrLf & "1.100-")
            ToolTip1.SetToolTip(Me.CheckBoxMF, "性別（牡、牝、せん馬）による分類")
            ToolTip1.SetToolTip(Me.CheckBoxHno, "馬番による分類")
            ToolTip1.SetToolTip(Me.CheckBoxDataNum, "以下の「過去のデータ数」の分類" & vbCrLf & "1" & vbCrLf & "2-4" & vbCrLf & "5-9" & vbCrLf & "10-19" & vbCrLf & "20-")
            ToolTip1.SetToolTip(Me.CheckBoxIndex3, "以下の回収指数複の分類" & vbCrLf & "000-059" & vbCrLf & "060-079" & vbCrLf & "080-099" & vbCrLf & "100-119" & vbCrLf & "120-159" & vbCrLf & "160-")
            ToolTip1.SetToolTip(Me.CheckBoxIndex2, "以下の回収指数複の分類" & vbCrLf & "000-059" & vbCrLf & "060-079" & vbCrLf & "080-099" & vbCrLf & "100-119" & vbCrLf & "120-139" & vbCrLf & "140-")
            ToolTip1.SetToolTip(Me.CheckBoxIndex1, "以下の回収指数複の分類" & vbCrLf & "000-059" & vbCrLf & "060-079" & vbCrLf & "080-099" & vbCrLf & "100-119" & vbCrLf & "120-139" & vbCrLf & "140-159" & vbCrLf & "160-179" & vbCrLf & "180-199" & vbCrLf & "200-")
            ToolTip1.SetToolTip(Me.CheckBoxProb2, "以下の推定勝率の分類" & vbCrLf & "00.0-00.1" & vbCrLf & "00.2-00.4" & vbCrLf & "00.5-00.9" & vbCrLf & "01.0-01.9" & vbCrLf & "02.0-02.9" & vbCrLf & "03.0-04.9" & vbCrLf & "05.0-07.9" & vbCrLf & "08.0-09.9" & vbCrLf & "10.0-11.9" & vbCrLf & "12.0-14.9" & vbCrLf & "15.0-19.9" & vbCrLf & "20.0-29.9" & vbCrLf & "30.0-99.9")
            ToolTip1.SetToolTip(Me.CheckBoxProb1, "以下の推定勝率の分類" & vbCrLf & "00.0-00.9" & vbCrLf & "01.0-02.9" & vbCrLf & "03.0-05.9" & vbCrLf & "06.0-09.9" & vbCrLf & "10.0-19.9" & vbCrLf & "20.0-99.9")
            ToolTip1.SetToolTip(Me.CheckBoxExp2, "以下の推定期待値の分類" & vbCrLf & "0.00-0.09" & vbCrLf & "0.10-0.24" & vbCrLf & "0.25-0.39" & vbCrLf & "0.40-0.54" & vbCrLf & "0.55-0.74" & vbCrLf & "0.75-0.99" & vbCrLf & "1.00-1.29" & vbCrLf & "1.30-1.69" & vbCrLf & "1.70-2.39" & vbCrLf & "2.40-3.99" & vbCrLf & "4.00-")
            ToolTip1.SetToolTip(Me.CheckBoxExp1, "以下の推定期待値の分類" & vbCrLf & "0.00-0.24" & vbCrLf & "0.25-0.49" & vbCrLf & "0.50-0.99" & vbCrLf & "1.00-1.99" & vbCrLf & "2.00-4.99" & vbCrLf & "5.00-")
            ToolTip1.SetToolTip(Me.CheckBoxRaceNo, "レース番号による分類")
            ToolTip1.SetToolTip(Me.CheckBoxWeather2D, "以下の天候の分類" & vbCrLf & "晴・曇" & vbCrLf & "晴・曇以外")
            ToolTip1.SetToolTip(Me.CheckBoxWeather6D, "以下の天候の分類" & vbCrLf & "晴れ" & vbCrLf & "曇り" & vbCrLf & "雨　" & vbCrLf & "小雨" & vbCrLf & "雪　" & vbCrLf & "小雪")
            ToolTip1.SetToolTip(Me.CheckBoxGracd2D, "以下の馬場状態の分類" & vbCrLf & "良" & vbCrLf & "良以外")
            ToolTip1.SetToolTip(Me.CheckBoxGracd4D, "以下の馬場状態の分類" & vbCrLf & "良" & vbCrLf & "稍重" & vbCrLf & "重" & vbCrLf & "不良")
            ToolTip1.SetToolTip(Me.CheckBoxHnum, "出走頭数による分類")
            ToolTip1.SetToolTip(Me.CheckBoxAgeJouken, "以下のレース馬齢条件の分類" & vbCrLf & "サラ２歳" & vbCrLf & "サラ３歳" & vbCrLf & "サラ３歳以上" & vbCrLf & "サラ４歳以上")
            ToolTip1.SetToolTip(Me.CheckBoxGrade, "以下のレースグレードの分類" & vbCrLf & "ＧⅠ" & vbCrLf & "ＧⅡ" & vbCrLf & "ＧⅢ" & vbCrLf & "重賞" & vbCrLf & "特別" & vbCrLf & "一般")
            ToolTip1.SetToolTip(Me.CheckBoxKyorikubun, "以下の距離の分類" & vbCrLf & "    -1399" & vbCrLf & "1400-1599" & vbCrLf & "1600-1799" & vbCrLf & "1800-2299" & vbCrLf & "2300-    ")
            ToolTip1.SetToolTip(Me.CheckBoxKyori, "距離による分類")
            ToolTip1.SetToolTip(Me.CheckBoxTrna, "開催場所による分類")
            ToolTip1.SetToolTip(Me.CheckBoxYear, "年による分類")
            ToolTip1.SetToolTip(Me.CheckBoxJno, "騎手名による分類")
            ToolTip1.SetToolTip(Me.CheckBoxTrNo, "調教師名による分類")
            ToolTip1.SetToolTip(Me.Button3, "レース出走馬に関係なく、全てのデータを表示するマルチ検証フォームに移動します。")
            ToolTip1.SetToolTip(Me.Button1, "フォームを閉じます。")
            ToolTip1.SetToolTip(Me.Button2, "選択された分析条件にしたがって分析を行います。")

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page in Internet Explorer through late-bound COM automation. The browser is
    ''' made visible before navigating, and a failure to create the object is reported through
    ''' Err.Description.
    ''' </summary>
    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Dim IEWin As Object
        Try
            IEWin = CreateObject("InternetExplorer.application")
            IEWin.Visible = True
            IEWin.Navigate("http://www.racetools.example/manual/HTWindows/W15.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

End Class
