''' <summary>
''' Exacta window (ResultForm Button20, MyOddsKind 4): odds, hit rate, expected value and a star
''' rating for every ordered pair of the race. The odds come from the O4 records through OddsImportChoiceM.
''' </summary>
Public Class ProbExpQw
    ''' <summary>
    ''' Client-area width and height, set in Load and reused to place every control relative to the
    ''' form's edges.
    ''' </summary>
    Dim MyFormSizeX As Integer
    Dim MyFormSizeY As Integer

    ''' <summary>
    ''' Win probability of each horse as a fraction, indexed by horse number, so slots 0 to 28
    ''' exist. Prob1stM fills it before DataDraw runs, and a horse absent from ResultMain stays at
    ''' 0.
    ''' </summary>
    Dim Prob1st(28) As Single

    ''' <summary>
    ''' Cleared before OddsImportChoiceM is called with it. If it is True afterwards, Load shows the
    ''' no-odds message and clears it again.
    ''' </summary>
    Dim NoOddsFlg As Boolean
    ''' <summary>
    ''' Text of the time the odds were read. It is empty until an import succeeds, so Label3 starts
    ''' blank.
    ''' </summary>
    Dim OddsGetTime As String
    ''' <summary>
    ''' Becomes True after the first import attempt, whether or not odds were found, and guards the
    ''' import block in Load.
    ''' </summary>
    Dim OddsImportFlg As Boolean

    Dim MyJVLink As AxJVDTLabLib.AxJVLink

    Private Sub ProbExpQw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            MyFormSizeX = 400
            ' Tied to the main window's height; every vertical position below is measured from the
            ' bottom of this value.
            MyFormSizeY = (MyWindowHeight - 120)

            'フォームのサイズを設定する
            Me.ClientSize = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            'フォームの枠を固定にする
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            'フォームの表示位置を右上にする
            Me.Location = New Point(MyWindowWidth - 408, 45)

            Me.Refresh()

            'Label1（タイトル）
            Label1.AutoSize = True
            ' With AutoSize on, the label sizes itself to its text, so this size only takes effect
            ' if AutoSize is turned off.
            Label1.Size = New System.Drawing.Size(390, 16)
            Label1.Location = New System.Drawing.Point(10, 4)
            ' The help label's designer place (740, 5) lies outside this 400-pixel-wide form.
            Label17.Location = New System.Drawing.Point(MyFormSizeX - 45, 5)
            Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' Characters 11 and 12 of NowRace are shown as the race number in front of "R".
            Label1.Text = "オッズ・的中率・期待値（馬単）   " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R "
            Label1.Refresh()

            'Label2（説明１）
            Label2.AutoSize = False
            Label2.Size = New System.Drawing.Size(390, 48)
            ' Starts where the list box ends (40 + MyFormSizeY - 120 = MyFormSizeY - 80), so the
            ' note fills the gap above the buttons.
            Label2.Location = New System.Drawing.Point(5, MyFormSizeY - 80)
            Label2.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label2.Text = "※お勧め度の★が４つ以上の馬券をお勧めします。" & vbCrLf & _
            "お勧め度は過去の統計的検証結果から推測したデータです。的中率、期待値は推定値です。"

            'Label3（日時）
            Label3.AutoSize = True
            Label3.Size = New System.Drawing.Size(70, 16)
            Label3.Location = New System.Drawing.Point(MyFormSizeX - 120, 24)
            Label3.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = OddsGetTime

            Label4.AutoSize = True
            ' Between the buttons, as on the trio screen, so that the explanation does not cover it.
            Label4.Location = New System.Drawing.Point(CInt(MyFormSizeX / 2 - 85), MyFormSizeY - 24)
            ' The left edge works out to 400/2 - 85 = 115, just right of Button2, which spans 10
            ' to 90.
            Label4.Size = New System.Drawing.Size(100, 11)
            Label4.Text = "オッズ読込み中！"

            MyExplainText.Text = "Reading Odds Data！"
            'Button1（閉じる）
            Button1.Location = New System.Drawing.Point(MyFormSizeX - 74, MyFormSizeY - 32)
            ' Button1 spans x 326 to 392, leaving 8 pixels to the right edge.
            Button1.Size = New System.Drawing.Size(66, 24)
            Button1.Text = "閉じる"

            'Button2（色わけ表示）
            Button2.Location = New System.Drawing.Point(10, MyFormSizeY - 32)
            Button2.Size = New System.Drawing.Size(80, 24)
            Button2.Text = "色わけ表示"

            ListBox1.Location = New Point(6, 40)
            ListBox1.Name = "ListBox1"
            ListBox1.SelectionMode = SelectionMode.None
            ' The list covers y 40 to MyFormSizeY - 80, and the space below it holds the note and
            ' the buttons.
            ListBox1.Size = New Size(MyFormSizeX - 12, MyFormSizeY - 120)

            If Not (OddsImportFlg) Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                ' The form's own JV-Link control is the source OddsImportChoiceM reads the odds
                ' from.
                MyJVLink = AxJVLink1

                'オッズテーブル初期化
                ExpTableInitializeChoiceM(MyOddsKind)

                'オッズの取得
                NoOddsFlg = False
                ' Runs only after the odds-table set-up for MyOddsKind. DataDraw later reads the
                ' OddsQw table from HTExpectation.MDB.
                OddsImportChoiceM(MyJVLink, NowRace, NowYear, NowMonth, NowDay, NowTrna, NowRaceNo, NoOddsFlg)

                ' Without odds the list stays empty and Label4 keeps the message.
                If NoOddsFlg Then
                    Label4.Text = "該当するオッズデータがありません"
                    OddsImportFlg = True
                    NoOddsFlg = False
                    Button1.Enabled = True
                    ' Returning here skips Prob1stM and DataDraw, so the list shows no rows.
                    Exit Sub
                Else
                    ' Now becomes text in the current culture's date and time format.
                    OddsGetTime = Now
                    Label3.Text = OddsGetTime
                    OddsImportFlg = True
                    Label4.Text = ""
                    MyExplainText.Text = ""
                End If

            End If

            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' Must come before DataDraw, which computes every hit rate from Prob1st through
            ' Prob2ndM.
            Prob1stM()

            DataDraw()

        Catch ex As Exception
            ' Any error in layout, import or drawing stops Load with a message, and the form is
            ' still shown.
            MessageBox.Show(ex.Message, "ProbExpQw_Load Error")
        End Try

    End Sub
    ''' <summary>
    ''' Builds one list row per OddsQw ticket. It derives the hit rate and expected value from
    ''' Prob1st and the stored odds, then grades the pair from ExpIndexMain.
    ''' </summary>
    Private Sub DataDraw()
        Dim Cn As OleDb.OleDbConnection = Nothing
        ' A separate connection, because ExpIndexMain is read while the OddsQw reader on Cn is
        ' still open.
        Dim Cn2 As OleDb.OleDbConnection = Nothing
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim Dr2 As OleDb.OleDbDataReader = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim TmpStr As String
            Dim StrLWAG As String
            Dim StrYosou As String

            Cn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim Cm As OleDb.OleDbCommand
            Cn2 = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim Cm2 As OleDb.OleDbCommand

            Dim Sql As String
            Dim Sql2 As String

            Dim TanExp1 As Single
            Dim Tan1st As Integer
            Dim Tan2nd As Integer
            Dim ExactaExp As Single

            ListBox1.Items.Clear()

            ' The header spacing matches the padded column widths in each row.
            TmpStr = Space(1) & "馬単" & Space(4) & "オッズ" & Space(5) & "的中率" & Space(5) & "期待値" & Space(6) & "お勧め度"

            ListBox1.Items.AddRange(New Object() {TmpStr})
            TmpStr = ""
            Sql = "SELECT * From OddsQw;"
            Cm = Cn.CreateCommand()
            Cm.CommandText = Sql

            Cn.Open()
            Dr = Cm.ExecuteReader

            While Dr.Read

                TmpStr = ""
                ' TicketQw holds the two horse numbers as two characters each.
                Tan1st = CType(Mid(Dr("TicketQw"), 1, 2), Integer)
                ' Order matters here: with 0.3 and 0.2 the ticket 1-2 gets 0.3 × 0.2/0.7 = 0.0857,
                ' but 2-1 gets 0.2 × 0.3/0.8 = 0.075, so each direction is its own row.
                Tan2nd = CType(Mid(Dr("TicketQw"), 3, 2), Integer)

                StrLWAG = (Mid(Dr("TicketQw"), 1, 2)).PadLeft(2, " "c) & "-" & (Mid(Dr("TicketQw"), 3, 2)).PadLeft(2, " "c)
                ' An exacta hits when the first horse wins and the second comes second. With 0.3
                ' and 0.2: 0.3 × 0.2/0.7 = 0.0857, shown as 8.57%.
                ExactaExp = Prob2ndM(Tan1st, Tan2nd) * 100

                ' Odds are stored as ten times their value, so OddsQw 170 at 8.57% gives 1.46.
                TanExp1 = (ExactaExp / 100) * Dr("OddsQw") / 10

                ' Ticket padded to 4, odds to 7 with one decimal, hit rate to 5 with two decimals
                ' plus "%", and expected value to 5. Above 1.00, the estimated return exceeds the
                ' stake.
                TmpStr = Space(2) & StrLWAG.PadLeft(4, " "c) & Space(1) & (Format(Dr("OddsQw") / 10, "###0.0")).PadLeft(7, " "c) & Space(4) & _
                        (Format(ExactaExp, "#0.00")).PadLeft(5, " "c) & "%" & Space(5) & _
                        (Format(TanExp1, "#0.00")).PadLeft(5, " "c)

                '期待指数を求める
                Sql2 = "SELECT * From ExpIndexMain;"
                Cm2 = Cn2.CreateCommand()
                Cm2.CommandText = Sql2
                ' Reset for each ticket. A horse with no matching row stays at 0, so the average
                ' is at most half the other horse's value.
                Dim Hyoji1 As Single = 0
                Dim Hyoji2 As Single = 0
                ' Opened and closed once per ticket, with a full scan of ExpIndexMain each time.
                Cn2.Open()
                Dr2 = Cm2.ExecuteReader
                While Dr2.Read
                    If ((Dr("RACE") = Dr2("Race")) And (Tan1st = Dr2("HNO"))) Then
                        ' The first horse is graded from ExpIndexWin through ExpInexValueWinM,
                        ' whereas on the quinella screen both horses use ExpIndex.
                        Hyoji1 = ExpInexValueWinM(KAISHUUSISUU(Dr2("ExpIndexWin")), NowDGJ)
                    ElseIf ((Dr("RACE") = Dr2("Race")) And (Tan2nd = Dr2("HNO"))) Then
                        ' Because of ElseIf, a row that already matched the first horse never sets
                        ' Hyoji2. A later matching row overwrites an earlier one.
                        Hyoji2 = ExpInexValueM(KAISHUUSISUU(Dr2("ExpIndex")), NowDGJ)
                    End If
                End While
                Dr2.Close()
                Cn2.Close()

                ' As on the trifecta screen, the first horse is graded by its win index and the
                ' second by its place index, and the average gives the stars.
                If (Hyoji1 + Hyoji2) / 2 >= 130 Then
                    ' Five stars start at 130 here, against 140 on the quinella screen: 140 and
                    ' 120 average 130, which gives five.
                    StrYosou = "★★★★★"
                ElseIf (Hyoji1 + Hyoji2) / 2 >= 110 Then
                    StrYosou = "★★★★"
                ElseIf (Hyoji1 + Hyoji2) / 2 >= 90 Then
                    StrYosou = "★★★"
                ElseIf (Hyoji1 + Hyoji2) / 2 >= 75 Then
                    StrYosou = "★★"
                Else : StrYosou = "★"
                End If

                ' The stars follow the expected-value column after seven spaces.
                TmpStr = TmpStr & Space(7) & StrYosou

                ListBox1.Items.AddRange(New Object() {TmpStr})

            End While

            Dr.Close()

            Cn.Close()

            TmpStr = ""
            ' Adds a blank row after the last ticket.
            ListBox1.Items.AddRange(New Object() {TmpStr})

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpQw - DataDraw Error")
            ' Readers are closed before their connections; the normal path closes them above.
            If Dr2 IsNot Nothing Then Dr2.Close()
            If Dr IsNot Nothing Then Dr.Close()
            If Cn2 IsNot Nothing Then Cn2.Close()
            If Cn IsNot Nothing Then Cn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Reads ResultMain into Prob1st. A horse number above 28 raises an error that the Catch
    ''' reports, and the remaining rows are then not read.
    ''' </summary>
    Private Sub Prob1stM()
        Try
            Dim Cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim Cm As OleDb.OleDbCommand
            Dim Dr As OleDb.OleDbDataReader
            Dim Sql As String

            Sql = "SELECT * From ResultMain;"
            Cm = Cn.CreateCommand()
            Cm.CommandText = Sql

            Cn.Open()
            Dr = Cm.ExecuteReader

            While Dr.Read
                ' Probability is stored as a percentage and kept here as a fraction.
                Prob1st(CType(Dr("HNO"), Integer)) = Dr("Probability") / 100
            End While

            Dr.Close()
            Cn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpQw - Prob1stM Error")
        End Try

    End Sub
    ''' <summary>
    ''' The Single horse numbers are converted to Integer to index Prob1st. Dividing by 1 minus the
    ''' winner's chance rescales the rest of the field: 0.4 and 0.3 give 0.4 × 0.3/0.6 = 0.2.
    ''' </summary>
    Private Function Prob2ndM(ByVal P1HNO As Single, ByVal P2HNO As Single) As Single

        Try
            ' Chance that P1HNO wins and P2HNO comes second.
            Prob2ndM = Prob1st(P1HNO) * Prob1st(P2HNO) * (1 / (1 - Prob1st(P1HNO)))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpQw - Prob2ndM Error")
        End Try

    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'フォームを閉じる
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Each click opens a new, independent OddsFormQW window beside this one.
        Dim Form1 As New OddsFormQW

        Form1.Show()

    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Dim objExp As Object

        Try
            ' Starts Internet Explorer through late-bound COM automation and opens the help page.
            ' Failures are shown using Err.Description.
            objExp = CreateObject("InternetExplorer.application", "")
            objExp.Visible = True
            objExp.Navigate("http://www.helpdesk.example/manual/HTWindows/W23.html")
        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub
End Class
