Imports System.Collections.Generic
Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>The database jobs, through the program's own modules, on a temporary HtMdb. Each test
''' writes its tables and rows as HTExpectation.sql; the program makes the database from it.</summary>
Public Class DatabaseTests

    Private Sub NewHtMdb(ByVal schema As String)
        MyPath = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "HtMdb")
        Directory.CreateDirectory(MyPath)
        File.WriteAllText(Path.Combine(MyPath, "HTExpectation.sql"), schema)
    End Sub

    ' The rows of a query on the database the program made, as "a|b|c" lines.
    Private Function Rows(ByVal sql As String) As String
        Dim lines As New List(Of String)
        Using cn As New SqliteConnection("Data Source=" & Path.Combine(MyPath, "HTExpectation.MDB"))
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn), r As SqliteDataReader = cmd.ExecuteReader()
                While r.Read()
                    Dim cols As New List(Of String)
                    For i As Integer = 0 To r.FieldCount - 1
                        cols.Add(If(r.IsDBNull(i), "Null", CStr(r.GetValue(i))))
                    Next
                    lines.Add(String.Join("|", cols))
                End While
            End Using
        End Using
        Return String.Join(" ", lines)
    End Function

    <Fact>
    Public Sub ClearingATableKeepsTheRowsWhoseKeyIsNull()
        NewHtMdb("CREATE TABLE SelectRace (Race TEXT, BLN INTEGER, HNO INTEGER);" &
                 "INSERT INTO SelectRace VALUES ('052024010101', 11, 1), (NULL, 12, 2), ('052024010101', 13, 3);")
        CommonInitializeM("SelectRace")
        Assert.Equal("12", Rows("SELECT BLN FROM SelectRace"))
    End Sub

    <Fact>
    Public Sub DataCountCountsTheKeysThatAreNotNull()
        NewHtMdb("CREATE TABLE MailRaceList (Race TEXT);" &
                 "INSERT INTO MailRaceList VALUES ('052024010101'), (NULL), ('052024010102');")
        Assert.Equal(2, DataCount("\HTExpectation.MDB", "MailRaceList", "Race"))
    End Sub

    ' Going factor of horse 11: slope 0.001 is flat enough to keep, so (0.001*3+1)/(0.001*2+1) = 1.000998.
    ' Horse 12 has no going data and gets the neutral 1 for every factor.
    <Fact>
    Public Sub GoingFactorAndTheFactorListComeOutAsWorkedByHand()
        NewHtMdb("CREATE TABLE SelectRace (Race TEXT, BLN INTEGER, HNO INTEGER);" &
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
                     Rows("SELECT Race, BLN, round(GrcdAbl, 5), WeatherAbl, HnoAbl FROM ExpAblCalLST2 ORDER BY BLN"))
    End Sub

    ' Horse 12 (number 1) has no base-ability row and is scratched: defaults, CancelFlg 1, and
    ' BaseAbl2Lst 1 for its missing FinalAbl1. Horse 11 keeps its values and 2*3 = 6.
    <Fact>
    Public Sub BaseAbilityListTakesDefaultsForMissingRowsInHorseNumberOrder()
        NewHtMdb("CREATE TABLE SelectRace (Race TEXT, BLN INTEGER, HNO INTEGER);" &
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
                     Rows("SELECT BLN, HNO, DataNumLst, AvgOrderRateLst, StOrderRateLst, VarAblLst, RunChar2, CancelFlg, BaseAbl1Lst, BaseAbl2Lst FROM ExpBaseAblLST"))
    End Sub

    ' ResultMenu's make-table: drop the old ResultMain, then SELECT ... INTO it for one race,
    ' through the program's own OleDb classes, called as the code calls them.
    <Fact>
    Public Sub DropThenSelectIntoMakesTheTableAgain()
        NewHtMdb("CREATE TABLE LastTable (RACE TEXT, HNO INTEGER, HNAME TEXT);" &
                 "CREATE TABLE ResultMain (RACE TEXT, HNO INTEGER, HNAME TEXT);" &
                 "INSERT INTO ResultMain VALUES ('OLD', 1, 'old');" &
                 "INSERT INTO LastTable VALUES ('R1', 2, 'b'), ('R2', 1, 'x'), ('R1', 1, 'a');")
        Dim program As Assembly = GetType(Module2).Assembly
        Dim cn As Object = Activator.CreateInstance(program.GetType("System.Data.OleDb.OleDbConnection"),
                                                    "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
        cn.Open()
        Dim cmd As Object = cn.CreateCommand()
        cmd.CommandText = "DROP TABLE ResultMain"
        cmd.ExecuteNonQuery()
        cmd = cn.CreateCommand()
        cmd.CommandText = "SELECT LastTable.* INTO ResultMain FROM LastTable WHERE (((LastTable.RACE)=?)) ORDER BY LastTable.HNO;"
        cmd.Parameters.AddWithValue("@RACE", "R1")
        cmd.ExecuteNonQuery()
        ' Dropping a table that is not there fails, as in Jet: the code's On Error relies on it.
        cmd.CommandText = "DROP TABLE NoSuchTable"
        Dim failure As Exception = Assert.ThrowsAny(Of Exception)(Sub() cmd.ExecuteNonQuery())
        Assert.Equal("System.Data.OleDb.OleDbException", failure.GetType().FullName)
        cn.Close()
        Assert.Equal("R1|1|a R1|2|b", Rows("SELECT * FROM ResultMain"))
    End Sub

    ' CoefficientF writes one weight into CoEfTable's row ID = 1 in place.
    <Fact>
    Public Sub CoefficientWriteChangesOnlyThatWeightOfRowOne()
        NewHtMdb("CREATE TABLE CoEfTable (ID INTEGER, CoEf01 INTEGER, CoEf03 INTEGER);" &
                 "INSERT INTO CoEfTable VALUES (2, 5, 5), (1, 5, 5);")
        Using f As New CoefficientF
            GetType(CoefficientF).GetMethod("CoefficientWriteM", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {"RadioButton3", 8})
        End Using
        Assert.Equal("2|5|5 1|5|8", Rows("SELECT * FROM CoEfTable"))
    End Sub

    ' PastResultDelete's scan: delete the current row where RACE matches, MoveNext on. On an empty
    ' table MoveFirst fails, which ends that procedure.
    <Fact>
    Public Sub ScanAndDeleteRemovesExactlyTheMatchingRows()
        NewHtMdb("CREATE TABLE LastTableKeep (RACE TEXT, HNO INTEGER); CREATE TABLE ExpIndexKeep (RACE TEXT);" &
                 "INSERT INTO LastTableKeep VALUES ('A', 1), ('B', 1), ('A', 2), ('C', 1);")
        Dim ExpMaster As New ADODB.Connection
        Dim rse As New ADODB.Recordset
        ExpMaster.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB"
        ExpMaster.Open()
        rse.LockType = ADODB.LockTypeEnum.adLockOptimistic
        rse.Open("Select * From LastTableKeep", ExpMaster)
        rse.MoveFirst()
        Do Until rse.EOF
            If CStr(rse.Fields("race").Value) = "A" Then rse.Delete(ADODB.AffectEnum.adAffectCurrent)
            rse.MoveNext()
        Loop
        rse.Close()
        rse.Open("Select * From ExpIndexKeep", ExpMaster)
        Assert.ThrowsAny(Of Exception)(Sub() rse.MoveFirst())
        rse.Close()
        ExpMaster.Close()
        Assert.Equal("B|1 C|1", Rows("SELECT * FROM LastTableKeep"))
    End Sub

End Class
