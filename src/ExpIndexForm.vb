' Shows one row per horse for the race named by the shared Now* values, with its return indices,
' estimated win probability, expected value, odds, data count and past place hit and return rates,
' plus three columns of suggested marks. On load the form counts the rows of ExpIndexMain in
' HTExpectation.MDB into Hnum, and MyValueDrawM then reads the same table again and builds labels
' row by row. Each index is banded by looking up past results in InspectionByIndex1DG of
' HTsource.MDB through the four lookup functions. The Paint handler sizes its panels and separator
' lines from Hnum, so Hnum has to be set before drawing. After the rows are read, marks are worked
' out from per-horse arrays indexed by horse number, and FieldNameM adds the column headings last.
Imports System.Data.OleDb
Public Class ExpIndexForm
    ''' <summary>
    ''' Outer form size in pixels; MyFormStyleM applies it, and the button and footer legend are
    ''' placed relative to it (X-100, Y-65 and Y-50).
    ''' </summary>
    Private MyFormSizeX As Integer = 792
    Private MyFormSizeY As Integer = 566
    ''' <summary>
    ''' Scratch fields for the row being read: MyValueDrawM overwrites them for each record and the
    ''' label cases then read them, so they only hold the last horse once the loop ends.
    ''' </summary>
    Private MyYear As Long
    Private MyMonth As Integer
    Private MyDay As Integer
    Private TrnaJ As String
    Private RaceNo As Integer
    Private HonDai As String
    Private Hnum As Integer
    Private Race As String
    Private Hno As Integer
    Private Bno As Integer
    Private HName As String
    Private DgJ As String
    Private NoDatFlgJ As Integer
    Private DataN As Integer
    Private Probability As Single
    Private ProbOrder As Integer
    Private Expectation As Single
    Private ExpectOrder As Integer
    Private Odds As Single
    Private ExpIndex As Integer
    Private ExpIndexWin As Integer
    Private TicketNum As Long
    Private TotalHitWin As Long
    Private TotalIncomeWin As Single
    Private HitRateWin As Single
    Private ReturnRateWin As Single
    Private TotalHitPlace As Long
    Private TotalIncomePlace As Single
    Private HitRatePlace As Single
    Private ReturnRatePlace As Single
    ''' <summary>
    ''' Past place and win return rates for the current row's index group, as returned by
    ''' MyIndexValueM and MyIndexValueWinM; they pick the colour band of the two index columns.
    ''' </summary>
    Private ExpIndexValue As Single
    Private ExpIndexValueWin As Single
    ''' <summary>
    ''' Past place hit rate and return rate for the current row, forced to 0 when the row's odds are
    ''' 0.
    ''' </summary>
    Private PastHitRate As Single
    Private PastIncomeRate As Single
    Private TabName As String
    Private KeyField As String

    ''' <summary>
    ''' Styles the form, centres it, counts the horses, then builds every label; any failure is
    ''' shown in a message box and the remaining steps are skipped.
    ''' </summary>
    Private Sub ExpIndexForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MyFormStyleM()
            Application.DoEvents()

            ' Centres on the primary screen with integer division, e.g. a 1920x1080 screen and a
            ' 792x566 form give Left = (1920-792)\2 = 564 and Top = (1080-566)\2 = 257.
            Dim myScrBounds As Rectangle = Screen.PrimaryScreen.Bounds
            ' 例：フォームをディスプレイの中央に表示
            Me.Left = (myScrBounds.Width - Me.Width) \ 2
            Me.Top = (myScrBounds.Height - Me.Height) \ 2

            ' MyPath is the shared data folder; the row-count pass and MyValueDrawM each open
            ' their own connection to the same file.
            Dim myAdo0Connect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0" & _
                                                        ";Data Source=" & MyPath & "\HTExpectation.MDB")

            Dim strSelect0 As String = "SELECT * From ExpIndexMain;"
            Dim Selc0 As OleDbCommand
            Selc0 = myAdo0Connect.CreateCommand()
            Selc0.CommandText = strSelect0
            myAdo0Connect.Open()
            Dim sdr0 As OleDbDataReader = Selc0.ExecuteReader()
            Dim i As Integer = 0
            ' Reads the whole table only to count its records; each record is taken to be one
            ' horse of the race.
            Do Until Not sdr0.Read
                i = i + 1
            Loop
            sdr0.Close()
            myAdo0Connect.Close()
            ' Hnum is the row count, but the mark logic in MyValueDrawM treats 1..Hnum as horse
            ' numbers, so the table is expected to hold horses numbered 1 to Hnum with no gaps.
            Hnum = i

            ' Runs after Hnum is set because the mark loops and the Paint panel heights both
            ' depend on it.
            MyValueDrawM()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Fixes the form's border and size and lays out the title, the close button and the footer
    ''' legend explaining the colour bands used for the index columns.
    ''' </summary>
    Private Sub MyFormStyleM()
        Try
            '***フォームのスタイル設定***
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)

            ' This start position is overridden by the explicit Left/Top centring done in the Load
            ' handler after this method returns.
            Me.StartPosition = FormStartPosition.WindowsDefaultLocation

            ToolTip1.SetToolTip(Label1, "このフォームは、該当レースの各馬の回収指数を表示するフォームです。" & vbCrLf & "回収指数・複は、複勝を検証対象として導かれた儲けの指標となる数値です。" & vbCrLf & "回収指数・単は単勝を検証対象として導かれた儲けの指標となる数値です。")
            ' With the default 792x566 size the button sits at (692, 501), on the same line as the
            ' footer legend labels.
            Button1.Location = New System.Drawing.Point(MyFormSizeX - 100, MyFormSizeY - 65)
            Button1.Size = New System.Drawing.Size(80, 24)
            Button1.Text = "閉じる"
            ToolTip1.SetToolTip(Button1, "フォームを閉じます。")

            '***名称***
            Label1.AutoSize = True
            Label1.Size = New System.Drawing.Size(400, 16)
            Label1.Location = New System.Drawing.Point(10, 10)
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 14, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
            ' Characters 11 and 12 of NowRace give the race number, e.g. a key whose 11th and 12th
            ' characters are "05" shows "05R".
            Label1.Text = "回収指数   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & Module2.NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & Module2.NowHonDai
            Label1.Refresh()

            Label12.AutoSize = True
            Label12.Size = New System.Drawing.Size(60, 16)
            Label12.Location = New System.Drawing.Point(10, MyFormSizeY - 65)
            Label12.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label12.Text = "※回収指数の"
            Label12.Refresh()

            ' Empty 12x12 swatch whose red text on light blue with a border matches the look of an
            ' index label in the top band (return rate of 150 or more).
            Label2.Text = ""
            Label2.ForeColor = Color.Red
            Label2.BorderStyle = BorderStyle.FixedSingle
            Label2.BackColor = Color.LightBlue

            Label2.AutoSize = False
            Label2.Size = New System.Drawing.Size(12, 12)


            Label2.Location = New System.Drawing.Point(100, MyFormSizeY - 65)
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label2.Refresh()

            Label3.AutoSize = True
            Label3.Size = New System.Drawing.Size(50, 16)

            Label3.Location = New System.Drawing.Point(113, MyFormSizeY - 65)
            Label3.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = "は勝負馬、"
            Label3.Refresh()

            ' Swatch matching the second band (120 up to 150): red text with a border on
            ' WhiteSmoke.
            Label4.Text = ""
            Label4.ForeColor = Color.Red
            Label4.BorderStyle = BorderStyle.FixedSingle
            Label4.BackColor = Color.WhiteSmoke

            Label4.AutoSize = False
            Label4.Size = New System.Drawing.Size(12, 12)


            Label4.Location = New System.Drawing.Point(175, MyFormSizeY - 65)
            Label4.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label4.Refresh()

            Label5.AutoSize = True
            Label5.Size = New System.Drawing.Size(50, 16)

            Label5.Location = New System.Drawing.Point(188, MyFormSizeY - 65)
            Label5.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label5.Text = "は準勝負馬、"
            Label5.Refresh()

            ' Text shown in OrangeRed, the colour used for the 100 to 120 band.
            Label6.AutoSize = True
            Label6.ForeColor = Color.OrangeRed
            Label6.Size = New System.Drawing.Size(50, 16)

            Label6.Location = New System.Drawing.Point(260, MyFormSizeY - 65)
            Label6.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label6.Text = "赤色文字"
            Label6.Refresh()

            Label7.AutoSize = True
            Label7.Size = New System.Drawing.Size(50, 16)

            Label7.Location = New System.Drawing.Point(316, MyFormSizeY - 65)
            Label7.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label7.Text = "は相手必須、"
            Label7.Refresh()

            ' Text shown in Orange, the colour used for the 80 to 100 band.
            Label8.AutoSize = True
            Label8.ForeColor = Color.Orange
            Label8.Size = New System.Drawing.Size(50, 16)

            Label8.Location = New System.Drawing.Point(390, MyFormSizeY - 65)
            Label8.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label8.Text = "橙色文字"
            Label8.Refresh()

            Label9.AutoSize = True
            Label9.Size = New System.Drawing.Size(50, 16)

            Label9.Location = New System.Drawing.Point(446, MyFormSizeY - 65)
            Label9.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label9.Text = "は相手候補。"
            Label9.Refresh()

            Label10.AutoSize = True
            Label10.Size = New System.Drawing.Size(60, 16)

            ' Second footer line, 15 pixels below the legend row.
            Label10.Location = New System.Drawing.Point(10, MyFormSizeY - 50)
            Label10.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label10.Text = "※（実績）の項目は、過去のレースにおいて回収指数・複を9段階に分類した場合の検証結果から予測される数値。"
            Label10.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Draws a WhiteSmoke panel behind the table, a LightYellow panel behind the mark columns, a
    ''' thick header rule and one thin line under each horse row; everything depends on Hnum.
    ''' </summary>
    Private Sub ExpIndex_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            Dim myCount As Integer = 0
            Dim myY As Integer
            Dim myPen0 As New Pen(Color.Black, 3)
            Dim myPen1 As New Pen(Color.Black, 1)

            With e.Graphics
                ' Both panels end at y = 110 + 20*Hnum; with Hnum = 16 the grey panel runs from 57
                ' to 430 and the yellow one from 100 to 430, just past the last row (404 to 420).
                .FillRectangle(Brushes.WhiteSmoke, 7, 57, MyFormSizeX - 20, Hnum * 20 + 53)
                .FillRectangle(Brushes.LightYellow, 625, 100, 152, Hnum * 20 + 53 - 43)
            End With

            ' Thick rule at y = 100, just above the first data row at y = 104.
            e.Graphics.DrawLine(myPen0, 13, 100, MyFormSizeX - 22, 100)
            myPen0.Dispose()
            ' Row n's separator is at y = 100 + 20n, so it lies just below the 16-pixel label row
            ' that starts at 104 + 20(n-1).
            For myCount = 1 To Hnum
                myY = myCount * 20 + 100
                e.Graphics.DrawLine(myPen1, 16, myY, MyFormSizeX - 25, myY)
            Next

            myPen1.Dispose()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reads each horse record, adds one label per column plus a frame-number label, fills
    ''' per-horse arrays, then works out three mark columns from those arrays and adds headings.
    ''' </summary>
    Private Sub MyValueDrawM()
        Try
            Dim myCount As Integer                          'フィールド計数
            Dim myCount0 As Integer
            Dim myCount1 As Integer
            Dim myCount2 As Integer                         '馬計数
            Dim mylabel As Label
            Dim mylabel2 As Label
            Dim MyLabelX As Integer
            ' Per-horse arrays indexed directly by horse number, valid for 0 to 28; slot 0 is
            ' never displayed and also receives marks whenever a selection below finds no horse.
            Dim ExpIndex1D(28) As Integer
            Dim NoDatFlg1D(28) As Integer
            Dim Probability1D(28) As Single
            Dim Expectation1D(28) As Single
            Dim ProbOrder1D(28) As Integer
            Dim ExpectOrder1D(28) As Integer

            ' Horse numbers of the first three horses with ProbOrder 1 to 3; after sorting they
            ' are reordered by ExpectOrder, largest first.
            Dim Expect1stNo As Integer
            Dim Expect2ndNo As Integer
            Dim Expect3rdNo As Integer

            ' Running lowest ExpectOrder in the selection passes; it starts at Hnum+1 so that any
            ' real rank up to Hnum beats it.
            Dim ProbNo As Single
            Dim ProbNoA As Integer
            Dim ProbNoB As Integer
            Dim ProbNoC As Integer

            Dim myAdo0Connect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0" & _
                                            ";Data Source=" & MyPath & "\HTExpectation.MDB")

            Dim strSelect0 As String = "SELECT * From ExpIndexMain;"
            Dim Selc0 As OleDbCommand
            Selc0 = myAdo0Connect.CreateCommand()
            Selc0.CommandText = strSelect0
            myAdo0Connect.Open()
            Dim sdr0 As OleDbDataReader = Selc0.ExecuteReader()


            ' The Finally closes the reader and connection even if a record fails to convert; the
            ' exception then reaches the outer Catch and the mark section is skipped.
            Try
            Do Until Not sdr0.Read

                Race = CType(sdr0("RACE"), String)
                ' Same two-character race-number slice of the key as used in the form title.
                RaceNo = CInt(Mid(Race, 11, 2))
                TrnaJ = CType(sdr0("TrnaJ"), String)
                HonDai = CType(sdr0("HONDAI"), String)
                MyYear = CType(sdr0("YEAR"), Long)
                MyMonth = CType(sdr0("Month"), Integer)
                MyDay = CType(sdr0("Day"), Integer)
                Hno = CInt(sdr0("HNO"))
                Bno = CInt(sdr0("BNO"))
                HName = CType(sdr0("HNAME"), String)
                NoDatFlgJ = CInt(sdr0("NoDatFlg"))
                ExpIndex = CInt(sdr0("ExpIndex"))
                ExpIndexWin = CInt(sdr0("ExpIndexWin"))
                Probability = CSng(sdr0("Probability"))
                ProbOrder = CInt(sdr0("ProbOrder"))
                Expectation = CSng(sdr0("Expectation"))
                ExpectOrder = CInt(sdr0("ExpectOrder"))
                Odds = CSng(sdr0("WinOdds"))
                DataN = CInt(sdr0("DataNum"))

                ' Keyed by Hno rather than by row position, so the mark logic can look horses up
                ' by number whatever order the rows arrive in.
                Probability1D(Hno) = CSng(sdr0("Probability"))
                ProbOrder1D(Hno) = CInt(sdr0("ProbOrder"))
                Expectation1D(Hno) = CSng(sdr0("Expectation"))
                ExpectOrder1D(Hno) = CInt(sdr0("ExpectOrder"))
                ExpIndex1D(Hno) = CInt(sdr0("ExpIndex"))
                NoDatFlg1D(Hno) = CInt(sdr0("NoDatFlg"))

                ' NowDGJ is compared in the lookup functions with the first character of each DGJ
                ' field in InspectionByIndex1DG.
                DgJ = NowDGJ
                myCount = 1
                MyLabelX = 18
                ' myCount is a column position in 18-pixel steps; each case jumps to the next
                ' column, giving the sequence 1, 2, 7, 10, 13, 16, 18, 21, 23, 26, 28, 31, 34, and
                ' the loop stops once 37 is reached.
                Do Until myCount >= 35
                    mylabel = New Label
                    With mylabel
                        .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                        .Size = New System.Drawing.Size(20, 16)
                        ' Rows whose NoDatFlg is non-zero get a LightGray background; the cases
                        ' only change it where they set BackColor themselves.
                        If NoDatFlgJ = 0 Then
                            .BackColor = Color.WhiteSmoke
                        Else
                            .BackColor = Color.LightGray
                        End If
                        .ForeColor = Color.Black
                        .TextAlign = ContentAlignment.TopLeft
                        ' The TabIndex counter myCount1 keeps running across every row and later
                        ' across the mark labels, so the tab order follows creation order.
                        .Name = "MyLabel" & myCount0.ToString & myCount.ToString
                        .TabIndex = myCount1
                        myCount1 = myCount1 + 1
                    End With

                    Select Case myCount
                        Case 1
                            With mylabel
                                .Size = New System.Drawing.Size(19, 16)
                                .BorderStyle = BorderStyle.FixedSingle
                                ' Each row is 20 pixels below the previous one, with myCount0 as
                                ' the zero-based row number; the horse number sits at x = 24.
                                .Location = New System.Drawing.Point(6 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Text = Hno
                                .TextAlign = ContentAlignment.MiddleCenter
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 1
                        Case 2
                            With mylabel
                                .Location = New System.Drawing.Point(8 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(94, 16)
                                .Text = HName
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 5
                        Case 7
                            With mylabel
                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX) + 8, 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(36, 16)

                                ' The displayed index is coloured by the past place return rate of
                                ' its group, not by its own value; e.g. a group rate of 125 gives
                                ' red text with a border on WhiteSmoke.
                                ExpIndexValue = MyIndexValueM(DgJ, ExpIndex)
                                If ExpIndexValue >= 150 Then
                                    .ForeColor = Color.Red
                                    .BorderStyle = BorderStyle.FixedSingle
                                    .BackColor = Color.LightBlue
                                ElseIf ExpIndexValue >= 120 And ExpIndexValue < 150 Then
                                    .ForeColor = Color.Red
                                    .BorderStyle = BorderStyle.FixedSingle
                                    .BackColor = Color.WhiteSmoke
                                ElseIf ExpIndexValue >= 100 And ExpIndexValue < 120 Then
                                    .ForeColor = Color.OrangeRed
                                    .BorderStyle = BorderStyle.None
                                    .BackColor = Color.WhiteSmoke
                                ElseIf ExpIndexValue >= 80 And ExpIndexValue < 100 Then
                                    .ForeColor = Color.Orange
                                    .BorderStyle = BorderStyle.None
                                    .BackColor = Color.WhiteSmoke
                                Else
                                    .ForeColor = Color.Gray
                                    .BorderStyle = BorderStyle.None
                                End If

                                ' The raw index is shown; only its colour comes from the looked-up
                                ' rate.
                                .Text = ExpIndex.ToString
                                .TextAlign = ContentAlignment.TopRight
                                .Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                            End With

                            Me.Controls.Add(mylabel)
                            myCount = myCount + 3
                        Case 10
                            With mylabel
                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(36, 16)

                                ' Same banding as the place column but driven by the win index and
                                ' the past win return rate of its group.
                                ExpIndexValueWin = MyIndexValueWinM(DgJ, ExpIndexWin)
                                If ExpIndexValueWin >= 150 Then
                                    .ForeColor = Color.Red
                                    .BorderStyle = BorderStyle.FixedSingle
                                    .BackColor = Color.LightBlue
                                ElseIf ExpIndexValueWin >= 120 And ExpIndexValueWin < 150 Then
                                    .ForeColor = Color.Red
                                    .BorderStyle = BorderStyle.FixedSingle
                                    .BackColor = Color.WhiteSmoke
                                ElseIf ExpIndexValueWin >= 100 And ExpIndexValueWin < 120 Then
                                    .ForeColor = Color.OrangeRed
                                    .BorderStyle = BorderStyle.None
                                    .BackColor = Color.WhiteSmoke
                                ElseIf ExpIndexValueWin >= 80 And ExpIndexValueWin < 100 Then
                                    .ForeColor = Color.Orange
                                    .BorderStyle = BorderStyle.None
                                    .BackColor = Color.WhiteSmoke
                                Else
                                    .ForeColor = Color.Gray
                                    .BorderStyle = BorderStyle.None
                                End If

                                .Text = ExpIndexWin.ToString
                                .TextAlign = ContentAlignment.TopRight
                                .Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 3
                        Case 13
                            With mylabel
                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(40, 16)
                                ' Probability is already in percent, e.g. 7.24 shows as "7.2%".
                                .Text = Format(Probability, "#0.0") & "%"
                                .TextAlign = ContentAlignment.TopRight
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 3
                        Case 16
                            With mylabel
                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(20, 16)
                                .Text = Format(ProbOrder, "#0")
                                .TextAlign = ContentAlignment.TopRight
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 2
                        Case 18
                            With mylabel
                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(40, 16)
                                .Text = Format(Expectation, "#0.00")
                                .TextAlign = ContentAlignment.TopRight
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 3
                        Case 21
                            With mylabel
                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(20, 16)
                                .Text = Format(ExpectOrder, "#0")
                                .TextAlign = ContentAlignment.TopRight
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 2
                        Case 23
                            With mylabel
                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(40, 16)
                                ' No forced integer digit, so 12.34 shows as "12.3" and 0 shows as
                                ' ".0".
                                .Text = Format(Odds, "###.0")
                                .TextAlign = ContentAlignment.TopRight
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 3
                        Case 26
                            With mylabel
                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(20, 16)
                                .Text = Format(DataN, "##0")
                                .TextAlign = ContentAlignment.TopRight
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 2
                        Case 28
                            With mylabel

                                '的中率と回収率の実際の過去の実績値を取得
                                If Odds = 0 Then
                                    PastHitRate = 0
                                Else
                                    PastHitRate = PastHitRateM(DgJ, ExpIndex, Probability)
                                End If

                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(40, 16)
                                .Text = Format(PastHitRate, "#0.0") & "%"
                                .TextAlign = ContentAlignment.TopRight
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 3
                        Case 31
                            With mylabel

                                '的中率と回収率の実際の過去の実績値を取得
                                If Odds = 0 Then
                                    PastIncomeRate = 0
                                Else
                                    PastIncomeRate = PastIncomeRateM(DgJ, ExpIndex, Probability)
                                End If
                                .Location = New System.Drawing.Point(4 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(40, 16)
                                .Text = Format(PastIncomeRate, "##0.0") & "%"
                                .TextAlign = ContentAlignment.TopRight
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 3

                        Case 34
                            With mylabel
                                ' This column looks the rate up again regardless of odds and shows
                                ' a star only when the past place return rate is at least 110 and
                                ' the estimated probability is strictly above 5.
                                PastIncomeRate = PastIncomeRateM(DgJ, ExpIndex, Probability)
                                If PastIncomeRate >= 110 And Probability > 5 Then
                                    .Text = "★"
                                Else
                                    .Text = ""
                                End If
                                .BackColor = Color.LightYellow

                                ' The extra 118-pixel offset puts this column at x = 730, inside
                                ' the yellow mark panel.
                                .Location = New System.Drawing.Point(118 + (myCount * MyLabelX), 104 + 20 * myCount0)
                                .Size = New System.Drawing.Size(36, 16)
                                .TextAlign = ContentAlignment.TopRight
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 3
                        Case Else
                            myCount = myCount + 1
                    End Select
                Loop
                ' Frame-number badge drawn left of the horse number, two pixels higher than the
                ' row's other labels.
                mylabel2 = New Label
                With mylabel2
                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Location = New System.Drawing.Point(14, 102 + 20 * myCount0)
                    .Size = New System.Drawing.Size(10, 16)
                    .TextAlign = ContentAlignment.MiddleCenter
                    ' Dark frames (2, 4, 6) get white text; frame numbers outside 1 to 8 keep the
                    ' default background.
                    If Bno = 2 Or Bno = 4 Or Bno = 6 Then
                        .ForeColor = Color.White
                    Else
                        .ForeColor = Color.Black
                    End If
                    If Bno = 1 Then 'WHITE
                        .BackColor = Color.White
                    ElseIf Bno = 2 Then 'BLACK
                        .BackColor = Color.Black
                    ElseIf Bno = 3 Then 'RED
                        .BackColor = Color.Red
                    ElseIf Bno = 4 Then 'BLUE
                        .BackColor = Color.Blue
                    ElseIf Bno = 5 Then 'YELLOW
                        .BackColor = Color.Yellow
                    ElseIf Bno = 6 Then 'GREEN
                        .BackColor = Color.Green
                    ElseIf Bno = 7 Then 'ORANGE
                        .BackColor = Color.Orange
                    ElseIf Bno = 8 Then 'PINK
                        .BackColor = Color.Pink
                    End If
                    .Text = CStr(Bno)
                    .Name = "MyBlanket" & myCount0.ToString
                    .TabIndex = myCount2
                    myCount2 = myCount2 + 1
                End With
                Me.Controls.Add(mylabel2)
                ' Row position advances only after every label for the record has been added.
                myCount0 = myCount0 + 1
            Loop
            Finally
            sdr0.Close()
            myAdo0Connect.Close()
            End Try

            '印表示
            Dim Mark1D(28) As String
            Dim Mark2D(28) As String
            Dim MarkS3D(28) As String

            Dim ProbNumber(3) As Integer

            ' Only slots 1..Hnum are cleared; slot 0 stays Nothing and is never shown.
            For myCount0 = 1 To Hnum
                Mark1D(myCount0) = ""
                Mark2D(myCount0) = ""
                MarkS3D(myCount0) = ""
            Next

            Expect1stNo = 0
            Expect2ndNo = 0
            Expect3rdNo = 0

            ' Unused until the selection passes, which reset it before each pass.
            ProbNo = Hnum + 1

            ProbNumber(1) = 0
            ProbNumber(2) = 0
            ProbNumber(3) = 0

            'なのは馬を除いたコード
            For myCount0 = 1 To Hnum
                ' Probability ranks 1, 2 and 3 get ◎, ○ and ▲, ranks 4 to 6 get △, and horses
                ' flagged as having no data get no mark.
                If ProbOrder1D(myCount0) = 1 And NoDatFlg1D(myCount0) = 0 Then
                    Mark1D(myCount0) = "◎"
                ElseIf ProbOrder1D(myCount0) = 2 And NoDatFlg1D(myCount0) = 0 Then
                    Mark1D(myCount0) = "○"
                ElseIf ProbOrder1D(myCount0) = 3 And NoDatFlg1D(myCount0) = 0 Then
                    Mark1D(myCount0) = "▲"
                ElseIf ProbOrder1D(myCount0) = 4 And NoDatFlg1D(myCount0) = 0 Then
                    Mark1D(myCount0) = "△"
                ElseIf ProbOrder1D(myCount0) = 5 And NoDatFlg1D(myCount0) = 0 Then
                    Mark1D(myCount0) = "△"
                ElseIf ProbOrder1D(myCount0) = 6 And NoDatFlg1D(myCount0) = 0 Then
                    Mark1D(myCount0) = "△"
                End If
                ' Takes the first three horses, in horse-number order, whose probability rank is 1
                ' to 3, whatever their no-data flag; if more share those ranks, the extras are
                ' ignored, and if fewer exist the remaining numbers stay 0.
                If ProbOrder1D(myCount0) = 1 Or ProbOrder1D(myCount0) = 2 Or ProbOrder1D(myCount0) = 3 Then
                    If Expect1stNo = 0 Then
                        Expect1stNo = myCount0
                    ElseIf Expect2ndNo = 0 Then
                        Expect2ndNo = myCount0
                    ElseIf Expect3rdNo = 0 Then
                        Expect3rdNo = myCount0
                    End If
                End If
            Next

            ProbNoA = Expect1stNo
            ProbNoB = Expect2ndNo
            ProbNoC = Expect3rdNo

            ' Reorders the three by ExpectOrder, largest first; e.g. ranks 5, 3, 1 for A, B, C
            ' give 1st = A, 2nd = B, 3rd = C. Where a compared pair ties at a branch that has no
            ' equal case, the scan order is kept.
            If ExpectOrder1D(ProbNoA) > ExpectOrder1D(ProbNoB) Then
                If ExpectOrder1D(ProbNoB) > ExpectOrder1D(ProbNoC) Then
                    Expect1stNo = ProbNoA
                    Expect2ndNo = ProbNoB
                    Expect3rdNo = ProbNoC
                ElseIf ExpectOrder1D(ProbNoB) < ExpectOrder1D(ProbNoC) Then
                    If ExpectOrder1D(ProbNoA) > ExpectOrder1D(ProbNoC) Then
                        Expect1stNo = ProbNoA
                        Expect2ndNo = ProbNoC
                        Expect3rdNo = ProbNoB
                    Else
                        Expect1stNo = ProbNoC
                        Expect2ndNo = ProbNoA
                        Expect3rdNo = ProbNoB
                    End If
                End If
            ElseIf ExpectOrder1D(ProbNoA) < ExpectOrder1D(ProbNoB) Then
                If ExpectOrder1D(ProbNoB) > ExpectOrder1D(ProbNoC) Then
                    If ExpectOrder1D(ProbNoA) > ExpectOrder1D(ProbNoC) Then
                        Expect1stNo = ProbNoB
                        Expect2ndNo = ProbNoA
                        Expect3rdNo = ProbNoC
                    Else
                        Expect1stNo = ProbNoB
                        Expect2ndNo = ProbNoC
                        Expect3rdNo = ProbNoA
                    End If
                ElseIf ExpectOrder1D(ProbNoB) < ExpectOrder1D(ProbNoC) Then
                    Expect1stNo = ProbNoC
                    Expect2ndNo = ProbNoB
                    Expect3rdNo = ProbNoA
                End If
            End If
            ' The horse with the best (smallest) expected-value rank of the three ends up in
            ' Expect3rdNo and gets ◎; a 0 number writes into the hidden slot 0.
            Mark2D(Expect3rdNo) = "◎"
            Mark2D(Expect2ndNo) = "○"
            Mark2D(Expect1stNo) = "▲"

            myCount = 1
            ProbNo = Hnum + 1

            ' First △ pass: among horses outside the three, with data and probability at least 5,
            ' keeps the smallest ExpectOrder; the strict comparison means a tie goes to the lower
            ' horse number.
            For myCount0 = 1 To Hnum
                If (Expect3rdNo <> myCount0) And (Expect2ndNo <> myCount0) And (Expect1stNo <> myCount0) And NoDatFlg1D(myCount0) = 0 Then
                    If Probability1D(myCount0) >= 5 And ProbNo > ExpectOrder1D(myCount0) Then
                        ProbNumber(myCount) = myCount0
                        ProbNo = ExpectOrder1D(myCount0)
                    End If
                End If
            Next
            myCount = myCount + 1
            ProbNo = Hnum + 1
            For myCount0 = 1 To Hnum
                If (Expect3rdNo <> myCount0) And (Expect2ndNo <> myCount0) And (Expect1stNo <> myCount0) And NoDatFlg1D(myCount0) = 0 Then
                    ' Second pass repeats the search but skips the horse chosen in the first pass.
                    If Probability1D(myCount0) >= 5 And ProbNo > ExpectOrder1D(myCount0) And myCount0 <> ProbNumber(1) Then
                        ProbNumber(myCount) = myCount0
                        ProbNo = ExpectOrder1D(myCount0)
                    End If
                End If
            Next
            myCount = myCount + 1
            ProbNo = Hnum + 1
            For myCount0 = 1 To Hnum
                If (Expect3rdNo <> myCount0) And (Expect2ndNo <> myCount0) And (Expect1stNo <> myCount0) And NoDatFlg1D(myCount0) = 0 Then
                    ' Third pass skips both earlier picks; if no horse qualifies, the entry stays
                    ' 0.
                    If Probability1D(myCount0) >= 5 And ProbNo > ExpectOrder1D(myCount0) And myCount0 <> ProbNumber(1) And myCount0 <> ProbNumber(2) Then
                        ProbNumber(myCount) = myCount0
                        ProbNo = ExpectOrder1D(myCount0)
                    End If
                End If
            Next

            ' The candidates never include the ◎○▲ horses, so this only writes new marks, apart
            ' from slot 0 when a pass found nothing.
            For myCount = 1 To 3
                Mark2D(ProbNumber(myCount)) = "△"
            Next

            myCount = 1
            ProbNo = Hnum + 1
            ProbNumber(1) = 0
            ProbNumber(2) = 0
            ProbNumber(3) = 0

            'を検索
            For myCount0 = 1 To Hnum
                ' Star search: with data, probability at least 5 and expected value at least 3,
                ' keeps the smallest ExpectOrder; unlike the △ passes, the ◎○▲ horses are not
                ' excluded.
                If Probability1D(myCount0) >= 5 And ProbNo > ExpectOrder1D(myCount0) And Expectation1D(myCount0) >= 3 And NoDatFlg1D(myCount0) = 0 Then
                    ProbNumber(myCount) = myCount0
                    ProbNo = ExpectOrder1D(myCount0)
                End If
            Next
            myCount = myCount + 1
            ProbNo = Hnum + 1
            'を検索

            For myCount0 = 1 To Hnum
                If Probability1D(myCount0) >= 5 And ProbNo > ExpectOrder1D(myCount0) And Expectation1D(myCount0) >= 3 And myCount0 <> ProbNumber(1) And NoDatFlg1D(myCount0) = 0 Then
                    ProbNumber(myCount) = myCount0
                    ProbNo = ExpectOrder1D(myCount0)
                End If
            Next
            myCount = myCount + 1
            ProbNo = Hnum + 1
            'を検索
            For myCount0 = 1 To Hnum
                ' The third star lowers the expected-value threshold to 2.5 and excludes the first
                ' two stars.
                If Probability1D(myCount0) >= 5 And ProbNo > ExpectOrder1D(myCount0) And Expectation1D(myCount0) >= 2.5 And myCount0 <> ProbNumber(1) And myCount0 <> ProbNumber(2) And NoDatFlg1D(myCount0) = 0 Then
                    ProbNumber(myCount) = myCount0
                    ProbNo = ExpectOrder1D(myCount0)
                End If
            Next

            ' Unfilled picks are 0, so their star lands in the hidden slot 0.
            For myCount = 1 To 3
                MarkS3D(ProbNumber(myCount)) = "★"
            Next

            ' Mark labels are placed by horse number at y = 84 + 20h, which lines horse h up with
            ' the row at 104 + 20(h-1) only when the rows were read in horse-number order from 1.
            For myCount0 = 1 To Hnum
                myCount = 1
                Do Until myCount >= 6
                    mylabel = New Label
                    With mylabel
                        .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))

                        .Size = New System.Drawing.Size(20, 16)

                        .BackColor = Color.LightYellow
                        .ForeColor = Color.Black
                        .TextAlign = ContentAlignment.TopLeft
                        .Name = "MyTicketLabel" & myCount0.ToString & myCount.ToString
                        .TabIndex = myCount1
                        myCount1 = myCount1 + 1
                    End With

                    Select Case myCount
                        Case 1
                            With mylabel
                                ' Each mark cell is 36 pixels wide; the three columns start at x =
                                ' 633, 669 and 705.
                                .Size = New System.Drawing.Size(MyLabelX * 2, 16)
                                .Location = New System.Drawing.Point(615 + (myCount * MyLabelX), 84 + 20 * myCount0)
                                .Text = Mark1D(myCount0)
                                .TextAlign = ContentAlignment.MiddleCenter
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 2
                        Case 3
                            With mylabel
                                .Size = New System.Drawing.Size(MyLabelX * 2, 16)
                                .Location = New System.Drawing.Point(615 + (myCount * MyLabelX), 84 + 20 * myCount0)
                                .Text = Mark2D(myCount0)
                                .TextAlign = ContentAlignment.MiddleCenter
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 2
                        Case 5
                            With mylabel
                                .Size = New System.Drawing.Size(MyLabelX * 2, 16)
                                .Location = New System.Drawing.Point(615 + (myCount * MyLabelX), 84 + 20 * myCount0)
                                .Text = MarkS3D(myCount0)
                                .TextAlign = ContentAlignment.MiddleCenter
                            End With
                            Me.Controls.Add(mylabel)
                            myCount = myCount + 2
                        Case Else
                            myCount = myCount + 1

                    End Select
                Loop
            Next

            '項目名の表示
            FieldNameM()
            Me.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the column headings in two staggered lines so that neighbouring narrow columns can
    ''' carry long titles, with a tooltip on most of them.
    ''' </summary>
    Private Sub FieldNameM()
        Try
            Dim myCount As Integer
            Dim myCount1 As Integer
            Dim mylabel As Label
            Dim myY As Integer = 64

            Dim myY2 As Integer = myY + 19

            For myCount = 1 To 20
                mylabel = New Label
                With mylabel
                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    ' With AutoSize on, the sizes set below are replaced by the text's own size.
                    .AutoSize = True

                    .Size = New System.Drawing.Size(20, 16)

                    .BackColor = Color.WhiteSmoke
                    .ForeColor = Color.Black
                    .TextAlign = ContentAlignment.TopLeft
                    .Name = "FieldLabel" & myCount.ToString
                    .TabIndex = myCount1
                    myCount1 = myCount1 + 1
                End With

                Select Case myCount
                    Case 1
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(10, myY)
                            .Text = "枠番"
                        End With
                        Me.Controls.Add(mylabel)

                    Case 2
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(22, myY2)
                            .Text = "馬番"
                        End With
                        Me.Controls.Add(mylabel)
                    Case 3
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(50, myY)
                            .Text = "馬　名"
                        End With
                        Me.Controls.Add(mylabel)
                    Case 4
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(125, myY2 - 2)
                            .Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                            .Text = "回収指数・複"
                        End With
                        Me.Controls.Add(mylabel)
                        ' The tooltips hold the explanation of each column.
                        ToolTip1.SetToolTip(mylabel, "各馬の能力、推定勝率、期待値およびレース条件から求めた儲けの指標となる数値で、" & vbCrLf & "複勝を検証基準としています。")

                    Case 5
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(178, myY - 2)
                            .Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                            .Text = "回収指数・単"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "各馬の能力、推定勝率、期待値およびレース条件から求めた儲けの指標となる数値で、" & vbCrLf & "単勝を検証基準としています。")

                    Case 6
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(230, myY2)
                            .Text = "推定勝率(%)"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "レボ理論によって求められた1着になる確率の予測値。")
                    Case 7
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(280, myY)
                            .Text = "勝率順位"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "推定勝率の大きい順番。")
                    Case 8
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(320, myY2)
                            .Text = "推定期待値"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "レボ理論によって求められた予測期待値（推定勝率×単勝オッズ）。")
                    Case 9
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(365, myY)
                            .Text = "期待値順位"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "推定期待値の大きい順番。")
                    Case 10
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(420, myY2)
                            .Text = "単勝オッズ"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "予想計算時の単勝オッズ。")
                    Case 11
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(465, myY)
                            .Text = "データ数"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "分析に用いた過去のレース数。")
                    Case 12
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(492, myY2)
                            .Text = "複-的中率（実績）"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "過去のレースで、回収指数・複の分類から予測される複勝的中率。")
                    Case 13
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(526, myY)
                            .Text = "複-回収率（実績）"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "過去のレースで、回収指数・複の分類から予測される複勝回収率。")
                    Case 14
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(625, myY2)
                            .Text = "的中率重視"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "的中率を重視した場合の馬券評価例。")
                    Case 15
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(658, myY)
                            .Text = "回収率重視"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "回収率を重視した場合の馬券評価例。")

                    Case 16
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(702, myY2)
                            .Text = "穴候補"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "推定期待値、推定勝率から導いた穴候補馬。")
                    Case 17
                        With mylabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(726, myY)
                            .Text = "PELVEBEX"
                        End With
                        Me.Controls.Add(mylabel)
                        ToolTip1.SetToolTip(mylabel, "回収指数、推定期待値、推定勝率から導いたPELVEBEXの推奨馬券。")

                End Select
            Next

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Scans InspectionByIndex1DG for rows whose DGJ starts with DgJ and whose IndexGroup equals
    ''' the group that RankM.KAISHUUSISUU gives for ExpIndex, and returns that row's
    ''' ReturnRatePlace.
    ''' </summary>
    Public Function MyIndexValueM(ByVal DgJ, ByVal ExpIndex) As Single
        Dim myAdo0Connect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0" & _
                                                ";Data Source=" & MyPath & "\HTsource.MDB")
        Try
            Dim strSelect0 As String = "SELECT * From InspectionByIndex1DG;"
            Dim Selc0 As OleDbCommand
            Selc0 = myAdo0Connect.CreateCommand()
            Selc0.CommandText = strSelect0
            myAdo0Connect.Open()
            Dim sdr0 As OleDbDataReader = Selc0.ExecuteReader()

            ' Every row is read and each match overwrites the result, so the last matching row
            ' wins; with no match the function returns its default of 0.
            Do Until Not sdr0.Read
                ' The parameters are untyped, so both comparisons are late-bound.
                If DgJ = Mid(sdr0("DGJ"), 1, 1) And RankM.KAISHUUSISUU(ExpIndex) = sdr0("IndexGroup") Then
                    MyIndexValueM = CSng(sdr0("ReturnRatePlace"))
                End If
            Loop
            sdr0.Close()
            myAdo0Connect.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            ' Closing an already closed OleDbConnection is allowed, so this second Close is
            ' harmless when the Try path has closed it.
            myAdo0Connect.Close()
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as MyIndexValueM, but it banded the win index and returns ReturnRateWin.
    ''' </summary>
    Public Function MyIndexValueWinM(ByVal DgJ, ByVal ExpIndexWin) As Single
        Dim myAdo0Connect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0" & _
                                                ";Data Source=" & MyPath & "\HTsource.MDB")
        Try
            Dim strSelect0 As String = "SELECT * From InspectionByIndex1DG;"
            Dim Selc0 As OleDbCommand
            Selc0 = myAdo0Connect.CreateCommand()
            Selc0.CommandText = strSelect0
            myAdo0Connect.Open()
            Dim sdr0 As OleDbDataReader = Selc0.ExecuteReader()

            Do Until Not sdr0.Read
                If DgJ = Mid(sdr0("DGJ"), 1, 1) And RankM.KAISHUUSISUU(ExpIndexWin) = sdr0("IndexGroup") Then
                    MyIndexValueWinM = CSng(sdr0("ReturnRateWin"))
                End If
            Loop
            sdr0.Close()
            myAdo0Connect.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            myAdo0Connect.Close()
        End Try
    End Function

    ''' <summary>
    ''' Looks up HitRatePlace for the index group in the same way, keeping the last matching row and
    ''' returning 0 when nothing matches.
    ''' </summary>
    Public Function PastHitRateM(ByVal DgJ, ByVal ExpIndex, ByVal Probability) As Single
        Dim myAdo0Connect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0" & _
                                                ";Data Source=" & MyPath & "\HTSource.MDB")
        Try
            PastHitRateM = 0
            Dim strSelect0 As String = "SELECT * From InspectionByIndex1DG;"
            Dim Selc0 As OleDbCommand
            Selc0 = myAdo0Connect.CreateCommand()
            Selc0.CommandText = strSelect0
            myAdo0Connect.Open()
            Dim sdr0 As OleDbDataReader = Selc0.ExecuteReader()
            Do Until Not sdr0.Read
                If DgJ = Mid(sdr0("DGJ"), 1, 1) And RankM.KAISHUUSISUU(ExpIndex) = sdr0("IndexGroup") Then
                    '複勝的中率データ
                    PastHitRateM = CSng(sdr0("HitRatePlace"))
                    ' The result is clamped to the 0 to 100 percent range.
                    If PastHitRateM < 0 Then PastHitRateM = 0
                    If PastHitRateM > 100 Then PastHitRateM = 100
                End If
            Loop
            sdr0.Close()
            myAdo0Connect.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            myAdo0Connect.Close()
        End Try
    End Function

    ''' <summary>
    ''' Looks up ReturnRatePlace for the index group like MyIndexValueM, but starts from an explicit
    ''' 0 and floors negative values.
    ''' </summary>
    Public Function PastIncomeRateM(ByVal DgJ, ByVal ExpIndex, ByVal Probability) As Single
        Dim myAdo0Connect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0" & _
                                                ";Data Source=" & MyPath & "\HTsource.MDB")
        Try
            PastIncomeRateM = 0
            Dim strSelect0 As String = "SELECT * From InspectionByIndex1DG;"
            Dim Selc0 As OleDbCommand
            Selc0 = myAdo0Connect.CreateCommand()
            Selc0.CommandText = strSelect0
            myAdo0Connect.Open()
            Dim sdr0 As OleDbDataReader = Selc0.ExecuteReader()
            Do Until Not sdr0.Read
                If DgJ = Mid(sdr0("DGJ"), 1, 1) And RankM.KAISHUUSISUU(ExpIndex) = sdr0("IndexGroup") Then
                    '複勝回収率データ
                    PastIncomeRateM = CSng(sdr0("ReturnRatePlace"))
                    ' Only the lower bound is enforced, because return rates can exceed 100
                    ' percent.
                    If PastIncomeRateM < 0 Then PastIncomeRateM = 0
                End If
            Loop
            sdr0.Close()
            myAdo0Connect.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            myAdo0Connect.Close()
        End Try
    End Function

    ''' <summary>
    ''' Closes the form together with every label created at run time.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page for this form in a browser window driven by COM automation.
    ''' </summary>
    Private Sub Label11_Click(sender As System.Object, e As System.EventArgs) Handles Label11.Click
        Try
            'InternetExplorerを起動
            Dim myIE
            ' Late-bound CreateObject call; a failure to create or navigate the browser is
            ' reported in a message box.
            myIE = CreateObject("InternetExplorer.application")
            myIE.Visible = True
            myIE.Navigate("http://www.maker.example/manual/HTWindows/W07.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
