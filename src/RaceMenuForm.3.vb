' Drives one forecast run for the races picked in ListBox1, from a single Button1 click down to a
' redrawn result menu, keeping the form usable while the work runs on the form's own thread.
' Button1_Click clears and refills the working tables in the HTExpectation.MDB file step by step,
' and pumps messages with DoEvents between steps so that Button9 can be clicked. Button9_Click
' only sets the shared CalCacelFlg, which Button1_Click polls between steps. ObjRenew undoes the
' control locking that Button1_Click applies, and CalRunningFlg stops a second run from starting
' while one is in progress. Label17_Click is separate and only opens a help page in a browser.
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Partial Public Class RaceMenuForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Re-entry guard for Button1_Click. DoEvents lets queued clicks run mid-calculation, so a
    ''' second Button1 click would otherwise start a nested run over the same tables. The guard
    ''' makes that click return at once.
    ''' </summary>
    Private CalRunningFlg As Boolean

    '計算中止・中断フラグ

    ''' <summary>
    ''' Runs the whole forecast for the races selected in ListBox1: refills SelectRace, runs the
    ''' ability and cancellation steps, then imports odds and computes probability and expectation
    ''' per race, and finally rebuilds LastTable, ResultTable and the result menu. CalCacelFlg is
    ''' checked only between steps, so a cancel takes effect at the next check, never inside a step.
    ''' Each check resets the flag, re-enables the controls through ObjRenew and jumps to L0. A run
    ''' starts with the flag clear, so a cancel that came after the last check does not stop it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This exit sits before the Try block, so the Finally that clears CalRunningFlg does not
        ' run for it, and the run already in progress keeps the flag.
        If CalRunningFlg Then Exit Sub
        CalRunningFlg = True
        Try
            ThreadMoveFlg = True
            CalCacelFlg = False
            Cursor.Current = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            Button9.Show()
            Button9.Enabled = True
            ' Exit Sub inside the Try still runs the Finally block. That block calls ObjRenew,
            ' which hides Button9 again after the Show just above.
            If ListBox1.SelectedItems.Count = 0 Then
                MsgBox("レースが選択されていません。1レース以上選択してから予想を開始してください。")
                Exit Sub
            End If
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
            Button6.Enabled = False
            Button7.Enabled = False
            Button8.Enabled = False
            CheckBox1.Enabled = False
            CheckBox2.Enabled = False
            CheckBox3.Enabled = False
            CheckBox4.Enabled = False
            CheckBox5.Enabled = False
            CheckBox6.Enabled = False
            CheckBox7.Enabled = False
            CheckBox8.Enabled = False
            CheckBox9.Enabled = False
            CheckBox10.Enabled = False
            CheckBox11.Enabled = False
            CheckBox12.Enabled = False
            CheckBox13.Enabled = False
            CheckBox14.Enabled = False
            CheckBox15.Enabled = False
            CheckBox16.Enabled = False
            Cursor.Current = Cursors.WaitCursor
            With MyExplainText
                .AutoSize = True
                .Text = ""
                .Font = New Font(Me.Font.Name, 10)
            End With
            If CalCacelFlg = True Then
                CalCacelFlg = False
                ObjRenew()
                GoTo L0
            End If

            System.Windows.Forms.Application.DoEvents()

            Dim MyConnection As System.Data.OleDb.OleDbConnection
            Dim MyConnection3 As System.Data.OleDb.OleDbConnection
            Dim MyCommand As System.Data.OleDb.OleDbCommand
            MyConnection = New System.Data.OleDb.OleDbConnection _
                ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            MyConnection3 = New System.Data.OleDb.OleDbConnection _
                ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' Empties SelectRace by deleting every row whose Race is not null, so only the current
            ' selection is loaded below.
            MyCommand = New System.Data.OleDb.OleDbCommand _
                                ("DELETE SelectRace.*, SelectRace.Race FROM(SelectRace) " & _
                                "WHERE (((SelectRace.Race) Is Not Null));", MyConnection)
            MyConnection.Open()
            MyCommand.ExecuteNonQuery()
            MyConnection.Close()

            Dim myKey As Object
            Dim RACEBANGOstr As String
            Dim RACEKEYstr As String
            Dim strSQL As String
            Dim RaceStr As String
            For Each myKey In ListBox1.SelectedItems
                ' Takes characters 4 to 15 of the list text as the twelve-character race key. The
                ' later per-race loop reads its key from the twelve characters after the first '.'
                ' instead.
                RACEKEYstr = Mid(myKey, 4, 12)
                strSQL = "INSERT INTO SelectRace ( Race,"
                strSQL = strSQL & " BLN, HNO )"
                strSQL = strSQL & " SELECT JVDRaceSe.Race, JVDRaceSe.BLN,"
                strSQL = strSQL & " JVDRaceSe.HNO"
                ' The WHERE on RaceRa.RACE drops the unmatched rows of the right join. Only
                ' JVDRaceSe rows whose race is found in RaceRa under this key are copied.
                strSQL = strSQL & " FROM RaceRa RIGHT JOIN JVDRaceSe ON RaceRa.RACE = JVDRaceSe.Race"
                strSQL = strSQL & " WHERE (((RaceRa.RACE)=?));"
                MyCommand = New System.Data.OleDb.OleDbCommand(strSQL, MyConnection)
                MyCommand.Parameters.AddWithValue("?", RACEKEYstr)
                MyConnection.Open()
                MyCommand.ExecuteNonQuery()
                MyConnection.Close()
            Next

            MyExplainText.Text = "Calculating track-condition-character!"

            If CalCacelFlg = True Then
                CalCacelFlg = False
                ObjRenew()
                GoTo L0
            End If

            System.Windows.Forms.Application.DoEvents()
            AblCal02.GrcdCalM()
            AblCal02.WeatherCalM()
            AblCal02.HnoCalM()
            AblCal02.TotalCalM()

            '取消データの処理
            strSQL = "DELETE JVDTorikeshi.*, JVDTorikeshi.RACE FROM(JVDTorikeshi) WHERE (((JVDTorikeshi.RACE) Is Not Null));"

            ' Empties JVDTorikeshi here. TorikeshiImport refills it after the next cancel check,
            ' so a cancel at that check leaves the table empty.
            MyCommand = New System.Data.OleDb.OleDbCommand(strSQL, MyConnection)
            MyConnection.Open()
            MyCommand.ExecuteNonQuery()
            MyConnection.Close()

            MyExplainText.Text = "Conforming cancel-information!"
            MyExplainText.Refresh()

            System.Windows.Forms.Application.DoEvents()

            If CalCacelFlg = True Then
                CalCacelFlg = False
                ObjRenew()
                GoTo L0
            End If

            TorikeshiImport()
            AblCal03.AblFinalBM()
            AblCal03.AblFinalCalM()
            AblCal03.ExpBaseAblLSTM()
            AblCal03.AptitudeIndexM()
            InitialTableM.ExpTableInitializeM()

            If CalCacelFlg = True Then
                CalCacelFlg = False
                ObjRenew()
                GoTo L0
            End If

            Dim iRowACount As Integer
            Dim i As Integer
            Dim RacebangouL As Integer
            Dim strMae As String
            Dim RacecodeNInt As Integer
            Dim dMonthI, dDayI, RaceNoI, TousuuI, YearI As Integer

            ' Second pass over the same selection, by index. Each item is parsed for its key,
            ' track, race number, date and runner count, then gets odds, probability and
            ' expectation in turn.
            For iRowACount = 0 To ListBox1.SelectedItems.Count - 1
                System.Windows.Forms.Application.DoEvents()
                RaceStr = ListBox1.SelectedItems(iRowACount)
                RacebangouL = Len(RaceStr)

                ' Scans the item text one character at a time and reads fields relative to marker
                ' characters. These variables are declared outside the loop, so a marker missing
                ' from one item leaves the previous item's value in place.
                For i = 1 To RacebangouL
                    strMae = Mid(RaceStr, i, 1)
                    Select Case strMae
                        Case "."
                            ' The twelve characters after '.' form the race key. Its first two
                            ' characters give TousuuI and its 11th and 12th give RaceNoI. For a
                            ' key written AABBBBBBBBCC, TousuuI is AA and RaceNoI is CC.
                            RACEBANGOstr = Mid(RaceStr, i + 1, 12)
                            TousuuI = CInt(Mid(RaceStr, i + 1, 2))
                            RaceNoI = CInt(Mid(RaceStr, i + 11, 2))
                        Case "年"
                            ' The year is the four characters just before 年, so "2023年" gives
                            ' 2023.
                            YearI = CInt(Mid(RaceStr, i - 4, 4))
                        Case "月"
                            ' The month is one or two digits, chosen by where 年 sits. "2023年5月"
                            ' has 年 two places back and gives 5, while "2023年12月" has it three
                            ' places back and gives 12.
                            If Mid(RaceStr, i - 2, 1) = "年" Then
                                dMonthI = CInt(Mid(RaceStr, i - 1, 1))
                            ElseIf Mid(RaceStr, i - 3, 1) = "年" Then
                                dMonthI = CInt(Mid(RaceStr, i - 2, 2))
                            End If
                        Case "日"
                            ' The day uses the same rule against 月: "5月7日" gives 7 and "5月17日"
                            ' gives 17.
                            If Mid(RaceStr, i - 2, 1) = "月" Then
                                dDayI = CInt(Mid(RaceStr, i - 1, 1))
                            ElseIf Mid(RaceStr, i - 3, 1) = "月" Then
                                dDayI = CInt(Mid(RaceStr, i - 2, 2))
                            End If
                        Case "頭"
                            ' The runner count is the two characters before 頭, e.g. "16頭" gives
                            ' 16. It is the upper bound of the odds loop below and is passed to
                            ' KAKURITUL and OrderM.
                            RacecodeNInt = CInt(Mid(RaceStr, i - 2, 2))
                    End Select
                Next

                System.Windows.Forms.Application.DoEvents()

                MyExplainText.Text = "Track No:" & TousuuI & "　Race No:" & RaceNoI & " Handling Odds data!"

                If CalCacelFlg = True Then
                    CalCacelFlg = False
                    ObjRenew()
                    GoTo L0
                End If

                ' NoOddsFlg is shared with OddsImport. It is cleared first so that a True after
                ' the call comes from this race's import only.
                NoOddsFlg = False
                OddsImport(RACEBANGOstr, YearI, dMonthI, dDayI, TousuuI, RaceNoI)

                If NoOddsFlg = True Then
                    Dim OddsCommand1 As System.Data.OleDb.OleDbCommand
                    Dim OddsConnection1 As System.Data.OleDb.OleDbConnection
                    Dim OddsReader1 As System.Data.OleDb.OleDbDataReader
                    Dim OddsdrCount As Integer
                    Dim OddsHnoS As String
                    Dim MyTestFlg As Boolean
                    Dim OddsK As Long
                    Dim OddsstrSQL1, strSQL2 As String

                    ' This fallback reads the kol_ods2 table from the separate HTSource.mdb file,
                    ' not from HTExpectation.MDB.
                    OddsConnection1 = New System.Data.OleDb.OleDbConnection( _
                        "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource.mdb")

                    OddsstrSQL1 = "SELECT * From kol_ods2;"

                    OddsCommand1 = OddsConnection1.CreateCommand()
                    OddsCommand1.CommandText = OddsstrSQL1
                    OddsConnection1.Open()
                    Try

                    ' Reads every row of kol_ods2 and keeps only those whose RACECODE equals the
                    ' key. Option Strict Off lets the string be compared with the field value
                    ' directly.
                    OddsReader1 = OddsCommand1.ExecuteReader()

                    MyTestFlg = True

                    Do While OddsReader1.Read()
                        If RACEBANGOstr = OddsReader1("RACECODE") Then
                            MyTestFlg = False
                            MyExplainText.Text = "Handling the Expected Odds!"
                            System.Windows.Forms.Application.DoEvents()

                            ' Columns T01 to T18 hold one value per horse number. A count above 18
                            ' falls to Case Else and stores 0 for those horses.
                            For OddsdrCount = 1 To RacecodeNInt
                                OddsHnoS = CStr(OddsdrCount)
                                Select Case OddsdrCount
                                    Case 1
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T01"))
                                    Case 2
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T02"))
                                    Case 3
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T03"))
                                    Case 4
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T04"))
                                    Case 5
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T05"))
                                    Case 6
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T06"))
                                    Case 7
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T07"))
                                    Case 8
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T08"))
                                    Case 9
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T09"))
                                    Case 10
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T10"))
                                    Case 11
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T11"))
                                    Case 12
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T12"))
                                    Case 13
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T13"))
                                    Case 14
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T14"))
                                    Case 15
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T15"))
                                    Case 16
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T16"))
                                    Case 17
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T17"))
                                    Case 18
                                        OddsK = DataCorrectClass.koloddsC(OddsReader1("T18"))
                                    Case Else
                                        OddsK = 0
                                End Select

                                ' HnoOdds and TicketWin both receive the horse number text, and
                                ' OddsWin receives OddsK. Only Race is bound as a parameter, and
                                ' If substitutes an empty string when the key is Nothing.
                                strSQL2 = "INSERT INTO OddsWin(Race,HnoOdds,TicketWin,OddsWin) VALUES (?,'"
                                strSQL2 = strSQL2 & CStr(OddsdrCount) & "','" & OddsHnoS & "','" & OddsK & "')"
                                Dim MyCommand2b As System.Data.OleDb.OleDbCommand
                                MyCommand2b = New System.Data.OleDb.OleDbCommand(strSQL2, MyConnection3)
                                MyCommand2b.Parameters.AddWithValue("?", If(RACEBANGOstr, ""))
                                MyConnection3.Open()
                                MyCommand2b.ExecuteNonQuery()
                                MyConnection3.Close()
                            Next
                        End If
                    Loop
                    Finally
                        ' Runs even when a read or insert throws, so both database files are
                        ' closed before the exception reaches the outer Catch.
                        If OddsReader1 IsNot Nothing Then OddsReader1.Close()
                        OddsConnection1.Close()
                        MyConnection3.Close()
                    End Try

                    ' MyTestFlg is still True only when no kol_ods2 row matched the key. In that
                    ' case NoOddsImport is called with the key instead.
                    If MyTestFlg = True Then
                        MyExplainText.Text = "Setting Odds=0 !"
                        System.Windows.Forms.Application.DoEvents()
                        OddsCalM.NoOddsImport(RACEBANGOstr)
                        NoOddsFlg = False
                    End If
                End If

                If CalCacelFlg = True Then
                    CalCacelFlg = False
                    ObjRenew()
                    GoTo L0
                End If

                MyExplainText.Text = "Track No:" & TousuuI & "　　Race No:" & RaceNoI & " Calculating probability!"
                System.Windows.Forms.Application.DoEvents()
                ProbExpectCal.KAKURITUL(RACEBANGOstr, RacecodeNInt)
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                Dim Tablename As String
                Tablename = "ProbabilityTotal"
                InitialTableM.CommonInitializeM(Tablename)
                ' Builds one row per race, holding the sum of all its Probability01 values. The
                ' next insert divides by this sum.
                strSQL = "INSERT INTO ProbabilityTotal ( RACE, TotalProbability )"
                strSQL = strSQL & " SELECT DISTINCTROW Probability01.RACE,"
                strSQL = strSQL & " Sum(Probability01.Probability) AS TotalProbability"
                strSQL = strSQL & " FROM Probability01"
                strSQL = strSQL & " GROUP BY Probability01.RACE;"
                MyCommand = New System.Data.OleDb.OleDbCommand(strSQL, MyConnection)

                MyConnection.Open()
                MyCommand.ExecuteNonQuery()
                MyConnection.Close()

                Tablename = "ProbabilityLst"
                InitialTableM.CommonInitializeM(Tablename)
                ' WinProbability scales each horse's value by its race total. Raw probabilities 2,
                ' 3 and 5 give 0.2, 0.3 and 0.5, which add up to 1.
                strSQL = "INSERT INTO ProbabilityLst ( RACE,BLN,HNO,Probability,WinProbability )"
                strSQL = strSQL & " SELECT DISTINCTROW Probability01.RACE, Probability01.BLN,"
                strSQL = strSQL & " Probability01.HNO, Probability01.Probability,"
                strSQL = strSQL & " [Probability]/[TotalProbability] AS WinProbability"
                strSQL = strSQL & " FROM Probability01 INNER JOIN ProbabilityTotal ON Probability01.RACE = ProbabilityTotal.RACE"
                strSQL = strSQL & " ORDER BY Probability01.RACE, Probability01.HNO;"
                MyCommand = New System.Data.OleDb.OleDbCommand(strSQL, MyConnection)

                MyConnection.Open()
                MyCommand.ExecuteNonQuery()
                MyConnection.Close()

                System.Windows.Forms.Application.DoEvents()

                MyExplainText.Text = "Track No:" & TousuuI & "　　Race No:" & RaceNoI & " Calculating expectation!"

                Tablename = "Expectation01"
                InitialTableM.CommonInitializeM(Tablename)
                System.Windows.Forms.Application.DoEvents()
                ' Expectation is WinProbability times OddsWin divided by 10, e.g. 0.2 × 35 / 10 =
                ' 0.7. The inner join on race and horse number means a horse with no OddsWin row
                ' gets no Expectation01 row.
                strSQL = "INSERT INTO Expectation01 ( RACE, BLN, Expectation )"
                strSQL = strSQL & " SELECT DISTINCTROW ProbabilityLst.RACE, ProbabilityLst.BLN, ([WinProbability]*[OddsWin]/10)"
                strSQL = strSQL & " AS Expectation"
                strSQL = strSQL & " FROM ProbabilityLst INNER JOIN OddsWin ON (ProbabilityLst.RACE = OddsWin.Race)"
                strSQL = strSQL & " AND (ProbabilityLst.HNO = OddsWin.HnoOdds);"

                MyCommand = New System.Data.OleDb.OleDbCommand(strSQL, MyConnection)

                MyConnection.Open()
                MyCommand.ExecuteNonQuery()
                MyConnection.Close()

                System.Windows.Forms.Application.DoEvents()
                ProbExpectCal.OrderM(RACEBANGOstr, RacecodeNInt)

                ' StockDataNum is read right after this call. DelLastTableStockM runs for the key
                ' only when that value is above zero.
                LastTableStockConfirm(RACEBANGOstr)
                If StockDataNum > 0 Then    '登録済のキー番号がある場合
                    DelLastTableStockM(RACEBANGOstr)
                End If

            Next iRowACount
            MyExplainText.Text = "Calculating total result!"
            MyExplainText.Refresh()

            If CalCacelFlg = True Then
                CalCacelFlg = False
                ObjRenew()
                GoTo L0
            End If
            ' Runs once after every selected race has been processed, and only if no cancel is
            ' seen at the check above.
            mkLastTableM()

            System.Windows.Forms.Application.DoEvents()
            MyExplainText.Text = "Calculating Past Data Number!"
            MyExplainText.Refresh()

            ' start writes to this form's controls and the status label, so it runs on this form's
            ' thread: from a second thread Mono's drawing crashes (double free in libgdiplus).
            Call start()

            MyExplainText.Text = "Registering stocked data!"
            MyExplainText.Refresh()

            LastTableAddM()

            MyExplainText.Text = "Calculating Selected Race-Data!"
            MyExplainText.Refresh()

            ' Empties ResultTable (every row whose RaNo is not null) so the insert below rebuilds
            ' it from LastTable alone.
            strSQL = "DELETE ResultTable.*, ResultTable.RaNo FROM(ResultTable) " & _
                "WHERE (((ResultTable.RaNo) Is Not Null));"
            MyCommand = New System.Data.OleDb.OleDbCommand(strSQL, MyConnection)

            MyConnection.Open()
            MyCommand.ExecuteNonQuery()
            MyConnection.Close()

            ' Builds one row per race with its LastTable fields. TotalNoDatFlg is the race's sum
            ' of NoDatFlg, so rows flagged 1, 0 and 1 give 2.
            strSQL = "INSERT INTO ResultTable ( RaNo, TotalNoDatFlg, [YEAR], [Month], [Day], TRNA, TRNAJ, RaceNo, HONDAI,"
            strSQL = strSQL & " GRADEJ, DGJ, KYORI, TRACKJ, SHUBETUJ, TOUSUU )"
            strSQL = strSQL & " SELECT JVDRaceRa.RACE AS RaNo, Sum(LastTable.NoDatFlg) AS TotalNoDatFlg, JVDRaceRa.YEAR, LastTable.Month,"
            strSQL = strSQL & " LastTable.Day, LastTable.TRNA, LastTable.TRNAJ, LastTable.RaceNo, LastTable.HONDAI, LastTable.GRADEJ,"
            strSQL = strSQL & " LastTable.DGJ, LastTable.KYORI, LastTable.TRACKJ, LastTable.SHUBETUJ, LastTable.TOUSUU"
            strSQL = strSQL & " FROM JVDRaceRa INNER JOIN LastTable ON JVDRaceRa.RACE = LastTable.RACE"
            strSQL = strSQL & " GROUP BY JVDRaceRa.RACE, JVDRaceRa.YEAR, LastTable.Month, LastTable.Day, LastTable.TRNA, LastTable.TRNAJ,"
            strSQL = strSQL & " LastTable.RaceNo, LastTable.HONDAI, LastTable.GRADEJ, LastTable.DGJ, LastTable.KYORI, LastTable.TRACKJ,"
            strSQL = strSQL & " LastTable.SHUBETUJ, LastTable.TOUSUU;"
            MyCommand = New System.Data.OleDb.OleDbCommand(strSQL, MyConnection)

            MyConnection.Open()
            MyCommand.ExecuteNonQuery()
            MyConnection.Close()

            System.Windows.Forms.Application.DoEvents()
            MyExplainText.Text = "Renewing RaceResult Menu!"
            MyExplainText.Refresh()

            MenuDraw.MenuDataDrawM1()

