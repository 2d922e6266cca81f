' Builds one ticket suggestion for a single race and stores it as a new row of
' TicketChoicePelveBex. The outer loop reads every row of ResultMain and keeps only the horses
' whose RACE equals ListRace. For each of those horses, a nested scan of ExpIndexMain finds its
' two expectation indexes. Those indexes, together with the odds, place the horse into capped slot
' groups, and its ProbOrder fills the six rank slots. Once the outer loop ends, both readers are
' closed, CommonInitializeM2 runs, and a single INSERT writes the counts, the slots and the race
' details.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Math
Imports System.Data.OleDb

Partial Module TicketChice

    ''' <summary>
    ''' Builds one ticket suggestion for the race ListRace and inserts it into TicketChoicePelveBex.
    ''' Horses go into four tiers by expectation index, plus up to three long shots, plus the horses
    ''' ranked 1 to 6 by probability. Each tier fills in the order rows are read, and a tier stops
    ''' taking horses once it is full.
    ''' </summary>
    Function TicketChoicePelveBexM(ByVal ListRace)

        ' Two connections to the same MDB are needed because an OleDb connection with an open
        ' DataReader cannot run another command. ChcMainCn keeps ResultMain open while ExpecMainCn
        ' is opened and closed once per horse.
        Dim ChcMainCn As OleDbConnection
        Dim ExpecMainCn As OleDbConnection
        Dim ExpecMainCm As OleDbCommand
        Dim ChcMainCm As OleDbCommand
        Dim ExpecMainDr As OleDbDataReader
        Dim ChcMainDr As OleDbDataReader

        Dim sySql, syTable_Renamed As String
        Dim syField As String
        Dim My_Day, My_Month, My_Year As Integer
        Dim MyRace As String
        Dim Trna_Renamed As Integer
        Dim Trnaj_Renamed As String
        Dim RaceNo_Renamed As Integer
        Dim Honmei_Renamed As Single

        ' Hold the values of the ResultMain row currently being handled. The race, date, TRNAJ,
        ' RaceNo and HONDAI fields end up with the values of the last matching row, and those are
        ' what the INSERT writes.
        Dim MyHno, MyBno As Integer
        Dim MyExpIndex As Integer
        Dim MyExpIndexWin As Integer

        ' The numbering runs opposite to the tiers. Hit4Count counts the top group (index 200 or
        ' more, slots Hit1-Hit4), Hit3Count counts 140-199 (Hit5-Hit10), Hit2Count counts 100-139
        ' (Hit11-Hit16), and Hit1Count counts 70-99 (Hit17-Hit22).
        Dim Hit1Count As Integer
        Dim Hit2Count As Integer
        Dim Hit3Count As Integer
        Dim Hit4Count As Integer

        Dim Tousuu As Integer
        Dim HONDAI_Renamed As String

        ' Counts the long-shot group, which fills slots Hit23-Hit25 and is written to TcDgrsCount.
        Dim ElseCount As Integer

        Dim Hit1 As String
        Dim Hit2 As String
        Dim Hit3 As String
        Dim Hit4 As String
        Dim Hit5 As String
        Dim Hit6 As String

        Dim Hit7 As String
        Dim Hit8 As String
        Dim Hit9 As String
        Dim Hit10 As String
        Dim Hit11 As String
        Dim Hit12 As String

        Dim Hit13 As String
        Dim Hit14 As String
        Dim Hit15 As String
        Dim Hit16 As String
        Dim Hit17 As String
        Dim Hit18 As String

        Dim Hit19 As String
        Dim Hit20 As String
        Dim Hit21 As String
        Dim Hit22 As String
        Dim Hit23 As String
        Dim Hit24 As String

        Dim Hit25 As String

        ' Horse numbers ranked 1 to 6 by the ProbOrder column. They are written to TcHit1-TcHit6.
        Dim ProbOrderA As String
        Dim ProbOrderB As String
        Dim ProbOrderC As String
        Dim ProbOrderD As String
        Dim ProbOrderE As String
        Dim ProbOrderF As String

        Try

            ChcMainCn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ExpecMainCn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            sySql = "SELECT * From ResultMain;"

            ChcMainCm = ChcMainCn.CreateCommand
            ChcMainCm.CommandText = sySql

            ChcMainCn.Open()
            ChcMainDr = ChcMainCm.ExecuteReader()

            ' The counters start at zero and each one only grows. A counter also selects which
            ' slot the next qualifying horse goes into, so it must match the number of slots
            ' already filled.
            Hit4Count = 0
            Hit3Count = 0
            Hit2Count = 0
            Hit1Count = 0

            ElseCount = 0

            ' "-" marks an empty slot and is written to the table as-is when a tier has fewer
            ' horses than slots. The slots are text, so they are compared with CStr of HNO: "-"
            ' against the number itself would have to convert to a number.
            Hit1 = "-"
            Hit2 = "-"
            Hit3 = "-"
            Hit4 = "-"
            Hit5 = "-"
            Hit6 = "-"

            Hit7 = "-"
            Hit8 = "-"
            Hit9 = "-"
            Hit10 = "-"
            Hit11 = "-"
            Hit12 = "-"

            Hit13 = "-"
            Hit14 = "-"
            Hit15 = "-"
            Hit16 = "-"
            Hit17 = "-"
            Hit18 = "-"

            Hit19 = "-"
            Hit20 = "-"
            Hit21 = "-"
            Hit22 = "-"
            Hit23 = "-"
            Hit24 = "-"

            Hit25 = "-"

            ProbOrderA = "-"
            ProbOrderB = "-"
            ProbOrderC = "-"
            ProbOrderD = "-"
            ProbOrderE = "-"
            ProbOrderF = "-"

            ' The race is filtered here rather than in the SQL, so every row of ResultMain is read
            ' and rows for other races are skipped. If no row matches, no slot changes and every
            ' slot stays "-".
            Do While ChcMainDr.Read()
                If ListRace = ChcMainDr("RACE") Then
                    MyRace = ChcMainDr("RACE")


                    MyHno = ChcMainDr("HNO")
                    MyBno = ChcMainDr("BNO")

                    My_Year = ChcMainDr("Year")
                    My_Month = ChcMainDr("Month")
                    My_Day = ChcMainDr("Day")

                    Trna_Renamed = ChcMainDr("Trna")
                    Trnaj_Renamed = ChcMainDr("TRNAJ")
                    RaceNo_Renamed = ChcMainDr("RaceNo")
                    Honmei_Renamed = ChcMainDr("Odds")

                    Tousuu = ChcMainDr("TOUSUU")

                    HONDAI_Renamed = ChcMainDr("HONDAI")

                    ' Reset for each horse. A horse with no usable ExpIndexMain row keeps 0 for
                    ' both indexes, which is below every tier threshold but still passes the
                    ' long-shot test of MyExpIndex < 50.
                    MyExpIndex = 0
                    MyExpIndexWin = 0


                    sySql = "SELECT * From ExpIndexMain;"

                    ExpecMainCm = ExpecMainCn.CreateCommand
                    ExpecMainCm.CommandText = sySql

                    ' The whole of ExpIndexMain is scanned once per horse of the race, and the
                    ' connection is closed again before the next horse. With 16 horses, the table
                    ' is read 16 times.
                    ExpecMainCn.Open()
                    ExpecMainDr = ExpecMainCm.ExecuteReader()

                    Do While ExpecMainDr.Read()

                        ' Only rows with NoDatFlg = 0 count. If several rows match the same race
                        ' and horse, the last one read wins, because the loop does not stop at the
                        ' first match.
                        If ListRace = ExpecMainDr("RACE") And ExpecMainDr("HNO") = MyHno And ExpecMainDr("NoDatFlg") = 0 Then

                            MyExpIndex = ExpecMainDr("ExpIndex")
                            MyExpIndexWin = ExpecMainDr("ExpIndexWin")

                        End If

                    Loop

                    ExpecMainDr.Close()
                    ExpecMainCn.Close()


                    ' The top tier accepts a horse if either index reaches 200, and it requires
                    ' odds above zero. The ElseIf branches are keyed on the current count, so
                    ' after the fourth horse (count 4) no branch matches and later qualifying
                    ' horses are dropped.
                    If (MyExpIndex >= 200 Or MyExpIndexWin >= 200) And Hit4Count = 0 And ChcMainDr("Odds") > 0 Then

                        Hit4Count = Hit4Count + 1
                        Hit1 = ChcMainDr("HNO")

                    ElseIf (MyExpIndex >= 200 Or MyExpIndexWin >= 200) And Hit4Count = 1 And ChcMainDr("Odds") > 0 Then

                        ' Stops the same horse number from taking a second slot in this tier. A
                        ' horse that is already present leaves the count unchanged, and the next
                        ' tier checks still run.
                        If Hit1 <> CStr(ChcMainDr("HNO")) Then

                            Hit4Count = Hit4Count + 1
                            Hit2 = ChcMainDr("HNO")

                        End If

                    ElseIf (MyExpIndex >= 200 Or MyExpIndexWin >= 200) And Hit4Count = 2 And ChcMainDr("Odds") > 0 Then

                        If Hit1 <> CStr(ChcMainDr("HNO")) And Hit2 <> CStr(ChcMainDr("HNO")) Then

                            Hit4Count = Hit4Count + 1
                            Hit3 = ChcMainDr("HNO")

                        End If

                    ElseIf (MyExpIndex >= 200 Or MyExpIndexWin >= 200) And Hit4Count = 3 And ChcMainDr("Odds") > 0 Then

                        If Hit1 <> CStr(ChcMainDr("HNO")) And Hit2 <> CStr(ChcMainDr("HNO")) And Hit3 <> CStr(ChcMainDr("HNO")) Then

                            Hit4Count = Hit4Count + 1
                            Hit4 = ChcMainDr("HNO")

                        End If

                    End If

                    ' And binds tighter than Or, so this reads (140 <= ExpIndex < 200) Or (140 <=
                    ' ExpIndexWin < 200). For example, ExpIndex 210 with ExpIndexWin 150 meets
                    ' this test too. The Hit1-Hit4 check below keeps such a horse out of this tier
                    ' when the top tier already holds it.
                    If (MyExpIndex >= 140 And MyExpIndex < 200 Or MyExpIndexWin >= 140 And MyExpIndexWin < 200) And Hit3Count = 0 And ChcMainDr("Odds") > 0 Then

                        If Hit1 <> CStr(ChcMainDr("HNO")) And Hit2 <> CStr(ChcMainDr("HNO")) And Hit3 <> CStr(ChcMainDr("HNO")) And Hit4 <> CStr(ChcMainDr("HNO")) Then

                            Hit3Count = Hit3Count + 1
                            Hit5 = ChcMainDr("HNO")

                        End If

                    ElseIf (MyExpIndex >= 140 And MyExpIndex < 200 Or MyExpIndexWin >= 140 And MyExpIndexWin < 200) And Hit3Count = 1 And ChcMainDr("Odds") > 0 Then

                        ' Each deeper branch repeats the check against the top-tier slots and adds
                        ' one more slot of this tier. This keeps the six entries distinct from
                        ' each other and from Hit1-Hit4.
                        If Hit1 <> CStr(ChcMainDr("HNO")) And Hit2 <> CStr(ChcMainDr("HNO")) And Hit3 <> CStr(ChcMainDr("HNO")) And Hit4 <> CStr(ChcMainDr("HNO")) Then

                            If Hit5 <> CStr(ChcMainDr("HNO")) Then

                                Hit3Count = Hit3Count + 1
                                Hit6 = ChcMainDr("HNO")

                            End If

                        End If

                    ElseIf (MyExpIndex >= 140 And MyExpIndex < 200 Or MyExpIndexWin >= 140 And MyExpIndexWin < 200) And Hit3Count = 2 And ChcMainDr("Odds") > 0 Then

                        If Hit1 <> CStr(ChcMainDr("HNO")) And Hit2 <> CStr(ChcMainDr("HNO")) And Hit3 <> CStr(ChcMainDr("HNO")) And Hit4 <> CStr(ChcMainDr("HNO")) Then

                            If Hit5 <> CStr(ChcMainDr("HNO")) And Hit6 <> CStr(ChcMainDr("HNO")) Then

                                Hit3Count = Hit3Count + 1
                                Hit7 = ChcMainDr("HNO")

                            End If

                        End If

                    ElseIf (MyExpIndex >= 140 And MyExpIndex < 200 Or MyExpIndexWin >= 140 And MyExpIndexWin < 200) And Hit3Count = 3 And ChcMainDr("Odds") > 0 Then

                        If Hit1 <> CStr(ChcMainDr("HNO")) And Hit2 <> CStr(ChcMainDr("HNO")) And Hit3 <> CStr(ChcMainDr("HNO")) And Hit4 <> CStr(ChcMainDr("HNO")) Then

                            If Hit5 <> CStr(ChcMainDr("HNO")) And Hit6 <> CStr(ChcMainDr("HNO")) And Hit7 <> CStr(ChcMainDr("HNO")) Then

                                Hit3Count = Hit3Count + 1
                                Hit8 = ChcMainDr("HNO")

                            End If

                        End If

                    ElseIf (MyExpIndex >= 140 And MyExpIndex < 200 Or MyExpIndexWin >= 140 And MyExpIndexWin < 200) And Hit3Count = 4 And ChcMainDr("Odds") > 0 Then

                        If Hit1 <> CStr(ChcMainDr("HNO")) And Hit2 <> CStr(ChcMainDr("HNO")) And Hit3 <> CStr(ChcMainDr("HNO")) And Hit4 <> CStr(ChcMainDr("HNO")) Then

                            If Hit5 <> CStr(ChcMainDr("HNO")) And Hit6 <> CStr(ChcMainDr("HNO")) And Hit7 <> CStr(ChcMainDr("HNO")) And Hit8 <> CStr(ChcMainDr("HNO")) Then

                                Hit3Count = Hit3Count + 1
                                Hit9 = ChcMainDr("HNO")

                            End If

                        End If

                    ElseIf (MyExpIndex >= 140 And MyExpIndex < 200 Or MyExpIndexWin >= 140 And MyExpIndexWin < 200) And Hit3Count = 5 And ChcMainDr("Odds") > 0 Then

                        ' Sixth and last slot of this tier. When Hit3Count reaches 6, none of the
                        ' branches match any more.
                        If Hit1 <> CStr(ChcMainDr("HNO")) And Hit2 <> CStr(ChcMainDr("HNO")) And Hit3 <> CStr(ChcMainDr("HNO")) And Hit4 <> CStr(ChcMainDr("HNO")) Then

                            If Hit5 <> CStr(ChcMainDr("HNO")) And Hit6 <> CStr(ChcMainDr("HNO")) And Hit7 <> CStr(ChcMainDr("HNO")) And Hit8 <> CStr(ChcMainDr("HNO")) Then

                                If Hit9 <> CStr(ChcMainDr("HNO")) Then

                                    Hit3Count = Hit3Count + 1
                                    Hit10 = ChcMainDr("HNO")

                                End If

                            End If

                        End If

                    End If

                    ' This tier compares only against its own slots Hit11-Hit16, not against the
                    ' higher tiers. A horse with ExpIndex 150 and ExpIndexWin 120 therefore fills
                    ' a slot here as well as one in the 140-199 tier.
                    If (MyExpIndex >= 100 And MyExpIndex < 140 Or MyExpIndexWin >= 100 And MyExpIndexWin < 140) And Hit2Count = 0 And ChcMainDr("Odds") > 0 Then

                        Hit2Count = Hit2Count + 1
                        Hit11 = ChcMainDr("HNO")

                    ElseIf (MyExpIndex >= 100 And MyExpIndex < 140 Or MyExpIndexWin >= 100 And MyExpIndexWin < 140) And Hit2Count = 1 And ChcMainDr("Odds") > 0 Then

                        If Hit11 <> CStr(ChcMainDr("HNO")) Then

                            Hit2Count = Hit2Count + 1
                            Hit12 = ChcMainDr("HNO")

                        End If

                    ElseIf (MyExpIndex >= 100 And MyExpIndex < 140 Or MyExpIndexWin >= 100 And MyExpIndexWin < 140) And Hit2Count = 2 And ChcMainDr("Odds") > 0 Then

                        If Hit11 <> CStr(ChcMainDr("HNO")) And Hit12 <> CStr(ChcMainDr("HNO")) Then

                            Hit2Count = Hit2Count + 1
                            Hit13 = ChcMainDr("HNO")

                        End If

                    ElseIf (MyExpIndex >= 100 And MyExpIndex < 140 Or MyExpIndexWin >= 100 And MyExpIndexWin < 140) And Hit2Count = 3 And ChcMainDr("Odds") > 0 Then

                        If Hit11 <> CStr(ChcMainDr("HNO")) And Hit12 <> CStr(ChcMainDr("HNO")) And Hit13 <> CStr(ChcMainDr("HNO")) Then

                            Hit2Count = Hit2Count + 1
                            Hit14 = ChcMainDr("HNO")

                        End If

                    ElseIf (MyExpIndex >= 100 And MyExpIndex < 140 Or MyExpIndexWin >= 100 And MyExpIndexWin < 140) And Hit2Count = 4 And ChcMainDr("Odds") > 0 Then

                        If Hit11 <> CStr(ChcMainDr("HNO")) And Hit12 <> CStr(ChcMainDr("HNO")) And Hit13 <> CStr(ChcMainDr("HNO")) And Hit14 <> CStr(ChcMainDr("HNO")) Then

                            Hit2Count = Hit2Count + 1
                            Hit15 = ChcMainDr("HNO")

                        End If

                    ElseIf (MyExpIndex >= 100 And MyExpIndex < 140 Or MyExpIndexWin >= 100 And MyExpIndexWin < 140) And Hit2Count = 5 And ChcMainDr("Odds") > 0 Then

                        ' Sixth and last slot of this tier. The nested If adds Hit15 to the four
                        ' slots already checked.
                        If Hit11 <> CStr(ChcMainDr("HNO")) And Hit12 <> CStr(ChcMainDr("HNO")) And Hit13 <> CStr(ChcMainDr("HNO")) And Hit14 <> CStr(ChcMainDr("HNO")) Then

                            If Hit15 <> CStr(ChcMainDr("HNO")) Then

                                Hit2Count = Hit2Count + 1
                                Hit16 = ChcMainDr("HNO")

                            End If

                        End If

                    End If

                    ' Unlike the tiers above, this tier looks only at ExpIndex and ignores
                    ' ExpIndexWin. A horse with ExpIndex 40 and ExpIndexWin 80 does not enter it.
                    If MyExpIndex >= 70 And MyExpIndex < 100 And Hit1Count = 0 And ChcMainDr("Odds") > 0 Then

                        Hit1Count = Hit1Count + 1
                        Hit17 = ChcMainDr("HNO")

                    ElseIf MyExpIndex >= 70 And MyExpIndex < 100 And Hit1Count = 1 And ChcMainDr("Odds") > 0 Then

                        If Hit17 <> CStr(ChcMainDr("HNO")) Then

                            Hit1Count = Hit1Count + 1
                            Hit18 = ChcMainDr("HNO")

                        End If

                    ElseIf MyExpIndex >= 70 And MyExpIndex < 100 And Hit1Count = 2 And ChcMainDr("Odds") > 0 Then

                        If Hit17 <> CStr(ChcMainDr("HNO")) And Hit18 <> CStr(ChcMainDr("HNO")) Then

                            Hit1Count = Hit1Count + 1
                            Hit19 = ChcMainDr("HNO")

                        End If

                    ElseIf MyExpIndex >= 70 And MyExpIndex < 100 And Hit1Count = 3 And ChcMainDr("Odds") > 0 Then

                        If Hit17 <> CStr(ChcMainDr("HNO")) And Hit18 <> CStr(ChcMainDr("HNO")) And Hit19 <> CStr(ChcMainDr("HNO")) Then

                            Hit1Count = Hit1Count + 1
                            Hit20 = ChcMainDr("HNO")

                        End If

                    ElseIf MyExpIndex >= 70 And MyExpIndex < 100 And Hit1Count = 4 And ChcMainDr("Odds") > 0 Then

                        If Hit17 <> CStr(ChcMainDr("HNO")) And Hit18 <> CStr(ChcMainDr("HNO")) And Hit19 <> CStr(ChcMainDr("HNO")) And Hit20 <> CStr(ChcMainDr("HNO")) Then

                            Hit1Count = Hit1Count + 1
                            Hit21 = ChcMainDr("HNO")

                        End If

                    ElseIf MyExpIndex >= 70 And MyExpIndex < 100 And Hit1Count = 5 And ChcMainDr("Odds") > 0 Then

                        ' Sixth and last slot. After Hit1Count reaches 6, later horses in the
                        ' 70-99 range are not recorded.
                        If Hit17 <> CStr(ChcMainDr("HNO")) And Hit18 <> CStr(ChcMainDr("HNO")) And Hit19 <> CStr(ChcMainDr("HNO")) And Hit20 <> CStr(ChcMainDr("HNO")) Then

                            If Hit21 <> CStr(ChcMainDr("HNO")) Then

                                Hit1Count = Hit1Count + 1
                                Hit22 = ChcMainDr("HNO")

                            End If

                        End If

                    End If

                    ' Long shots need ExpIndex below 50, positive odds under half the runner
                    ' count, and Expectation below 0.5. The division is floating point: with 15
                    ' runners the limit is 7.5, so odds of 7.4 pass and odds of 7.5 do not.
                    If MyExpIndex < 50 And ElseCount = 0 And ChcMainDr("Odds") > 0 And ChcMainDr("Odds") < (Tousuu / 2) And ChcMainDr("Expectation") < 0.5 Then

                        ElseCount = ElseCount + 1
                        Hit23 = ChcMainDr("HNO")

                    ElseIf MyExpIndex < 50 And ElseCount = 1 And ChcMainDr("Odds") > 0 And ChcMainDr("Odds") < (Tousuu / 2) And ChcMainDr("Expectation") < 0.5 Then

                        ' As in the tiers, a horse already in Hit23 is not counted again. At most
                        ' three long shots are kept, in reading order.
                        If Hit23 <> CStr(ChcMainDr("HNO")) Then

                            ElseCount = ElseCount + 1
                            Hit24 = ChcMainDr("HNO")

                        End If

                    ElseIf MyExpIndex < 50 And ElseCount = 2 And ChcMainDr("Odds") > 0 And ChcMainDr("Odds") < (Tousuu / 2) And ChcMainDr("Expectation") < 0.5 Then

                        If Hit23 <> CStr(ChcMainDr("HNO")) And Hit24 <> CStr(ChcMainDr("HNO")) Then

                            ElseCount = ElseCount + 1
                            Hit25 = ChcMainDr("HNO")

                        End If

                    End If

                    ' This is independent of the tiers and the odds, so every matching row is
                    ' tested. A row with rank 7 or higher sets nothing. If two rows share a rank,
                    ' the later one overwrites the earlier.
                    If ChcMainDr("ProbOrder") = 1 Then

                        ProbOrderA = ChcMainDr("HNO")

                    ElseIf ChcMainDr("ProbOrder") = 2 Then

                        ProbOrderB = ChcMainDr("HNO")

                    ElseIf ChcMainDr("ProbOrder") = 3 Then

                        ProbOrderC = ChcMainDr("HNO")

                    ElseIf ChcMainDr("ProbOrder") = 4 Then

                        ProbOrderD = ChcMainDr("HNO")

                    ElseIf ChcMainDr("ProbOrder") = 5 Then

                        ProbOrderE = ChcMainDr("HNO")

                    ElseIf ChcMainDr("ProbOrder") = 6 Then

                        ProbOrderF = ChcMainDr("HNO")

                    End If

                End If

            Loop

            ' Both the reader and its connection are closed before CommonInitializeM2 and the
            ' INSERT run, so no reader from this method stays open on the MDB during those steps.
            ChcMainDr.Close()
            ChcMainCn.Close()

            syTable_Renamed = "TicketChoicePelveBex"

            syField = "RACE"
            ' Receives the target table and the RACE key field, and is called once per run before
            ' the new row is inserted.
            CommonInitializeM2(syTable_Renamed, syField)

            ' The column order must follow the VALUES list below. The A, B, C and D counts and
            ' slots come from Hit4Count to Hit1Count in that order, TcDgrs from the long shots,
            ' and TcHit1-6 from ProbOrderA-F.
            sySql = "INSERT INTO TicketChoicePelveBex(RACE, TcRcmdACount, TcRcmdBCount, TcRcmdCCount, TcRcmdDCount, TcDgrsCount,"
            sySql = sySql & " TcRcmdA1, TcRcmdA2, TcRcmdA3, TcRcmdA4,"
            sySql = sySql & " TcRcmdB1, TcRcmdB2, TcRcmdB3, TcRcmdB4, TcRcmdB5, TcRcmdB6,"
            sySql = sySql & " TcRcmdC1, TcRcmdC2, TcRcmdC3, TcRcmdC4, TcRcmdC5, TcRcmdC6,"
            sySql = sySql & " TcRcmdD1, TcRcmdD2, TcRcmdD3, TcRcmdD4, TcRcmdD5, TcRcmdD6,"
            sySql = sySql & " TcDgrs1, TcDgrs2, TcDgrs3,"
            sySql = sySql & " TcHit1, TcHit2, TcHit3, TcHit4, TcHit5, TcHit6,"
            sySql = sySql & " MyYear, MyMonth, MyDay, TrnaJ, RaceNo, HONDAI)"
            ' Every value, including the counts and date parts, is sent as a quoted literal. The
            ' three text fields taken from ResultMain have single quotes doubled so a name with an
            ' apostrophe cannot end the literal early. For example, O'Hara becomes O''Hara.
            sySql = sySql & " VALUES ('" & Replace(MyRace, "'", "''") & "','" & Hit4Count & "','" & Hit3Count & "','" & Hit2Count & "','" & Hit1Count & "','" & ElseCount
            sySql = sySql & " ','" & Hit1 & "','" & Hit2 & "','" & Hit3 & "','" & Hit4
            sySql = sySql & " ','" & Hit5 & "','" & Hit6 & "','" & Hit7 & "','" & Hit8 & "','" & Hit9 & "','" & Hit10
            sySql = sySql & " ','" & Hit11 & "','" & Hit12 & "','" & Hit13 & "','" & Hit14 & "','" & Hit15 & "','" & Hit16
            sySql = sySql & " ','" & Hit17 & "','" & Hit18 & "','" & Hit19 & "','" & Hit20 & "','" & Hit21 & "','" & Hit22
            sySql = sySql & " ','" & Hit23 & "','" & Hit24 & "','" & Hit25
            sySql = sySql & " ','" & ProbOrderA & "','" & ProbOrderB & "','" & ProbOrderC & "','" & ProbOrderD & "','" & ProbOrderE & "','" & ProbOrderF
            sySql = sySql & " ','" & My_Year & "','" & My_Month & "','" & My_Day & "','" & Replace(Trnaj_Renamed, "'", "''") & "','" & RaceNo_Renamed & "','" & Replace(HONDAI_Renamed, "'", "''") & "')"

            ' Reuses ExpecMainCn, which the loop left closed, for the single INSERT. The
            ' connection is opened only for this one statement and closed right after.
            ExpecMainCm = New OleDbCommand(sySql, ExpecMainCn)
            ExpecMainCn.Open()
            ExpecMainCm.ExecuteNonQuery()
            ExpecMainCn.Close()

        Catch ex As Exception
            ' Any failure in reading, CommonInitializeM2 or the INSERT ends up here. The handler
            ' shows two messages and then closes whatever readers and connections were created.
            ' The function never assigns a return value, so callers receive Nothing on both paths.
            MsgBox("TicketChoicePelveBexM Error!")
            MessageBox.Show(ex.Message, "Error -TicketChice")
            If ExpecMainDr IsNot Nothing Then ExpecMainDr.Close()
            If ChcMainDr IsNot Nothing Then ChcMainDr.Close()
            If ExpecMainCn IsNot Nothing Then ExpecMainCn.Close()
            If ChcMainCn IsNot Nothing Then ChcMainCn.Close()
        End Try

    End Function


End Module
