' Parses fixed-width odds records into rows of an Access database, opened through Jet OLE DB at
' MyPath\HTExpectation.MDB. OddsImportChoiceM opens a real-time read and loops over the returned
' buffers. It uses each buffer's two-character head and MyOddsKind to pick one parser. Each parser
' slices the buffer with Mid at fixed offsets, skips odds fields that are all blanks, dashes or
' asterisks, and inserts one row per remaining ticket. The win parsers also stage their rows,
' left-join them to a runner table so horses without odds get 0, and copy one race's rows to a
' final table, while NoOddsImport and NoOddsImport2 write zero-odds win rows directly.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' The functions here keep no state of their own between calls; they coordinate only through the
''' database tables and the shared values MyPath, MyOddsKind, Odds3QHno and MyExplainText.
''' </summary>
Module OddsCalM
    '単 / 複 オッズ(O1)
    Public Function MkJVDOddsWinM(ByVal OddsData As String, ByVal RaceNo As String) As Boolean

        ' Parses the win block of one O1 record and stages it in OddsWinB. It then rebuilds
        ' OddsWinBB from SelectRace left-joined to the staged odds and copies the rows for RaceNo
        ' into OddsWin. Returns True only when every step finished; any exception shows one
        ' message box and leaves False, and rows inserted before the failure stay in place.
        Dim RaceMain As String
        Dim Hno As Integer
        Dim TicketWin As String
        Dim OddsWin As Long
        Dim OddsWinS As String
        Dim LngStart As Integer
        Dim TotalCntHead As String
        Dim HeadCnt As Integer
        Dim SqlStrWin As String
        Dim CmdOddsWin As OleDbCommand
        Dim Cnt As Integer
        Dim OddsSortTable As String
        Dim com As OleDbCommand
        Dim CmdOddsWin2 As OleDbCommand
        Dim SqlStr As String
        Dim cn As OleDbConnection
        Dim cn2 As OleDbConnection
        Dim Dr As OleDbDataReader
        Dim RaceNoS As String

        Try
            ' Two connections to the same file are needed: later, cn is held by the open reader
            ' over OddsWinBB, and an OleDbDataReader occupies its connection until closed, so the
            ' inserts into OddsWin go through cn2.
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            cn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            ' Set to False first so that leaving through the Catch returns False.
            MkJVDOddsWinM = False

            LngStart = 1

            RaceMain = OddsData

            ' The 12-character race key joins three slices in this order: characters 20-21, then
            ' 12-15, then 22-27. The merge loop below compares RaceNo against keys of this same
            ' form.
            RaceNoS = Mid(RaceMain, 20, 2) & Mid(RaceMain, 12, 4) & Mid(RaceMain, 22, 6)
            TotalCntHead = Mid(RaceMain, 36, 2)
            ' HeadCnt is the two-digit count at positions 36-37, and a non-numeric value makes
            ' CInt throw, ending the call with False. For example "12" gives 12, so slots 1-12 are
            ' parsed and slots 13-18 are passed over.
            HeadCnt = CInt(TotalCntHead)

            'Insert Values 
            cn.Open()

            ' The block always has 18 slots of 8 characters. LngStart advances for every slot,
            ' parsed or not, so slot n starts at n*8+36: slot 1 has the horse number at 44-45 and
            ' the odds at 46-49, and slot 2 starts at 52.
            For Cnt = 1 To 18
                If Cnt <= HeadCnt Then
                    'HNo
                    TicketWin = Mid(RaceMain, LngStart * 8 + 36, 2)
                    OddsWinS = Mid(RaceMain, LngStart * 8 + 38, 4)
                    ' The horse number is kept twice: HnoOdds as the text of the CInt value and
                    ' TicketWin as the raw slice, so "05" gives HnoOdds "5" and TicketWin "05".
                    Hno = CInt(TicketWin)

                    ' Odds that are all blanks, all dashes or all asterisks get no row. Any other
                    ' text must parse as a whole number, or CLng throws. The 0 set in the Else
                    ' branch is not written anywhere.
                    If (OddsWinS <> "    ") And (OddsWinS <> "----") And (OddsWinS <> "****") Then
                        OddsWin = CLng(OddsWinS)

                        SqlStrWin = "INSERT INTO OddsWinB(RACE,HnoOdds,TicketWin,OddsWin) VALUES (?,?,?,?)"
                        CmdOddsWin = New OleDbCommand(SqlStrWin, cn)
                        CmdOddsWin.Parameters.AddWithValue("@RACE", RaceNoS)
                        CmdOddsWin.Parameters.AddWithValue("@HnoOdds", CStr(Hno))
                        CmdOddsWin.Parameters.AddWithValue("@TicketWin", TicketWin)
                        ' Odds are stored as the text of the parsed number, which drops leading
                        ' zeros: "0123" becomes "123".
                        CmdOddsWin.Parameters.AddWithValue("@OddsWin", CStr(OddsWin))
                        CmdOddsWin.ExecuteNonQuery()
                    Else
                        OddsWin = 0
                    End If
                    LngStart = LngStart + 1
                Else
                    LngStart = LngStart + 1
                End If
            Next

            cn.Close()

            OddsSortTable = "OddsWinBB"
            ' CommonInitializeM is run on OddsWinBB before the INSERT ... SELECT fills it; this
            ' method does nothing to OddsWinB itself, which only receives inserts.
            InitialTableM.CommonInitializeM(OddsSortTable)

            ' A single INSERT ... SELECT gives every SelectRace runner a row. The LEFT JOIN on
            ' race and horse number brings in the staged odds, and IIf/IsNull gives 0 to a runner
            ' with no staged row. TicketWin is rebuilt from HNO with CStr, and rows come out
            ' ordered by race and horse.
            SqlStrWin = "INSERT INTO OddsWinBB ( Race, HnoOdds, TicketWin, OddsWin )"
            SqlStrWin = SqlStrWin & " SELECT SelectRace.Race, SelectRace.HNO AS HnoOdds, CStr([HNO]) AS TicketWin,"
            SqlStrWin = SqlStrWin & " IIf(IsNull((OddsWinB!OddsWin)),0,(OddsWinB!OddsWin)) AS OddsWin"
            SqlStrWin = SqlStrWin & " FROM SelectRace LEFT JOIN OddsWinB ON (SelectRace.Race = OddsWinB.RACE)"
            SqlStrWin = SqlStrWin & " AND (SelectRace.HNO = OddsWinB.HnoOdds) ORDER BY SelectRace.RACE, SelectRace.HNO;"

            CmdOddsWin = New OleDbCommand(SqlStrWin, cn)
            cn.Open()
            CmdOddsWin.ExecuteNonQuery()
            cn.Close()

            SqlStr = "SELECT * From OddsWinBB;"

            ' The whole merged table is read, not only the wanted race; the filter is applied row
            ' by row in the loop.
            com = cn.CreateCommand
            com.CommandText = SqlStr
            cn.Open()

            Dr = com.ExecuteReader()
            cn2.Open()

            ' Only rows whose RACE equals RaceNo are copied. Under Option Strict Off, the Object
            ' fields from the reader are converted at run time for this comparison and for the
            ' assignments below.
            While Dr.Read() = True
                'Race NO.
                If (RaceNo = Dr("RACE")) Then
                    RaceNoS = Dr("RACE")
                    'HNo
                    Hno = CInt(Dr("HnoOdds"))
                    TicketWin = Dr("TicketWin")
                    ' A runner given 0 by the merge is written like any other value, so OddsWin
                    ' ends with one row per runner of the race.
                    OddsWin = Dr("OddsWin")

                    SqlStrWin = "INSERT INTO OddsWin(RACE,HnoOdds,TicketWin,OddsWin) VALUES (?,?,?,?)"
                    CmdOddsWin2 = New OleDbCommand(SqlStrWin, cn2)
                    CmdOddsWin2.Parameters.AddWithValue("@RACE", RaceNoS)
                    CmdOddsWin2.Parameters.AddWithValue("@HnoOdds", CStr(Hno))
                    CmdOddsWin2.Parameters.AddWithValue("@TicketWin", TicketWin)
                    CmdOddsWin2.Parameters.AddWithValue("@OddsWin", CStr(OddsWin))
                    CmdOddsWin2.ExecuteNonQuery()

                End If
            End While

            cn2.Close()
            Dr.Close()
            cn.Close()

            MkJVDOddsWinM = True
        Catch
            MsgBox("OddsWin作成エラー")
        Finally
            ' The Finally repeats the closes so that an exception part-way still releases the
            ' reader and both connections. Calling Close on an OleDbConnection that is already
            ' closed does nothing.
            If Dr IsNot Nothing AndAlso Not Dr.IsClosed Then Dr.Close()
            If cn2 IsNot Nothing Then cn2.Close()
            If cn IsNot Nothing Then cn.Close()
        End Try

    End Function

    '２頭Versionの単 / 複 オッズ(O1)の取込み。全組合せを一括で行う。
    '補正後を取り込む(O1,O2)
    Public Function MkJVDOddsWinM2(ByVal OddsData As String, ByVal RaceNo As String) As Boolean

        ' Does the same win parsing and merge as MkJVDOddsWinM, but stages in OddsWinB2, merges
        ' from ResultMain into OddsWinBB2 and writes to OddsWin2. It also parses the place block
        ' into OddsPl and, for more than 8 runners, a 36-slot block into OddsBq. Each of the two
        ' inner Try blocks shows its own error box, and True is set only at the end of the second
        ' block.
        Dim Hno As Integer
        Dim TicketWin, TicketPl, TicketBq As String
        Dim OddsWin, OddsPlMin, OddsPlMax, OddsBq As Long
        Dim OddsWinS, OddsPlMinS, OddsPlMaxS, OddsBqS As String
        Dim LngStart As Integer
        Dim CntStr As String
        Dim HeadCnt As Integer
        Dim Cnt As Integer
        Dim RaceMain As String
        Dim OddsSortTable As String
        Dim cn As OleDbConnection
        Dim cn2 As OleDbConnection
        Dim SqlStrWin, SqlStrPlBq As String
        Dim CmdOddsWin, CmdOddsPlBq, CmdOddsWin2 As OleDbCommand
        Dim SqlStr As String
        Dim com As OleDbCommand
        Dim Dr As OleDbDataReader
        Dim RaceNoS As String

        Try
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            cn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            MkJVDOddsWinM2 = False

            LngStart = 1

            RaceMain = OddsData

            ' This is the same 12-character key as in MkJVDOddsWinM. OddsImportChoiceM passes
            ' RaceNo cut from the same buffer at the same offsets, so the merge loop's comparison
            ' finds this record's race.
            RaceNoS = Mid(RaceMain, 20, 2) & Mid(RaceMain, 12, 4) & Mid(RaceMain, 22, 6)
            CntStr = Mid(RaceMain, 36, 2)
            ' CInt here sits outside both inner Try blocks, so a non-numeric count is caught only
            ' by the outer Catch and skips the merge.
            HeadCnt = CInt(CntStr)

            'Insert Values 
            Try
                '単 / 複 オッズ(O1)
                cn.Open()

                For Cnt = 1 To 18
                    If Cnt <= HeadCnt Then
                        'HNo
                        TicketWin = Mid(RaceMain, LngStart * 8 + 36, 2)
                        OddsWinS = Mid(RaceMain, LngStart * 8 + 38, 4)
                        Hno = CInt(TicketWin)

                        ' Skips the same three placeholder patterns as MkJVDOddsWinM; the
                        ' resulting rows go to OddsWinB2 instead.
                        If (OddsWinS <> "    ") And (OddsWinS <> "----") And (OddsWinS <> "****") Then
                            OddsWin = CLng(OddsWinS)

                            'INSERT (ｵｯｽﾞ単)
                            SqlStrWin = "INSERT INTO OddsWinB2(RACE,HnoOdds,TicketWin,OddsWin) VALUES (?,?,?,?)"
                            CmdOddsWin = New OleDbCommand(SqlStrWin, cn)
                            CmdOddsWin.Parameters.AddWithValue("@RACE", RaceNoS)
                            CmdOddsWin.Parameters.AddWithValue("@HnoOdds", CStr(Hno))
                            CmdOddsWin.Parameters.AddWithValue("@TicketWin", TicketWin)
                            CmdOddsWin.Parameters.AddWithValue("@OddsWin", CStr(OddsWin))
                            CmdOddsWin.ExecuteNonQuery()
                        Else
                            OddsWin = 0
                        End If
                        ' The place block has 18 slots of 12 characters starting at n*12+256, read
                        ' for the same slot n as the win entry. Slot 1 has the number at 268-269,
                        ' the minimum at 270-273 and the maximum at 274-277; slot 2 starts at 280.
                        TicketPl = Mid(RaceMain, LngStart * 12 + 256, 2)
                        OddsPlMinS = Mid(RaceMain, LngStart * 12 + 256 + 2, 4)
                        OddsPlMaxS = Mid(RaceMain, LngStart * 12 + 256 + 6, 4)
                        ' A place row is written only when both the minimum and the maximum are
                        ' real numbers; if either is blank, dashes or asterisks, the slot gets no
                        ' OddsPl row.
                        If (OddsPlMinS <> "    ") And (OddsPlMinS <> "----") And (OddsPlMinS <> "****") And ((OddsPlMaxS <> "    ") And (OddsPlMaxS <> "----") And (OddsPlMaxS <> "****")) Then
                            OddsPlMin = CLng(OddsPlMinS)
                            OddsPlMax = CLng(OddsPlMaxS)

                            'INSERT (ｵｯｽﾞ複)
                            SqlStrPlBq = "INSERT INTO OddsPl(RACE,TicketPl,OddsPlMin,OddsPlMax) VALUES (?,?,?,?)"
                            CmdOddsPlBq = New OleDbCommand(SqlStrPlBq, cn)
                            CmdOddsPlBq.Parameters.AddWithValue("@RACE", RaceNoS)
                            CmdOddsPlBq.Parameters.AddWithValue("@TicketPl", TicketWin)
                            CmdOddsPlBq.Parameters.AddWithValue("@OddsPlMin", CStr(OddsPlMin))
                            CmdOddsPlBq.Parameters.AddWithValue("@OddsPlMax", CStr(OddsPlMax))
                            CmdOddsPlBq.ExecuteNonQuery()
                        Else
                            OddsPlMin = 0
                            OddsPlMax = 0
                        End If

                        LngStart = LngStart + 1
                    Else
                        LngStart = LngStart + 1

                    End If

                Next

                cn.Close()
                ' Reset because the next block has its own slot numbering, starting again at 1.
                LngStart = 1
                ' The 36-slot block is read only when the runner count is above 8; otherwise the
                ' race gets no OddsBq rows. Unlike the win and place loops, this loop parses every
                ' slot whatever the runner count is.
                If HeadCnt > 8 Then
                    cn.Open()
                    For Cnt = 1 To 36
                        ' The slots are 9 characters long, starting at n*9+595. Slot 1 has a
                        ' 2-character ticket at 604-605 and 5-character odds at 606-610; slot 36
                        ' starts at 919.
                        TicketBq = Mid(RaceMain, LngStart * 9 + 595, 2)
                        OddsBqS = Mid(RaceMain, LngStart * 9 + 597, 5)

                        If (OddsBqS <> "     ") And (OddsBqS <> "-----") And (OddsBqS <> "*****") Then
                            OddsBq = CLng(OddsBqS)

                            SqlStrPlBq = "INSERT INTO OddsBq(RACE,TicketBq,OddsBq) VALUES (?,?,?)"
                            CmdOddsPlBq = New OleDbCommand(SqlStrPlBq, cn)
                            CmdOddsPlBq.Parameters.AddWithValue("@RACE", RaceNoS)
                            CmdOddsPlBq.Parameters.AddWithValue("@TicketBq", TicketBq)
                            CmdOddsPlBq.Parameters.AddWithValue("@OddsBq", CStr(OddsBq))
                            CmdOddsPlBq.ExecuteNonQuery()
                        Else
                            OddsBq = 0
                        End If

                        LngStart = LngStart + 1

                    Next
                    cn.Close()
                End If

            Catch e As OleDbException
                ' Errors in parsing are reported and swallowed, so execution continues to the
                ' rebuild of OddsWinBB2 with whatever rows were staged before the error.
                System.Windows.Forms.MessageBox.Show(e.Message, "JVDOddsWin2's Data Error")
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "JVDOddsWin2-Other Error")

            Finally
                'Odds Insert用Comコマンドの解放
                If Not (CmdOddsWin Is Nothing) Then
                    CmdOddsWin.Dispose()
                End If
                'Odds Insert用DBのClose
                cn.Close()
            End Try

            ' This is the same rebuild as in MkJVDOddsWinM, but the runner list comes from
            ' ResultMain instead of SelectRace.
            OddsSortTable = "OddsWinBB2"
            InitialTableM.CommonInitializeM(OddsSortTable)

            SqlStrWin = "INSERT INTO OddsWinBB2 ( Race, HnoOdds, TicketWin, OddsWin )"
            SqlStrWin = SqlStrWin & " SELECT ResultMain.Race, ResultMain.HNO AS HnoOdds, CStr([HNO]) AS TicketWin,"
            SqlStrWin = SqlStrWin & " IIf(IsNull((OddsWinB2!OddsWin)),0,(OddsWinB2!OddsWin)) AS OddsWin"
            SqlStrWin = SqlStrWin & " FROM ResultMain LEFT JOIN OddsWinB2 ON (ResultMain.Race = OddsWinB2.RACE)"
            SqlStrWin = SqlStrWin & " AND (ResultMain.HNO = OddsWinB2.HnoOdds) ORDER BY ResultMain.RACE, ResultMain.HNO;"

            CmdOddsWin = New OleDbCommand(SqlStrWin, cn)
            cn.Open()
            CmdOddsWin.ExecuteNonQuery()
            cn.Close()

            SqlStr = "SELECT * From OddsWinBB2;"

            com = cn.CreateCommand
            com.CommandText = SqlStr

            ' Second inner block: its own Finally closes the reader and both connections whether
            ' or not the copy succeeds.
            Try
                cn.Open()

                Dr = com.ExecuteReader()
                cn2.Open()

                ' Copies the rows for RaceNo from the merge into OddsWin2, reading on cn while
                ' writing on cn2, as in MkJVDOddsWinM.
                While Dr.Read() = True
                    'Race NO.
                    If (RaceNo = Dr("RACE")) Then
                        RaceNoS = Dr("RACE")
                        'HNo
                        Hno = CInt(Dr("HnoOdds"))
                        TicketWin = Dr("TicketWin")
                        OddsWin = Dr("OddsWin")

                        SqlStrWin = "INSERT INTO OddsWin2(RACE,HnoOdds,TicketWin,OddsWin) VALUES (?,?,?,?)"
                        CmdOddsWin2 = New OleDbCommand(SqlStrWin, cn2)
                        CmdOddsWin2.Parameters.AddWithValue("@RACE", RaceNoS)
                        CmdOddsWin2.Parameters.AddWithValue("@HnoOdds", CStr(Hno))
                        CmdOddsWin2.Parameters.AddWithValue("@TicketWin", TicketWin)
                        CmdOddsWin2.Parameters.AddWithValue("@OddsWin", CStr(OddsWin))
                        CmdOddsWin2.ExecuteNonQuery()

                    End If
                End While

                cn2.Close()
                Dr.Close()
                cn.Close()

                ' Reached only when the copy finishes. An exception in the parsing block above
                ' does not stop this from being set.
                MkJVDOddsWinM2 = True

            Catch e As OleDbException
                System.Windows.Forms.MessageBox.Show(e.Message, "JCDOddsWin2-2's Data Error")
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "JVDOddsWin2-Other2 Error")

            Finally
                If Not IsNothing(Dr) Then
                    'Odds Close
                    If Dr.IsClosed = False Then Dr.Close()
                End If
                'Marge用Comコマンドの解放
                If CmdOddsWin IsNot Nothing Then CmdOddsWin.Dispose()
                If CmdOddsWin2 IsNot Nothing Then CmdOddsWin2.Dispose()
                'Odds Marge用出力DBのClose
                cn2.Close()
                'Odds Marge用読込みDBのClose
                cn.Close()

            End Try

        Catch
            ' Catches failures outside the inner blocks, such as the runner-count conversion
            ' before them.
            MsgBox("OddsPl,Bq作成エラー")
        End Try

    End Function
    '---------------------------------------------

    '馬連オッズ(O2)
    Public Function MkJVDOddsQuM(ByVal OddsData As String) As Boolean

        ' Parses one O2 record into OddsQu, writing one row per pair with readable odds. No
        ' staging or merge step follows.
        Dim RaceMain As String
        Dim HnoOdds1, HnoOdds2 As Integer
        Dim TicketQu As String
        Dim OddsQu As Long
        Dim OddsQuS As String
        Dim LngStart As Integer
        Dim SqlStrQu As String
        Dim CmdOddsQu As OleDbCommand
        Dim CntStr As String
        Dim Cnt As Integer
        Dim RaceNoS As String
        Dim cn As OleDbConnection

        Try
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            'Insert Values 
            Try
                ' Set inside the inner Try, so an exception while parsing leaves the result False.
                MkJVDOddsQuM = False

                LngStart = 1

                RaceMain = OddsData

                RaceNoS = Mid(RaceMain, 20, 2) & Mid(RaceMain, 12, 4) & Mid(RaceMain, 22, 6)
                CntStr = Mid(RaceMain, 36, 2)
                Cnt = CInt(CntStr)

                cn.Open()
                ' Slots follow the pair order (1,2), (1,3)...(1,18), (2,3)...(17,18), 153 in all.
                ' LngStart advances for every pair, so a pair's position does not depend on the
                ' runner count. Each slot is 13 characters from n*13+28: slot 1 has the ticket at
                ' 41-44 and the odds at 45-50, and slot 2 starts at 54.
                For HnoOdds1 = 1 To 17
                    For HnoOdds2 = HnoOdds1 + 1 To 18
                        ' Pairs with a number above Cnt are skipped but still use up a slot.
                        ' Because Hno1 is always below Hno2, the Hno2 test decides.
                        If (HnoOdds2 <= Cnt) And (HnoOdds1 <= Cnt) Then

                            ' The 4-character ticket is stored as read from the record, not
                            ' rebuilt from the loop counters.
                            TicketQu = Mid(RaceMain, LngStart * 13 + 28, 4)
                            OddsQuS = Mid(RaceMain, 13 * LngStart + 32, 6)

                            If (OddsQuS <> "      ") And (OddsQuS <> "------") And (OddsQuS <> "******") Then
                                OddsQu = CLng(OddsQuS)

                                SqlStrQu = "INSERT INTO OddsQu(RACE,TicketQu,OddsQu) VALUES (?,?,?)"
                                CmdOddsQu = New OleDbCommand(SqlStrQu, cn)
                                CmdOddsQu.Parameters.AddWithValue("@RACE", RaceNoS)
                                CmdOddsQu.Parameters.AddWithValue("@TicketQu", TicketQu)
                                CmdOddsQu.Parameters.AddWithValue("@OddsQu", CStr(OddsQu))
                                CmdOddsQu.ExecuteNonQuery()
                            Else
                                OddsQu = 0
                            End If

                            '============================
                            LngStart = LngStart + 1
                        Else
                            LngStart = LngStart + 1
                        End If
                    Next
                Next
                cn.Close()

                MkJVDOddsQuM = True
            Catch e As OleDbException
                System.Windows.Forms.MessageBox.Show(e.Message, "JCDOddsQu's Data Error")
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "JVDOddsQu-Other Error")

            Finally
                'Odds Insert用Comコマンドの解放
                If Not (CmdOddsQu Is Nothing) Then
                    CmdOddsQu.Dispose()
                End If
                'Odds Insert用DBのClose
                cn.Close()

            End Try

        Catch
            MsgBox("OddsQu作成エラー")
        End Try

    End Function

    '拡大率(O3)
    Public Function MkJVDOddsWdM(ByVal OddsData As String) As Boolean

        ' Parses one O3 record into OddsWd, with a minimum and a maximum for each pair.
        ' OddsImportChoiceM calls it only when the count at 36-37 is above 8.
        Dim RaceMain As String
        Dim Hno1, Hno2 As Integer
        Dim TicketWd As String
        Dim OddsWdMin, OddsWdMax As Long
        Dim OddsWdMinS, OddsWdMaxS As String
        Dim LngStart As Integer
        Dim SqlStrWd As String
        Dim CmdOddsWd As OleDbCommand
        Dim CntStr As String
        Dim Cnt As Integer
        Dim RaceNoS As String
        Dim cn As OleDbConnection

        Try
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            'Insert Values 
            Try
                MkJVDOddsWdM = False

                LngStart = 1

                RaceMain = OddsData

                RaceNoS = Mid(RaceMain, 20, 2) & Mid(RaceMain, 12, 4) & Mid(RaceMain, 22, 6)
                CntStr = Mid(RaceMain, 36, 2)
                Cnt = CInt(CntStr)

                cn.Open()
                ' Uses the same 153-pair walk as MkJVDOddsQuM, but with 17-character slots from
                ' n*17+24. Slot 1 has the ticket at 41-44, the minimum at 45-49 and the maximum at
                ' 50-54; slot 2 starts at 58.
                For Hno1 = 1 To 17
                    For Hno2 = Hno1 + 1 To 18

                        If (Hno2 <= Cnt) And (Hno1 <= Cnt) Then

                            TicketWd = Mid(RaceMain, LngStart * 17 + 24, 4)
                            OddsWdMinS = Mid(RaceMain, 17 * LngStart + 28, 5)
                            OddsWdMaxS = Mid(RaceMain, 17 * LngStart + 33, 5)

                            ' A row is written only when both 5-character values are real numbers.
                            If (OddsWdMinS <> "     ") And (OddsWdMinS <> "-----") And (OddsWdMinS <> "*****") And ((OddsWdMaxS <> "     ") And (OddsWdMaxS <> "-----") And (OddsWdMaxS <> "*****")) Then
                                OddsWdMin = CLng(OddsWdMinS)
                                OddsWdMax = CLng(OddsWdMaxS)

                                SqlStrWd = "INSERT INTO OddsWd(RACE,TicketWd,OddsWdMin,OddsWdMax) VALUES (?,?,?,?)"
                                CmdOddsWd = New OleDbCommand(SqlStrWd, cn)
                                CmdOddsWd.Parameters.AddWithValue("@RACE", RaceNoS)
                                CmdOddsWd.Parameters.AddWithValue("@TicketWd", TicketWd)
                                CmdOddsWd.Parameters.AddWithValue("@OddsWdMin", CStr(OddsWdMin))
                                CmdOddsWd.Parameters.AddWithValue("@OddsWdMax", CStr(OddsWdMax))
                                CmdOddsWd.ExecuteNonQuery()

                            Else
                                OddsWdMin = 0
                                OddsWdMax = 0
                            End If

                            LngStart = LngStart + 1

                        Else
                            LngStart = LngStart + 1

                        End If
                    Next

                Next

                cn.Close()
                MkJVDOddsWdM = True


            Catch e As OleDbException
                System.Windows.Forms.MessageBox.Show(e.Message, "JCDOddsWd's Data Error")
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "JVDOddsWd-Other Error")

            Finally
                'Odds Insert用Comコマンドの解放
                If Not CmdOddsWd Is Nothing Then
                    CmdOddsWd.Dispose()
                End If
                'Odds Insert用DBのClose
                cn.Close()

            End Try

        Catch
            MsgBox("OddsWd作成エラー")
        End Try

    End Function
    '枠連オッズ(O4)--------　こう入る　10 01　023 * 
    Public Function MkJVDOddsQwM(ByVal OddsData As String) As Boolean

        ' Parses one O4 record into OddsQw, using the same 13-character slot layout as
        ' MkJVDOddsQuM but a different slot order.
        Dim RaceMain As String
        Dim TicketQw As String
        Dim OddsQw As Long
        Dim OddsQwS As String
        Dim LngStart As Long
        Dim SqlStrQw As String
        Dim CmdOddsQw As OleDbCommand
        Dim CntStr As String
        Dim Cnt As Integer
        Dim RaceNoS As String
        Dim Hno1, Hno2 As Integer
        Dim cn As OleDbConnection

        Try
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            'Insert Values 
            Try
                MkJVDOddsQwM = False

                LngStart = 1

                RaceMain = OddsData

                RaceNoS = Mid(RaceMain, 20, 2) & Mid(RaceMain, 12, 4) & Mid(RaceMain, 22, 6)
                CntStr = Mid(RaceMain, 36, 2)
                Cnt = CInt(CntStr)

                cn.Open()
                ' Walks the ordered pairs with Hno1 <> Hno2, 18 x 17 = 306 slots: (1,2),
                ' (1,3)...(1,18), (2,1), (2,3)... Equal pairs are skipped without moving LngStart,
                ' so (2,1) is slot 18. Slot n has its ticket at n*13+28 and its odds at n*13+32.
                For Hno1 = 1 To 18
                    For Hno2 = 1 To 18
                        If Hno1 <> Hno2 Then
                            ' Pairs past the runner count still use up a slot, which keeps later
                            ' positions fixed.
                            If (Hno2 <= Cnt) And (Hno1 <= Cnt) Then

                                TicketQw = Mid(RaceMain, LngStart * 13 + 28, 4)
                                OddsQwS = Mid(RaceMain, 13 * LngStart + 32, 6)
                                If (OddsQwS <> "      ") And (OddsQwS <> "------") And (OddsQwS <> "******") Then
                                    OddsQw = CLng(OddsQwS)

                                    SqlStrQw = "INSERT INTO OddsQw(RACE,TicketQw,OddsQw) VALUES (?,?,?)"
                                    CmdOddsQw = New OleDbCommand(SqlStrQw, cn)
                                    CmdOddsQw.Parameters.AddWithValue("@RACE", RaceNoS)
                                    CmdOddsQw.Parameters.AddWithValue("@TicketQw", TicketQw)
                                    CmdOddsQw.Parameters.AddWithValue("@OddsQw", CStr(OddsQw))
                                    CmdOddsQw.ExecuteNonQuery()
                                Else
                                    OddsQw = 0
                                End If

                                LngStart = LngStart + 1
                            Else
                                LngStart = LngStart + 1

                            End If
                        End If
                    Next
                Next
                cn.Close()

                MkJVDOddsQwM = True

            Catch e As OleDbException
                System.Windows.Forms.MessageBox.Show(e.Message, "JCDOddsQw's Data Error")
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "JVDOddsQw-Other Error")

            Finally
                'Odds Insert用Comコマンドの解放
                If Not (CmdOddsQw Is Nothing) Then
                    CmdOddsQw.Dispose()
                End If
                'Odds Insert用DBのClose
                cn.Close()

            End Try

        Catch
            MsgBox("OddsQw作成エラー")
        End Try

    End Function
    '三連複オッズ(O6)-------------------
    Public Function MkJVDOdds3QM(ByVal OddsData As String) As Boolean
        ' Parses a trio record into Odds3Q, keeping only the combinations that include horse
        ' Odds3QHno.
        Dim RaceMain As String
        Dim Hno1, Hno2, Hno3 As Integer
        Dim TicketQw As String
        Dim OddsQw As Long
        Dim OddsQwS As String
        Dim LngStart As Integer
        Dim SqlStrQw As String
        Dim CmdOddsQw As OleDbCommand
        Dim CntStr As String
        Dim Cnt As Integer
        Dim RaceNoS As String
        Dim Hno1x, Hno2x, Hno3x As Integer
        Dim cn As OleDbConnection

        Try
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            'Insert Values 
            Try
                MkJVDOdds3QM = False

                LngStart = 1

                RaceMain = OddsData

                RaceNoS = Mid(RaceMain, 20, 2) & Mid(RaceMain, 12, 4) & Mid(RaceMain, 22, 6)
                CntStr = Mid(RaceMain, 36, 2)
                Cnt = CInt(CntStr)

                cn.Open()
                ' Walks unordered triples in ascending order, 816 slots in all. Each slot is 15
                ' characters from n*15+26: slot 1 has the ticket at 41-46 (three 2-digit numbers)
                ' and the odds at 47-52, and slot 2 starts at 56.
                For Hno1x = 1 To 16
                    For Hno2x = Hno1x + 1 To 17
                        For Hno3x = Hno2x + 1 To 18

                            ' A triple with any number above the count is skipped but still uses
                            ' up a slot.
                            If (Hno2x <= Cnt) And (Hno1x <= Cnt) And (Hno3x <= Cnt) Then

                                TicketQw = Mid(RaceMain, LngStart * 15 + 26, 6)


                                ' For the Odds3QHno filter, the three horse numbers are taken from
                                ' the ticket text rather than from the loop counters.
                                Hno1 = CInt(Mid(TicketQw, 1, 2))
                                Hno2 = CInt(Mid(TicketQw, 3, 2))
                                Hno3 = CInt(Mid(TicketQw, 5, 2))

                                ' Only tickets that contain Odds3QHno reach the odds parse. The
                                ' others get no row and no CLng, so a malformed odds field in them
                                ' cannot raise.
                                If (Hno1 = Odds3QHno Or Hno2 = Odds3QHno Or Hno3 = Odds3QHno) Then
                                    OddsQwS = Mid(RaceMain, 15 * LngStart + 32, 6)

                                    If (OddsQwS <> "      ") And (OddsQwS <> "------") And (OddsQwS <> "******") Then
                                        OddsQw = CLng(OddsQwS)

                                        SqlStrQw = "INSERT INTO Odds3Q(RACE,Ticket3Q,Odds3Q) VALUES (?,?,?)"
                                        CmdOddsQw = New OleDbCommand(SqlStrQw, cn)
                                        CmdOddsQw.Parameters.AddWithValue("@RACE", RaceNoS)
                                        CmdOddsQw.Parameters.AddWithValue("@Ticket3Q", TicketQw)
                                        CmdOddsQw.Parameters.AddWithValue("@Odds3Q", CStr(OddsQw))
                                        CmdOddsQw.ExecuteNonQuery()
                                    Else
                                        OddsQw = 0
                                    End If
                                End If
                                LngStart = LngStart + 1

                            Else
                                LngStart = LngStart + 1

                            End If
                        Next
                    Next
                Next

                cn.Close()
                MkJVDOdds3QM = True


            Catch e As OleDbException
                System.Windows.Forms.MessageBox.Show(e.Message, "JCDOdds3Q's Data Error")
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "JVDOdds3Q-Other Error")

            Finally
                'Odds Insert用Comコマンドの解放
                If Not CmdOddsQw Is Nothing Then
                    CmdOddsQw.Dispose()
                End If
                'Odds Insert用DBのClose
                cn.Close()

            End Try


        Catch
            MsgBox("Odds3Q作成エラーPB")
        End Try


    End Function
    '三連単オッズ(O7)-------------------
    Public Function MkJVDOdds3QWM(ByVal OddsData As String) As Boolean

        ' Parses a trifecta record into Odds3QW, filtered to tickets that contain Odds3QHno in the
        ' same way as MkJVDOdds3QM.
        Dim RaceMain As String
        Dim Hno1, Hno2, Hno3 As Integer
        Dim TicketQw As String
        Dim OddsQw As Long
        Dim OddsQwS As String
        Dim LngStart As Integer
        Dim SqlStrQw As String
        Dim CmdOddsQw As OleDbCommand
        Dim CntStr As String
        Dim Cnt As Integer
        Dim RaceNoS As String
        Dim Hno1x, Hno2x, Hno3x As Integer
        Dim BuffCnt As Long
        Dim cn As OleDbConnection

        Try
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            'Insert Values 
            Try
                MkJVDOdds3QWM = False

                LngStart = 1

                RaceMain = OddsData

                RaceNoS = Mid(RaceMain, 20, 2) & Mid(RaceMain, 12, 4) & Mid(RaceMain, 22, 6)
                CntStr = Mid(RaceMain, 36, 2)
                Cnt = CInt(CntStr)

                ' BuffCnt starts at 0 in each call, so the label shows the length of this record
                ' only.
                BuffCnt = BuffCnt + Len(RaceMain)
                MyExplainText.Text = "Reading Data : " & BuffCnt.ToString

                cn.Open()
                ' Walks ordered triples of three different numbers, 18 x 17 x 16 = 4896 slots, and
                ' skips repeated-number combinations without moving LngStart. Slot n is 17
                ' characters from n*17+24: slot 1, for (1,2,3), has the ticket at 41-46 and
                ' 7-character odds at 47-53, and slot 2, for (1,2,4), starts at 58.
                For Hno1x = 1 To 18
                    For Hno2x = 1 To 18
                        If Hno1x <> Hno2x Then
                            For Hno3x = 1 To 18
                                If Not (Hno1x = Hno3x Or Hno2x = Hno3x) Then

                                    If (Hno2x <= Cnt) And (Hno1x <= Cnt) And (Hno3x <= Cnt) Then
                                        TicketQw = Mid(RaceMain, LngStart * 17 + 24, 6)

                                        Hno1 = CInt(Mid(TicketQw, 1, 2))
                                        Hno2 = CInt(Mid(TicketQw, 3, 2))
                                        Hno3 = CInt(Mid(TicketQw, 5, 2))

                                        If (Hno1 = Odds3QHno Or Hno2 = Odds3QHno Or Hno3 = Odds3QHno) Then
                                            OddsQwS = Mid(RaceMain, 17 * LngStart + 30, 7)

                                            ' The placeholder patterns here are 7 characters wide
                                            ' to match this field.
                                            If (OddsQwS <> "       ") And (OddsQwS <> "-------") And (OddsQwS <> "*******") Then
                                                OddsQw = CLng(OddsQwS)

                                                SqlStrQw = "INSERT INTO Odds3QW(RACE,Ticket3QW,Odds3QW) VALUES (?,?,?)"
                                                CmdOddsQw = New OleDbCommand(SqlStrQw, cn)
                                                CmdOddsQw.Parameters.AddWithValue("@RACE", RaceNoS)
                                                CmdOddsQw.Parameters.AddWithValue("@Ticket3QW", TicketQw)
                                                CmdOddsQw.Parameters.AddWithValue("@Odds3QW", CStr(OddsQw))
                                                CmdOddsQw.ExecuteNonQuery()
                                            Else
                                                OddsQw = 0
                                            End If
                                        End If
                                        LngStart = LngStart + 1

                                    Else
                                        LngStart = LngStart + 1

                                    End If

                                End If
                            Next
                        End If
                    Next
                Next

                cn.Close()
                MkJVDOdds3QWM = True

            Catch e As OleDbException
                System.Windows.Forms.MessageBox.Show(e.Message, "JCDOdds3QW's Data Error")
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "JVDOdds3QW-Other Error")

            Finally
                'Odds Insert用Comコマンドの解放
                If Not (CmdOddsQw Is Nothing) Then
                    CmdOddsQw.Dispose()
                End If
                'Odds Insert用DBのClose
                cn.Close()

            End Try


        Catch
            MsgBox("Odds3QW作成エラーPB")
        End Try


    End Function

    '   NOODDS----------------------------------------------------------------------'
    '                        オッズレコードがない時
    '------------------------------------------------------------------------------'
    Public Function NoOddsImport2(ByVal ListRace As Object)
        ' Writes a zero-odds OddsWin2 row for every ResultMain runner of race ListRace, filling
        ' the same table that MkJVDOddsWinM2 writes to.
        Dim SelJVHno As String
        Dim SqlStr As String
        Dim CmdOddsWin As OleDbCommand
        Dim Dr As OleDbDataReader
        Dim cn As OleDbConnection
        Dim cn2 As OleDbConnection
        Dim com As OleDbCommand
        Dim SqlStrWin As String
        Dim RaceNo As String
        Dim Hno As Long
        Dim Odds As Single

        Try

            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            cn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            ' Rows are ordered by race and horse, so ListRace's rows are inserted in horse-number
            ' order; rows of other races are read and passed over.
            SqlStr = "SELECT * From ResultMain Order by Race,HNO;"

            com = cn.CreateCommand
            com.CommandText = SqlStr

            cn.Open()

            Dr = com.ExecuteReader()

            cn2.Open()

            While Dr.Read() = True
                'Read race,Hno
                RaceNo = Dr("Race")
                Hno = Dr("HNO")
                SelJVHno = CStr(Hno)
                ' Odds is a Single set to 0, and CStr turns it into "0".
                Odds = 0.0

                ' ListRace is an Object, so under Option Strict Off its comparison with the String
                ' race key is resolved at run time.
                If ListRace = RaceNo Then

                    '=================================================================
                    '単 / 複 オッズ(O1)
                    SqlStrWin = "INSERT INTO OddsWin2(RACE,HnoOdds,TicketWin,OddsWin) VALUES (?,?,?,?)"
                    CmdOddsWin = New OleDbCommand(SqlStrWin, cn2)
                    CmdOddsWin.Parameters.AddWithValue("@RACE", RaceNo)
                    CmdOddsWin.Parameters.AddWithValue("@HnoOdds", CStr(Hno))
                    CmdOddsWin.Parameters.AddWithValue("@TicketWin", SelJVHno)
                    CmdOddsWin.Parameters.AddWithValue("@OddsWin", CStr(Odds))
                    CmdOddsWin.ExecuteNonQuery()

                End If

            End While

            cn2.Close()
            Dr.Close()
            cn.Close()

        Catch
            MsgBox("仮想オッズ０追加エラー")
        Finally
            If Dr IsNot Nothing AndAlso Not Dr.IsClosed Then Dr.Close()
            If cn2 IsNot Nothing Then cn2.Close()
            If cn IsNot Nothing Then cn.Close()
        End Try
    End Function

    '   NOODDS----------------------------------------------------------------------'
    '       オッズレコードがない時
    '------------------------------------------------------------------------------'
    Public Function NoOddsImport(ByVal ListRace As Object)
        ' Does the same zero-odds fill as NoOddsImport2, but takes runners from JVDRaceSe and
        ' writes rows to OddsWin, the table that MkJVDOddsWinM fills.
        Dim SelJVHno As String
        Dim SqlStr As String
        Dim CmdOddsWin As OleDbCommand
        Dim Dr As OleDbDataReader
        Dim cn As OleDbConnection
        Dim cn2 As OleDbConnection
        Dim com As OleDbCommand
        Dim SqlStrWin As String
        Dim RaceNo As String
        Dim Hno As Long
        Dim Odds As Single

        Try

            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            cn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")


            'テーブルJVDRaceSeより出走情報（枠、馬番など）を読み込み。
            SqlStr = "SELECT * From JVDRaceSe Order by Race,HNO;"

            com = cn.CreateCommand
            com.CommandText = SqlStr

            cn.Open()

            Dr = com.ExecuteReader()

            cn2.Open()

            While Dr.Read() = True
                'Read race,Hno
                RaceNo = Dr("Race")
                Hno = Dr("HNO")
                SelJVHno = CStr(Hno)
                Odds = 0.0

                If ListRace = RaceNo Then

                    '=================================================================
                    '単 / 複 オッズ(O1)
                    SqlStrWin = "INSERT INTO OddsWin(RACE,HnoOdds,TicketWin,OddsWin) VALUES (?,?,?,?)"
                    CmdOddsWin = New OleDbCommand(SqlStrWin, cn2)
                    CmdOddsWin.Parameters.AddWithValue("@RACE", RaceNo)
                    CmdOddsWin.Parameters.AddWithValue("@HnoOdds", CStr(Hno))
                    CmdOddsWin.Parameters.AddWithValue("@TicketWin", SelJVHno)
                    CmdOddsWin.Parameters.AddWithValue("@OddsWin", CStr(Odds))
                    CmdOddsWin.ExecuteNonQuery()

                End If

            End While

            cn2.Close()
            Dr.Close()
            cn.Close()

        Catch
            MsgBox("仮想オッズ０追加エラー")
        Finally
            If Dr IsNot Nothing AndAlso Not Dr.IsClosed Then Dr.Close()
            If cn2 IsNot Nothing Then cn2.Close()
            If cn IsNot Nothing Then cn.Close()
        End Try

    End Function

    Public Function OddsImportChoiceM(ByVal MyJVLink As AxJVDTLabLib.AxJVLink, ByVal RaceNo As String, ByVal OddYear As Integer, ByVal OddMonth As Integer, ByVal OddDay As Integer, ByVal OddBasho As Integer, ByVal OddRace As Integer, ByRef NoOddsFlg As Boolean)

        ' Builds the request key from the date, venue and race arguments, opens a real-time read
        ' through MyJVLink, and sends each returned record to a parser by its head. NoOddsFlg is
        ' set True when the open returns one of the no-data or error codes, or when a read fails.
        ' This method never sets it back to False, so it keeps its value from the caller
        ' otherwise.
        Dim Year, Month, Day, Basho, Race As String
        Dim key, DataSpec, FromTime As String
        Dim buff As String
        Dim Bufsize As Long
        Dim ReturnCode As Long
        Dim File1 As String
        Dim Cn4 As OleDbConnection
        Dim Cnt As Integer
        Dim RetHead As String
        Dim BuffCnt As Long

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' JVInit is called before any other call on the control, and a nonzero result stops
            ' the method after a message.
            ReturnCode = MyJVLink.JVInit("UNKNOWN")
            'call JVInit エラー発生時は強制終了 
            If ReturnCode <> 0 Then
                MsgBox("JVInitエラー")

                Exit Function
            End If

            System.Windows.Forms.Application.DoEvents()
            Cn4 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            ' The year is used unpadded as given.
            Year = CStr(OddYear)

            ' Each part is made two digits wide: OddMonth 3 gives "03" and 12 gives "12". A month
            ' above 12 or a day above 31 stops the method with a message, while 0 passes the check
            ' and becomes "00".
            If OddMonth < 10 Then
                Month = "0" & CStr(OddMonth)
            ElseIf OddMonth > 9 And OddMonth < 13 Then
                Month = CStr(OddMonth)
            Else
                MsgBox("月日が不正です。")

                Exit Function
            End If

            If OddDay < 10 Then
                Day = "0" & CStr(OddDay)
            ElseIf OddDay > 9 And OddDay < 32 Then
                Day = CStr(OddDay)
            Else
                MsgBox("月日が不正です。")

                Exit Function
            End If

            ' The venue is accepted up to 10 and the race number up to 12, each padded the same
            ' way.
            If OddBasho < 10 Then
                Basho = "0" & CStr(OddBasho)
            ElseIf OddBasho > 9 And OddBasho < 11 Then
                Basho = CStr(OddBasho)
            Else
                MsgBox("開催場所データが不正です。")

                Exit Function
            End If

            If OddRace < 10 Then
                Race = "0" & CStr(OddRace)
            ElseIf OddRace > 9 And OddRace < 13 Then
                Race = CStr(OddRace)
            Else
                MsgBox("レース番号が不正です。")

                Exit Function
            End If

            System.Windows.Forms.Application.DoEvents()

            ' The key is the year text followed by four two-digit parts, so a four-digit year
            ' gives 12 characters.
            FromTime = Year & Month & Day & Basho & Race
            DataSpec = "0B30"
            key = FromTime
            ReturnCode = MyJVLink.JVRTOpen(DataSpec, key)

            ' Return codes -504, -1 and any other value below -1 all set NoOddsFlg and skip
            ' reading, and only that last case shows the code. Zero or above goes on to the read
            ' loop.
            If ReturnCode = -504 Then
                NoOddsFlg = True

            ElseIf ReturnCode < -1& Then
                MsgBox("JVRTOpenエラー")
                MsgBox("Error No(ReturnCode) = " & ReturnCode)
                NoOddsFlg = True

            ElseIf ReturnCode = -1 Then
                NoOddsFlg = True

            Else
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' JVRead is given an 85000-character buffer filled with NUL characters, with the
                ' same size value on every call.
                Bufsize = 85000
                buff = New [String](Chr(0), CInt(Bufsize))
                BuffCnt = 0

                Do
                    System.Windows.Forms.Application.DoEvents()
                    ReturnCode = MyJVLink.JVRead(buff, Bufsize, File1)
                    System.Windows.Forms.Application.DoEvents()
                    ' BuffCnt adds Len(buff) after every call, including calls that return -1 or
                    ' 0, and the label shows it as a running count.
                    BuffCnt = BuffCnt + Len(buff)
                    MyExplainText.Text = "Reading Data : " & BuffCnt.ToString

                    ' A positive code means a record was returned; -1 only refreshes the label and
                    ' loops; 0 ends the loop.
                    Select Case ReturnCode
                        Case Is > 0        '正常にファイルを読み込めた場合

                            RetHead = Mid$(buff, 1, 2)        'レコードタイプ取得
                            ' The runner count and race key are read at the same offsets the
                            ' parsers use, so the RaceNo passed to MkJVDOddsWinM2 matches the key
                            ' that parser builds. A non-numeric count makes CInt throw, which ends
                            ' the method through the Catch.
                            Cnt = CInt(Mid$(buff, 36, 2))
                            RaceNo = Mid$(buff, 20, 2) & Mid$(buff, 12, 4) & Mid$(buff, 22, 6)

                            ' MyOddsKind selects one record kind from 1 to 4, or all four with 10.
                            ' O3 also needs more than 8 runners. Records whose head has no branch
                            ' are read and ignored, and so are the parsers' return values.
                            If RetHead = "O1" And (MyOddsKind = 1 Or MyOddsKind = 10) Then    '単 / 複 オッズ(O1)から処理開始
                                ' This is the only parser that receives RaceNo, which its merge
                                ' step needs.
                                MkJVDOddsWinM2(buff, RaceNo)

                            ElseIf RetHead = "O2" And (MyOddsKind = 2 Or MyOddsKind = 10) Then    '馬連オッズ(O2)

                                MkJVDOddsQuM(buff)

                            ElseIf RetHead = "O3" And Cnt > 8 And (MyOddsKind = 3 Or MyOddsKind = 10) Then    '拡大率(O3)
                                MkJVDOddsWdM(buff)

                            ElseIf RetHead = "O4" And (MyOddsKind = 4 Or MyOddsKind = 10) Then    '枠連オッズ(O4)
                                MkJVDOddsQwM(buff)

                            End If

                        Case -1
                            MyExplainText.Text = "Reading Data : " & BuffCnt.ToString
                            MyExplainText.Refresh()
                        Case 0                           'すべてのファイルをすべて読み込んだ場合

                            '読み込み終了

                            Exit Do

                        ' Reached only by values not caught above, so every code except -3 ends
                        ' the loop with an error. A -3 matches no Case and the loop calls JVRead
                        ' again.
                        Case Is <> -3&

                            MsgBox("JVReadエラー")
                            MsgBox("Error No = " & CStr(ReturnCode))
                            NoOddsFlg = True
                            Exit Do

                    End Select
                Loop
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Closes the read opened by JVRTOpen on both the reading path and the no-data paths.
            ReturnCode = MyJVLink.JVClose

            Exit Function

        Catch
            ' Any exception raised in this method's own code ends it here after showing
            ' Err.Description.
            MsgBox(Err.Description)
        End Try

    End Function

End Module
