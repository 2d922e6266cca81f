Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>Statistics download and unpack; past-prediction inspection as a table and as a graph.
''' Each test adds its own rows to the program's schema; the program makes the database from it.</summary>
Public Class InspectionTests

    ' Two turf and two dirt tickets in month 3 of 2012, and a dirt one that ACD 2 leaves out.
    Private Const Kept As String =
        "INSERT INTO ItemsAnalizeKeep (RACE, BLN, YEAR, Month, DGJ, ACD) VALUES ('R1', 1, 2012, 3, '芝', 0), ('R1', 2, 2012, 3, '芝', 0)," &
        " ('R2', 1, 2012, 3, 'ダ', 0), ('R2', 2, 2012, 3, 'ダ', 0), ('R2', 3, 2012, 3, 'ダ', 2);" &
        "INSERT INTO HitIncomeKeep (RACE, BLN, HitWin, IncomeWin, HitPlace, IncomePlace) VALUES ('R1', 1, 1, 3.5, 1, 1.6), ('R1', 2, 0, 0, 1, 2.4)," &
        " ('R2', 1, 0, 0, 0, 0), ('R2', 2, 0, 0, 1, 1.2), ('R2', 3, 1, 9.9, 1, 3.0);"

    <Fact>
    Public Sub StatisticsFromTheDownloadHostAreUnpackedAndTheirDatesRead()
        Dim served As String = NewHtMdb()
        Sql("HTStatistic", "INSERT INTO ItemsAnalize2 (RACE, YEAR, Month) VALUES ('R1', 2012, 11), ('R2', 2010, 3);")
        StoredLzh(Path.Combine(served, "HTStatistic.lzh"), Path.Combine(served, "HTStatistic.MDB"))

        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim server As New Thread(Sub() Global.DownloadServer.DownloadServer.Serve(listener, served))
        server.IsBackground = True
        server.Start()
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        ' As http_proxy=http://127.0.0.1:PORT does for the program.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Try
            NewHtMdb()
            ' As at the start: no statistics yet, so the form fetches them without asking.
            StaisticDate.statisticDateM()
            Assert.Equal("0", StatisticDateMin)
            InspectionKind = 3
            Using f As New InspectionGraphChoice
                f.Show()
                Assert.Equal("201003", StatisticDateMin)
                Assert.Equal("201211", StatisticDateMax)
                Assert.Equal({"-", "2010", "2011", "2012"}, f.ComboBox1.Items.Cast(Of Object).Select(Function(o) o.ToString()))
            End Using
            Assert.Empty(Directory.GetFiles(MyPath, "*.lzh"))
        Finally
            WebRequest.DefaultWebProxy = proxy
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub PastInspectionTableGivesHitAndReturnRatesPerGroup()
        NewHtMdb("HTInspection", Kept)
        InspectionKind = 2
        Using f As New MultiInspection
            f.Show()
            f.CheckBoxDG.Checked = True
            f.Button2.PerformClick()
            ' Each row: DGJ, tickets, place (hits, income, hit rate, return rate), win (the same).
            Assert.Equal({"芝", "2", "2 4 100.0% 200.0%", "1 4 50.0% 175.0%"}, RowOf(f, "芝"))
            Assert.Equal({"ダ", "2", "1 1 50.0% 60.0%", "0 0 0.0% 0.0%"}, RowOf(f, "ダ"))
        End Using
    End Sub

    <Fact>
    Public Sub PastInspectionGraphCountsTurfAndDirtPerItem()
        NewHtMdb("HTInspection", Kept)
        StatisticDateMin = "0"
        StatisticDateMax = "0"
        InspectionKind = 4
        Using f As New InspectionGraphChoice
            f.Show()
            f.RadioButton1.Checked = True   ' win return rate
            f.RadioButton6.Checked = True   ' by month
            f.Button1.PerformClick()
            Assert.Equal("戻る", f.Button1.Text)
        End Using
        ' The bar is 100 * Income / DNum percent.
        Assert.Equal("3|ダ|2|0|0 3|芝|2|1|175",
                     Rows("HTInspection", "SELECT SelectedItem, DGJ, DNum, Hit, 100 * Income / DNum FROM StatisticBase2 WHERE DNum > 0 ORDER BY SelectedItem, DGJ"))
    End Sub

    ''' <summary>The texts, spaces squeezed, of the result row whose first cell is the given DGJ.</summary>
    Private Shared Function RowOf(ByVal f As MultiInspection, ByVal dgj As String) As String()
        For row As Integer = 1 To 9
            Dim r As Integer = row
            Dim cells() As String = Enumerable.Range(1, 4).Select(
                Function(c) f.Panel2.Controls("MyLabelVlaue" & r & c)).Where(Function(l) l IsNot Nothing).Select(
                Function(l) String.Join(" ", l.Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))).ToArray()
            If cells.Length = 4 AndAlso cells(0) = dgj Then Return cells
        Next
        Return Nothing
    End Function

End Class
