Imports System.Drawing
Imports System.Text

''' <summary>
''' The screens of one race's result: the graphs of predicted time and last 3F, the ticket picks,
''' the progeny records of a sire line and the stored result of a past race.
''' </summary>
Public Class ResultScreenTests

    Private Shared Function Texts(ByVal f As Control) As List(Of String)
        Dim all As New List(Of String)
        For Each c As Control In f.Controls
            all.Add(c.Text)
            all.AddRange(Texts(c))
        Next
        Return all
    End Function

    Private Shared Function ResultMainRow(ByVal hno As Integer, ByVal bno As Integer, ByVal name As String, ByVal abl As Double, ByVal l3f As Double) As String
        Return "INSERT INTO ResultMain (RACE,YEAR,Month,Day,TRNAJ,HONDAI,GRADEJ,DGJ,KYORI,TRACKJ,SHUBETUJ,TOUSUU,CondGrcd,CondWeather,CondHno,Tenkai," &
               "NoDatFlg,DataNum,BNO,HNO,HNAME,BaseAbl2Lst,AvgL3FAblLst) VALUES ('052026050111',2026,12,13,'東京','テスト特別','G3','芝',1600,'右','サラ3歳',3,1,1,1,1," &
               "0,5," & bno & "," & hno & ",'" & name & "'," & abl & "," & l3f & ")"
    End Function

    ''' <summary>The topmost row of the bitmap that holds each colour.</summary>
    Friend Shared Function Tops(ByVal bmp As Bitmap) As Dictionary(Of Integer, Integer)
        Dim top As New Dictionary(Of Integer, Integer)
        For y As Integer = 0 To bmp.Height - 1
            For x As Integer = 0 To bmp.Width - 1
                Dim c As Integer = bmp.GetPixel(x, y).ToArgb()
                If Not top.ContainsKey(c) Then top(c) = y
            Next
        Next
        Return top
    End Function

    Friend Shared Function Painted(ByVal f As Form) As Bitmap
        Dim bmp As New Bitmap(792, 566)
        Using g As Graphics = Graphics.FromImage(bmp)
            Dim onPaint = GetType(Control).GetMethod("OnPaint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            onPaint.Invoke(f, New Object() {New PaintEventArgs(g, New Rectangle(0, 0, 792, 566))})
        End Using
        Return bmp
    End Function

    <Fact>
    Public Sub Graph05AndGraph06DrawOneBarPerRunnerAtItsPredictedTime()
        NewHtMdb()
        ' Frame 3 is red, 4 blue, 6 green (GraphPaint.GraphDraw1M).
        Sql("HTExpectation", "DELETE FROM ResultMain",
            ResultMainRow(1, 3, "アカ", 1.02, 34.6),
            ResultMainRow(2, 4, "アオ", 0.98, 35.4),
            ResultMainRow(3, 6, "ミドリ", 1.0, 35.0))
        Using g5 As New Graph05, g6 As New Graph06
            g5.Show()
            g6.Show()
            Assert.Contains("テスト特別", g5.Label1.Text)
            Dim t5 = Tops(Painted(g5))
            Dim t6 = Tops(Painted(g6))
            Dim red As Integer = Color.Red.ToArgb(), green As Integer = Color.Green.ToArgb(), blue As Integer = Color.Blue.ToArgb()
            ' The higher the value, the higher the bar's top: time 1.02 > 1.00 > 0.98, last 3F the other way.
            Assert.True(t5(red) < t5(green) And t5(green) < t5(blue))
            Assert.True(t6(blue) < t6(green) And t6(green) < t6(red))
            ' Graph06's y axis has a tick every second (0 to 36), not every hundredth: the ticks
            ' cross the column beside the axis on few of the frame's 400 rows.
            Dim bmp As Bitmap = Painted(g6), ticks As Integer = 0
            For y As Integer = 60 To 455
                If bmp.GetPixel(50, y).ToArgb() = Color.Black.ToArgb() Then ticks += 1
            Next
            Assert.InRange(ticks, 30, 40)
        End Using
    End Sub

    <Fact>
    Public Sub TicketChoiceFShowsThePicksOfTicketChoice3AndPelveBex()
        NewHtMdb()
        Sql("HTExpectation", "DELETE FROM TicketChoice3", "DELETE FROM TicketChoicePelveBex",
            "INSERT INTO TicketChoice3 (RACE,Dager1,Dager2,Dager3,SpecialTip1,SpecialTip2,WinTip1,WinTip2,WinTip3,WinTip4,WinTip1L1,WinTip2L1,WinTip3L1,WinTip4L1," &
            "WinSafe1,WinSafe2,WinSafe3,WinTip1L2,WinHit1,WinHit2,WinHit3,WinHot1P2,WinHot2P2,QuTck1,QuTck2,QuTck3,QuTck4,QuTck5,QuTck6," &
            "QuHotTc1,QuHotTc2,QuHotTc3,QuHotTc4,QuHotTc5,QuHotTc6,QuHitTc1,QuHitTc2,QuHitTc3,QuHitTc4,QuHitTc5,QuHitTc6,HONDAI) VALUES " &
            "('052026050111','12','-','-','-','- ','03','07','-','- ','-','-','-','-','- ','-','-','- ','03','-','-','-','- '," &
            "'03-07','NON','NON','NON','NON','NON ','NON','NON','NON','NON','NON','NON ','NON','NON','NON','NON','NON','NON','テスト特別')",
            "INSERT INTO TicketChoicePelveBex (RACE,TcRcmdACount,TcRcmdBCount,TcRcmdCCount,TcRcmdDCount,TcDgrsCount,TcRcmdA1,TcRcmdA2,TcRcmdA3,TcRcmdA4," &
            "TcRcmdB1,TcRcmdB2,TcRcmdB3,TcRcmdB4,TcRcmdB5,TcRcmdB6,TcRcmdC1,TcRcmdC2,TcRcmdC3,TcRcmdC4,TcRcmdC5,TcRcmdC6,TcRcmdD1,TcRcmdD2,TcRcmdD3,TcRcmdD4,TcRcmdD5,TcRcmdD6," &
            "TcDgrs1,TcDgrs2,TcDgrs3,TcHit1,TcHit2,TcHit3,TcHit4,TcHit5,TcHit6,MyYear,MyMonth,MyDay,TrnaJ,RaceNo,HONDAI) VALUES " &
            "('052026050111',1,0,0,0,0,'05','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-','-',2026,12,13,'東京',11,'テスト特別')")
        Using f As New TicketChoiceF
            f.Show()
            Dim all As List(Of String) = Texts(f)
            Assert.Contains("3番 7番 ", all)
            Assert.Contains("03-07  ", all)
            Assert.Contains("12番 ", all)
            Assert.Contains("5番 ", all)
            Assert.Contains("該当なし", all)
        End Using
    End Sub

    ' TicketChoicePelveBexM, as ResultMenu calls it: each runner goes in the tier of its return index
    ' (A from 200, B 140-199, C 100-139), a tier B runner read while tier A is still empty included.
    <Fact>
    Public Sub PelveBexPutsEachRunnerInTheTierOfItsIndex()
        NewHtMdb()
        Dim row As String = "('052026050111',2026,12,13,5,'東京',11,'テスト特別',3,{0},{0},5.5,{0},0.8)"
        Sql("HTExpectation", "DELETE FROM ResultMain", "DELETE FROM ExpIndexMain",
            "INSERT INTO ResultMain (RACE,YEAR,Month,Day,TRNA,TRNAJ,RaceNo,HONDAI,TOUSUU,BNO,HNO,Odds,ProbOrder,Expectation) VALUES " &
            String.Format(row, 1) & "," & String.Format(row, 2) & "," & String.Format(row, 3),
            "INSERT INTO ExpIndexMain (RACE,HNO,ExpIndex,ExpIndexWin,NoDatFlg) VALUES " &
            "('052026050111',1,150,90,0),('052026050111',2,210,90,0),('052026050111',3,120,90,0)")
        Assert.Empty(MessagesOf(Sub() TicketChice.TicketChoicePelveBexM("052026050111")))
        Assert.Equal("1|1|1|2|1|3|-", Rows("HTExpectation",
            "SELECT TcRcmdACount, TcRcmdBCount, TcRcmdCCount, TcRcmdA1, TcRcmdB1, TcRcmdC1, TcRcmdC2 FROM TicketChoicePelveBex"))
    End Sub

    ' TANTEKI2 to TANTEKI6 give the n-th marked horse of the win picks; one marked CXX (YOSOU's
    ' mark for rank 3 with an expectation under 0.2) counts where it stands, after CX.
    <Fact>
    Public Sub WinPicksCountAHorseMarkedCXX()
        For n As Integer = 2 To 6
            Dim marks As Object() = Enumerable.Repeat(CObj("**"), 24).ToArray()
            For k As Integer = 0 To n - 2
                marks(k) = "0" & (k + 1)
            Next
            marks(16) = "09"
            Assert.Equal("09", GetType(TicketChice).GetMethod("TANTEKI" & n).Invoke(Nothing, marks))
        Next
    End Sub

    ' BloodForm shows each runner's parents from JVDUmaThisWeek; a runner without a row there shows none.
    <Fact>
    Public Sub BloodFormShowsEachRunnersOwnPedigree()
        NewHtMdb()
        Sql("HTExpectation", "DELETE FROM ResultMain",
            "INSERT INTO ResultMain (RACE,YEAR,Month,Day,TRNAJ,HONDAI,TOUSUU,BNO,HNO,HNAME,BLN) VALUES " &
            "('052026050111',2026,12,13,'東京','テスト特別',2,1,1,'イチ',101),('052026050111',2026,12,13,'東京','テスト特別',2,2,2,'ニ',102)")
        Sql("HTSource2", "INSERT INTO JVDUmaThisWeek (KettoNum,Ketto3No0,Ketto3Name0,Ketto3No1,Ketto3Name1,Ketto3No2,Ketto3Name2," &
            "Ketto3No3,Ketto3Name3,Ketto3No4,Ketto3Name4,Ketto3No5,Ketto3Name5) VALUES (101,11,'チチA',12,'ハハA',21,'ソフA',22,'ソボA',31,'ボA',32,'ボボA')")
        mWindowSize()
        Using f As New BloodForm
            f.Show()
            Assert.Equal("チチA", f.Controls("MyLabel101").Text)
            Assert.Equal("", f.Controls("MyLabel102").Text)
        End Using
    End Sub

    <Fact>
    Public Sub BloodForm2ListsTheRunnersOfEachSireLineWithTheirRecords()
        NewHtMdb()
        Sql("HTExpectation", "DELETE FROM NowBloodTable", "DELETE FROM ResultPastData",
            "INSERT INTO NowBloodTable (RACE,HNO,KettoNum,HName,Ketto3No0,Ketto3Name0,Ketto3No2,Ketto3Name2,Ketto3No4,Ketto3Name4) VALUES " &
            "('052026050111',1,101,'イチ',11,'チチA',21,'ソフA',31,'ボA'),('052026050111',2,102,'ニ',12,'チチB',21,'ソフA',32,'ボB')," &
            "('052026050111',3,103,'サン',11,'チチA',21,'ソフA',33,'ボC')",
            "INSERT INTO ResultPastData (血統番号,芝ダート,距離,着順) VALUES (101,1,1600,1),(103,1,1650,5),(102,2,1200,2)")
        BloodKind = 1
        Using f As New BloodForm2
            f.Show()
            Dim all As List(Of String) = Texts(f)
            Assert.Contains("チチA", all)
            Assert.Contains("1 イチ  3 サン  ", all)
            Assert.Contains("2 ニ  ", all)
            ' Sire A: turf 1600-1799 one win and one out of the first three; sire B: dirt up to 1399 one second.
            Assert.Equal("1-0-0-1", f.Controls("MyLabel013").Text)
            Assert.Equal("0-1-0-0", f.Controls("MyLabel121").Text)
        End Using
    End Sub

    ''' <summary>A record of the racing data: kind, data-making code, date made, race, fields at byte places.</summary>
    Friend Shared Function Record(ByVal kind As String, ByVal made As String, ByVal length As Integer, ByVal ParamArray fields() As Object) As Byte()
        Dim sjis As Encoding = Encoding.GetEncoding(932)
        Dim b(length - 1) As Byte
        For i As Integer = 0 To length - 1
            b(i) = AscW("0"c)
        Next
        ' Race 2026-12-13, Tokyo (05), meeting 05, day 01, race 11; made on the 14th.
        Dim head As Object() = {1, kind & made & "20261214" & "2026121305050111"}
        For Each pair As Object() In {head, fields}
            For k As Integer = 0 To pair.Length - 1 Step 2
                Dim v As Byte() = sjis.GetBytes(CStr(pair(k + 1)))
                Array.Copy(v, 0, b, CInt(pair(k)) - 1, v.Length)
            Next
        Next
        Return b
    End Function

    <Fact>
    Public Sub ResultPastFormImportsAndShowsTheStoredResultOfTheRace()
        NewHtMdb()
        Sql("HTInspection", "DELETE FROM JVDSeiRa", "DELETE FROM JVDSeiSe", "DELETE FROM JVDSeiHr")
        Dim hondai As String = "テスト特別" & Space(50)
        Records("RACE",
            Record("RA", "7", 1272, 28, "1", 33, hondai, 612, "005", 617, "11", 698, "1600", 706, "11", 882, "02", 888, "111"),
            Record("SE", "7", 555, 28, "3", 29, "05", 41, "ゴバン" & Space(30), 333, "02", 335, "02", 339, "1", 340, "346", 391, "350", 364, "02", 360, "0055"),
            Record("SE", "7", 555, 28, "2", 29, "03", 41, "サンバン" & Space(28), 333, "01", 335, "01", 339, "1", 340, "345", 391, "345", 364, "01", 360, "0021"),
            Record("HR", "2", 719, 103, "03", 105, "000000350", 142, "03", 144, "000000120", 155, "05", 157, "000000150"))
        NowRace = "052026050111" : NowYear = 2026 : NowMonth = 12 : NowDay = 13
        ResultKind = 2
        Using f As New ResultPastForm
            f.Show()
            Assert.Contains("テスト特別", f.Label1.Text)
            Dim all As List(Of String) = Texts(f)
            Assert.Contains("サンバン", all.ConvertAll(Function(t) Trim(t)))
            Assert.Contains("1分34秒5", all)
            Assert.Contains("3番 \350", f.Label4.Text)
            Assert.Contains("5番 \150", f.Label4.Text)
        End Using
        ' The same race chosen from PastRaceForm is found among the stored results.
        ShussoubaYMD = "20261213" : ShussoubaTrnaJ = "東京" : ShussoubaRaceNo = 11
        ResultKind = 3
        Using f As New ResultPastForm
            f.Show()
            Assert.Contains("1分34秒6", Texts(f))
        End Using
        ' A race not stored: the import brings the stored race again, which stays there once, and
        ' after the message no form opens.
        ShussoubaRaceNo = 12
        Using f As New ResultPastForm
            Assert.Equal({"確定情報はありません！"}, MessagesOf(Sub() f.Show()))
            Assert.False(f.Visible)
        End Using
        Assert.Equal("1|2|1", Rows("HTInspection", "SELECT (SELECT count(*) FROM JVDSeiRa), (SELECT count(*) FROM JVDSeiSe), (SELECT count(*) FROM JVDSeiHr)"))
    End Sub

End Class
