Imports System.Drawing

''' <summary>
''' The odds screens of one race (ResultForm's odds buttons, MyOddsKind 1-6) and the colour grids their
''' Button2 opens. Race 11 at venue 06 on 2026-12-13, 9 runners (brackets 1-7 one horse each, 8 and 9
''' in bracket 8). ResultMain gives horses 1-4 win chances of 40, 30, 20 and 10 %, the others 0; the
''' 0B30 records (O1-O6) give the odds. Each hit rate below is worked out by hand from those chances.
''' </summary>
Public Class OddsTests

    Private Const Race As String = "062026050411"

    <Fact>
    Public Sub WinPlaceScreenShowsPlaceHitRateAndItsGridTheWinOdds()
        OpenRace(1, True)
        Using f As New ProbExpWin
            f.Show()
            ' Horse 1 in the top three: .4 + 2nd .4(.3/.7+.2/.8+.1/.9) = .3159 + 3rd .2063 (six
            ' orders of 2-4 before it) = 92.2 %; at place odds 1.1 that returns 1.01.
            Dim row As String = RowOf(f.ListBox2, "   1 ")
            Assert.Contains("92.2%", row)
            Assert.Contains("1.01", row)
            f.Button2.PerformClick()
            Using g As OddsForm = GridOf(Of OddsForm)()
                Assert.Equal(Color.Green, CellOf(g, "2.5").BackColor)
                Assert.Equal(Color.Green, CellOf(g, "1.1-1.5").BackColor)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub QuinellaScreenShowsHitRateAndExpectationAndItsGridTheOdds()
        OpenRace(2, True)
        Using f As New ProbExpQu
            f.Show()
            ' 1-2 first and second in either order: .4*.3/.6 + .3*.4/.7 = 37.14 %; at 3.0: 1.11.
            Dim row As String = RowOf(f.ListBox1, "  01-02")
            Assert.Contains("37.14%", row)
            Assert.Contains("1.11", row)
            f.Button2.PerformClick()
            Using g As OddsFormQu = GridOf(Of OddsFormQu)()
                Assert.Equal(Color.Green, CellOf(g, "3.0").BackColor)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub WideScreenShowsHitRateAndExpectationAndItsGridTheOddsRange()
        OpenRace(3, True)
        Using f As New ProbExpWd
            f.Show()
            ' 1 and 2 both in the top three: 1-2 .2000, 2-1 .1714, 1-x-2 .1400, 2-x-1 .0971,
            ' x-1-2 .1017, x-2-1 .0822 = 79.25 %; at the lower odds 1.2: 0.95.
            Dim row As String = RowOf(f.ListBox1, "  01-02")
            Assert.Contains("79.25%", row)
            Assert.Contains("0.95", row)
            f.Button2.PerformClick()
            Using g As OddsFormWd = GridOf(Of OddsFormWd)()
                Assert.Equal(Color.Green, CellOf(g, "1.2-1.8").BackColor)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ExactaScreenShowsHitRateAndExpectationAndItsGridTheOdds()
        OpenRace(4, True)
        Using f As New ProbExpQw
            f.Show()
            ' 1 first, 2 second: .4 * .3/.6 = 20.00 %; at 5.5: 1.10.
            Dim row As String = RowOf(f.ListBox1, "  01-02")
            Assert.Contains("20.00%", row)
            Assert.Contains("1.10", row)
            f.Button2.PerformClick()
            Using g As OddsFormQW = GridOf(Of OddsFormQW)()
                Assert.Equal(Color.Green, CellOf(g, "5.5").BackColor)
                Assert.True(Inked(CellOf(g, "01-02")) And Inked(CellOf(g, "5.5")))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TrioScreenShowsHitRateAndExpectationAndItsGridTheOdds()
        OpenRace(5, True)
        Using f As New ProbExp3Q
            f.Show()
            f.Button3.PerformClick()
            ' 1, 2 and 3 in the top three in any of six orders: .1333+.1000+.1143+.0686+.0750+.0600
            ' = 55.12 %; at 4.5: 2.48.
            Dim row As String = RowOf(f.ListBox1, "    1- 2- 3")
            Assert.Contains("55.12%", row)
            Assert.Contains("2.48", row)
            f.Button2.PerformClick()
            Using g As OddsForm3Q = GridOf(Of OddsForm3Q)()
                g.Button2.PerformClick()
                Assert.Equal(Color.Green, CellOf(g, "4.5").BackColor)
                ' Pressed again when the race's odds are gone, it says so and does not draw them anew.
                Records("0B30")
                g.Button2.PerformClick()
                Assert.Equal("３連複のオッズデータがありません！", g.Label16.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TrifectaScreenShowsHitRateAndExpectationAndItsGridTheOdds()
        OpenRace(6, True)
        Using f As New ProbExp3QW
            f.Show()
            f.Button3.PerformClick()
            ' 1 first, 2 second, 3 third: .4 * .3/.6 * .2/(1-.4-.3) = 13.333 %; at 60.0: 8.00.
            Dim row As String = RowOf(f.ListBox1, "    1- 2- 3")
            Assert.Contains("13.333%", row)
            Assert.Contains("8.00", row)
            f.Button2.PerformClick()
            Using g As OddsForm3QW = GridOf(Of OddsForm3QW)()
                g.Button2.PerformClick()
                Assert.Equal(Color.YellowGreen, CellOf(g, "60.0").BackColor)
                Assert.True(Inked(CellOf(g, " 2- 3")) And Inked(CellOf(g, "60.0")))
                Records("0B30")
                g.Button2.PerformClick()
                Assert.Equal("３連単のオッズデータがありません！", g.Label16.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ScreenWithoutOddsForTheRaceShowsItsMessage()
        OpenRace(2, False)
        Using f As New ProbExpQu
            f.Show()
            Assert.Equal("該当するオッズデータがありません", f.Label4.Text)
            Assert.Equal(0, f.ListBox1.Items.Count)
        End Using
        ' ProbExpWd shows it beside its buttons, not under its note.
        OpenRace(3, False)
        Using f As New ProbExpWd
            f.Show()
            Assert.Equal("該当するオッズデータがありません", f.Label4.Text)
            Assert.False(f.Label4.Bounds.IntersectsWith(f.Label2.Bounds))
        End Using
    End Sub

    ''' <summary>
    ''' A fresh HtMdb and JVLINK_DIR holding the race (and its 0B30 records when withOdds), and the
    ''' race chosen as ResultForm chooses it, with MyOddsKind set as its odds button sets it.
    ''' </summary>
    Private Shared Sub OpenRace(ByVal kind As Integer, ByVal withOdds As Boolean)
        ' The race's rows go in with the schema the program makes HTExpectation.MDB from.
        Dim rows As New System.Text.StringBuilder
        Dim win() As Integer = {0, 40, 30, 20, 10, 0, 0, 0, 0, 0}
        For h As Integer = 1 To 9
            rows.AppendFormat("INSERT INTO ResultMain (RACE, YEAR, Month, Day, TRNA, TRNAJ, RaceNo, HONDAI, DGJ, TOUSUU, BNO, HNO, Probability, Expectation) " &
                              "VALUES ('{0}', 2026, 12, 13, 6, '阪神', 11, 'テストS', '芝', 9, {1}, {2}, {3}, {4});", Race, Math.Min(h, 8), h, win(h), win(h) / 10)
            rows.AppendFormat("INSERT INTO ExpIndexMain (RACE, BNO, HNO, ExpIndex, ExpIndexWin) VALUES ('{0}', {1}, {2}, 100, 100);", Race, Math.Min(h, 8), h)
        Next
        NewHtMdb("HTExpectation", rows.ToString())
        If withOdds Then Records("0B30", OddsRecords())
        NowRace = Race : NowYear = 2026 : NowMonth = 12 : NowDay = 13 : NowTrna = 6 : NowTrnaJ = "阪神"
        NowRaceNo = 11 : NowHnum = 9 : NowDGJ = "芝" : NowHonDai = "テストS"
        MyOddsKind = kind
        MyWindowWidth = 1280 : MyWindowHeight = 1024
    End Sub

    ''' <summary>
    ''' The race's O1-O6 records at full length, fields at the positions the parsers read (slot n of
    ''' each kind runs over every combination up to 18 horses). Tested odds: win 1 2.5, place 1
    ''' 1.1-1.5, quinella 1-2 3.0, wide 1-2 1.2-1.8, exacta 1-2 5.5, trio 1-2-3 4.5, trifecta 1-2-3 60.0;
    ''' every other combination of the 9 runners costs more than 10.0.
    ''' </summary>
    Private Shared Function OddsRecords() As String()
        Dim o1 As Char() = Record("O1", 960)
        For h As Integer = 1 To 9
            Put(o1, 8 * h + 36, Format(h, "00") & Format(If(h = 1, 25, 100 * h), "0000"))
            Put(o1, 12 * h + 256, Format(h, "00") & Format(If(h = 1, 11, 30 * h), "0000") & Format(If(h = 1, 15, 50 * h), "0000"))
        Next
        Dim n As Integer = 0
        For b1 As Integer = 1 To 8
            For b2 As Integer = b1 To 8
                n += 1
                Put(o1, 9 * n + 595, b1 & b2 & If(b1 = b2 And b1 < 8, "-----", Format(100 * b1 + 10 * b2, "00000")))
            Next
        Next
        Dim o2 As Char() = Record("O2", 2040), o3 As Char() = Record("O3", 2652)
        Dim o4 As Char() = Record("O4", 4029), o5 As Char() = Record("O5", 12291), o6 As Char() = Record("O6", 83283)
        Dim n2, n4, n5, n6 As Integer
        For i As Integer = 1 To 18
            For j As Integer = 1 To 18
                If i < j Then
                    n2 += 1
                    If j <= 9 Then
                        Put(o2, 13 * n2 + 28, Format(i, "00") & Format(j, "00") & Format(If(i = 1 And j = 2, 30, 100 * i + 10 * j), "000000"))
                        Put(o3, 17 * n2 + 24, Format(i, "00") & Format(j, "00") & Format(If(i = 1 And j = 2, 12, 100 * i), "00000") & Format(If(i = 1 And j = 2, 18, 200 * i), "00000"))
                    End If
                End If
                If i <> j Then
                    n4 += 1
                    If i <= 9 And j <= 9 Then Put(o4, 13 * n4 + 28, Format(i, "00") & Format(j, "00") & Format(If(i = 1 And j = 2, 55, 100 * i + 10 * j), "000000"))
                End If
                For k As Integer = 1 To 18
                    If i < j And j < k Then
                        n5 += 1
                        If k <= 9 Then Put(o5, 15 * n5 + 26, Format(i, "00") & Format(j, "00") & Format(k, "00") & Format(If(k = 3, 45, 100 * i + 10 * j + k), "000000"))
                    End If
                    If i <> j And i <> k And j <> k Then
                        n6 += 1
                        If i <= 9 And j <= 9 And k <= 9 Then Put(o6, 17 * n6 + 24, Format(i, "00") & Format(j, "00") & Format(k, "00") & Format(If(i = 1 And j = 2 And k = 3, 600, 1000 * i + 100 * j + k), "0000000"))
                    End If
                Next
            Next
        Next
        Return {New String(o1), New String(o2), New String(o3), New String(o4), New String(o5), New String(o6)}
    End Function

    ''' <summary>A record of the race with its common header and the 9 registered runners.</summary>
    Private Shared Function Record(ByVal kind As String, ByVal length As Integer) As Char()
        Dim r As Char() = Space(length).ToCharArray()
        Put(r, 1, kind & "1" & "20261213" & "2026" & "1213" & "06" & "05" & "04" & "11" & "12131050" & "09")
        Return r
    End Function

    Private Shared Sub Put(ByVal r As Char(), ByVal pos As Integer, ByVal text As String)
        text.CopyTo(0, r, pos - 1, text.Length)
    End Sub

    ''' <summary>
    ''' Whether the label draws its text (its paint, without the background, leaves a pixel): a line
    ''' that does not fit inside its border is not drawn at all under Mono, and the cell shows only
    ''' its colour.
    ''' </summary>
    Private Shared Function Inked(ByVal cell As Label) As Boolean
        Using bmp As New Bitmap(cell.ClientSize.Width, cell.ClientSize.Height), g As Graphics = Graphics.FromImage(bmp)
            Dim onPaint = GetType(Label).GetMethod("OnPaint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            onPaint.Invoke(cell, New Object() {New PaintEventArgs(g, cell.ClientRectangle)})
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 0 To bmp.Height - 1
                    If bmp.GetPixel(x, y).A > 0 Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    Private Shared Function RowOf(ByVal list As ListBox, ByVal start As String) As String
        For Each item As Object In list.Items
            If CStr(item).StartsWith(start) Then Return CStr(item)
        Next
        Return "(no row " & start & ")"
    End Function

    Private Shared Function GridOf(Of T As Form)() As T
        For Each f As Form In Application.OpenForms
            If TypeOf f Is T Then Return DirectCast(f, T)
        Next
        Return Nothing
    End Function

    ''' <summary>The label showing text, anywhere on the grid (some grids draw on a panel).</summary>
    Private Shared Function CellOf(ByVal parent As Control, ByVal text As String) As Label
        For Each c As Control In parent.Controls
            If TypeOf c Is Label AndAlso c.Text = text Then Return DirectCast(c, Label)
            Dim inner As Label = CellOf(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

End Class
