''' <summary>The database jobs, through the program's own modules, on a temporary HtMdb. The program
''' makes each database from its schema file: the test's own tables and rows, or the program's.</summary>
Public Class DatabaseTests

    ' A fresh HtMdb whose HTExpectation.MDB is made from the test's own tables and rows.
    Private Shared Sub NewOwnDb(ByVal sql As String)
        File.WriteAllText(Path.Combine(NewHtMdb(), "HTExpectation.sql"), sql)
    End Sub

    <Fact>
    Public Sub ClearingATableKeepsTheRowsWhoseKeyIsNull()
        NewOwnDb("CREATE TABLE SelectRace (Race TEXT, BLN INTEGER, HNO INTEGER);" &
                 "INSERT INTO SelectRace VALUES ('052024010101', 11, 1), (NULL, 12, 2), ('052024010101', 13, 3);")
        CommonInitializeM("SelectRace")
        Assert.Equal("12", Rows("HTExpectation", "SELECT BLN FROM SelectRace"))
    End Sub

    <Fact>
    Public Sub DataCountCountsTheKeysThatAreNotNull()
        NewOwnDb("CREATE TABLE MailRaceList (Race TEXT);" &
                 "INSERT INTO MailRaceList VALUES ('052024010101'), (NULL), ('052024010102');")
        Assert.Equal(2, DataCount("\HTExpectation.MDB", "MailRaceList", "Race"))
    End Sub

    ' Going factor of horse 11: slope 0.001 is flat enough to keep, so (0.001*3+1)/(0.001*2+1) = 1.000998.
    ' Horse 12 has no going data and gets the neutral 1 for every factor.
    <Fact>
    Public Sub GoingFactorAndTheFactorListComeOutAsWorkedByHand()
        NewOwnDb("CREATE TABLE SelectRace (Race TEXT, BLN INTEGER, HNO INTEGER);" &
                 "CREATE TABLE ConditionTable (RACE TEXT, CondGrcd INTEGER);" &
                 "CREATE TABLE AptitudeGroundCLST (RACE TEXT, BLN INTEGER, AvgGRCD REAL, Ｙ切片 REAL, 傾き REAL);" &
                 "CREATE TABLE ExpAblCal06B1 (Race TEXT, BLN INTEGER, CondGrcd INTEGER, AvgGRCD REAL, Ｙ切片 REAL, 傾き REAL);" &
                 "CREATE TABLE ExpAblCal06BB1 (RACE TEXT, BLN INTEGER, GrcdAbl REAL);" &
                 "CREATE TABLE ExpAblCal06BB2 (RACE TEXT, BLN INTEGER, WeatherAbl REAL);" &
                 "CREATE TABLE ExpAblCal06BB3 (RACE TEXT, BLN INTEGER, HnoAbl REAL);" &
                 "CREATE TABLE ExpAblCalLST2 (Race TEXT, BLN INTEGER, GrcdAbl REAL, WeatherAbl REAL, HnoAbl REAL);" &
                 "INSERT INTO SelectRace VALUES ('R1', 11, 1), ('R1', 12, 2);" &
                 "INSERT INTO ConditionTable VALUES ('R1', 3);" &
                 "INSERT INTO AptitudeGroundCLST VALUES ('R1', 11, 2, 1, 0.001);")
        GrcdCalM()
        TotalCalM()
        Assert.Equal("R1|11|1.001|1|1 R1|12|1|1|1",
                     Rows("HTExpectation", "SELECT Race, BLN, round(GrcdAbl, 5), WeatherAbl, HnoAbl FROM ExpAblCalLST2 ORDER BY BLN"))
    End Sub

    ' Horse 12 (number 1) has no base-ability row and is scratched: defaults, CancelFlg 1, and
    ' BaseAbl2Lst 1 for its missing FinalAbl1. Horse 11 keeps its values and 2*3 = 6.
    <Fact>
    Public Sub BaseAbilityListTakesDefaultsForMissingRowsInHorseNumberOrder()
        NewOwnDb("CREATE TABLE SelectRace (Race TEXT, BLN INTEGER, HNO INTEGER);" &
                 "CREATE TABLE ExpBaseAbl01 (RACE TEXT, BLN INTEGER, RunChar2 INTEGER, DataNum INTEGER, AvgOrderRate REAL, StOrderRate REAL, StAbl REAL, VarAbl REAL, AvgL3FAbl REAL, StL3FAbl REAL, VarL3FAbl REAL);" &
                 "CREATE TABLE JVDTorikeshi (RACE TEXT, HNO INTEGER, Flg INTEGER);" &
                 "CREATE TABLE ExpFinalAbl (Race TEXT, BLN INTEGER, BaseAbl REAL, FinalAbl1 REAL, FinalAbl2 REAL);" &
                 "CREATE TABLE ExpBaseAblLSTB (Race TEXT, BLN INTEGER, HNO INTEGER, DataNumLst INTEGER, AvgOrderRateLst REAL, StOrderRateLst REAL, StAblLst REAL, VarAblLst REAL, AvgL3FAblLst REAL, StL3FAblLst REAL, VarL3FAblLst REAL, RunChar2 INTEGER, CancelFlg INTEGER);" &
                 "CREATE TABLE ExpBaseAblLSTB2 (Race TEXT, BLN INTEGER, HNO INTEGER, BaseAbl1Lst REAL, BaseAbl2Lst REAL);" &
                 "CREATE TABLE ExpBaseAblLST (Race TEXT, BLN INTEGER, HNO INTEGER, DataNumLst INTEGER, AvgOrderRateLst REAL, StOrderRateLst REAL, StAblLst REAL, VarAblLst REAL, AvgL3FAblLst REAL, StL3FAblLst REAL, VarL3FAblLst REAL, RunChar2 INTEGER, CancelFlg INTEGER, BaseAbl1Lst REAL, BaseAbl2Lst REAL);" &
                 "INSERT INTO SelectRace VALUES ('R1', 11, 2), ('R1', 12, 1);" &
                 "INSERT INTO ExpBaseAbl01 VALUES ('R1', 11, 3, 4, 0.5, 0.2, 0.1, 0.01, 0.9, 0.3, 0.09);" &
                 "INSERT INTO JVDTorikeshi VALUES ('R1', 1, 1);" &
                 "INSERT INTO ExpFinalAbl VALUES ('R1', 11, 50, 2, 3), ('R1', 12, 40, NULL, 3);")
        ExpBaseAblLSTM()
        Assert.Equal("12|1|0|1|0.013|0|0|1|40|1 11|2|4|0.5|0.2|0.01|3|0|50|6",
                     Rows("HTExpectation", "SELECT BLN, HNO, DataNumLst, AvgOrderRateLst, StOrderRateLst, VarAblLst, RunChar2, CancelFlg, BaseAbl1Lst, BaseAbl2Lst FROM ExpBaseAblLST"))
    End Sub

    ' PastResultDelete's Button2 scans each kept table and deletes the chosen race's rows (the
    ' race ID taken back out of its list line), leaving the others; the list is drawn again. Each
    ' table holds a row: on an empty one MoveFirst fails and the Catch shows a message box.
    <Fact>
    Public Sub ScanAndDeleteRemovesExactlyTheMatchingRows()
        NewHtMdb()
        Sql("HTExpectation", "INSERT INTO LastTableKeep (RACE, YEAR, Month, Day, TRNAJ, RaceNo, DGJ, KYORI, TOUSUU, NoDatFlg, HNO) VALUES " &
            "('052026050301',2026,3,1,'東京',1,'芝',1600,2,0,1), ('052026050302',2026,3,1,'東京',2,'芝',1600,1,0,1)," &
            "('052026050301',2026,3,1,'東京',1,'芝',1600,2,0,2), ('052026050303',2026,3,1,'東京',3,'芝',1600,1,0,1)",
            "INSERT INTO ExpIndexKeep (RACE, HNO) VALUES ('052026050301', 1), ('052026050302', 1)")
        Sql("HTInspection", Array.ConvertAll({"JVDSeiRa", "JVDSeiSe", "JVDSeiHr", "ItemsAnalizeKeep", "HitIncomeKeep"},
                                             Function(t) "INSERT INTO " & t & " (RACE) VALUES ('052026050302'), ('052026050301')"))
        MyListBox2 = New ListBox
        Using f As New PastResultDelete
            f.Show()
            f.ListBox1.SelectedIndex = 0
            f.Button2.PerformClick()
            Assert.Equal(2, f.ListBox1.Items.Count)
        End Using
        Assert.Equal("052026050302|1 052026050303|1", Rows("HTExpectation", "SELECT RACE, HNO FROM LastTableKeep"))
        Assert.Equal("052026050302", Rows("HTExpectation", "SELECT RACE FROM ExpIndexKeep"))
        Assert.Equal("052026050302 052026050302 052026050302 052026050302 052026050302",
                     Rows("HTInspection", "SELECT RACE FROM JVDSeiRa UNION ALL SELECT RACE FROM JVDSeiSe UNION ALL SELECT RACE FROM JVDSeiHr " &
                          "UNION ALL SELECT RACE FROM ItemsAnalizeKeep UNION ALL SELECT RACE FROM HitIncomeKeep"))
    End Sub

End Class
