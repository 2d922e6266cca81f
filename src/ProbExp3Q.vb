' Shows trifecta-box odds, estimated hit rates, expected values and a star rating for every
' three-horse combination that contains the chosen key horse. Clicking the show button runs three
' steps in this order. OddsImport3QM reads live odds records through the AxJVLink1 control into
' MyOdds3Q. Prob1stM loads each horse's win probability into Prob1st. DataDraw then combines both
' arrays with per-horse indexes from the database and fills ListBox1. MyJikuNo is set from the
' combo box before the import, because both the import and the drawing keep only combinations that
' contain it.
Option Strict Off
Option Explicit On
Public Class ProbExp3Q

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加してください。

    End Sub

    ''' <summary>
    ''' Client size of this form; the height follows the shared MyWindowHeight, so every control
    ''' below that is placed from the bottom moves with it.
    ''' </summary>
    Private MyFormSizeX As Integer
    Private MyFormSizeY As Integer
    ''' <summary>
    ''' Win probability per horse number, in percent (e.g. 25 means 25%), filled by Prob1stM and
    ''' indexed directly by the HNO column.
    ''' </summary>
    Private Prob1st(28) As Single
    ''' <summary>
    ''' Set by OddsImport3QM when no odds could be opened or read, so Button3_Click stops before
    ''' drawing.
    ''' </summary>
    Private NoOddsFlg As Boolean
    Private OddsGetTime As String
    Private OddsImportFlg As Boolean
    ''' <summary>
    ''' Odds per combination indexed by ascending horse numbers (I &lt; J &lt; K). Combinations
    ''' without the key horse and entries with no numeric odds keep whatever value they held before.
    ''' </summary>
    Private MyOdds3Q(28, 28, 28) As Single
    Private MyJikuNo As Integer

    Private Sub ProbExp3Q_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim n As Integer
        Try

            Cursor.Current = Cursors.WaitCursor

            MyFormSizeX = 400
            ' The form's height tracks the main window height, less 120 pixels, and it is pinned
            ' near that window's right edge.
            MyFormSizeY = MyWindowHeight - 120
            Me.ClientSize = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Location = New System.Drawing.Point(MyWindowWidth - 408, 45)
            Me.Refresh()

            Label1.AutoSize = True
            Label1.Size = New System.Drawing.Size(390, 16)
            Label1.Location = New System.Drawing.Point(10, 4)
            ' The help label's designer place (740, 5) lies outside this 400-pixel-wide form.
            Label17.Location = New System.Drawing.Point(MyFormSizeX - 45, 5)
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' The title takes two characters from position 11 of NowRace as the race number shown
            ' before "R".
            Label1.Text = "オッズ・的中率・期待値（３連複）   " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R "
            Label1.Refresh()

            Label2.AutoSize = False
            Label2.Size = New System.Drawing.Size(390, 48)
            Label2.Location = New System.Drawing.Point(5, MyFormSizeY - 80)
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label2.Text = "※お勧め度の★が４つ以上の馬券をお勧めします。" & vbCrLf & "お勧め度は過去の統計的検証結果から推測したデータです。的中率、期待値は推定値です。"

            Label3.AutoSize = True
            Label3.Size = New System.Drawing.Size(70, 16)
            Label3.Location = New System.Drawing.Point(MyFormSizeX - 120, 24)
            Label3.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' OddsGetTime is still empty at load, so this label stays blank until Button3_Click
            ' sets the fetch time.
            Label3.Text = OddsGetTime

            Label4.AutoSize = True
            Label4.Size = New System.Drawing.Size(70, 16)
            Label4.Location = New System.Drawing.Point(CInt(MyFormSizeX / 2 - 85), MyFormSizeY - 24)
            Label4.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label4.Text = "軸馬を選んで表示ボタンを押してください"

            Button1.Location = New System.Drawing.Point(MyFormSizeX - 74, MyFormSizeY - 32)
            Button1.Size = New System.Drawing.Size(66, 24)
            Button1.Text = "閉じる"

            Button2.Location = New System.Drawing.Point(10, MyFormSizeY - 32)
            Button2.Size = New System.Drawing.Size(80, 24)
            Button2.Text = "色わけ表示"

            ListBox1.Location = New System.Drawing.Point(6, 44)
            ListBox1.Name = "ListBox1"
            ListBox1.SelectionMode = SelectionMode.None
            ListBox1.Size = New System.Drawing.Size(MyFormSizeX - 12, MyFormSizeY - 124)

            Button3.Location = New System.Drawing.Point(116, 22)
            Button3.Name = "Button2"
            Button3.Size = New System.Drawing.Size(40, 20)
            Button3.TabIndex = 108
            Button3.Text = "表示"

            ComboBox1.Location = New System.Drawing.Point(50, 22)
            ComboBox1.Name = "ComboBox1"
            ComboBox1.Size = New System.Drawing.Size(60, 20)
            ComboBox1.TabIndex = 107
            ComboBox1.Text = "ComboBox1"

            Label5.AutoSize = True
            Label5.Size = New System.Drawing.Size(32, 22)
            Label5.Location = New System.Drawing.Point(10, 25)
            Label5.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label5.Text = "軸馬:"

            ' Offers horse numbers 1 through NowHnum as key-horse choices, with "1" as the default
            ' text.
            For n = 1 To NowHnum
                ComboBox1.Items.Add(n.ToString())
                ComboBox1.Text = "1"
            Next n

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExp3Q_Load Error")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the list with one line per combination that contains MyJikuNo. Each line has the
    ''' odds, the summed hit probability, the expected value (probability times odds) and a rank
    ''' from the mean expectation index of the three horses. It relies on MyOdds3Q and Prob1st
    ''' already being filled.
    ''' </summary>
    Private Sub DataDraw()
        Dim OleDbConnection1 As System.Data.OleDb.OleDbConnection
        Dim OleDbConnection2 As System.Data.OleDb.OleDbConnection
        Dim OleDbCommand1 As System.Data.OleDb.OleDbCommand
        Dim OleDbDataReader1 As System.Data.OleDb.OleDbDataReader
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim Title As String
        Dim MyProbDraw As String
        Dim IndexJ1 As Single
        Dim IndexJ2 As Single
        Dim IndexJ3 As Single
        Dim A As Integer
        Dim B As Integer
        Dim C As Integer
        Dim TanAna As Single
        Dim Odds3Q As Single
        Dim Probability As Single
        Dim MyRank As String
        Dim MyCombination As String
        Dim MySQL As String

        Try

            Cursor.Current = Cursors.WaitCursor

            OleDbConnection1 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\" & "HTExpectation.MDB")
            OleDbConnection2 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\" & "HTExpectation.MDB")

            ListBox1.Items.Clear()

            Title = Space(3) & "３連複" & Space(7) & "オッズ" & Space(6) & "的中率" & Space(6) & "期待値" & Space(6) & "お勧め度"
            ListBox1.Items.AddRange(New Object() {Title})
            MyProbDraw = ""
            ' The nested bounds enumerate every ascending trio of up to 18 horses in the same
            ' order JVDOdds3QM uses to find slots in the odds record. Trios with any horse above
            ' NowHnum are skipped.
            For I = 1 To 16
                For J = I + 1 To 17
                    For K = J + 1 To 18
                        If J <= NowHnum And I <= NowHnum And K <= NowHnum Then
                            If I = MyJikuNo Or J = MyJikuNo Or K = MyJikuNo Then
                                MyProbDraw = ""

                                A = I
                                B = J
                                C = K

                                MyCombination = I.ToString.PadLeft(2, " "c) & "-" & J.ToString.PadLeft(2, " "c) & "-" & K.ToString.PadLeft(2, " "c)
                                ' A trifecta box wins in any finishing order, so the six ordered
                                ' probabilities from HitProbM are added. The result is a
                                ' percentage for the unordered trio.
                                Probability = HitProbM(Prob1st(A), Prob1st(B), Prob1st(C)) + HitProbM(Prob1st(A), Prob1st(C), Prob1st(B)) + HitProbM(Prob1st(B), Prob1st(A), Prob1st(C)) + HitProbM(Prob1st(B), Prob1st(C), Prob1st(A)) + HitProbM(Prob1st(C), Prob1st(A), Prob1st(B)) + HitProbM(Prob1st(C), Prob1st(B), Prob1st(A))
                                ' Expected return per unit staked, e.g. a 5.00% probability at
                                ' odds 25.0 gives 0.05 × 25 = 1.25, meaning a bet pays back more
                                ' than it costs on average.
                                TanAna = (Probability / 100) * MyOdds3Q(I, J, K)
                                Odds3Q = MyOdds3Q(I, J, K)
                                MyProbDraw = Space(3) & MyCombination.PadLeft(4, " "c) & Space(4) & Format(Odds3Q, "###0.0").PadLeft(7, " "c) & Space(6) & _
                                Format(Probability, "#0.00").PadLeft(5, " "c) & "%" & Space(6) & _
                                Format(TanAna, "#0.00").PadLeft(5, " "c)

                                ' The whole ExpIndexMain table is read again for every listed
                                ' combination. The connection is opened and closed inside the
                                ' loop, so each iteration starts with a closed connection.
                                MySQL = "SELECT * From ExpIndexMain;"
                                OleDbCommand1 = OleDbConnection2.CreateCommand
                                OleDbCommand1.CommandText = MySQL
                                OleDbConnection2.Open()
                                OleDbDataReader1 = OleDbCommand1.ExecuteReader()
                                While OleDbDataReader1.Read
                                    ' Each row is matched to one of the three horses by HNO, and
                                    ' its ExpIndex is converted through KAISHUUSISUU and
                                    ' ExpInexValueM with NowDGJ.
                                    If A = OleDbDataReader1.Item("HNO") Then
                                        IndexJ1 = ExpInexValueM(KAISHUUSISUU(OleDbDataReader1.Item("ExpIndex")), NowDGJ)
                                    ElseIf B = OleDbDataReader1.Item("HNO") Then
                                        IndexJ2 = ExpInexValueM(KAISHUUSISUU(OleDbDataReader1.Item("ExpIndex")), NowDGJ)
                                    ElseIf C = OleDbDataReader1.Item("HNO") Then
                                        IndexJ3 = ExpInexValueM(KAISHUUSISUU(OleDbDataReader1.Item("ExpIndex")), NowDGJ)
                                    End If
                                End While
                                OleDbDataReader1.Close()
                                OleDbConnection2.Close()

                                ' The rank uses the mean of the three indexes, e.g. 120, 100 and
                                ' 95 average 105, which is below 110 but at least 90, giving three
                                ' stars.
                                If (IndexJ1 + IndexJ2 + IndexJ3) / 3 >= 130 Then
                                    MyRank = "★★★★★"
                                ElseIf (IndexJ1 + IndexJ2 + IndexJ3) / 3 >= 110 Then
                                    MyRank = "★★★★"
                                ElseIf (IndexJ1 + IndexJ2 + IndexJ3) / 3 >= 90 Then
                                    MyRank = "★★★"
                                ElseIf (IndexJ1 + IndexJ2 + IndexJ3) / 3 >= 75 Then
                                    MyRank = "★★"
                                Else
                                    MyRank = "★"
                                End If

                                MyProbDraw = MyProbDraw & Space(7) & MyRank
                                ListBox1.Items.AddRange(New Object() {MyProbDraw})

                            Else

                            End If
                        End If
                    Next
                Next
            Next

            ' A blank line is appended after the last combination.
            MyProbDraw = ""
            ListBox1.Items.AddRange(New Object() {MyProbDraw})

            MyProbDraw = ""

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWin - DataDraw Error")
        End Try

    End Sub

    ''' <summary>
    ''' Returns, in percent, the chance that horse 1 wins, horse 2 is second and horse 3 is third.
    ''' Each later place is treated as a win among the horses still left, with probabilities
    ''' rescaled accordingly. Example: inputs 50, 20 and 10 give 0.5 × (0.2 / 0.5) × (0.1 / 0.3) ×
    ''' 100 ≈ 6.67.
    ''' </summary>
    Private Function HitProbM(ByVal Prob1 As Single, ByVal Prob2 As Single, ByVal Prob3 As Single) As Single

        Dim A As Single
        Dim B As Single
        Dim C As Single

        Dim D As Single
        Dim E As Single
        Dim F As Single

        Dim P1 As Single
        Dim P2 As Single
        Dim P3 As Single

        Try

            P1 = Prob1 / 100
            P2 = Prob2 / 100
            P3 = Prob3 / 100
            A = P1
            B = P2
            C = P3
            ' The second horse's chance is rescaled by the share left after the first horse (1 −
            ' A). The third is rescaled by what remains after both (1 − A − B).
            D = B * (1 / (1 - A))
            E = C * (1 / (1 - A - B))
            F = 100 * (A * D * E)
            HitProbM = F

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Function

    ''' <summary>
    ''' Loads ResultMain into Prob1st, one entry per row, keyed by the HNO column. Horses with no
    ''' row keep their previous values. An HNO above 28 raises an index error, which the Catch
    ''' reports.
    ''' </summary>
    Private Sub Prob1stM()
        Dim sql As String
        Dim A As Integer
        Dim myConnection As System.Data.OleDb.OleDbConnection
        Dim myCommand As System.Data.OleDb.OleDbCommand
        Dim myReader As System.Data.OleDb.OleDbDataReader

        Dim MyData As Single

        Dim TotalProb As Single
        Dim TotalRank As Single

        Try

            myConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\" & "HTExpectation.MDB")

            sql = "SELECT * From ResultMain;"
            myCommand = myConnection.CreateCommand
            myCommand.CommandText = sql
            myConnection.Open()
            myReader = myCommand.ExecuteReader()

            While myReader.Read
                Prob1st(CInt(myReader.Item("HNO"))) = CSng(myReader.Item("Probability"))
            End While

            myReader.Close()
            myConnection.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExp3Q - Prob1stM Error")
        End Try

    End Sub

    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click

        ' A new odds form is created and shown modeless on each click, so several can be open at
        ' once.
        Dim FompWin As New OddsForm3Q

        FompWin.Show()

    End Sub

    ''' <summary>
    ''' Drives a full refresh: read the key horse, import odds, stamp the fetch time, load
    ''' probabilities, then draw. If the import reports no odds, it leaves before Prob1stM and
    ''' DataDraw, so the list keeps its old contents.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try

            Cursor.Current = Cursors.WaitCursor

            MyExplainText.Text = "Reading Odds Data！"
            NoOddsFlg = False

            ' CInt raises on a non-numeric combo text. That exception is caught below, and then no
            ' import happens.
            MyJikuNo = CInt(ComboBox1.Text)

            OddsImport3QM()

            If NoOddsFlg = True Then

                Label4.Text = "該当するオッズデータがありません"
                OddsImportFlg = True
                NoOddsFlg = False
                Button1.Enabled = True
                Exit Sub

            End If

            OddsGetTime = Now
            Label3.Text = OddsGetTime

            OddsImportFlg = True

            Label4.Text = ""
            MyExplainText.Text = ""

            Cursor.Current = Cursors.Default

            Prob1stM()
            DataDraw()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ProbExpWin - DataDraw Error")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the live odds stream for the current race and reads records until the stream signals
    ''' its end or an error. It passes matching records to JVDOdds3QM and sets NoOddsFlg whenever no
    ''' usable odds were obtained.
    ''' </summary>
    Private Sub OddsImport3QM()

        Try

            Dim FName As String
            Dim TName As String
            Dim MyData0 As String
            Dim SizeData0 As Long
            Dim MySizeData As Long
            Dim ReadCount As Integer
            Dim DownCount As Integer
            Dim ReturnCode As Long
            Dim RecordSpec As String
            Dim MYYEAR As String
            Dim MYMONTH As String
            Dim MYDAY As String
            Dim MYTRNA As String
            Dim MYRACENO As String
            Dim MyRdata As String
            Dim RecordNo As Integer
            Dim RdataType As String

            Cursor.Current = Cursors.WaitCursor

            ReturnCode = AxJVLink1.JVInit("YOUR_SOFTWARE_ID")

            If ReturnCode <> 0 Then
                MsgBox("JVInitエラー")
                Exit Sub
            End If

            Application.DoEvents()

            MYYEAR = NowYear

            ' Month, day, venue and race number are each padded to two digits, e.g. month 3
            ' becomes "03". Out-of-range values stop the import with a message.
            If NowMonth < 10 Then
                MYMONTH = "0" & NowMonth
            ElseIf NowMonth > 9 And NowMonth < 13 Then
                MYMONTH = NowMonth
            Else
                MsgBox("月日が不正です。")
                Exit Sub
            End If

            If NowDay < 10 Then
                MYDAY = "0" & NowDay
            ElseIf NowDay > 9 And NowDay < 32 Then
                MYDAY = NowDay
            Else
                MsgBox("月日が不正です。")
                Exit Sub
            End If

            If NowTrna < 10 Then
                MYTRNA = "0" & NowTrna
            ElseIf NowTrna > 9 And NowTrna < 11 Then
                MYTRNA = NowTrna
            Else
                MsgBox("開催場所データが不正です。")
                Exit Sub
            End If


            If NowRaceNo < 10 Then
                MYRACENO = "0" & NowRaceNo
            ElseIf NowRaceNo > 9 And NowRaceNo < 13 Then
                MYRACENO = NowRaceNo
            Else
                MsgBox("レース番号が不正です。")
                Exit Sub
            End If

            Application.DoEvents()

            ' The request key is year, month, day, venue and race concatenated, e.g. NowYear
            ' followed by "03", "15", "05" and "11".
            TName = MYYEAR & MYMONTH & MYDAY & MYTRNA & MYRACENO

            RecordSpec = "0B30"
            FName = TName
            ReturnCode = AxJVLink1.JVRTOpen(RecordSpec, FName)

            ' Return codes -504, -1 and any other value below -1 all set NoOddsFlg. Only the last
            ' case shows error messages.
            If ReturnCode = -504 Then
                NoOddsFlg = True
            ElseIf ReturnCode < -1 Then

                MsgBox("JVRTOpenエラー")
                MsgBox("Error No(ReturnCode) = " & ReturnCode)
                NoOddsFlg = True

            ElseIf ReturnCode = -1 Then
                NoOddsFlg = True
            Else
                Cursor.Current = Cursors.WaitCursor

                ' JVRead writes into this preallocated 85000-character buffer. MySizeData only
                ' accumulates buffer lengths for the progress text.
                SizeData0 = 85000
                MyData0 = New String(vbNullChar, CInt(SizeData0))
                MySizeData = 0

                Do
                    Application.DoEvents()

                    ReturnCode = AxJVLink1.JVRead(MyData0, SizeData0, RdataType)

                    Application.DoEvents()
                    MySizeData = MySizeData + Len(MyData0)
                    MyExplainText.Text = "Reading Data : " & MySizeData.ToString

                    ' Positive codes carry a record, -1 only refreshes the progress text, and 0
                    ' ends the loop. Because the last case excludes -3, a -3 just loops to the
                    ' next JVRead, while any other code is treated as an error.
                    Select Case ReturnCode
                        Case Is > 0
                            RecordSpec = Mid(MyData0, 1, 2)
                            RecordNo = CInt(Mid(MyData0, 36, 2))
                            ' Only records whose first two characters are "O5" are parsed, and
                            ' only when MyOddsKind is 5 or 10.
                            If RecordSpec = "O5" And (MyOddsKind = 5 Or MyOddsKind = 10) Then
                                JVDOdds3QM(MyData0)
                            End If
                        Case Is = -1
                            MyExplainText.Text = "Reading Data : " & MySizeData.ToString
                            MyExplainText.Refresh()
                        Case Is = 0
                            Exit Do
                        Case Is <> -3
                            MsgBox("JVReadエラー")
                            MsgBox("Error No = " & ReturnCode)
                            NoOddsFlg = True
                            Exit Do
                    End Select
                Loop

            End If

            Cursor.Current = Cursors.Default
            ' The stream is closed after both the open-failure and the read branches. The earlier
            ' validation exits leave before this point.
            ReturnCode = AxJVLink1.JVClose()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Parses one odds record into MyOdds3Q for combinations that contain the key horse. Each
    ''' combination occupies a fixed 15-character slot, taken in the same ascending-trio order
    ''' DataDraw uses. It returns True only when the whole walk completes.
    ''' </summary>
    Private Function JVDOdds3QM(ByVal OddsData As String) As Boolean
        Dim I As Integer
        Dim H1 As Integer
        Dim H2 As Integer
        Dim H3 As Integer

        Dim OddsCount As Integer
        Dim WorkData As String
        Dim MyData As String
        Dim MyDataNum As Long
        Dim MyNumHorce As String
        Dim MyTotalHorce As Integer
        Dim MyHnum As String
        Dim A As Integer
        Dim B As Integer
        Dim C As Integer
        Dim MyTeng As String

        Try

            JVDOdds3QM = False
            OddsCount = 1

            WorkData = OddsData
            MyTeng = Mid(WorkData, 20, 2) & Mid(WorkData, 12, 4) & Mid(WorkData, 22, 6)
            MyNumHorce = Mid(WorkData, 36, 2)
            MyTotalHorce = CInt(MyNumHorce)

            ' OddsCount moves forward for every enumerated trio, both in range and out, so slot n
            ' always maps to the n-th ascending trio of 18 horses.
            For H1 = 1 To 16
                For H2 = H1 + 1 To 17
                    For H3 = H2 + 1 To 18

                        If H2 <= MyTotalHorce And H1 <= MyTotalHorce And H3 <= MyTotalHorce Then

                            ' Slot n holds three two-digit horse numbers at position 15n + 26 and
                            ' a six-digit odds value at 15n + 32. For example, the first trio
                            ' 1-2-3 (n = 1) reads horses from position 41 and odds from position
                            ' 47.
                            MyHnum = Mid(WorkData, OddsCount * 15 + 26, 6)

                            A = CInt(Mid(MyHnum, 1, 2))
                            B = CInt(Mid(MyHnum, 3, 2))
                            C = CInt(Mid(MyHnum, 5, 2))

                            ' The key-horse filter checks the horse numbers written in the record,
                            ' but the value is stored under the loop indexes H1, H2 and H3.
                            If A = MyJikuNo Or B = MyJikuNo Or C = MyJikuNo Then

                                MyData = Mid(WorkData, 15 * OddsCount + 32, 6)
                                ' Blank, dash and asterisk fields carry no numeric odds and are
                                ' skipped. The raw number is in tenths, e.g. "001234" becomes
                                ' 123.4.
                                If MyData <> "      " And MyData <> "------" And MyData <> "******" Then

                                    MyDataNum = CLng(MyData)
                                    MyOdds3Q(H1, H2, H3) = CLng(MyData) / 10

                                Else
                                    MyDataNum = 0
                                End If

                            End If

                            OddsCount = OddsCount + 1
                        Else

                            OddsCount = OddsCount + 1

                        End If

                    Next

                Next

            Next

            JVDOdds3QM = True

        Catch ex As Exception
            MsgBox("Odds3Q作成エラーPB")
        End Try

    End Function

    ''' <summary>
    ''' Opens the help page through late-bound COM automation, which relies on Option Strict Off.
    ''' Any failure is shown in a message box.
    ''' </summary>
    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Try
            Dim objIE
            objIE = CreateObject("InternetExplorer.application")
            objIE.Visible = True
            objIE.Navigate("http://manual.vendor.example/manual/HTWindows/W23.html")

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

End Class
