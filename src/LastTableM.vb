' Builds LastTable from SelectRace: for each SelectRace row (one runner, keyed by RACE and BLN),
' mkLastTableM gathers the race details, track conditions, entry, jockey and trainer names,
' ability values, flags, win probability, expectation and win odds from other tables, then inserts
' one LastTable row with them. Each lookup reads its whole table and keeps the first row whose key
' matches. Three connections share the work: ADOcn keeps the SelectRace reader open for the whole
' loop, ADOcn1 runs the lookups one after another, and ADOcn2 runs each insert. Progress goes to
' the MyExplainText status label.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' LastTable from SelectRace: the step that the forecast runs of RaceMenuForm and MailTransForm share.
''' </summary>
Module LastTableM
#Region "mkLastTableM"
    ''' <summary>
    ''' Runs the loop described above and ends with the status label empty, whether it finishes or
    ''' fails; errors are shown in message boxes and not passed to the caller.
    ''' </summary>
    Friend Sub mkLastTableM()
        Try
            MyExplainText.Text = ""
            ' DoEvents lets the cleared label and other pending window messages be handled before
            ' the long loop holds the UI thread.
            System.Windows.Forms.Application.DoEvents()

            MyExplainText.Refresh()

            ' Three connections, because ADOcd stays open on ADOcn while the lookups and inserts
            ' for the current runner run.
            Dim ADOcn, ADOcn1, ADOcn2 As OleDbConnection
            ADOcn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ADOcn1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ADOcn2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim ADOcmd1, ADOcmd2, mySqlCom As System.Data.OleDb.OleDbCommand
            Dim ADOcd As OleDbDataReader
            Dim ADOcd1 As OleDbDataReader

            Try
                ' Ordering by Race then BLN writes LastTable race by race, in BLN order within
                ' each race.
                Dim Ss As String = "SELECT * From SelectRace Order by Race,BLN;"
                ADOcmd1 = ADOcn.CreateCommand
                ADOcmd1.CommandText = Ss

                ADOcn.Open()
                ADOcd = ADOcmd1.ExecuteReader

                Dim MyNoDatFlg As Integer
                Dim MyRaceValue As String
                Dim MyBLineValue As Long

                ' Each SelectRace row yields exactly one INSERT, even when some lookups find
                ' nothing.
                While ADOcd.Read
                    MyRaceValue = ADOcd("RACE")
                    MyBLineValue = ADOcd("BLN")

                    MyExplainText.Text = "Writing Result Data : RNo = " & MyRaceValue & "- BloodNo = " & MyBLineValue.ToString
                    MyExplainText.Refresh()

                    Dim SS1 As String = "SELECT RaceRa.RACE,RaceRa.HTIME,RaceRa.YEAR, RaceRa.Month, RaceRa.Day, RaceRa.TRNA, " & _
                      "RaceRa.TRNAJ, RaceRa.RaceNo, RaceRa.HONDAI," & _
                      " RaceRa.GRADEJ, RaceRa.DG, RaceRa.DGJ, RaceRa.KYORI, RaceRa.TRACKJ, RaceRa.SHUBETUJ, RaceRa.TOUSUU," & _
                      " RaceRa.予想展開 AS Tenkai FROM RaceRa;"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1
                    ' ADOcn1 is opened here for each runner and closed at the end of the odds
                    ' lookup, so each reader below must be closed before the next ExecuteReader on
                    ' it.
                    ADOcn1.Open()
                    ADOcd1 = ADOcmd2.ExecuteReader

                    Dim HTMYear, HTMMonth, HTMDay, TRNA As Integer
                    Dim TRNAJ, GradeJ, DGJ, STime, TOUNAME, MyTRACKJ, MyShubetuJ As String
                    Dim DG, TOUSUU, RaceNo, Tenkai As Integer
                    Dim MyHONDAI As String
                    Dim MyKYORI As Long

                    While ADOcd1.Read
                        ' The race details are the same for every runner of a race, but RaceRa is
                        ' read again for each runner; Exit While keeps the first matching row.
                        If MyRaceValue = ADOcd1("RACE") Then
                            HTMYear = CInt(ADOcd1("YEAR"))  '年
                            HTMMonth = CInt(ADOcd1("Month")) '月
                            HTMDay = CInt(ADOcd1("Day")) '日
                            TRNA = CInt(ADOcd1("TRNA"))
                            TRNAJ = CStr(ADOcd1("TRNAJ"))
                            RaceNo = CInt(ADOcd1("RaceNo"))
                            MyHONDAI = CStr(ADOcd1("HONDAI"))
                            GradeJ = CStr(ADOcd1("GRADEJ"))
                            DG = CInt(ADOcd1("DG"))
                            DGJ = CStr(ADOcd1("DGJ"))
                            MyKYORI = CLng(ADOcd1("KYORI"))
                            MyTRACKJ = CStr(ADOcd1("TRACKJ"))
                            MyShubetuJ = CStr(ADOcd1("SHUBETUJ"))
                            TOUSUU = CInt(ADOcd1("TOUSUU"))
                            ' Tenkai is the 予想展開 column, renamed in the query.
                            Tenkai = CInt(ADOcd1("Tenkai"))
                            STime = CStr(ADOcd1("HTIME"))
                            Exit While
                        End If
                    End While
                    ADOcd1.Close()

                    '***SELECT データ処理***********************************************
                    Dim MycondGrcd, MycondWeather, MycondHno As Integer
                    ' ADOcn1 is still open from above, so no Open is needed before this reader.
                    SS1 = "SELECT ConditionTable.RACE, ConditionTable.CondGrcd, ConditionTable.CondWeather, ConditionTable.CondHno" & _
                    " FROM ConditionTable;"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1

                    '***************************************************************
                    ADOcd1 = ADOcmd2.ExecuteReader
                    While ADOcd1.Read
                        If MyRaceValue = ADOcd1("RACE") Then
                            MycondGrcd = CInt(ADOcd1("CondGrcd"))
                            MycondWeather = CInt(ADOcd1("CondWeather"))
                            MycondHno = CInt(ADOcd1("CondHno"))
                            Exit While
                        End If
                    End While
                    ADOcd1.Close()

                    Dim MyBNO, MyHNO As Integer
                    Dim MyHNAME As String
                    SS1 = "SELECT JVDRaceSe.RACE, JVDRaceSe.BLN, JVDRaceSe.BNO, JVDRaceSe.HNO, JVDRaceSe.HNAME," & _
                    "  JVDRaceSe.MF, JVDRaceSe.HAGE, [JWT]/10 AS JockeyWeight, JVDRaceSe.JNO, JVDRaceSe.TRNO" & _
                    " FROM(JVDRaceSe) ORDER BY JVDRaceSe.HNO;"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1
                    ADOcd1 = ADOcmd2.ExecuteReader
                    Dim MyMF, MyHage As Integer
                    Dim MyJockeyWeight As Single
                    Dim MyJNO, MyTrnerNO As Long
                    Dim MyJNOM As String

                    While ADOcd1.Read
                        ' A runner is matched on both RACE and BLN; And (not AndAlso) evaluates
                        ' both comparisons on every row.
                        If MyRaceValue = ADOcd1("RACE") And MyBLineValue = ADOcd1("BLN") Then
                            MyBNO = CInt(ADOcd1("BNO"))
                            MyHNO = CInt(ADOcd1("HNO"))
                            MyHNAME = CStr(ADOcd1("HNAME"))
                            MyMF = CInt(ADOcd1("MF"))
                            MyHage = CInt(ADOcd1("HAGE"))
                            ' The query divides JWT by 10, so a stored 550 becomes 55.
                            MyJockeyWeight = CSng(ADOcd1("JockeyWeight"))
                            MyJNO = CLng(ADOcd1("JNO"))
                            MyTrnerNO = CLng(ADOcd1("TRNO"))
                            ' The value from DataCorrectClass.MFM is written to the MFKanji
                            ' column, next to the raw MF.
                            MyJNOM = DataCorrectClass.MFM(CInt(ADOcd1("MF")))
                            Exit While
                        End If
                    End While

                    ADOcd1.Close()

                    Dim MyKISKANJI As String '騎手漢字名
                    SS1 = "SELECT JVDKisi.KISCODE, JVDKisi.KISKANJI FROM JVDKisi;"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1
                    ADOcd1 = ADOcmd2.ExecuteReader
                    While ADOcd1.Read
                        ' The jockey name is found through JNO from the runner's JVDRaceSe row;
                        ' trainers are found the same way through TRNO below.
                        If MyJNO = ADOcd1("KISCODE") Then
                            MyKISKANJI = CStr(ADOcd1("KISKANJI"))
                            Exit While
                        End If
                    End While
                    ADOcd1.Close()

                    Dim MyCHOKANJI As String '調教師漢字名
                    SS1 = "SELECT JVDChok.CHOCODE, JVDChok.CHOKANJI FROM JVDChok;"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1
                    ADOcd1 = ADOcmd2.ExecuteReader
                    While ADOcd1.Read
                        If MyTrnerNO = ADOcd1("CHOCODE") Then
                            MyCHOKANJI = CStr(ADOcd1("CHOKANJI"))
                            Exit While
                        End If
                    End While
                    ADOcd1.Close()

                    Dim MyRunChar2 As Integer '脚質
                    Dim MyBaseAbl2Lst, MyL3FAblLst, MyAvgOrderRateLst As Single
                    Dim MyDataNum As Long
                    Dim MyCancelFlg As Integer
                    SS1 = "SELECT ExpBaseAblLST.Race, ExpBaseAblLST.BLN, ExpBaseAblLST.RunChar2, ExpBaseAblLST.BaseAbl2Lst," & _
                    " ExpBaseAblLST.AvgL3FAblLst, ExpBaseAblLST.AvgOrderRateLst, ExpBaseAblLST.DataNumLst AS DataNum," & _
                    " ExpBaseAblLST.CancelFlg FROM ExpBaseAblLST;"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1
                    ADOcd1 = ADOcmd2.ExecuteReader
                    While ADOcd1.Read
                        ' Ability values, data count and CancelFlg come from the runner's
                        ' ExpBaseAblLST row, keyed by RACE and BLN.
                        If MyRaceValue = ADOcd1("RACE") And MyBLineValue = ADOcd1("BLN") Then
                            MyRunChar2 = CInt(ADOcd1("RunChar2"))
                            MyBaseAbl2Lst = CSng(ADOcd1("BaseAbl2Lst"))
                            MyL3FAblLst = CSng(ADOcd1("AvgL3FAblLst"))
                            MyAvgOrderRateLst = CSng(ADOcd1("AvgOrderRateLst"))
                            MyDataNum = CLng(ADOcd1("DataNum"))
                            MyCancelFlg = CInt(ADOcd1("CancelFlg"))
                            Exit While
                        End If
                    End While
                    ADOcd1.Close()

                    SS1 = "SELECT ExpAblCalLST.RACE, ExpAblCalLST.BLN, ExpAblCalLST.NoDatFlg FROM ExpAblCalLST;"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1
                    ADOcd1 = ADOcmd2.ExecuteReader
                    While ADOcd1.Read
                        If MyRaceValue = ADOcd1("RACE") And MyBLineValue = ADOcd1("BLN") Then
                            MyNoDatFlg = CInt(ADOcd1("NoDatFlg"))
                            Exit While
                        End If
                    End While
                    ADOcd1.Close()

                    Dim CurProbability As Single
                    Dim ProbOrder As Integer
                    ' WinProbability is scaled by 100 in the query, so 0.125 is stored as 12.5 in
                    ' the Probability column.
                    SS1 = "SELECT ProbabilityLst.RACE, ProbabilityLst.BLN, ProbabilityLst.[WinProbability]*100 as Probability," & _
                    " ProbOrderTable.ProbOrder" & _
                    " FROM ProbabilityLst INNER JOIN ProbOrderTable ON (ProbabilityLst.BLN = ProbOrderTable.BLN)" & _
                    "  AND (ProbabilityLst.RACE = ProbOrderTable.RACE);"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1
                    ADOcd1 = ADOcmd2.ExecuteReader
                    ' Reset for each runner: variables declared inside a VB loop keep their value
                    ' between iterations, so without this a runner with no row here would get the
                    ' previous runner's probability and order. The race, condition, entry and
                    ' ability values above have no such reset.
                    CurProbability = 0.0! : ProbOrder = 0
                    While ADOcd1.Read
                        If MyRaceValue = ADOcd1("RACE") And MyBLineValue = ADOcd1("BLN") Then
                            CurProbability = CSng(ADOcd1("Probability"))
                            ProbOrder = CInt(ADOcd1("ProbOrder"))
                            Exit While
                        End If
                    End While
                    ADOcd1.Close()

                    Dim Expectation As Single
                    Dim ExpectOrder As Integer
                    SS1 = "SELECT Expectation01.RACE, Expectation01.BLN, Expectation01.Expectation, ExpectOrderTable.ExpectOrder" & _
                    " FROM Expectation01 INNER JOIN ExpectOrderTable ON (Expectation01.BLN = ExpectOrderTable.BLN)" & _
                    "  AND (Expectation01.RACE = ExpectOrderTable.RACE);"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1
                    ADOcd1 = ADOcmd2.ExecuteReader
                    ' Same per-runner reset as for the probability, for runners missing from
                    ' Expectation01 or ExpectOrderTable.
                    Expectation = 0.0! : ExpectOrder = 0
                    While ADOcd1.Read
                        If MyRaceValue = ADOcd1("RACE") And MyBLineValue = ADOcd1("BLN") Then
                            Expectation = CSng(ADOcd1("Expectation"))
                            ExpectOrder = CInt(ADOcd1("ExpectOrder"))
                            Exit While
                        End If
                    End While
                    ADOcd1.Close()
                    '********************************************************************************
                    Dim MyWin As Single

                    SS1 = "SELECT OddsWin.Race, OddsWin.HnoOdds, OddsWin.OddsWin FROM OddsWin;"
                    ADOcmd2 = ADOcn1.CreateCommand
                    ADOcmd2.CommandText = SS1
                    ADOcd1 = ADOcmd2.ExecuteReader
                    MyWin = 0.0!
                    While ADOcd1.Read
                        ' Odds are keyed by horse number (HNO), not BLN, and OddsWin is stored in
                        ' tenths: 153 becomes 15.3. MyWin stays 0 when no odds row matches.
                        If MyRaceValue = ADOcd1("RACE") And MyHNO = ADOcd1("HnoOdds") Then
                            MyWin = CSng(ADOcd1("OddsWin") / 10)
                            Exit While
                        End If
                    End While
                    ADOcd1.Close()
                    ' Closed here and reopened at the next runner's RaceRa lookup.
                    ADOcn1.Close()
                    '****************************************************************************
                    Dim NowTime As String = CStr(Now)
                    ' ExpectationYosou is stored as 馬券ランク and ProbabilityYosou as 勝率ランク; YOSOU2 is
                    ' given the probability back as a fraction (12.5 becomes 0.125).
                    Dim ExpectationYosou As String = AblCal03.YOSOU(ProbOrder, Expectation, MyCancelFlg)
                    Dim ProbabilityYosou As String = AblCal03.YOSOU2(CurProbability / 100.0!)

                    ' The 46 columns here and the 46 values below are paired by position only,
                    ' because OleDb binds ? placeholders in order; a column added to one list must
                    ' be added at the same place in the other.
                    Dim MyStr As String = "INSERT INTO LastTable(RACE,HTIME,[YEAR],[Month],[Day],TRNA,TRNAJ,RaceNo,HONDAI,GRADEJ,DG,DGJ,KYORI,TRACKJ,SHUBETUJ,TOUSUU,CondGrcd,CondWeather,CondHno,Tenkai,BLN,馬券ランク,勝率ランク,NoDatFlg,DataNum,BNO,HNO,HNAME,MF,MFKanji,HAGE,JockeyWeight,JNO,TRNO,KISKANJI,CHOKANJI,RunChar2,BaseAbl2Lst,AvgL3FAblLst,Probability,ProbOrder,Expectation,ExpectOrder,AvgOrderRateLst,Odds,OddsGetTime)"
                    Dim MyValues() As Object = {MyRaceValue, STime, HTMYear, HTMMonth, HTMDay, TRNA, TRNAJ, RaceNo, MyHONDAI, _
                        GradeJ, DG, DGJ, MyKYORI, MyTRACKJ, MyShubetuJ, TOUSUU, MycondGrcd, _
                        MycondWeather, MycondHno, Tenkai, MyBLineValue, ExpectationYosou, ProbabilityYosou, MyNoDatFlg, MyDataNum, MyBNO, MyHNO, MyHNAME, _
                        MyMF, MyJNOM, MyHage, MyJockeyWeight, MyJNO, MyTrnerNO, MyKISKANJI, MyCHOKANJI, MyRunChar2, _
                        MyBaseAbl2Lst, MyL3FAblLst, CurProbability, ProbOrder, Expectation, ExpectOrder, _
                        MyAvgOrderRateLst, MyWin, NowTime}
                    ' One ? per value, so the placeholder count always follows MyValues.
                    MyStr = MyStr & " VALUES (" & String.Join(",", Enumerable.Repeat("?", MyValues.Length)) & ")"
                    mySqlCom = New OleDbCommand(MyStr, ADOcn2)
                    For Each MyValue As Object In MyValues
                        ' Every parameter is passed as text; appending "" turns a Nothing value
                        ' into an empty string rather than a null parameter.
                        mySqlCom.Parameters.AddWithValue("?", CStr(MyValue) & "")
                    Next
                    ' ADOcn2 is opened and closed around each single insert.
                    ADOcn2.Open()
                    mySqlCom.ExecuteNonQuery()
                    ADOcn2.Close()
                End While

                ' Reached only after every SelectRace row has been written.
                ADOcd.Close()
                ADOcn.Close()

                MyExplainText.Text = ""
                MyExplainText.Refresh()
            Catch ex As Exception
                ' A failure stops the whole run at the current runner; rows already inserted stay
                ' in LastTable, since no transaction wraps the inserts.
                MyExplainText.Text = ""
                MyExplainText.Refresh()
                MsgBox(Err.Description)

                MsgBox("mkLastTableM Error!")
            Finally
                ' Runs on both success and failure; it closes readers an exception may have left
                ' open and disposes the commands.
                MyExplainText.Text = ""
                MyExplainText.Refresh()
                If Not IsNothing(ADOcd) AndAlso Not ADOcd.IsClosed Then ADOcd.Close()
                If Not IsNothing(ADOcd1) AndAlso Not ADOcd1.IsClosed Then ADOcd1.Close()
                If Not IsNothing(ADOcmd1) Then ADOcmd1.Dispose()
                If Not IsNothing(ADOcmd2) Then ADOcmd2.Dispose()
                If Not IsNothing(mySqlCom) Then mySqlCom.Dispose()
            End Try

        Catch ex As Exception
            ' Catches failures outside the inner Try, such as setting the status label or creating
            ' the connections before the first query.
            MyExplainText.Text = ""
            MyExplainText.Refresh()
            MsgBox(Err.Description)

            MsgBox("mkLastTableM Error!")
        End Try
    End Sub
#End Region
End Module