' Every cancel check jumps here and skips the remaining steps. RaceMenuFormFlg is therefore set to
' True on a cancelled run as well as a finished one.
L0:
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()

            Cursor.Current = Cursors.Default
            RaceMenuFormFlg = True

        Catch
            ' Shows a fixed message and then Err.Description. The Finally below still restores the
            ' form afterwards.
            MsgBox("Button1_Click Error!")
            MsgBox(Err.Description)
        Finally
            ' Runs after every path through the Try: completion, cancel, an empty selection or an
            ' error. ObjRenew sets the same states each time, so its second call after a cancel
            ' changes nothing.
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()
            Cursor.Current = Cursors.Default
            ObjRenew()
            CalRunningFlg = False
            ' start clears it too, but an empty choice, a cancel or an error may end the run first.
            ThreadMoveFlg = False
        End Try
    End Sub

    ''' <summary>
    ''' This re-enables every control that Button1_Click disabled and hides Button9 again. It is
    ''' called on the cancel path and whenever Button1_Click ends.
    ''' </summary>
    Private Sub ObjRenew()
        ' Any error here is shown in a message box and not rethrown, so the Finally in
        ' Button1_Click goes on to clear its flags.
        Try
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True
            Button8.Enabled = True
            Button9.Hide()
            Button9.Enabled = False
            CheckBox1.Enabled = True
            CheckBox2.Enabled = True
            CheckBox3.Enabled = True
            CheckBox4.Enabled = True
            CheckBox5.Enabled = True
            CheckBox6.Enabled = True
            CheckBox7.Enabled = True
            CheckBox8.Enabled = True
            CheckBox9.Enabled = True
            CheckBox10.Enabled = True
            CheckBox11.Enabled = True
            CheckBox12.Enabled = True
            CheckBox13.Enabled = True
            CheckBox14.Enabled = True
            CheckBox15.Enabled = True
            CheckBox16.Enabled = True
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Button1_Click runs on the same form thread, so this click is only handled while it is
    ''' pumping messages in DoEvents.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' The run stops at its next check of the flag; that check re-enables the controls.
        CalCacelFlg = True
    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Try
            Dim ie As Object
            ' Late binding under Option Strict Off creates a browser object through COM and makes
            ' it visible. A failure, such as the object not being available, is shown as a message
            ' box.
            ie = CreateObject("InternetExplorer.application")
            ie.Visible = True
            ie.Navigate("http://www.manual-site.example/manual/HTWindows/W03.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

End Class
