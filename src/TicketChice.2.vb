' Builds one row of ticket picks for a race. TicketChoiceM scans the ResultMain table of
' HTExpectation.MDB for the rows of the requested race and stores horse numbers in rank slots,
' plus three ordered picks and two special picks chosen by thresholds. It then passes those slots
' through selector functions and inserts the results as one TicketChoice3 row. Every slot starts
' as "**", which the selectors treat as empty. The selector functions in this file each return the
' first non-"**" argument in a fixed order, or "NON" if none is filled, so "NON" can travel into
' the inserted row. The read connection is closed before the separate insert connection is opened.
Imports System.Data.OleDb
Partial Module TicketChice

    ''' <summary>
    ''' Reads the ResultMain rows whose RACE equals ListRace, computes the picks and writes them to
    ''' TicketChoice3. ListRace is untyped, so the comparison with RACE is late-bound. The function
    ''' returns Nothing both on success and after an error, so the return value tells the caller
    ''' nothing.
    ''' </summary>
    Function TicketChoiceM(ByVal ListRace) '印データの読み込み

        ' These are declared outside the Try so the Finally block can close whichever of the
        ' reader and the two connections was created.
        Dim cn As OleDbConnection = Nothing
        Dim dr7 As OleDbDataReader = Nothing
        Dim cn3 As OleDbConnection = Nothing
        Try

            Dim cm7 As OleDbCommand
            Dim HNO%, BNO%, Year%, Month%, Day%, Trna%, TrnaJ$
            Dim RaceNo%, Odds!, TouMax%, HONDAI$, strsql77$
            Dim strRace As String
            Dim MatchRace As String = Nothing

            Dim cm3 As OleDbCommand

            ' The same database file is used for the read and for the insert, and MyPath is the
            ' folder that holds it.
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0" _
             & ";Data Source=" & MyPath & "\HTExpectation.MDB")
            ' There is no ORDER BY, so rows arrive in whatever order the provider returns. That
            ' order decides which rows win the three ordered picks, and which match is kept last
            ' for every other slot.
            strsql77 = "SELECT * From ResultMain;"

            cm7 = cn.CreateCommand()
            cm7.CommandText = strsql77
            cn.Open()
            dr7 = cm7.ExecuteReader()

            ' LogB counts how many of the three ordered picks (Honmei, Taikou, Tanana) are filled.
            ' It is 1 before the first, and each fill moves it on, so only the next block in line
            ' can fire.
            Dim LogB As Integer
            Dim Honmei, Taikou, Tanana, Medal4, Medal5 As String
            Dim TanA1, TanA2, TanA3, TanA4 As String
            Dim TanB1, TanB2, TanB3, TanB4 As String
            Dim TanC1, TanC2, TanC3, TanC4 As String
            Dim TanD1, TanD2, TanD3, TanD4 As String
            Dim TanE1, TanF1 As String
            Dim ANA1, ANA2 As String
            Dim OsaeA1, OsaeA2, OsaeB1, OsaeB2 As String
            Dim ListRace77 As String


            LogB = 1


            ' "**" marks an empty slot. Every selector below tests against this exact string, so a
            ' slot that no row fills stays "**" and is skipped.
            Honmei = "**"
            Honmei = "**"
            Taikou = "**"
            Tanana = "**"
            Medal4 = "**"
            Medal5 = "**"
            TanA1 = "**"
            TanB1 = "**"
            TanC1 = "**"
            TanD1 = "**"
            TanE1 = "**"
            TanF1 = "**"
            TanA2 = "**"
            TanB2 = "**"
            TanC2 = "**"
            TanD2 = "**"
            TanA3 = "**"
            TanB3 = "**"
            TanC3 = "**"
            TanD3 = "**"
            TanA4 = "**"
            TanB4 = "**"
            TanC4 = "**"
            TanD4 = "**"
            ANA1 = "**"
            ANA2 = "**"
            OsaeA1 = "**"
            OsaeA2 = "**"
            OsaeB1 = "**"
            OsaeB2 = "**"


            ' Every row of the table is read, but only rows for the requested race are used. RACE
            ' is converted to String for each row, so a null RACE anywhere in the table raises a
            ' conversion error that lands in the Catch.
            Do Until dr7.Read = False
                strRace = dr7!RACE
                If ListRace = strRace Then
                    ' MatchRace stays Nothing when no row matches. The parameter loop later turns
                    ' it into an empty string, so a row is still inserted.
                    MatchRace = strRace

                    HNO = dr7!HNO ' HNO
                    BNO = dr7!BNO ' BNO
                    Year = dr7!Year ' Year
                    Month = dr7!Month ' MONTH
                    Day = dr7!Day ' Day
                    Trna = dr7!Trna ' Trna
                    TrnaJ = dr7!TrnaJ ' TrnaJ
                    RaceNo = dr7!RaceNo ' RaceNo
                    Odds = dr7!Odds ' Odds
                    TouMax = dr7!TOUSUU ' TouMax
                    ' HONDAI from the last matching row is what reaches the final INSERT column.
                    HONDAI = dr7!HONDAI ' HONDAI

                    ' A horse qualifies for the ordered picks when its Probability divided by 100
                    ' is below 0.9 divided by the field size, and its positive odds are below half
                    ' the field size. Example: TOUSUU 16 gives limits of 0.05625 and 8, so
                    ' Probability 5 (0.05) with Odds 7.5 passes, while Odds 8 fails.
                    If dr7!Probability / 100 < (0.9 / dr7!TOUSUU) And _
                    dr7!Odds < (dr7!TOUSUU / 2.0) And _
                    LogB = 1 And _
                    dr7!Odds > 0 Then
                        Honmei = dr7!HNO
                        LogB = LogB + 1
                    End If
                    ' This runs on the same row right after the block above. The Honmei check
                    ' stops the row just made Honmei from also becoming Taikou once LogB has moved
                    ' to 2.
                    If dr7!Probability / 100 < (0.9 / dr7!TOUSUU) And _
                    dr7!Odds < (dr7!TOUSUU / 2.0) And _
                    LogB = 2 And _
                    dr7!Odds > 0 Then
                        If Honmei <> dr7!HNO Then
                            Taikou = dr7!HNO
                            LogB = LogB + 1
                        End If
                    End If
                    If dr7!Probability / 100 < (0.9 / dr7!TOUSUU) And _
                      dr7!Odds < (dr7!TOUSUU / 2.0) And _
                    LogB = 3 And _
                    dr7!Odds > 0 Then
                        ' The same guard one step further: a horse already stored as Honmei or
                        ' Taikou cannot fill the third pick. The three picks therefore hold
                        ' distinct horse numbers from the first qualifying rows.
                        If Honmei <> dr7!HNO And _
                         Taikou <> dr7!HNO Then
                            Tanana = dr7!HNO
                            LogB = LogB + 1
                        End If
                    End If

                    ' Unlike the ordered picks, Medal4 and Medal5 have no counter, so each later
                    ' matching row overwrites the earlier one. Example: Probability 6 (0.06 >
                    ' 0.05), Expectation 2.5, ExpectOrder 1, ProbOrder 3 and DataNum 2 set Medal4;
                    ' the same values with ExpectOrder 2 set Medal5.
                    If dr7!Probability / 100 > 0.05 And _
                    dr7!Expectation > 2 And _
                    dr7!ExpectOrder = 1 And _
                    dr7!ProbOrder <= 6 And _
                    dr7!DataNum > 1 Then
                        Medal4 = dr7!HNO
                    End If

                    If dr7!Probability / 100 > 0.05 And _
                    dr7!Expectation > 2 And _
                    dr7!ExpectOrder = 2 And _
                    dr7!ProbOrder <= 6 And _
                    dr7!DataNum > 1 Then
                        Medal5 = dr7!HNO
                    End If

                    ' Each rank code in the 馬券ランク column maps to one slot. Codes are compared
                    ' exactly, so "AX" and "AXX" stay separate. When several rows share a code,
                    ' the last one read keeps the slot, and a code matching none of these leaves
                    ' every slot unchanged.
                    If dr7!馬券ランク = "A1" Then
                        TanA1 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "B1" Then
                        TanB1 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "C1" Then
                        TanC1 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "D1" Then
                        TanD1 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "E1" Then
                        TanE1 = dr7!HNO
                    End If
                    If dr7!馬券ランク = "F1" Then
                        TanF1 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "A2" Then
                        TanA2 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "B2" Then
                        TanB2 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "C2" Then
                        TanC2 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "D2" Then
                        TanD2 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "A3" Then
                        TanA3 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "B3" Then
                        TanB3 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "C3" Then
                        TanC3 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "D3" Then
                        TanD3 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "A4" Then
                        TanA4 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "B4" Then
                        TanB4 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "C4" Then
                        TanC4 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "D4" Then
                        TanD4 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "AX" Then
                        ANA1 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "AXX" Then
                        ANA2 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "BX" Then
                        OsaeA1 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "BXX" Then
                        OsaeA2 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "CX" Then
                        OsaeB1 = dr7!HNO
                    End If

                    If dr7!馬券ランク = "CXX" Then
                        OsaeB2 = dr7!HNO
                    End If

                End If

            Loop

            ' Closing here releases the file before the insert connection opens. The Finally block
            ' closes them again, which the reader and connection allow.
            dr7.Close()
            cn.Close()



            ' The three ordered picks become Dager1 to Dager3, and Medal4 and Medal5 become the
            ' SpecialTip columns, through the positional parameter list below.
            Dim ROS1, ROS2, ROS3, Special1, Special2 As String

            cn3 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0" _
             & ";Data Source=" & MyPath & "\HTExpectation.MDB")

            ROS1 = Honmei        ' ROS１ 
            ROS2 = Taikou        ' ROS２
            ROS3 = Tanana        ' ROS３ 
            Special1 = Medal4
            Special2 = Medal5


            Dim TanA_T, TanB_T, TanC_T, TanD_T, TanE_T, TanF_T As String


            ' TANTEKI1 gets only the A and B rank slots together with the AX, AXX, BX and BXX
            ' slots. TANTEKI2 to TANTEKI6 all get the same 24 slots in one shared order. TanA_T to
            ' TanC_T are stored as WinHit1 to WinHit3.
            TanA_T = TANTEKI1(TanA4, TanA3, ANA1, ANA2, TanA2, TanA1, TanB4, TanB3, TanB2, _
                         OsaeA1, OsaeA2, TanB1)                          ' TanA_T  ある程度狙っていい
            TanB_T = TANTEKI2(TanA4, TanA3, ANA1, ANA2, TanA2, TanA1, TanB4, TanB3, TanB2, _
                         OsaeA1, OsaeA2, TanB1, TanC4, TanC3, TanC2, OsaeB1, OsaeB2, TanC1, TanD4, TanD3, TanD2, TanD1, TanE1, TanF1)                          ' TanB_T　危ない人気馬
            TanC_T = TANTEKI3(TanA4, TanA3, ANA1, ANA2, TanA2, TanA1, TanB4, TanB3, TanB2, _
                         OsaeA1, OsaeA2, TanB1, TanC4, TanC3, TanC2, OsaeB1, OsaeB2, TanC1, TanD4, TanD3, TanD2, TanD1, TanE1, TanF1)                          ' TanC_T　押させ馬券に限った抑え
            TanD_T = TANTEKI4(TanA4, TanA3, ANA1, ANA2, TanA2, TanA1, TanB4, TanB3, TanB2, _
                         OsaeA1, OsaeA2, TanB1, TanC4, TanC3, TanC2, OsaeB1, OsaeB2, TanC1, TanD4, TanD3, TanD2, TanD1, TanE1, TanF1)                          ' TanD_T　押させ馬券に限った抑え
            TanE_T = TANTEKI5(TanA4, TanA3, ANA1, ANA2, TanA2, TanA1, TanB4, TanB3, TanB2, _
                         OsaeA1, OsaeA2, TanB1, TanC4, TanC3, TanC2, OsaeB1, OsaeB2, TanC1, TanD4, TanD3, TanD2, TanD1, TanE1, TanF1)                           ' TanE_T　Ｂ特ランクや抑えで仕掛け廃止
            TanF_T = TANTEKI6(TanA4, TanA3, ANA1, ANA2, TanA2, TanA1, TanB4, TanB3, TanB2, _
                         OsaeA1, OsaeA2, TanB1, TanC4, TanC3, TanC2, OsaeB1, OsaeB2, TanC1, TanD4, TanD3, TanD2, TanD1, TanE1, TanF1)                          ' TanF_T　Ｆは抑えを除く


            Dim TAN1TENN, TAN2TENN As String              ' Rank1

            ' Only the rank-1 slots A1 to F1 feed these two, and their results are stored as
            ' WinHot1P2 and WinHot2P2.
            TAN1TENN = TAN1TEN1(TanA1, TanB1, TanC1, TanD1, TanE1, TanF1)                ' TAN1TEN1  単複の複プラス
            TAN2TENN = TAN1TEN2(TanA1, TanB1, TanC1, TanD1, TanE1, TanF1)                ' TAN1TEN2  複番時の馬券印


            Dim WaidoTan1PLS, WaidoTan2PLS, WaidoTan3PLS, WaidoTan4PLS As String
            Dim TanA1L1, TanA2L1, TanA3L1, TanA4L1, ANA1A, ANA2A, OsaeA1A, OsaeA2A As String

            ' tan1 returns the first filled slot among the rank-1 slots A1 to F1, then A2 and B2,
            ' and its result becomes WinTip1. The tan2 to TAN4 calls get the same arguments and
            ' fill WinTip2 to WinTip4.
            WaidoTan1PLS = tan1(TanA1, TanB1, TanC1, TanD1, TanE1, TanF1, TanA2, TanB2, _
                                      TanC2)
            WaidoTan2PLS = tan2(TanA1, TanB1, TanC1, TanD1, TanE1, TanF1, TanA2, TanB2, _
                                      TanC2)
            WaidoTan3PLS = tan3(TanA1, TanB1, TanC1, TanD1, TanE1, TanF1, TanA2, TanB2, _
                                      TanC2)
            WaidoTan4PLS = TAN4(TanA1, TanB1, TanC1, TanD1, TanE1, TanF1, TanA2, TanB2, _
                                      TanC2)


            ' These take the rank-1 A to D slots. TAN1L1 yields the first filled one in A, B, C, D
            ' order, and the four results fill WinTip1L1 to WinTip4L1.
            TanA1L1 = TAN1L1(TanA1, TanB1, TanC1, TanD1)
            TanA2L1 = TAN2L1(TanA1, TanB1, TanC1, TanD1)
            TanA3L1 = TAN3L1(TanA1, TanB1, TanC1, TanD1)
            TanA4L1 = TAN4L1(TanA1, TanB1, TanC1, TanD1)


            ' Only the E1 and F1 slots feed the ANA pair, whose results are used only as inputs to
            ' the RENP selectors.
            ANA1A = TAN1ANA(TanE1, TanF1)
            ANA2A = TAN2ANA(TanE1, TanF1)

            ' These take the rank-2 A to D slots. OsaeA1A to OsaeA3A are stored as WinSafe1 to
            ' WinSafe3, while OsaeA4A is only passed on to the RENP and RENH selectors.
            OsaeA1A = TAN1OSAE(TanA2, TanB2, TanC2, TanD2)
            OsaeA2A = TAN2OSAE(TanA2, TanB2, TanC2, TanD2)
            Dim OsaeA3A, OsaeA4A As String
            OsaeA3A = TAN3OSAE(TanA2, TanB2, TanC2, TanD2)
            OsaeA4A = TAN4OSAE(TanA2, TanB2, TanC2, TanD2)

            Dim ALL1L22, ALL2L22, ALL3L22, ALL4L22 As String
            ' These take the rank-3 and rank-4 slots. Only ALL1L22 is stored directly (as
            ' WinTip1L2); the other three are used only as RENH inputs.
            ALL1L22 = TAN1L2(TanA3, TanB3, TanC3, TanD3, TanA4, TanB4, TanC4)
            ALL2L22 = TAN2L2(TanA3, TanB3, TanC3, TanD3, TanA4, TanB4, TanC4)
            ALL3L22 = TAN3L2(TanA3, TanB3, TanC3, TanD3, TanA4, TanB4, TanC4)
            ALL4L22 = TAN4L2(TanA3, TanB3, TanC3, TanD3, TanA4, TanB4, TanC4)


            Dim strsql2 As String                         'Data Inset  
            Dim RACE$
            ' The table name and "RACE" handed to CommonInitializeM2 match the INSERT target and
            ' its first column.
            ListRace77 = "TicketChoice3"

            RACE = "RACE"
            CommonInitializeM2(ListRace77, RACE)

            Dim QuTck1, QuTck2, QuTck3, QuTck4, QuTck5, QuTck6 As String
            Dim QuHotTc1, QuHotTc2, QuHotTc3, QuHotTc4, QuHotTc5, QuHotTc6 As String
            Dim QuHitTc1, QuHitTc2, QuHitTc3, QuHitTc4, QuHitTc5, QuHitTc6 As String


            ' RENP1 to RENP6 share one argument list of first-level results, so QuTck1 to QuTck6
            ' differ only by which function computes them.
            QuTck1 = RENP1(TanA1L1, TanA2L1, TanA3L1, TanA4L1, ANA1A, ANA2A, OsaeA1A, OsaeA2A, _
                        OsaeA3A, OsaeA4A, ALL1L22)
            QuTck2 = RENP2(TanA1L1, TanA2L1, TanA3L1, TanA4L1, ANA1A, ANA2A, OsaeA1A, OsaeA2A, _
                        OsaeA3A, OsaeA4A, ALL1L22)
            QuTck3 = RENP3(TanA1L1, TanA2L1, TanA3L1, TanA4L1, ANA1A, ANA2A, OsaeA1A, OsaeA2A, _
                        OsaeA3A, OsaeA4A, ALL1L22)
            QuTck4 = RENP4(TanA1L1, TanA2L1, TanA3L1, TanA4L1, ANA1A, ANA2A, OsaeA1A, OsaeA2A, _
                        OsaeA3A, OsaeA4A, ALL1L22)
            QuTck5 = RENP5(TanA1L1, TanA2L1, TanA3L1, TanA4L1, ANA1A, ANA2A, OsaeA1A, OsaeA2A, _
                        OsaeA3A, OsaeA4A, ALL1L22)
            QuTck6 = RENP6(TanA1L1, TanA2L1, TanA3L1, TanA4L1, ANA1A, ANA2A, OsaeA1A, OsaeA2A, _
                        OsaeA3A, OsaeA4A, ALL1L22)


            ' The six hot-ticket selectors take only the six TANTEKI results.
            QuHotTc1 = RENP7(TanA_T, TanB_T, TanC_T, TanD_T, TanE_T, TanF_T)
            QuHotTc2 = RENP8(TanA_T, TanB_T, TanC_T, TanD_T, TanE_T, TanF_T)
            QuHotTc3 = RENP9(TanA_T, TanB_T, TanC_T, TanD_T, TanE_T, TanF_T)
            QuHotTc4 = RENP10(TanA_T, TanB_T, TanC_T, TanD_T, TanE_T, TanF_T)
            QuHotTc5 = RENP11(TanA_T, TanB_T, TanC_T, TanD_T, TanE_T, TanF_T)
            QuHotTc6 = RENP12(TanA_T, TanB_T, TanC_T, TanD_T, TanE_T, TanF_T)

            ' Each RENH call combines the level-1 results, the four safe results, the four level-2
            ' results and the first three TANTEKI results.
            QuHitTc1 = RENH1(TanA1L1, TanA2L1, TanA3L1, TanA4L1, OsaeA1A, OsaeA2A, OsaeA3A, OsaeA4A, _
                             ALL1L22, ALL2L22, ALL3L22, ALL4L22, TanA_T, TanB_T, TanC_T)
            QuHitTc2 = RENH2(TanA1L1, TanA2L1, TanA3L1, TanA4L1, OsaeA1A, OsaeA2A, OsaeA3A, OsaeA4A, _
                             ALL1L22, ALL2L22, ALL3L22, ALL4L22, TanA_T, TanB_T, TanC_T)
            QuHitTc3 = RENH3(TanA1L1, TanA2L1, TanA3L1, TanA4L1, OsaeA1A, OsaeA2A, OsaeA3A, OsaeA4A, _
                             ALL1L22, ALL2L22, ALL3L22, ALL4L22, TanA_T, TanB_T, TanC_T)
            QuHitTc4 = RENH4(TanA1L1, TanA2L1, TanA3L1, TanA4L1, OsaeA1A, OsaeA2A, OsaeA3A, OsaeA4A, _
                             ALL1L22, ALL2L22, ALL3L22, ALL4L22, TanA_T, TanB_T, TanC_T)
            QuHitTc5 = RENH5(TanA1L1, TanA2L1, TanA3L1, TanA4L1, OsaeA1A, OsaeA2A, OsaeA3A, OsaeA4A, _
                             ALL1L22, ALL2L22, ALL3L22, ALL4L22, TanA_T, TanB_T, TanC_T)
            QuHitTc6 = RENH6(TanA1L1, TanA2L1, TanA3L1, TanA4L1, OsaeA1A, OsaeA2A, OsaeA3A, OsaeA4A, _
                             ALL1L22, ALL2L22, ALL3L22, ALL4L22, TanA_T, TanB_T, TanC_T)


            ' The statement lists 42 columns, so the VALUES list must keep exactly 42 placeholders
            ' and the array below exactly 42 entries.
            strsql2 = "INSERT INTO TicketChoice3(RACE, Dager1, Dager2, Dager3, SpecialTip1, SpecialTip2, WinTip1, WinTip2, WinTip3, WinTip4,"
            strsql2 = strsql2 & " WinTip1L1, WinTip2L1, WinTip3L1, WinTip4L1, WinSafe1, WinSafe2, WinSafe3, WinTip1L2,"
            strsql2 = strsql2 & " WinHit1, WinHit2, WinHit3, WinHot1P2, WinHot2P2,"
            strsql2 = strsql2 & " QuTck1, QuTck2, QuTck3, QuTck4, QuTck5, QuTck6, QuHotTc1, QuHotTc2, QuHotTc3, QuHotTc4, QuHotTc5, QuHotTc6,"
            strsql2 = strsql2 & " QuHitTc1, QuHitTc2, QuHitTc3, QuHitTc4, QuHitTc5, QuHitTc6, HONDAI)"
            strsql2 = strsql2 & " VALUES (?, ?, ?, ?, ?,"
            strsql2 = strsql2 & " ?, ?, ?, ?, ?,"
            strsql2 = strsql2 & " ?, ?, ?, ?, ?,"
            strsql2 = strsql2 & " ?, ?, ?,"
            strsql2 = strsql2 & " ?, ?, ?, ?, ?,"
            strsql2 = strsql2 & " ?, ?, ?, ?, ?, ?,"
            strsql2 = strsql2 & " ?, ?, ?, ?, ?, ?,"
            strsql2 = strsql2 & " ?, ?, ?, ?, ?, ?, ?)"

            ' OLE DB ignores parameter names and binds by position, so this array must follow the
            ' column order. For example, the 15th value, OsaeA1A, goes to WinSafe1, and TAN1TENN
            ' and TAN2TENN go to WinHot1P2 and WinHot2P2. Several entries get a trailing space
            ' appended, which is stored as part of the value.
            Dim Vals() As String = {MatchRace, ROS1, ROS2, ROS3, Special1 & " ", _
                Special2, WaidoTan1PLS, WaidoTan2PLS, WaidoTan3PLS, WaidoTan4PLS & " ", _
                TanA1L1, TanA2L1, TanA3L1, TanA4L1, OsaeA1A & " ", _
                OsaeA2A, OsaeA3A, ALL1L22 & " ", _
                TanA_T, TanB_T, TanC_T, TAN1TENN, TAN2TENN & " ", _
                QuTck1, QuTck2, QuTck3, QuTck4, QuTck5, QuTck6 & " ", _
                QuHotTc1, QuHotTc2, QuHotTc3, QuHotTc4, QuHotTc5, QuHotTc6 & " ", _
                QuHitTc1, QuHitTc2, QuHitTc3, QuHitTc4, QuHitTc5, QuHitTc6, HONDAI}

            cm3 = New OleDbCommand(strsql2, cn3)
            For Each ParamVal As String In Vals
                ' If(ParamVal, "") sends an empty string instead of Nothing. This covers MatchRace
                ' and HONDAI when no row matched.
                cm3.Parameters.AddWithValue("?", If(ParamVal, ""))
            Next
            cn3.Open()
            cm3.ExecuteNonQuery()
            cn3.Close()

            Return Nothing

        Catch ex As Exception
            ' Any error, such as a conversion failure on a database value or a failed insert,
            ' shows two message boxes. The function then ends without rethrowing.
            MsgBox("TicketChoiceM Error!") '表示するエラーメッセージ
            MessageBox.Show(ex.Message, "Error")
        Finally
            ' This runs on both paths. Closing an already closed reader or connection is allowed,
            ' so the earlier explicit closes do no harm.
            If dr7 IsNot Nothing Then dr7.Close()
            If cn IsNot Nothing Then cn.Close()
            If cn3 IsNot Nothing Then cn3.Close()
        End Try

    End Function


    ''' <summary>
    ''' Returns the first of A, B, C, D, E, F, AA and BB that is not "**", or "NON" when all of them
    ''' are "**". The ElseIf chain stops at the first filled slot, so A1 only ever reaches 1.
    ''' Example: A and B are "**" and C is "7", which gives "7" even if D is also filled.
    ''' </summary>
    Function tan1(ByVal A As String, ByVal B As String, ByVal C As String, _
                  ByVal D As String, ByVal E As String, ByVal F As String, _
                  ByVal AA As String, ByVal BB As String, ByVal CC As String) As String

        Dim A1 As Integer = 0
        Dim TanA As String = "NON"

        If A <> "**" Then                ' LogCheck

            A1 = A1 + 1

            If A1 = 1 Then
                TanA = A
            End If

        ElseIf B <> "**" Then                ' LogCheck

            A1 = A1 + 1

            If A1 = 1 Then
                TanA = B
            End If

        ElseIf C <> "**" Then                ' LogCheck

            A1 = A1 + 1

            If A1 = 1 Then
                TanA = C
            End If

        ElseIf D <> "**" Then                ' LogCheck

            A1 = A1 + 1

            If A1 = 1 Then
                TanA = D
            End If

        ElseIf E <> "**" Then                ' LogCheck

            A1 = A1 + 1

            If A1 = 1 Then
                TanA = E
            End If

        ElseIf F <> "**" Then                ' LogCheck

            A1 = A1 + 1

            If A1 = 1 Then
                TanA = F
            End If

        ElseIf AA <> "**" Then                ' LogCheck

            A1 = A1 + 1

            If A1 = 1 Then
                TanA = AA
            End If

        ElseIf BB <> "**" Then                ' LogCheck

            A1 = A1 + 1

            If A1 = 1 Then
                TanA = BB
            End If

        End If

        Return (TanA)

    End Function


    ''' <summary>
    ''' Returns E if it is filled, otherwise F if it is filled, otherwise "NON". A counts filled
    ''' slots in order, and only the slot that makes A equal 1 is taken, so a filled F after a
    ''' filled E is counted but not stored. Example: E "3" and F "9" give "3"; E "**" and F "9" give
    ''' "9".
    ''' </summary>
    Function TAN1ANA(ByVal E As String, ByVal F As String) As String

        Dim A As Integer = 0
        Dim A1 As Integer = 0
        Dim TanA As String = "NON"

        If E <> "**" Then                ' LogCheck

            A = A1 + 1
            A1 = A

            If A = 1 Then
                TanA = E
            End If

        End If

        If F <> "**" Then                ' LogCheck

            A = A1 + 1
            A1 = A

            If A = 1 Then
                TanA = F
            End If

        End If

        Return (TanA)

    End Function


    ''' <summary>
    ''' Uses the same counting scheme over A, B, C and D. A2 holds how many filled slots came
    ''' before, A1 is this slot's ordinal, and only ordinal 1 is kept, giving the first filled slot
    ''' or "NON". Unlike tan1, every check runs, so the counter ends at the total number of filled
    ''' slots.
    ''' </summary>
    Function TAN1L1(ByVal A As String, ByVal B As String, ByVal C As String, ByVal D As String) As String

        Dim A1 As Integer = 0
        Dim A2 As Integer = 0
        Dim TanA As String = "NON"

        If A <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = A
            End If

        End If

        If B <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = B
            End If

        End If

        If C <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = C
            End If

        End If

        If D <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = D
            End If

        End If

        Return (TanA)

    End Function


    ''' <summary>
    ''' Checks AAA, BBB, CCC, AAAA and BBBB in that order with the same counter, and returns the
    ''' first that is not "**", or "NON". Example: AAA and BBB are "**" and CCC is "12", which
    ''' returns "12" whatever the later slots hold.
    ''' </summary>
    Function TAN1L2(ByVal AAA As String, ByVal BBB As String, ByVal CCC As String, ByVal DDD As String, _
                                   ByVal AAAA As String, ByVal BBBB As String, ByVal CCCC As String) As String

        Dim A1 As Integer = 0
        Dim A2 As Integer = 0
        Dim TanA As String = "NON"

        If AAA <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = AAA
            End If

        End If

        If BBB <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = BBB
            End If

        End If

        If CCC <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = CCC
            End If

        End If

        If AAAA <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = AAAA
            End If

        End If

        If BBBB <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = BBBB
            End If

        End If

        Return (TanA)

    End Function


    ''' <summary>
    ''' Returns the first filled slot among AA, BB, CC and DD, or "NON". It is called with the
    ''' rank-2 A to D slots, so if only B2 is filled, B2's horse number is returned.
    ''' </summary>
    Function TAN1OSAE(ByVal AA As String, ByVal BB As String, ByVal CC As String, ByVal DD As String) As String

        Dim A1 As Integer = 0
        Dim A2 As Integer = 0
        Dim TanA As String = "NON"

        If AA <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = AA
            End If

        End If

        If BB <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = BB
            End If

        End If

        If CC <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = CC
            End If

        End If

        If DD <> "**" Then                ' LogCheck

            A1 = A2 + 1
            A2 = A1

            If A1 = 1 Then
                TanA = DD
            End If

        End If

        Return (TanA)

    End Function


End Module
