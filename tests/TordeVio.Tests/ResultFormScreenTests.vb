Imports System.Drawing

''' <summary>
''' ResultForm's other screens of race 11 at Tokyo on 2026-12-13: the live result (結果速報), the
''' return index (回収指数), the aptitude index (適性指数) and the graphs of ResultMain and ResultPastData (Graph01-04).
''' </summary>
Public Class ResultFormScreenTests

    Private Const Race As String = "052026050111"

    Private Shared Sub SetRace()
        NowRace = Race : NowYear = 2026 : NowMonth = 12 : NowDay = 13 : NowTrnaJ = "東京" : NowRaceNo = 11
        NowDGJ = "芝" : NowHonDai = "テスト特別" : NowHnum = 3
    End Sub

    Private Shared Function ResultMainRow(ByVal hno As Integer, ByVal bno As Integer, ByVal prob As Double, ByVal expect As Double, ByVal odds As Double) As String
        Return "INSERT INTO ResultMain (RACE,YEAR,Month,Day,TRNA,TRNAJ,RaceNo,HONDAI,GRADEJ,DGJ,KYORI,TRACKJ,SHUBETUJ,TOUSUU,CondGrcd,CondWeather,CondHno,Tenkai," &
               "NoDatFlg,DataNum,BNO,HNO,HNAME,Probability,Expectation,Odds) VALUES ('" & Race & "',2026,12,13,5,'東京',11,'テスト特別','G3','芝',1600,'右','サラ3歳',3,1,1,1,1," &
               "0,5," & bno & "," & hno & ",'ウマ" & hno & "'," & prob & "," & expect & "," & odds & ");"
    End Function

    ' ResultForm's 結果速報 with a prediction method (1-3) imports the race's 0B12 records (JVRTOpen,
    ' DataKind 7) into the JVDSokuhouSeiseki tables and opens ResultTodayForm on them.
    <Fact>
    Public Sub ResultButtonImportsTheLiveResultAndShowsIt()
        NewHtMdb("HTExpectation", ResultMainRow(3, 2, 40, 1.2, 2.1) & ResultMainRow(5, 3, 30, 0.9, 5.5))
        ' ResultForm itself shows every column of the prediction: none may be empty.
        Sql("HTExpectation")
        Sql("HTExpectation", Rows("HTExpectation", "SELECT name FROM pragma_table_info('ResultMain')").Split(" "c).
            Select(Function(c) "UPDATE ResultMain SET [" & c & "]=0 WHERE [" & c & "] IS NULL").ToArray())
        Records("0B12",
            ResultScreenTests.Record("RA", "7", 1272, 28, "1", 33, "テスト特別" & Space(50), 612, "005", 617, "11", 698, "1600", 706, "11", 882, "02", 888, "111"),
            ResultScreenTests.Record("SE", "7", 555, 28, "3", 29, "05", 41, "ゴバン" & Space(30), 333, "02", 335, "02", 339, "1", 340, "346", 391, "350", 364, "02", 360, "0055"),
            ResultScreenTests.Record("SE", "7", 555, 28, "2", 29, "03", 41, "サンバン" & Space(28), 333, "01", 335, "01", 339, "1", 340, "345", 391, "345", 364, "01", 360, "0021"),
            ResultScreenTests.Record("HR", "2", 719, 103, "03", 105, "000000210"))
        SetRace()
        Using r As New ResultForm
            r.Show()
            MyExpMethod = 1
            r.Button4.PerformClick()
            r.Close()
        End Using
        Dim f As Form = Application.OpenForms.OfType(Of ResultTodayForm)().Single()
        Try
            ' The winner (ORD2 1) comes first: time 1345 tenths = 1分34秒5, odds 0021 = 2.1.
            Assert.Equal("サンバン", Trim(f.Controls("MyLabel05").Text))
            Assert.Equal("1分34秒5", f.Controls("MyLabel010").Text)
            Assert.Equal("2.1", f.Controls("MyLabel019").Text)
            ' The title names the race from its RA record.
            Assert.Contains("11R テスト特別", f.Controls("Label1").Text)
        Finally
            f.Close()
        End Try
    End Sub

    ' ExpIndexForm: each runner's return index and, from its index group (130 is 120-139) on turf in
    ' InspectionByIndex1DG, the past place hit and return rates; 135 % >= 110 with a 12.5 % chance earns ★.
    <Fact>
    Public Sub ExpIndexFormShowsThePastRatesOfTheRunnersIndexGroup()
        NewHtMdb("HTExpectation", "INSERT INTO ExpIndexMain VALUES ('" & Race & "',2026,12,13,'東京',11,'テスト特別',3,5,'ゴバン',130,90,5.5,12.5,2,0.69,3,0,8);")
        Sql("HTSource", "INSERT INTO InspectionByIndex1DG VALUES ('芝','100-119',95,80,30),('芝','120-139',135,88,42.5),('ダ','120-139',70,60,20)")
        SetRace()
        Using f As New ExpIndexForm
            f.Show()
            Assert.Equal("130", f.Controls("MyLabel07").Text)
            Assert.Equal(Color.Red, f.Controls("MyLabel07").ForeColor)
            Assert.Equal("42.5%", f.Controls("MyLabel028").Text)
            Assert.Equal("135.0%", f.Controls("MyLabel031").Text)
            Assert.Equal("★", f.Controls("MyLabel034").Text)
        End Using
    End Sub

    ' AptitudeIndexForm: the race's ResultIndex row, each index in its band (勝負強さ 106 >= 105 green,
    ' 近走上昇 97 in 95-99.5 yellow).
    <Fact>
    Public Sub AptitudeIndexFormShowsEachIndexInItsBand()
        NewHtMdb("HTExpectation", "INSERT INTO ResultIndex VALUES ('" & Race & "',5,5,8,98.04,101,106,97,100,100,100,100,100,100,100,100,100,100,100,110,90,100,100,100,100);")
        SetRace()
        Using f As New AptitudeIndexForm
            f.Show()
            Assert.Equal("98.0", f.Controls("MyLabel08").Text)
            Assert.Equal("106.0", f.Controls("MyLabel012").Text)
            Assert.Equal(Color.Green, f.Controls("MyLabel012").BackColor)
            Assert.Equal(Color.Yellow, f.Controls("MyLabel016").BackColor)
        End Using
    End Sub

    ' Graph01 plots each runner's Probability, Graph02 its Expectation, Graph03 its odds, as bars in
    ' its frame's colour (3 red, 4 blue, 6 green): the higher the value, the higher the bar's top.
    ' Graph04 joins each runner's past 能力２ in ResultPastData by a line of its number's colour
    ' (2 red, 3 blue).
    <Fact>
    Public Sub Graph01To04DrawEachRunnersValue()
        NewHtMdb("HTExpectation", ResultMainRow(1, 3, 40, 0.8, 2.5) & ResultMainRow(2, 4, 20, 1.6, 12.0) & ResultMainRow(3, 6, 30, 1.2, 6.0) &
                 "INSERT INTO ResultPastData (RACE,馬番,期日,能力２,事故,TOUSUU) VALUES ('" & Race & "',2,13000,1.06,0,3),('" & Race & "',2,13100,1.04,0,3)," &
                 "('" & Race & "',3,13000,0.96,0,3),('" & Race & "',3,13100,0.98,0,3);")
        Sql("HTExpectation")
        Sql("HTExpectation", Rows("HTExpectation", "SELECT name FROM pragma_table_info('ResultPastData')").Split(" "c).
            Select(Function(c) "UPDATE ResultPastData SET [" & c & "]=0 WHERE [" & c & "] IS NULL").ToArray())
        SetRace()
        Dim red As Integer = Color.Red.ToArgb(), green As Integer = Color.Green.ToArgb(), blue As Integer = Color.Blue.ToArgb()
        Using g1 As New Graph01, g2 As New Graph02, g3 As New Graph03, g4 As New Graph04
            For Each g As Form In {g1, g2, g3, g4}
                g.Show()
            Next
            Dim t1 = ResultScreenTests.Tops(ResultScreenTests.Painted(g1))
            Dim t2 = ResultScreenTests.Tops(ResultScreenTests.Painted(g2))
            Dim t3 = ResultScreenTests.Tops(ResultScreenTests.Painted(g3))
            Dim t4 = ResultScreenTests.Tops(ResultScreenTests.Painted(g4))
            Assert.True(t1(red) < t1(green) And t1(green) < t1(blue))
            Assert.True(t2(blue) < t2(green) And t2(green) < t2(red))
            Assert.True(t3(blue) < t3(green) And t3(green) < t3(red))
            Assert.True(t4(red) < t4(blue))
            ' Graph04's x axis runs from the year before the earliest race (13000 days from 1990, in
            ' 2025) to the year after the latest: 2024 to 2026, so the line begins past the middle.
            Dim bmp As Bitmap = ResultScreenTests.Painted(g4), left As Integer = bmp.Width
            For x As Integer = bmp.Width - 1 To 0 Step -1
                For y As Integer = 0 To bmp.Height - 1
                    If bmp.GetPixel(x, y).ToArgb() = red Then left = x
                Next
            Next
            Assert.InRange(left, 560, 680)
        End Using
    End Sub

    ' 馬体重 with no WH record for the race keeps its message.
    <Fact>
    Public Sub HorseWeightFormWithoutRecordsSaysSo()
        NewHtMdb()
        SetRace()
        Using f As New HorseWeightForm
            f.Show()
            Assert.Equal("該当する馬体重データがありません!", f.Label1.Text)
        End Using
    End Sub

End Class
