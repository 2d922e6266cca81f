Imports System.Collections.Generic
Imports System.Reflection
Imports System.Text

''' <summary>The forecast run (RaceMenuForm), weather and going (ConditionF), the weights (CoefficientF),
''' the results menu and kept predictions, on a week of two races of today at venue 05 with three runners
''' each: horse 3 of race 2 is scratched (0B14 AV), the win odds are 3.5, 5.2 and 12.0 (0B30 O1).</summary>
Public Class ForecastTests

    Private Shared ReadOnly Races() As String = {"052026050301", "052026050302"}

    Private Sub NewWeek()
        Dim d As Date = Today
        Dim ymd As String = d.ToString("yyyyMMdd"), md As String = d.ToString("MMdd")
        Dim sql As New StringBuilder("INSERT INTO CodeTrna VALUES ('東京');")
        For r As Integer = 1 To 2
            Dim race As String = Races(r - 1)
            sql.AppendFormat("INSERT INTO RaceRa VALUES ('{0}','1{1}00',{2},{3},{4},5,'東京',{1},'テスト{1}','','1','芝',1600,'左','サラ系',3,1,-1,0);", race, r, d.Year, d.Month, d.Day)
            sql.AppendFormat("INSERT INTO JVDRaceRa VALUES ('{0}','1{1}00',{2},'{3}',1);", race, r, d.Year, md)
            sql.AppendFormat("INSERT INTO JVDRaceRa2 VALUES ('{0}',5,'東京','芝',1);", race)
            sql.AppendFormat("INSERT INTO ConditionTable VALUES ('1{1}00','{0}',{2},'{3}',5,'東京',{1},1,'芝',1,1,1);", race, r, d.Year, md)
            For h As Integer = 1 To 3
                Dim bln As Integer = 2020100000 + r * 10 + h
                sql.AppendFormat("INSERT INTO JVDRaceSe VALUES ('{0}',{1},{2},{2},'ウマ{3}{2}',1,3,550,{4},{5});", race, bln, h, r, 100 + h, 200 + h)
                sql.AppendFormat("INSERT INTO ExpBaseAbl01 VALUES ('{0}',{1},{2},5,0.{2},0.2,0.012,4,3{2},0.3,2,5{2},5{2},4{2},6{2});", race, bln, h)
                sql.AppendFormat("INSERT INTO ExpAblCalLST VALUES ('{0}',{1},1.0{2},1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,0);", race, bln, h)
                sql.AppendFormat("INSERT INTO AptitudeTable VALUES ('{0}',{1},1.0{2},1,1,1,1,2,2,2,2);", race, bln, h)
                sql.AppendLine()
            Next
        Next
        NewHtMdb("HTExpectation", sql.ToString())

        Dim o1 As New List(Of String), odds() As Integer = {35, 52, 120}
        For r As Integer = 1 To 2
            Dim rec As String = ("O11" & ymd & ymd & "0505030" & r & md & "1000" & "03").PadRight(43)
            For h As Integer = 1 To 18
                rec &= If(h <= 3, h.ToString("00") & odds(h - 1).ToString("0000") & h.ToString("00"), Space(8))
            Next
            o1.Add(rec.PadRight(960))
        Next
        Records("0B30", o1.ToArray())
        Records("0B14", ("AV1" & ymd & ymd & "05050302" & md & "0900" & "03").PadRight(76),
                        ("WE1" & ymd & ymd & "050503" & md & "0800" & "1231").PadRight(40))
        MyListBox1 = New ListBox
        mWindowSize()
    End Sub

    ' The run as the user starts it: both races chosen, Button1, which runs the whole forecast.
    Private Shared Sub Run(ByVal f As RaceMenuForm)
        f.Show()
        f.ListBox1.SetSelected(0, True)
        f.ListBox1.SetSelected(1, True)
        f.Button1.PerformClick()
    End Sub

    ' Runs check on the first shown form of type T, then closes it. A modal form blocks the caller;
    ' only its own message loop goes idle (the DoEvents in its Load do not).
    Private Shared Sub WhenShown(Of T As Form)(ByVal check As Action(Of T))
        Dim idle As EventHandler = Nothing
        idle = Sub()
                   For Each f As Form In Application.OpenForms
                       If TypeOf f Is T AndAlso f.Visible Then
                           RemoveHandler Application.Idle, idle
                           check(DirectCast(f, T))
                           f.Close()
                           Exit For
                       End If
                   Next
               End Sub
        AddHandler Application.Idle, idle
    End Sub

    ' One row per runner; the probability order follows the ability; the scratched horse gets 0;
    ' Expectation = win probability * odds; ResultTable has one row per race.
    <Fact>
    Public Sub ForecastRunFillsLastTableAndResultTable()
        NewWeek()
        Using f As New RaceMenuForm
            Run(f)
        End Using
        Assert.Equal("Ready!", MyExplainText.Text)
        Assert.Equal("052026050301|1|3.5|1 052026050301|2|5.2|2 052026050301|3|12|3 " &
                     "052026050302|1|3.5|1 052026050302|2|5.2|2 052026050302|3|12|3",
                     Rows("HTExpectation", "SELECT RACE, HNO, Odds, ProbOrder FROM LastTable ORDER BY RACE, HNO"))
        Assert.Equal("0|取消", Rows("HTExpectation", "SELECT Probability, 馬券ランク FROM LastTable WHERE RACE='052026050302' AND HNO=3"))
        Assert.Equal("0 0 0 0 0 0", Rows("HTExpectation", "SELECT round(Expectation - Probability / 100 * Odds, 4) FROM LastTable"))
        Assert.Equal("100 100", Rows("HTExpectation", "SELECT round(sum(Probability)) FROM LastTable GROUP BY RACE"))
        Assert.Equal("052026050301|3 052026050302|3", Rows("HTExpectation", "SELECT RaNo, TOUSUU FROM ResultTable ORDER BY RaNo"))
        Assert.Equal(2, MyListBox1.Items.Count)
    End Sub

    ' Button9, clicked once the run has shown it, stops the run at its next check: the races are
    ' chosen (SelectRace) but no LastTable is built, and the controls come back and ThreadMoveFlg,
    ' which ResultMenu waits on, is cleared.
    <Fact>
    Public Sub Button9StopsTheRunAtTheNextCheck()
        NewWeek()
        Using f As New RaceMenuForm, tm As New Timer With {.Interval = 1}
            f.Show()
            f.ListBox1.SetSelected(0, True)
            AddHandler tm.Tick, Sub()
                                    If f.Button9.Visible AndAlso f.Button9.Enabled Then
                                        tm.Stop()
                                        f.Button9.PerformClick()
                                    End If
                                End Sub
            tm.Start()
            f.Button1.PerformClick()
            Assert.False(f.Button9.Visible)
            Assert.True(f.Button2.Enabled)
            Assert.False(ThreadMoveFlg)
        End Using
        Assert.Equal("3", Rows("HTExpectation", "SELECT count(*) FROM SelectRace"))
        Assert.Equal("0", Rows("HTExpectation", "SELECT count(*) FROM LastTable"))
    End Sub

    ' 予想開始 with no race chosen says so, hides Button9 again and leaves no run for ResultMenu to
    ' wait on; the next run builds LastTable.
    <Fact>
    Public Sub NoRaceChosenHidesButton9AndTheNextRunIsWhole()
        NewWeek()
        Using f As New RaceMenuForm
            f.Show()
            Assert.Equal({"レースが選択されていません。1レース以上選択してから予想を開始してください。"},
                         MessagesOf(Sub() f.Button1.PerformClick()))
            Assert.False(f.Button9.Visible)
            Assert.False(ThreadMoveFlg)
            Run(f)
        End Using
        Assert.Equal("6", Rows("HTExpectation", "SELECT count(*) FROM LastTable"))
    End Sub

    ' The WE record (08:00: weather 2, turf 3) applies to both races, which start later.
    <Fact>
    Public Sub ConditionButton1AppliesTodaysWeatherRecords()
        NewWeek()
        Using f As New ConditionF
            f.Show()
            f.Button1.PerformClick()
            Assert.Equal("052026050301|3|2 052026050302|3|2",
                         Rows("HTExpectation", "SELECT RACE, CondGrcd, CondWeather FROM ConditionTable ORDER BY RACE"))
        End Using
    End Sub

    <Fact>
    Public Sub CoefficientSliderWritesTheWeight()
        NewWeek()
        Using f As New CoefficientF
            f.Show()
            f.RadioButton3.Checked = True
            f.TrackBar1.Value = 8
            GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.TrackBar1, {EventArgs.Empty})
        End Using
        Assert.Equal("8|5", Rows("HTExpectation", "SELECT CoEf03, CoEf04 FROM CoEfTable WHERE ID = 1"))
    End Sub

    <Fact>
    Public Sub ChoosingARaceInResultMenuOpensItsRunners()
        NewWeek()
        Using f As New RaceMenuForm
            Run(f)
        End Using
        Dim seen As String = Nothing
        Using m As New ResultMenu
            m.Show()
            WhenShown(Of ResultForm)(Sub(r) seen = Rows("HTExpectation", "SELECT HNAME FROM ResultMain ORDER BY HNO"))
            m.ListBox1.SelectedIndex = 1
        End Using
        Assert.Equal("ウマ21 ウマ22 ウマ23", seen)
    End Sub

    ' A kept race (its LastTable and ExpIndex rows in LastTableKeep and ExpIndexKeep) chosen in
    ' MainForm's list opens ResultForm in past mode: odds buttons off, Button4 gives the race result.
    <Fact>
    Public Sub KeptPredictionOpensInPastMode()
        NewWeek()
        Using f As New RaceMenuForm
            Run(f)
        End Using
        Sql("HTExpectation", "INSERT INTO LastTableKeep SELECT * FROM LastTable WHERE RACE='052026050301'",
            "INSERT INTO ExpIndexKeep SELECT * FROM ExpIndex WHERE RACE='052026050301'")
        Dim seen As String = Nothing
        Using m As New MainForm
            m.Show()
            WhenShown(Of ResultForm)(Sub(r) seen = MyExpMethod & " " & r.Button4.Text & " " & r.Button10.Enabled & " " &
                                                   Rows("HTExpectation", "SELECT count(*) FROM ExpIndexMain"))
            DirectCast(MyListBox2, ListBox).SelectedIndex = 0
        End Using
        Assert.Equal("4 レース結果 False 3", seen)
    End Sub

End Class
