' Runs the full calculation for one race and re-imports cancellation data, working mostly on the
' Jet database HTExpectation.MDB. MailTransCal goes through its stages in a fixed order. It
' rebuilds SelectRace, runs the ability stages and calls TorikeshiImport, which fetches data
' through the link control for each date in the selected range. It then imports odds, falling back
' to kol_ods2 in HTSource.mdb, derives probabilities and expectations with INSERT ... SELECT
' queries, and rebuilds LastTable and ResultTable. Between stages it pumps the message loop and
' checks CalCacelFlg; a set flag is cleared, ObjRenew restores the buttons and the remaining
' stages are skipped. NoOddsFlg and StockDataNum are form fields, read right after OddsImport and
' LastTableStockConfirm to choose the next step.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb


Partial Public Class MailTransForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Link control passed as the JVLink argument of JVDAccess.JVDImport for every date code
    ''' TorikeshiImport walks; the local JVLink variable there only aliases it.
    ''' </summary>
    Friend WithEvents AxJVLink2 As AxJVDTLabLib.AxJVLink

    ''' <summary>
    ''' Cleared just before OddsImport and tested right after it; when True, MailTransCal looks for
    ''' the race in kol_ods2 and, if no row matches, calls OddsCalM.NoOddsImport and clears it
    ''' again.
    ''' </summary>
    Private NoOddsFlg As Boolean
    ''' <summary>
    ''' Read right after LastTableStockConfirm; any value above zero makes MailTransCal call
    ''' DelLastTableStockM for the race before mkLastTableM and LastTableAddM run.
    ''' </summary>
    Private StockDataNum As Long

    ''' <summary>
    ''' Runs the whole pipeline for one race, from the race selection through cancellations, odds,
    ''' probability and expectation to the result table and menu. Long stages are separated by
    ''' checkpoints on CalCacelFlg. Returns True only when the run reached the end, so callers mail
    ''' nothing for a cancelled or failed run.
    ''' </summary>
    Private Function MailTransCal(ByVal MyRace As String) As Boolean

        ' Readers and connections are declared before the Try so the Catch block can close
        ' whichever were assigned; those never assigned are still Nothing and are skipped there.
        Dim rs01 As OleDbDataReader
        Dim rs02 As OleDbDataReader

        Dim Dao01 As OleDbConnection
        ' Dao01 and Dao02 both open HTExpectation.MDB, and dao03 opens HTSource.mdb. Dao02 serves
        ' only the OddsWin inserts made while the kol_ods2 reader on dao03 is still open.
        Dim Dao02 As OleDbConnection
        Dim dao03 As OleDbConnection

        Dim Cmd01 As OleDbCommand
        Dim Cmd02 As OleDbCommand
        Dim Cmd03 As OleDbCommand

        Dim SQL1, SQL2, SQLYobi1 As String
        Dim TableInitializeproStr As String
        Dim MyNums As String
        Dim Num As Integer

        Dim MyYear As Integer
        Dim MyMonth As Integer
        Dim MyDay As Integer
        Dim MyRaceNo As Integer
        Dim MyRaceTraNo As String

        Dim MyTrack As Integer
        Dim MyTouNum As Integer

        Dim NoDatDlg As Boolean
        ' Value returned by DataCorrectClass.koloddsC for the current horse number, or 0 for
        ' numbers past column T18.
        Dim KolOdds As Long

        Try
            ' Lets pending UI events run before CalCacelFlg is first tested.
            System.Windows.Forms.Application.DoEvents()

            ' The shared status label in Module2 is reset here; each later stage writes its own
            ' progress message to it.
            With Module2.MyExplainText
                .AutoSize = True
                .Text = ""
                .Font = New System.Drawing.Font(Me.Font.Name, 10)
            End With

            ' Every checkpoint has the same shape: a set flag is cleared, ObjRenew restores the
            ' buttons, and all later stages nested in the Else are skipped, so the function
            ' returns its default False.
            If CalCacelFlg = True Then
                CalCacelFlg = False
                ObjRenew()
            Else

                System.Windows.Forms.Application.DoEvents()
                Dao01 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
                Dao02 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

                ' SelectRace is emptied first; the Is Not Null filter matches every row that has a
                ' race code.
                Cmd01 = New OleDbCommand("DELETE SelectRace.*, SelectRace.Race FROM(SelectRace) WHERE (((SelectRace.Race) Is Not Null));", Dao01)

                Dao01.Open()
                Cmd01.ExecuteNonQuery()
                Dao01.Close()

                SQL2 = MyRace

                ' The WHERE on RaceRa.RACE discards the unmatched rows the RIGHT JOIN would add.
                ' The JVDRaceSe rows whose Race equals MyRace are copied once for each RaceRa row
                ' with that code, and none are copied if RaceRa lacks the race.
                SQL1 = "INSERT INTO SelectRace ( Race, BLN, HNO ) SELECT JVDRaceSe.Race, JVDRaceSe.BLN," & _
                " JVDRaceSe.HNO FROM RaceRa RIGHT JOIN JVDRaceSe ON RaceRa.RACE = JVDRaceSe.Race" & _
                " WHERE (((RaceRa.RACE)=?));"

                Cmd01 = New OleDbCommand(SQL1, Dao01)
                ' OLE DB binds ? markers by position, so the parameter name is ignored and only
                ' the order of AddWithValue calls matters.
                Cmd01.Parameters.AddWithValue("Race", SQL2)

                Dao01.Open()
                Cmd01.ExecuteNonQuery()
                Dao01.Close()

                With Module2.MyExplainText
                    .Text = "Calculating track-condition-character!"
                End With

                If CalCacelFlg = True Then
                    CalCacelFlg = False
                    ObjRenew()
                Else

                    System.Windows.Forms.Application.DoEvents()
                    ' The four AblCal02 stages run in this order after SelectRace is refilled and
                    ' before cancellation data is fetched.
                    AblCal02.GrcdCalM()

                    AblCal02.WeatherCalM()

                    AblCal02.HnoCalM()

                    AblCal02.TotalCalM()

                    SQL1 = "DELETE JVDTorikeshi.*, JVDTorikeshi.RACE FROM(JVDTorikeshi) WHERE (((JVDTorikeshi.RACE) Is Not Null));"
                    Cmd01 = New OleDbCommand(SQL1, Dao01)
                    Dao01.Open()
                    Cmd01.ExecuteNonQuery()
                    Dao01.Close()

                    With Module2.MyExplainText
                        .Text = "Conforming cancel-information!"
                        .Refresh()
                    End With
                    System.Windows.Forms.Application.DoEvents()
                    If CalCacelFlg = True Then
                        CalCacelFlg = False
                        ObjRenew()
                    Else

                        ' TorikeshiImport catches its own errors and only shows messages, so a
                        ' failed import does not stop this method; the AblCal03 stages and
                        ' ExpTableInitializeM still run.
                        TorikeshiImport()

                        AblCal03.AblFinalBM()

                        AblCal03.AblFinalCalM()

                        AblCal03.ExpBaseAblLSTM()

                        AblCal03.AptitudeIndexM()

                        InitialTableM.ExpTableInitializeM()

                        If CalCacelFlg = True Then
                            CalCacelFlg = False
                            ObjRenew()
                        Else

                            ' Scans every RaceRa row and keeps the fields of a row whose RACE
                            ' equals MyRace; with duplicates the last match wins. With no match,
                            ' MyTrack, MyRaceNo, the date parts and MyTouNum stay 0 and
                            ' MyRaceTraNo stays Nothing.
                            Dao01.Open()
                            Cmd01 = New OleDbCommand("SELECT * FROM RaceRa;", Dao01)
                            rs01 = Cmd01.ExecuteReader()

                            Do While rs01.Read()
                                If rs01.Item("RACE") = MyRace Then
                                    MyRaceTraNo = MyRace
                                    MyTrack = CInt(rs01.Item("Trna"))
                                    MyRaceNo = CInt(rs01.Item("RaceNo"))
                                    MyYear = CInt(rs01.Item("YEAR"))
                                    MyMonth = CInt(rs01.Item("Month"))
                                    MyDay = CInt(rs01.Item("Day"))
                                    MyTouNum = CInt(rs01.Item("TOUSUU"))
                                End If
                            Loop
                            rs01.Close()
                            Dao01.Close()

                            System.Windows.Forms.Application.DoEvents()

                            With Module2.MyExplainText
                                .Text = "Track No:" & MyTrack & "　Race No:" & MyRaceNo & " Handling Odds data!"
                            End With

                            If CalCacelFlg = True Then
                                CalCacelFlg = False
                                ObjRenew()
                            Else
                                ' Reset here so the test below reflects this OddsImport call.
                                NoOddsFlg = False

                                OddsImport(MyRaceTraNo, MyYear, MyMonth, MyDay, MyTrack, MyRaceNo)

                                If NoOddsFlg = True Then
                                    ' Fallback odds source: kol_ods2 in HTSource.mdb, scanned row
                                    ' by row for a RACECODE equal to MyRaceTraNo.
                                    dao03 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource.mdb")
                                    SQLYobi1 = "SELECT * From kol_ods2;"

                                    Cmd03 = dao03.CreateCommand
                                    Cmd03.CommandText = SQLYobi1

                                    dao03.Open()
                                    rs02 = Cmd03.ExecuteReader

                                    ' NoDatDlg stays True unless some kol_ods2 row matches, and it
                                    ' then decides whether OddsCalM.NoOddsImport runs.
                                    NoDatDlg = True

                                    Do While rs02.Read

                                        If (MyRaceTraNo) = rs02.Item("RACECODE") Then
                                            NoDatDlg = False
                                            With Module2.MyExplainText
                                                .Text = "Handling the Expected Odds!"
                                            End With
                                            System.Windows.Forms.Application.DoEvents()
                                            ' One OddsWin row per starter, with column Tnn holding
                                            ' horse nn. With MyTouNum = 12, columns T01 to T12 are
                                            ' converted and horse numbers 1 to 12 are inserted. If
                                            ' several kol_ods2 rows match, each inserts its own
                                            ' set.
                                            For Num = 1 To MyTouNum
                                                MyNums = CStr(Num)
                                                Select Case Num
                                                    Case 1
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T01")))
                                                    Case 2
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T02")))
                                                    Case 3
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T03")))
                                                    Case 4
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T04")))
                                                    Case 5
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T05")))
                                                    Case 6
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T06")))
                                                    Case 7
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T07")))
                                                    Case 8
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T08")))
                                                    Case 9
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T09")))
                                                    Case 10
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T10")))
                                                    Case 11
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T11")))
                                                    Case 12
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T12")))
                                                    Case 13
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T13")))
                                                    Case 14
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T14")))
                                                    Case 15
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T15")))
                                                    Case 16
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T16")))
                                                    Case 17
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T17")))
                                                    Case 18
                                                        KolOdds = DataCorrectClass.koloddsC(CStr(rs02.Item("T18")))
                                                    Case Else
                                                        KolOdds = 0
                                                End Select

                                                ' HnoOdds and TicketWin both receive Num as text,
                                                ' and OddsWin receives the converted value; only
                                                ' Race goes through a parameter. Dao02 is opened and
                                                ' closed around each single insert.
                                                SQL1 = "INSERT INTO OddsWin(Race,HnoOdds,TicketWin,OddsWin) VALUES (?,'" & (CStr(Num)) & "','" & (MyNums) & "','" & (CStr(KolOdds)) & "')"
                                                Cmd02 = New OleDbCommand(SQL1, Dao02)
                                                Cmd02.Parameters.AddWithValue("Race", MyRaceTraNo)
                                                Dao02.Open()

                                                Cmd02.ExecuteNonQuery()
                                                Dao02.Close()
                                            Next 'Num

                                        End If

                                    Loop

                                    rs02.Close()
                                    dao03.Close()

                                    ' When no kol_ods2 row matched, NoOddsImport runs under the
                                    ' "Setting Odds=0" message and NoOddsFlg is cleared. When a
                                    ' row matched, the inserts above stand and the flag stays
                                    ' True.
                                    If NoDatDlg = True Then
                                        With Module2.MyExplainText
                                            .Text = "Setting Odds=0 !"
                                        End With
                                        System.Windows.Forms.Application.DoEvents()
                                        OddsCalM.NoOddsImport(MyRaceTraNo)
                                        NoOddsFlg = False
                                    Else

                                    End If

                                End If
                                ' This checkpoint follows both odds paths, so a cancel here keeps
                                ' the odds work already done but skips the probability,
                                ' expectation and result tables.
                                If CalCacelFlg = True Then
                                    CalCacelFlg = False
                                    ObjRenew()
                                Else

                                    With Module2.MyExplainText
                                        .Text = "Track No:" & MyTrack & "　　Race No:" & MyRaceNo & " Calculating probability!"
                                    End With

                                    System.Windows.Forms.Application.DoEvents()

                                    'Calculating of probability.
                                    ProbExpectCal.KAKURITUL(MyRaceTraNo, MyTouNum)

                                    System.Windows.Forms.Application.DoEvents()

                                    System.Windows.Forms.Application.DoEvents()

                                    ' ProbabilityTotal gets one row per race found in
                                    ' Probability01, not only MyRace, holding the sum of its
                                    ' Probability values. ProbabilityLst then divides each horse's
                                    ' value by that sum. Example: values 2, 3 and 5 sum to 10 and
                                    ' give WinProbability 0.2, 0.3 and 0.5.
                                    TableInitializeproStr = "ProbabilityTotal"
                                    InitialTableM.CommonInitializeM(TableInitializeproStr)
                                    SQL1 = "INSERT INTO ProbabilityTotal ( RACE, TotalProbability ) SELECT DISTINCTROW Probability01.RACE," & _
                                    " Sum(Probability01.Probability) AS TotalProbability FROM Probability01 GROUP BY Probability01.RACE;"

                                    Cmd01 = New OleDbCommand(SQL1, Dao01)

                                    Dao01.Open()
                                    Cmd01.ExecuteNonQuery()
                                    Dao01.Close()

                                    TableInitializeproStr = "ProbabilityLst"
                                    InitialTableM.CommonInitializeM(TableInitializeproStr)
                                    ' ProbabilityTotal must be filled before this insert, because
                                    ' WinProbability reads TotalProbability through the join on
                                    ' RACE.
                                    SQL1 = "INSERT INTO ProbabilityLst ( RACE,BLN,HNO,Probability,WinProbability )"
                                    SQL1 = SQL1 & " SELECT DISTINCTROW Probability01.RACE, Probability01.BLN, Probability01.HNO, Probability01.Probability,"
                                    SQL1 = SQL1 & " [Probability]/[TotalProbability] AS WinProbability"
                                    SQL1 = SQL1 & " FROM Probability01 INNER JOIN ProbabilityTotal ON Probability01.RACE = ProbabilityTotal.RACE"
                                    SQL1 = SQL1 & " ORDER BY Probability01.RACE, Probability01.HNO;"

                                    Cmd01 = New OleDbCommand(SQL1, Dao01)

                                    Dao01.Open()
                                    Cmd01.ExecuteNonQuery()
                                    Dao01.Close()

                                    System.Windows.Forms.Application.DoEvents()
                                    'Calculating of Expectation
                                    With Module2.MyExplainText
                                        .Text = "Track No:" & MyTrack & "　　Race No:" & MyRaceNo & " Calculating expectation!"
                                    End With

                                    ' Expectation01 must come after both ProbabilityLst and the
                                    ' odds import, since its query joins the two.
                                    TableInitializeproStr = "Expectation01"
                                    InitialTableM.CommonInitializeM(TableInitializeproStr)
                                    System.Windows.Forms.Application.DoEvents()

                                    ' Expectation is WinProbability × OddsWin / 10; WinProbability
                                    ' 0.2 with OddsWin 35 gives 0.7. Horses with no OddsWin row of
                                    ' matching Race and HnoOdds get no Expectation01 row.
                                    SQL1 = "INSERT INTO Expectation01 ( RACE, BLN, Expectation )"
                                    SQL1 = SQL1 & " SELECT DISTINCTROW ProbabilityLst.RACE, ProbabilityLst.BLN, ([WinProbability]*[OddsWin]/10)"
                                    SQL1 = SQL1 & " AS Expectation"
                                    SQL1 = SQL1 & " FROM ProbabilityLst INNER JOIN OddsWin ON (ProbabilityLst.RACE = OddsWin.Race)"
                                    SQL1 = SQL1 & " AND (ProbabilityLst.HNO = OddsWin.HnoOdds);"

                                    Cmd01 = New OleDbCommand(SQL1, Dao01)
                                    Dao01.Open()
                                    Cmd01.ExecuteNonQuery()
                                    Dao01.Close()

                                    System.Windows.Forms.Application.DoEvents()
                                    ProbExpectCal.OrderM((MyRaceTraNo), (MyTouNum))

                                    ' The stock check and DelLastTableStockM run before the last
                                    ' cancel checkpoint, so the deletion has already happened even
                                    ' if the run is cancelled there.
                                    LastTableStockConfirm((MyRaceTraNo))
                                    If StockDataNum > 0 Then
                                        DelLastTableStockM((MyRaceTraNo))
                                    End If

                                    With Module2.MyExplainText
                                        .Text = "Calculating total result!"
                                        .Refresh()
                                    End With

                                    If CalCacelFlg = True Then
                                        CalCacelFlg = False
                                        ObjRenew()
                                    Else

                                        ' mkLastTableM, ExpIndexCal and LastTableAddM run with no
                                        ' checkpoint between them, so once past this point the run
                                        ' goes on to the end.
                                        mkLastTableM()

                                        System.Windows.Forms.Application.DoEvents()
                                        With Module2.MyExplainText
                                            .Text = "Calculating Past Data Number!"
                                            .Refresh()
                                        End With

                                        ExpIndexCal()
                                        With Module2.MyExplainText
                                            .Text = "Registering stocked data!"
                                            .Refresh()
                                        End With

                                        LastTableAddM()

                                        With Module2.MyExplainText
                                            .Text = "Calculating Selected Race-Data!"
                                            .Refresh()
                                        End With

                                        ' ResultTable is rebuilt: every row with a RaNo is
                                        ' deleted. One row is then inserted per distinct race and
                                        ' grouped LastTable fields, with TotalNoDatFlg as the sum
                                        ' of that group's NoDatFlg values. Example: three rows
                                        ' with NoDatFlg 0, 1 and 1 give 2.
                                        SQL1 = "DELETE ResultTable.*, ResultTable.RaNo FROM(ResultTable) WHERE (((ResultTable.RaNo) Is Not Null));"
                                        Cmd01 = New OleDbCommand(SQL1, Dao01)
                                        Dao01.Open()
                                        Cmd01.ExecuteNonQuery()
                                        Dao01.Close()

                                        SQL1 = "INSERT INTO ResultTable ( RaNo, TotalNoDatFlg, [YEAR], [Month], [Day], TRNA, TRNAJ, RaceNo, HONDAI, GRADEJ, DGJ,"
                                        SQL1 = SQL1 & " KYORI, TRACKJ, SHUBETUJ, TOUSUU )"
                                        SQL1 = SQL1 & " SELECT JVDRaceRa.RACE AS RaNo, Sum(LastTable.NoDatFlg) AS TotalNoDatFlg, JVDRaceRa.YEAR, LastTable.Month,"
                                        SQL1 = SQL1 & " LastTable.Day, LastTable.TRNA, LastTable.TRNAJ, LastTable.RaceNo, LastTable.HONDAI, LastTable.GRADEJ,"
                                        SQL1 = SQL1 & " LastTable.DGJ, LastTable.KYORI, LastTable.TRACKJ, LastTable.SHUBETUJ, LastTable.TOUSUU"
                                        SQL1 = SQL1 & " FROM JVDRaceRa INNER JOIN LastTable ON JVDRaceRa.RACE = LastTable.RACE"
                                        SQL1 = SQL1 & " GROUP BY JVDRaceRa.RACE, JVDRaceRa.YEAR, LastTable.Month, LastTable.Day, LastTable.TRNA, LastTable.TRNAJ,"
                                        SQL1 = SQL1 & " LastTable.RaceNo, LastTable.HONDAI, LastTable.GRADEJ, LastTable.DGJ, LastTable.KYORI, LastTable.TRACKJ,"
                                        SQL1 = SQL1 & " LastTable.SHUBETUJ, LastTable.TOUSUU;"

                                        Cmd01 = New OleDbCommand(SQL1, Dao01)
                                        Dao01.Open()
                                        Cmd01.ExecuteNonQuery()
                                        Dao01.Close()
                                        System.Windows.Forms.Application.DoEvents()

                                        With Module2.MyExplainText
                                            .Text = "Renewing RaceResult Menu!"
                                            .Refresh()
                                        End With
                                        MenuDraw.MenuDataDrawM1()
                                        MailTransCal = True

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Reached after the final stage or after any cancel branch. RaceMenuFormFlg is set in
            ' both cases, but not when an exception jumps to Catch.
            With Module2.MyExplainText
                .Text = "Ready!"
                .Refresh()
            End With

            Cursor.Current = System.Windows.Forms.Cursors.Default
            RaceMenuFormFlg = True

        Catch ex As System.Exception
            ' The message boxes show a fixed label and Err.Description, which the runtime fills
            ' from the caught exception. Assigned readers and connections are closed, and the
            ' function returns False.
            MsgBox("MailTransCal Error!")
            MsgBox(Err.Description)
            If rs01 IsNot Nothing Then rs01.Close()
            If Dao01 IsNot Nothing Then Dao01.Close()
            If rs02 IsNot Nothing Then rs02.Close()
            If dao03 IsNot Nothing Then dao03.Close()
            If Dao02 IsNot Nothing Then Dao02.Close()
        Finally

            ' Runs on every path, including after Catch, so the status label ends as "Ready!"
            ' whether the run finished, was cancelled or failed.
            With Module2.MyExplainText
                .Text = "Ready!"
                .Refresh()
            End With

        End Try

    End Function
    ''' <summary>
    ''' Restores the form's buttons after a cancel checkpoint: all listed buttons except Button3 are
    ''' enabled, and Button3 is disabled. Errors only raise message boxes.
    ''' </summary>
    Private Sub ObjRenew()

        Try

            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = False

            Button4.Enabled = True
            Button5.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True

        Catch ex As System.Exception
            MsgBox("ObjRenew Error!")
            MsgBox(Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Finds the date range of the RaceRa rows with SelectFlg = -1, the value Jet stores for True,
    ''' through EntryRaceDate. It then calls JVDAccess.JVDImport once per YYYYMMDD date code in that
    ''' range. Errors are caught and shown, not passed to the caller.
    ''' </summary>
    Private Function TorikeshiImport()

        Dim Dao01 As OleDbConnection
        Dim Cmd01 As OleDbCommand
        Dim rs01 As OleDbDataReader

        Dim JVLink As AxJVDTLabLib.AxJVLink
        Dim ErrJVDT As Boolean
        Dim YMCodeJ As String
        Dim YMCodeS As String
        Dim NewImpCount As Long
        Dim OpCode As String
        Dim FromTime As Long
        Dim OptionNumber As Integer
        Dim FromTimeString As String

        Dim i As Long
        Dim j, h As Integer

        Dim MinYear, MinMonth, MinDay As Integer
        Dim MaxYear, MaxMonth, MaxDay As Integer

        Dim MinMonthSTR As String
        Dim MinDaySTR As String

        Dim SQL1 As String
        Try
            Dao01 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' EntryRaceDate is emptied so the aggregate insert below leaves a single row to read
            ' back.
            Cmd01 = New OleDbCommand("DELETE EntryRaceDate.*, EntryRaceDate.MinYear FROM(EntryRaceDate) WHERE (((EntryRaceDate.MinYear) Is Not Null));", Dao01)
            Dao01.Open()
            Cmd01.ExecuteNonQuery()
            Dao01.Close()

            ' Year, month and day are aggregated independently, so the bounds need not come from
            ' one race. Races on month 3 day 30 and month 4 day 2 give MinMonth 3, MaxMonth 4,
            ' MinDay 2 and MaxDay 30.
            SQL1 = "INSERT INTO EntryRaceDate ( MinYear, MinMonth, MinDay, MaxYear, MaxMonth, MaxDay )"
            SQL1 = SQL1 & " SELECT Min(RaceRa.YEAR) AS MinYear, Min(RaceRa.Month) AS MinMonth, Min(RaceRa.Day) AS MinDay,"
            SQL1 = SQL1 & " Max(RaceRa.YEAR) AS MaxYear, Max(RaceRa.Month) AS MaxMonth, Max(RaceRa.Day) AS MaxDay"
            SQL1 = SQL1 & " FROM RaceRa WHERE (((RaceRa.SelectFlg)=-1));"

            Cmd01 = New OleDbCommand(SQL1, Dao01)
            Dao01.Open()
            Cmd01.ExecuteNonQuery()
            Dao01.Close()

            SQL1 = "SELECT * From EntryRaceDate;"

            Cmd01 = Dao01.CreateCommand
            Cmd01.CommandText = SQL1

            Dao01.Open()
            rs01 = Cmd01.ExecuteReader

            ' The values come from the last row read; the aggregate insert leaves one row.
            Do While rs01.Read
                MinYear = CInt(rs01.Item("MinYear"))
                MinMonth = CInt(rs01.Item("MinMonth"))
                MinDay = CInt(rs01.Item("MinDay"))
                MaxYear = CInt(rs01.Item("MaxYear"))
                MaxMonth = CInt(rs01.Item("MaxMonth"))
                MaxDay = CInt(rs01.Item("MaxDay"))
            Loop

            rs01.Close()
            Dao01.Close()

            ' The nested loops walk every day from MinDay to MaxDay inside every month from
            ' MinMonth to MaxMonth of each year. The example above therefore visits days 2 to 30
            ' of both months, 58 date codes per year.
            For i = CLng(MinYear) To CLng(MaxYear)

                For j = MinMonth To MaxMonth

                    For h = MinDay To MaxDay

                        YMCodeS = CStr(i)

                        ' Month and day are zero-padded to two digits, so month 3 and day 5 become
                        ' 0305 after the year. A month above 12 or a day above 31 shows a message
                        ' and ends the whole import, skipping all later dates.
                        If j < 10 Then
                            MinMonthSTR = "0" & j
                        ElseIf j > 9 And j < 13 Then
                            MinMonthSTR = CStr(j)
                        Else
                            MsgBox("月日が不正です。")
                            Exit Function
                        End If

                        If h < 10 Then
                            MinDaySTR = "0" & h
                        ElseIf h > 9 And h < 32 Then
                            MinDaySTR = CStr(h)
                        Else
                            MsgBox("月日が不正です。")
                            Exit Function
                        End If

                        System.Windows.Forms.Application.DoEvents()
                        YMCodeJ = YMCodeS & MinMonthSTR & MinDaySTR
                        OpCode = "0B14"
                        FromTimeString = YMCodeJ
                        ' The request values, including ErrJVDT, are set afresh for every date, so
                        ' each JVDImport call starts independent of what the previous date's call
                        ' left in them.
                        ErrJVDT = False
                        JVLink = AxJVLink2
                        OptionNumber = 1 '今日までのデータ取得
                        NewImpCount = 1000
                        FromTime = 0
                        JVDAccess.JVDImport(JVLink, NewImpCount, OpCode, FromTimeString, FromTime, ErrJVDT, OptionNumber, 10)
                        If ErrJVDT = False Then
                        End If

                    Next
                Next
            Next

        Catch ex As System.Exception
            ' Any error ends the date loop at once; the reader and connection are closed if they
            ' were assigned.
            MsgBox("Torikeshi Import Error!")
            MsgBox(Err.Description)
            If rs01 IsNot Nothing Then rs01.Close()
            If Dao01 IsNot Nothing Then Dao01.Close()
        End Try

    End Function
End Class
