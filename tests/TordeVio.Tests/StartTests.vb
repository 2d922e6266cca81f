''' <summary>The start job: the data folder found from the working folder, and MainForm's status label.</summary>
Public Class StartTests

    <Fact>
    Public Sub MPathGivesTheHtMdbOfTheFolderItIsStartedIn()
        Dim keep As String = Directory.GetCurrentDirectory()
        Dim parent As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim dir As String = Path.Combine(parent, "TordeVio")
        Directory.CreateDirectory(dir)
        Try
            Directory.SetCurrentDirectory(dir)
            mPath()
            Assert.Equal(parent & "\TordeVio\HtMdb", MyPath)
        Finally
            Directory.SetCurrentDirectory(keep)
        End Try
    End Sub

    <Fact>
    Public Sub MainFormLoadMakesItsLabelTheStatusText()
        ' Load fills the kept-predictions list and opens ResultMenu, which read these two tables, and
        ' reads the date range of the statistics kept in HTStatistic.MDB.
        MyPath = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "HtMdb")
        Directory.CreateDirectory(MyPath)
        File.WriteAllText(Path.Combine(MyPath, "HTExpectation.sql"),
                          "CREATE TABLE ResultTable (RaNo TEXT, YEAR INTEGER, Month INTEGER, Day INTEGER, TRNAJ TEXT, RaceNo INTEGER);" &
                          "CREATE TABLE LastTableKeep (RACE TEXT, YEAR INTEGER, Month INTEGER, Day INTEGER, TRNAJ TEXT, RaceNo INTEGER, DGJ TEXT, KYORI INTEGER, TOUSUU INTEGER, NoDatFlg INTEGER);")
        File.WriteAllText(Path.Combine(MyPath, "HTStatistic.sql"),
                          "CREATE TABLE ItemsAnalize2 (RACE TEXT, YEAR INTEGER, Month INTEGER); INSERT INTO ItemsAnalize2 VALUES ('R1', 2010, 3);")
        Using f As New MainForm
            f.Show()
            Assert.Equal("Ready!", MyExplainText.Text)
            Assert.Same(f.Controls("Label1"), MyExplainText)
            Assert.True(MyWindowWidth > 0)
            Assert.Equal("201003", StatisticDateMin)
        End Using
    End Sub

End Class
