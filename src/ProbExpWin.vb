' Shows a fixed-size window with three list boxes of win, place and bracket-quinella odds, each
' row with an estimated hit rate, an expected return and a one-to-five star rating. On load the
' form calls ExpTableInitializeChoiceM and OddsImportChoiceM to prepare and import odds for the
' race held in the Now* globals. It then runs PlaceProbM and DataDraw, in that order. PlaceProbM
' reads win probabilities and bracket numbers from ResultMain in HTExpectation.MDB and fills the
' per-horse arrays. DataDraw joins ResultMain with the OddsWin2, OddsPl, OddsBq and ExpIndexMain
' tables, using those arrays for the place and bracket figures.
Imports System.Data.OleDb
Imports ADODB

Public Class ProbExpWin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Client width and height in pixels, set once in ProbExpWin_Load; every control position below
    ''' is derived from these two values.
    ''' </summary>
    Dim MyFormSizeX As Integer
    Dim MyFormSizeY As Integer
    ''' <summary>
    ''' Each horse's probability of finishing in the top three, indexed directly by horse number
    ''' (index 0 is unused because the loops start at 1). PlaceProbM fills it and DataDraw reads it
    ''' for the place list, so a horse number above 28 throws an index error.
    ''' </summary>
    Dim PlaceProb(28) As Single

    ''' <summary>
    ''' Expected to be set by OddsImportChoiceM when no odds exist for the race; the load handler
    ''' resets it to False before the call and checks it afterwards.
    ''' </summary>
    Dim NoOddsFlg As Boolean
    ''' <summary>
    ''' Text of the time the odds were imported; it is still empty when Label3 is first assigned,
    ''' and is set only after a successful import.
    ''' </summary>
    Dim OddsGetTime As String

    ''' <summary>
    ''' Set to False at the start of load, so the import block always runs once per opening of the
    ''' window.
    ''' </summary>
    Dim OddsImportFlg As Boolean
    Dim MyJVLink As AxJVDTLabLib.AxJVLink

    ''' <summary>
    ''' Harville-style probabilities of finishing second and third, and the win probability as a
    ''' fraction (ResultMain's percentage divided by 100), all indexed by horse number.
    ''' </summary>
    Dim Prob2nd(28) As Single
    Dim Prob3rd(28) As Single
    Dim Prob1st(28) As Single
    ''' <summary>
    ''' Bracket (waku) number of each horse, indexed by horse number; the bracket-quinella pass uses
    ''' it to find which horse pairs belong to a ticket.
    ''' </summary>
    Dim MyBNO(28) As Integer

    ''' <summary>
    ''' Shared scratch buffer for the line currently being built for a list box; it is reset to
    ''' empty after each use.
    ''' </summary>
    Dim ListItem As String

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub ProbExpWin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim j As Integer
        Try
            OddsImportFlg = False
            Cursor.Current = Cursors.WaitCursor
            ' Lets pending window messages run so the wait cursor and form appear before the slow
            ' odds import starts.
            Application.DoEvents()

            MyFormSizeX = 792   'フォームのサイズ指定
            MyFormSizeY = 566   'フォームのサイズ指定
            Me.ClientSize = New System.Drawing.Size(MyFormSizeX, MyFormSizeY) 'フォームのサイズ指定
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle    'フォームの表示形式指定
            ' Places the form's left edge 792 pixels before MyWindowWidth, which puts the
            ' 792-pixel client area against that right edge (border width aside).
            Me.Location = New System.Drawing.Point(MyWindowWidth - 792, 45)
            Me.Refresh()

            Label1.AutoSize = True
            Label1.Size = New System.Drawing.Size(390, 16)  'サイズ指定
            Label1.Location = New System.Drawing.Point(10, 4)    'フォーム上の位置指定
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' Characters 11–12 of NowRace are shown as the race number before the "R" suffix.
            Label1.Text = "オッズ・的中率・期待値（単複枠連）  " & NowYear & "-" & CStr(NowMonth) & "-" & CStr(NowDay) & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R "
            Label1.Refresh()

            Label2.AutoSize = False
            Label2.Size = New System.Drawing.Size(600, 48)  'サイズ指定
            ' Anchored 80 pixels above the bottom of the client area, so the note sits below the
            ' three lists, which stop 120 pixels short of the bottom.
            Label2.Location = New System.Drawing.Point(5, MyFormSizeY - 80)    'フォーム上の位置指定
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label2.Text = "※お勧め度の★が４つ以上の馬券をお勧めします。" & ControlChars.CrLf & "  お勧め度は過去の統計的検証結果(単複別)から推測したデータです。的中率、期待値は推定値です。"
            Label3.AutoSize = True
            Label3.Size = New System.Drawing.Size(70, 16)  'サイズ指定
            Label3.Location = New System.Drawing.Point(MyFormSizeX - 120, 24)    'フォーム上の位置指定
            Label3.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = OddsGetTime

            Label4.AutoSize = True
            Label4.Location = New System.Drawing.Point(MyFormSizeX - 180, MyFormSizeY - 60)    'フォーム上の位置指定
            Label4.Name = "Label17"
            Label4.Size = New System.Drawing.Size(100, 11)
            Label4.Text = "オッズ読込み中！"
            MyExplainText.Text = "Reading Odds Data！"

            Button1.Location = New System.Drawing.Point(MyFormSizeX - 74, MyFormSizeY - 32)
            Button1.Size = New System.Drawing.Size(66, 24)
            Button1.Text = "閉じる"

            Button2.Location = New System.Drawing.Point(10, MyFormSizeY - 32)
            Button2.Size = New System.Drawing.Size(80, 24)
            Button2.Text = "色わけ表示"

            'リストボックスの設定
            ListBox1.Location = New System.Drawing.Point(6, 40)
            ListBox1.Name = "ListBox1"
            ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.None
            ' The three lists share the same height and sit side by side, each 256 pixels wide
            ' with a 6-pixel gap.
            ListBox1.Size = New System.Drawing.Size(256, MyFormSizeY - 120)     '幅・高さ
            ListBox2.Location = New System.Drawing.Point(268, 40)
            ListBox2.Name = "ListBox2"
            ListBox2.SelectionMode = System.Windows.Forms.SelectionMode.None
            ListBox2.Size = New System.Drawing.Size(256, MyFormSizeY - 120)     '幅・高さ
            ListBox3.Location = New System.Drawing.Point(530, 40)
            ListBox3.Name = "ListBox3"
            ListBox3.SelectionMode = System.Windows.Forms.SelectionMode.None
            ListBox3.Size = New System.Drawing.Size(256, MyFormSizeY - 120)     '幅・高さ

            ListBox1.Items.Clear()
            ListBox2.Items.Clear()
            ListBox3.Items.Clear()

            ' Header row; the Space counts match the PadLeft widths used in DataDraw, so the data
            ' columns line up under these headings.
            ListItem = Space(1) & "単勝" & Space(3) & "オッズ" & Space(3) & "的中率" & Space(2) & "期待値" & Space(2) & "お勧め度"
            Me.ListBox1.Items.AddRange(New Object() {ListItem})
            ListItem = ""

            ListItem = Space(1) & "複勝" & Space(3) & "オッズ" & Space(3) & "的中率" & Space(2) & "期待値" & Space(2) & "お勧め度"
            Me.ListBox2.Items.AddRange(New Object() {ListItem})
            ListItem = ""

            ' Bracket quinella is shown only for fields of more than eight horses; DataDraw uses
            ' the same test, so the hidden list is never filled.
            If NowHnum > 8 Then
                ListItem = Space(1) & "枠連" & Space(3) & "オッズ" & Space(3) & "的中率" & Space(2) & "期待値" & Space(2) & "お勧め度"
                Me.ListBox3.Items.AddRange(New Object() {ListItem})
                ListItem = ""
            Else
                ListBox3.Hide()
            End If
            Me.Refresh()
            Application.DoEvents()

            MyJVLink = AxJVLink1
            If OddsImportFlg = False Then
                Cursor.Current = Cursors.WaitCursor
                ' The order matters: the expectation tables are initialised for MyOddsKind, then
                ' the odds are imported, then PlaceProbM must fill the probability arrays before
                ' DataDraw reads them.
                ExpTableInitializeChoiceM(MyOddsKind)
                NoOddsFlg = False
                OddsImportChoiceM(MyJVLink, NowRace, NowYear, NowMonth, NowDay, NowTrna, NowRaceNo, NoOddsFlg)
                If NoOddsFlg = True Then
                    Label4.Text = "該当するオッズデータがありません"
                    OddsImportFlg = True
                    NoOddsFlg = False
                    Button1.Enabled = True
                    ' With no odds, the jump skips the status reset below, so Label4 keeps its "no
                    ' data" message and the status text stays on the reading message.
                    GoTo Exit1
                Else

                    ' Now is converted to a string using the current culture's date format.
                    OddsGetTime = Now
                    Label3.Text = OddsGetTime

                    OddsImportFlg = True
                    PlaceProbM()
                    DataDraw()
                End If
            End If
            Label4.Text = ""
            MyExplainText.Text = "Ready！"
Exit1:
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWin_Load Error")
        End Try
    End Sub

    Private Sub DataDraw()
        ' Three separate connections to the same database file are needed because up to three
        ' readers are open at once: ResultMain outermost, then the odds table, then ExpIndexMain.
        Dim OleDbConnection1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
        Dim OleDbConnection2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
        Dim OleDbConnection3 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim PlWin As Single
            Dim tansyou As Single
            Dim HnoOdds As String
            Dim HnoOdds2 As String
            Dim i As Integer
            Dim j As Integer
            Dim dgj As Integer
            Dim ProbMarksDisp As String
            Dim Probability As Single
            Dim Expectation As Single
            Dim OleDbCommand1 As OleDb.OleDbCommand
            Dim OleDbCommand2 As OleDb.OleDbCommand
            Dim OleDbCommand3 As OleDb.OleDbCommand
            Dim sqlstr1 As String
            Dim sqlstr2 As String
            Dim sqlstr3 As String
            Dim OleDbDataReader1 As OleDb.OleDbDataReader
            Dim OleDbDataReader2 As OleDb.OleDbDataReader
            Dim OleDbDataReader3 As OleDb.OleDbDataReader

            sqlstr1 = "SELECT * From ResultMain;"
            OleDbCommand1 = OleDbConnection1.CreateCommand
            OleDbCommand1.CommandText = sqlstr1
            OleDbConnection1.Open()
            OleDbDataReader1 = OleDbCommand1.ExecuteReader()
            ' Rows come out in ResultMain's order, as there is no ORDER BY. For each horse, the
            ' whole OddsWin2 table and then the whole OddsPl table are scanned, and connection 2
            ' is reopened each time.
            Do While OleDbDataReader1.Read()
                ListItem = ""

                sqlstr2 = "SELECT * From OddsWin2;"
                OleDbCommand2 = OleDbConnection2.CreateCommand
                OleDbCommand2.CommandText = sqlstr2
                OleDbConnection2.Open()
                OleDbDataReader2 = OleDbCommand2.ExecuteReader()

                Do While OleDbDataReader2.Read()
                    ' A row matches when the race key and horse number agree; the comparison uses
                    ' late-bound Object equality.
                    If OleDbDataReader1("RACE") = OleDbDataReader2("RACE") And OleDbDataReader1("HNO") = OleDbDataReader2("HnoOdds") Then
                        HnoOdds = OleDbDataReader2("HnoOdds").ToString
                        Probability = OleDbDataReader1("Probability")
                        Expectation = OleDbDataReader1("Expectation")
                        ' Odds are stored as ten times their value, so 35 becomes 3.5. The win
                        ' rate and expected value are taken from ResultMain as they stand, not
                        ' recomputed.
                        PlWin = OleDbDataReader2("OddsWin") / 10

                        ListItem = Space(0) & HnoOdds.PadLeft(4, " "c) & Space(4) & Format(PlWin, "##0.0").PadLeft(5, " "c) & Space(4) & Format(Probability, "#0.0").PadLeft(4, " "c) & "%" & Space(3) & Format(Expectation, "#0.00").PadLeft(5, " "c)
                        sqlstr3 = "SELECT * From ExpIndexMain;"
                        OleDbCommand3 = OleDbConnection3.CreateCommand
                        OleDbCommand3.CommandText = sqlstr3
                        OleDbConnection3.Open()
                        OleDbDataReader3 = OleDbCommand3.ExecuteReader()
                        ' Every ExpIndexMain row for this race and horse appends its own star
                        ' group; when no row matches, the line gets no rating.
                        Do While OleDbDataReader3.Read()
                            If OleDbDataReader1("RACE") = OleDbDataReader3("Race") And OleDbDataReader1("HNO") = OleDbDataReader3("HNO") Then
                                ' ExpInexValueWinM is called again in each branch, so the tier
                                ' relies on it returning the same value for the same inputs. For
                                ' example, a value of 125 fails the first test, passes the second
                                ' and gets four stars.
                                If ExpInexValueWinM(KAISHUUSISUU(OleDbDataReader3("ExpIndexWin")), OleDbDataReader1("DGJ")) >= 150 Then
                                    ProbMarksDisp = "★★★★★"
                                ElseIf ExpInexValueWinM(KAISHUUSISUU(OleDbDataReader3("ExpIndexWin")), OleDbDataReader1("DGJ")) >= 120 Then
                                    ProbMarksDisp = "★★★★"
                                ElseIf ExpInexValueWinM(KAISHUUSISUU(OleDbDataReader3("ExpIndexWin")), OleDbDataReader1("DGJ")) >= 100 Then
                                    ProbMarksDisp = "★★★"
                                ElseIf ExpInexValueWinM(KAISHUUSISUU(OleDbDataReader3("ExpIndexWin")), OleDbDataReader1("DGJ")) >= 80 Then
                                    ProbMarksDisp = "★★"
                                Else
                                    ProbMarksDisp = "★"
                                End If
                                ListItem = ListItem & Space(3) & ProbMarksDisp
                            End If
                        Loop
                        OleDbDataReader3.Close()
                        OleDbConnection3.Close()

                        Me.ListBox1.Items.AddRange(New Object() {ListItem})

                        ListBox1.Refresh()
                    End If

                Loop
                OleDbDataReader2.Close()
                OleDbConnection2.Close()

                sqlstr2 = "SELECT * From OddsPl;"
                OleDbCommand2 = OleDbConnection2.CreateCommand
                OleDbCommand2.CommandText = sqlstr2
                OleDbConnection2.Open()
                OleDbDataReader2 = OleDbCommand2.ExecuteReader()

                Do While OleDbDataReader2.Read()
                    If OleDbDataReader1("RACE") = OleDbDataReader2("RACE") And OleDbDataReader1("HNO") = CInt(OleDbDataReader2("TicketPl")) Then
                        HnoOdds = CInt(OleDbDataReader2("TicketPl")).ToString

                        ' Place probability as a percentage, computed from the Harville sum in
                        ' PlaceProbM rather than read from the database.
                        tansyou = PlaceProb(OleDbDataReader1("HNO")) * 100
                        ' The expected value uses the lower bound of the place-odds range. For
                        ' example, a place probability of 0.6 with OddsPlMin 15 (1.5) gives 0.6 ×
                        ' 1.5 = 0.90.
                        PlWin = tansyou / 100 * (OleDbDataReader2("OddsPlMin") / 10)
                        HnoOdds2 = Format(OleDbDataReader2("OddsPlMin") / 10, "##0.0").PadLeft(5, " "c) & "-" & Format(OleDbDataReader2("OddsPlMax") / 10, "##0.0").PadLeft(5, " "c)

                        ListItem = Space(0) & HnoOdds.PadLeft(4, " "c) & Space(1) & HnoOdds2 & Space(2) & Format(tansyou, "#0.0").PadLeft(4, " "c) & "%" & Space(2) & Format(PlWin, "#0.00").PadLeft(5, " "c)

                        sqlstr3 = "SELECT * From ExpIndexMain;"
                        OleDbCommand3 = OleDbConnection3.CreateCommand
                        OleDbCommand3.CommandText = sqlstr3
                        OleDbConnection3.Open()
                        OleDbDataReader3 = OleDbCommand3.ExecuteReader()
                        Do While OleDbDataReader3.Read()
                            If OleDbDataReader1("RACE") = OleDbDataReader3("RAce") And OleDbDataReader1("HNO") = OleDbDataReader3("HNO") Then
                                ' Place ratings use ExpIndex and ExpInexValueM instead of the
                                ' win-specific column and function, with the same 150/120/100/80
                                ' cut-offs.
                                If ExpInexValueM(KAISHUUSISUU(OleDbDataReader3("ExpIndex")), OleDbDataReader1("DGJ")) >= 150 Then
                                    ProbMarksDisp = "★★★★★"
                                ElseIf ExpInexValueM(KAISHUUSISUU(OleDbDataReader3("ExpIndex")), OleDbDataReader1("DGJ")) >= 120 Then
                                    ProbMarksDisp = "★★★★"
                                ElseIf ExpInexValueM(KAISHUUSISUU(OleDbDataReader3("ExpIndex")), OleDbDataReader1("DGJ")) >= 100 Then
                                    ProbMarksDisp = "★★★"
                                ElseIf ExpInexValueM(KAISHUUSISUU(OleDbDataReader3("ExpIndex")), OleDbDataReader1("DGJ")) >= 80 Then
                                    ProbMarksDisp = "★★"
                                Else
                                    ProbMarksDisp = "★"
                                End If
                                ListItem = ListItem & Space(3) & ProbMarksDisp
                            End If
                        Loop
                        OleDbDataReader3.Close()
                        OleDbConnection3.Close()

                        Me.ListBox2.Items.AddRange(New Object() {ListItem})

                        ListBox2.Refresh()
                    End If

                Loop
                OleDbDataReader2.Close()
                OleDbConnection2.Close()
            Loop
            OleDbDataReader1.Close()
            OleDbConnection1.Close()

            ' Bracket quinella rows are built after the per-horse pass, once per OddsBq row, and
            ' only when ListBox3 is visible.
            If NowHnum > 8 Then
                ListItem = ""
                sqlstr2 = "SELECT * From OddsBq;"
                OleDbCommand2 = OleDbConnection2.CreateCommand
                OleDbCommand2.CommandText = sqlstr2
                OleDbConnection2.Open()
                OleDbDataReader2 = OleDbCommand2.ExecuteReader()

                Do While OleDbDataReader2.Read()

                    Probability = 0
                    ' Declared with an initializer inside the loop, so RankSum and count restart
                    ' at zero for every ticket.
                    Dim RankSum As Integer = 0
                    Dim count As Integer = 0
                    ' The first two characters of TicketBq are the two bracket digits; for
                    ' example, "36" is displayed as "3-6".
                    HnoOdds = Mid(OleDbDataReader2("TicketBq"), 1, 1) & "-" & Mid(OleDbDataReader2("TicketBq"), 2, 1)

                    For i = 1 To NowHnum
                        ' Only pairs with i < j are visited, and the ticket's first digit must
                        ' match horse i's bracket and its second digit horse j's. A ticket whose
                        ' brackets hold no such pair keeps a probability of 0 and a single star.
                        For j = i + 1 To NowHnum

                            If CInt(Mid(OleDbDataReader2("TicketBq"), 1, 1)) = MyBNO(i) And CInt(Mid(OleDbDataReader2("TicketBq"), 2, 1)) = MyBNO(j) Then

                                HnoOdds = Mid(OleDbDataReader2("TicketBq"), 1, 1) & "-" & Mid(OleDbDataReader2("TicketBq"), 2, 1)
                                ' Adds P(i wins, j second) + P(j wins, i second) for the pair, as
                                ' a percentage. With pi = 0.3 and pj = 0.2 that is 0.06/0.7 +
                                ' 0.06/0.8 ≈ 0.1607, so 16.1 is added.
                                Probability = Probability + (Prob1st(i) * Prob1st(j) * (1 / (1 - Prob1st(i))) + Prob1st(i) * (1 / (1 - Prob1st(j))) * Prob1st(j)) * 100


                                sqlstr3 = "SELECT * From ExpIndexMain;"
                                OleDbCommand3 = OleDbConnection3.CreateCommand
                                OleDbCommand3.CommandText = sqlstr3
                                OleDbConnection3.Open()
                                OleDbDataReader3 = OleDbCommand3.ExecuteReader()
                                Do While OleDbDataReader3.Read()

                                    If OleDbDataReader2("RACE") = OleDbDataReader3("Race") And i = OleDbDataReader3("HNO") Then
                                        ' Ratings for both horses of every matching pair are
                                        ' pooled using the race-wide NowDGJ, unlike the per-row
                                        ' DGJ used in the win and place lists.
                                        RankSum = RankSum + ExpInexValueM(KAISHUUSISUU(OleDbDataReader3("ExpIndex")), NowDGJ)
                                        count = count + 1
                                    End If
                                    If OleDbDataReader2("RACE") = OleDbDataReader3("Race") And j = OleDbDataReader3("HNO") Then
                                        RankSum = RankSum + ExpInexValueM(KAISHUUSISUU(OleDbDataReader3("ExpIndex")), NowDGJ)
                                        count = count + 1
                                    End If

                                Loop
                                OleDbDataReader3.Close()
                                OleDbConnection3.Close()
                            End If
                        Next
                    Next
                    ' The `/` result is a Double that is rounded back to Integer. For example, 125
                    ' + 126 over 2 gives 125.5, which rounds to an even 126.
                    If count > 0 Then RankSum = RankSum / count

                    Dim BqStars As String
                    ' Bracket cut-offs (130/100/90/75) are lower than the 150/120/100/80 used for
                    ' win and place.
                    If RankSum >= 130 Then
                        BqStars = "★★★★★"
                    ElseIf RankSum >= 100 Then
                        BqStars = "★★★★"
                    ElseIf RankSum >= 90 Then
                        BqStars = "★★★"
                    ElseIf RankSum >= 75 Then
                        BqStars = "★★"
                    Else
                        BqStars = "★"
                    End If


                    ' Expected return is the probability fraction times the decimal odds. For
                    ' example, 16.1% with OddsBq 85 gives 0.161 × 8.5 ≈ 1.37.
                    Expectation = (Probability / 100) * (OleDbDataReader2("OddsBq") / 10)
                    ListItem = Space(1) & HnoOdds.PadLeft(4, " "c) & Space(3) & Format(OleDbDataReader2("OddsBq") / 10, "##0.0").PadLeft(6, " "c) & Space(3) & Format(Probability, "#0.0").PadLeft(4, " "c) & "%" & Space(3) & Format(Expectation, "#0.00").PadLeft(5, " "c)
                    ListItem = ListItem & Space(3) & BqStars
                    Me.ListBox3.Items.AddRange(New Object() {ListItem})
                    ListBox3.Refresh()
                Loop
                OleDbDataReader2.Close()
                OleDbConnection2.Close()
            End If
            ListItem = ""
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWin - DataDraw Error")
        Finally
            ' Closing here runs on both success and failure; closing a connection that is already
            ' closed is allowed and raises no error.
            OleDbConnection3.Close()
            OleDbConnection2.Close()
            OleDbConnection1.Close()
        End Try
    End Sub

    Private Sub PlaceProbM()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim TextBox1 As String
        Dim OleDbConnection1 As OleDb.OleDbConnection
        Dim OleDbCommand1 As OleDb.OleDbCommand
        Dim sqlstr1 As String
        Dim OleDbDataReader1 As OleDb.OleDbDataReader
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim WinProbTotal As Single
        Try
            OleDbConnection1 = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            sqlstr1 = "SELECT * From ResultMain;"
            OleDbCommand1 = OleDbConnection1.CreateCommand

            OleDbCommand1.CommandText = sqlstr1
            OleDbConnection1.Open()
            OleDbDataReader1 = OleDbCommand1.ExecuteReader()

            ' Each ResultMain row gives one horse's win probability as a percentage, which is
            ' stored as a fraction, and its bracket number.
            Do While OleDbDataReader1.Read()
                Prob1st(OleDbDataReader1("HNO")) = OleDbDataReader1("Probability") / 100
                MyBNO(OleDbDataReader1("HNO")) = OleDbDataReader1("BNO")
            Loop
            OleDbDataReader1.Close()
            OleDbConnection1.Close()


            ' Second-place probability by the Harville model: the sum over each other winner k of
            ' P(k) × P(i)/(1 − P(k)). With P(i) = 0.3 and P(k) = 0.2, that term is 0.06/0.8 =
            ' 0.075.
            For i1 = 1 To NowHnum
                Prob2nd(i1) = 0
                For i2 = 1 To NowHnum
                    If i1 <> i2 Then
                        Prob2nd(i1) = Prob2nd(i1) + (Prob1st(i1) * Prob1st(i2) / (1 - Prob1st(i2)))
                    End If
                Next
            Next

            ' Third-place probability sums HitProbM over every ordered pair of two other horses
            ' finishing first and second, so for n horses each entry adds (n−1)(n−2) terms.
            For i1 = 1 To NowHnum
                Prob3rd(i1) = 0
                For i2 = 1 To NowHnum
                    For i3 = 1 To NowHnum
                        If i1 <> i2 And i1 <> i3 And i2 <> i3 Then
                            Prob3rd(i1) = Prob3rd(i1) + (HitProbM(Prob1st(i2), Prob1st(i3), Prob1st(i1)))
                        End If
                    Next
                Next
            Next

            WinProbTotal = 0
            For i = 1 To NowHnum
                ' Top-three probability is the sum of the three mutually exclusive finishing
                ' positions.
                PlaceProb(i) = Prob1st(i) + Prob2nd(i) + Prob3rd(i)
                WinProbTotal = WinProbTotal + PlaceProb(i)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWin - PlaceProbM Error")
        End Try
    End Sub
    ''' <summary>
    ''' Probability that the horse given as Prob1 wins, Prob2 runs second and Prob3 runs third.
    ''' PlaceProbM passes the target horse last, so this returns its chance of exactly third place.
    ''' </summary>
    Private Function HitProbM(ByVal Prob1 As Single, ByVal Prob2 As Single, ByVal Prob3 As Single) As Single
        '３着内に入る確率
        Dim P1 As Single
        Dim P2 As Single
        Dim P3 As Single

        Try
            P1 = Prob1
            P2 = Prob2
            P3 = Prob3

            ' Each later runner's chance is rescaled by the probability mass left once the earlier
            ' finishers are removed. For example, 0.3, 0.2 and 0.1 give 0.3 × (0.2/0.7) ×
            ' (0.1/0.5) ≈ 0.0171. If P1 is 1, or P1 + P2 is 1, the Single division yields infinity
            ' or NaN rather than throwing.
            Prob2 = P2 * (1 / (1 - P1))
            Prob3 = P3 * (1 / (1 - P1 - P2))
            HitProbM = P1 * Prob2 * Prob3
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' A new, non-modal odds window is created on every click, so repeated clicks open several
        ' windows.
        Dim OddsFm As New OddsForm

        OddsFm.Show()

    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Try
            Dim ie As Object

            ' Late-bound COM automation starts a browser by its ProgID, shows it and opens the
            ' help page; any COM failure is reported through Err.Description.
            ie = CreateObject("InternetExplorer.application")
            ie.Visible = True
            ie.Navigate("http://www.help.example/manual/HTWindows/W23.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

End Class
