Imports System.Collections.Generic
Imports System.Text
Imports Mono.Data.Sqlite

''' <summary>
''' Racing data: records written to a JVLINK_DIR folder, served by the racing-data control and read by
''' JVDImport into HTExpectation.MDB, as the weight, scratch and odds imports call it, on a fresh HtMdb
''' with the program's schemas.
''' </summary>
Public Class RacingDataTests
    Implements IDisposable

    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly Dir As String = Path.GetDirectoryName(NewHtMdb())

    Public Sub New()
        NowYear = 2026 : NowMonth = 12 : NowDay = 15 : NowTrna = 5 : NowRaceNo = 11
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SqliteConnection.ClearAllPools()
        Try
            Directory.Delete(Dir, True)
        Catch
        End Try
    End Sub

    <Fact>
    Public Sub WeightRecordsFillHorseWeightForTheCurrentRaceOnly()
        ' Slot 1's name holds a character Mono's code page 932 reads as one byte; slot 2 must still
        ' be read at its own bytes.
        Dim slots As New List(Of Byte)
        slots.AddRange(Fld(45, "01", Fld(36, New Byte() {&HED, &H40}, "ホース"), "480+004"))
        slots.AddRange(Fld(45, "02", Fld(36, "ウマ"), "502-002"))
        For i As Integer = 3 To 18
            slots.AddRange(Fld(45, "00"))
        Next
        Records("0B11",
            Fld(845, Head("WH", "1", "20261215", "05", "11"), "12151030", slots.ToArray()),
            Fld(845, Head("WH", "1", "20261215", "05", "12"), "12151030", slots.ToArray()))

        Dim noData As Boolean
        JVDAccess.JVDImport(New AxJVDTLabLib.AxJVLink, 2000, "0B11", "20261215", 0, noData, 1, 19)

        Assert.False(noData)
        Assert.Equal("052026050811|1|480|+|004 052026050811|2|502|-|002",
                     Rows("HTExpectation", "SELECT RACE, HNo, HWeight, PM, WeightDif FROM JVDHorseWeight ORDER BY HNo"))
    End Sub

    <Fact>
    Public Sub ScratchRecordsFillTorikeshi()
        Records("0B14",
            Fld(40, Head("WE", "1", "20261215", "05", "12").Substring(0, 25), "121509001121"),
            Fld(76, Head("AV", "1", "20261215", "05", "11"), "12150930", "07", Fld(36, "ウマ"), "001"),
            Fld(76, Head("AV", "2", "20261215", "05", "11"), "12150931", "12", Fld(36, "ホース"), "002"))

        Dim noData As Boolean
        JVDAccess.JVDImport(New AxJVDTLabLib.AxJVLink, 1000, "0B14", "20261215", 0, noData, 1, 10)

        Assert.Equal("052026050811|7|1 052026050811|12|2",
                     Rows("HTExpectation", "SELECT RACE, HNO, Flg FROM JVDTorikeshi"))
    End Sub

    <Fact>
    Public Sub WinOddsRecordsFillTheWinOddsTables()
        ' The chosen race's runners go in with the schema, from which the program makes the database.
        File.AppendAllText(Path.Combine(MyPath, "HTExpectation.sql"),
            vbLf & "INSERT INTO SelectRace (Race, BLN, HNO) VALUES ('052026050811', 11, 1), ('052026050811', 12, 2), ('052026050811', 13, 3);")
        ' Runner 3 has no odds ("----"); the win slots are 8 bytes from byte 44.
        Records("0B30",
            Fld(960, Head("O1", "1", "20261215", "05", "11"), "12151030", "03037777",
                "01003502", "02012003", "03----00"))

        Dim noData As Boolean
        JVDAccess.JVDImport(New AxJVDTLabLib.AxJVLink, 20000, "0B30", "202612150511", 0, noData, 1, 18)

        Assert.Equal("052026050811|1|01|35 052026050811|2|02|120",
                     Rows("HTExpectation", "SELECT RACE, HnoOdds, TicketWin, OddsWin FROM OddsWinB"))
        Assert.Equal("052026050811|1|1|35 052026050811|2|2|120 052026050811|3|3|0",
                     Rows("HTExpectation", "SELECT RACE, HnoOdds, TicketWin, OddsWin FROM OddsWin ORDER BY HnoOdds"))
    End Sub

    <Fact>
    Public Sub OpenWithNoMatchingRecordSetsNoDataFlg()
        Records("0B30",
            Fld(960, Head("O1", "1", "20261215", "05", "11"), "12151030", "03037777", "01003502"))

        Dim noData As Boolean = False
        JVDAccess.JVDImport(New AxJVDTLabLib.AxJVLink, 20000, "0B30", "202612150512", 0, noData, 1, 18)

        Assert.True(noData)
    End Sub

    ''' <summary>The common header: kind, data kubun, date made, year and MMDD, venue, kaiji, nichiji, race.</summary>
    Private Shared Function Head(ByVal kind As String, ByVal kubun As String, ByVal ymd As String, ByVal venue As String, ByVal race As String) As String
        Return kind & kubun & "20261214" & ymd & venue & "0508" & race
    End Function

    ''' <summary>The Shift-JIS bytes of the parts (text or bytes), padded with spaces to width bytes.</summary>
    Private Shared Function Fld(ByVal width As Integer, ByVal ParamArray parts As Object()) As Byte()
        Dim b As New List(Of Byte)
        For Each p As Object In parts
            If TypeOf p Is Byte() Then b.AddRange(DirectCast(p, Byte())) Else b.AddRange(Sjis.GetBytes(CStr(p)))
        Next
        Do While b.Count < width
            b.Add(32)
        Loop
        Return b.ToArray()
    End Function

End Class
