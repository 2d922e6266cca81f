''' <summary>
''' Pulls records through a JV-Link control and stores them through OleDb in two Access databases
''' under MyPath. JVDImport initialises and opens the link, then calls JVRead over and over, handing
''' each buffer and return code to DataServeM, which ends the loop by setting ExitDoFlg. DataServeM
''' picks a writer from DataKind and the record's two-letter spec: SE, RA and HR go to MkJVDSeiSeM,
''' MkJVDSeiRaM and MkJVDSeiHrM, AV to MkJVDTorikeshiM, WH to MkJVDHorseWeightM and O1 to OddsCalM.
''' ReadNum and TodaySeisekiGetFlg are module state that JVDImport resets and DataServeM carries
''' across calls, so the sokuhou tables are emptied at most once per import, before the first
''' sokuhou row is written.
''' </summary>
Module JVDAccess
    ''' <summary>
    ''' Running total of buffer lengths for the current import, shown in MyExplainText. JVDImport
    ''' zeroes it on entry and again just before the read loop.
    ''' </summary>
    Dim ReadNum As Long
    Dim ThisWeekDataGetFlg As Boolean
    ''' <summary>
    ''' Becomes True once TodaySeisekiDelete has run in this import. JVDImport sets it back to False
    ''' after a successful open. DataServeM tests it before each accepted sokuhou SE, RA or HR
    ''' record, so the clearing runs once per import.
    ''' </summary>
    Dim TodaySeisekiGetFlg As Boolean

    ''' <summary>
    ''' Runs one whole import: JVInit, then JVRTOpen for DataType 1 or JVOpen for DataType 2, then
    ''' the read loop, then JVClose. It returns no value. Callers learn the outcome from NoDataFlg,
    ''' which is True when the open gives -504, -1 or any code below -1, and False once the open
    ''' gives 0 or more. DataKind is passed unchanged to DataServeM. buffSize sets both the buffer
    ''' length and the size given to JVRead.
    ''' </summary>
    Public Function JVDImport(ByRef MyJVLink As AxJVDTLabLib.AxJVLink, _
    ByVal buffSize As Long, _
    ByVal DataSpec As String, _
    ByVal FromDate As String, _
    ByVal DataOption As Integer, _
    ByRef NoDataFlg As Boolean, _
    ByVal DataType As Integer, _
    ByVal DataKind As Integer)

        Dim ReadCount As Long
        ' Stays 0 unless JVOpen writes it, so for DataType 1 the loop gate depends on its DataType
        ' = 1 term alone.
        Dim DownloadCount As Long
        Dim ReturnCode As Long
        Dim SrtMsg As String
        ' Declared here but set only by DataServeM, through its ByRef parameter.
        Dim ExitDoFlg As Boolean
        Dim Buff As String
        Dim FName As String

        Try
            ReadNum = 0

            ' Any result other than 0 shows a message and jumps to the exit label. NoDataFlg keeps
            ' whatever value the caller passed in, and JVClose is not called.
            ReturnCode = MyJVLink.JVInit("YOUR_SOFTWARE_ID")
            If ReturnCode <> 0 Then
                MsgBox("JVInitエラー")
                GoTo JVDImportDataExit
            End If

            ' When DataType is neither 1 nor 2, no open runs and ReturnCode keeps JVInit's 0. The
            ' checks below then pass, NoDataFlg becomes False, and the loop gate fails, so only
            ' JVClose runs.
            Select Case DataType
                Case 1
                    ReturnCode = MyJVLink.JVRTOpen(DataSpec, FromDate)
                Case 2
                    ' Of the values JVOpen writes back, only DownloadCount is read afterwards.
                    ' ReadCount and SrtMsg are not used.
                    ReturnCode = MyJVLink.JVOpen(DataSpec, _
                                                     FromDate, _
                                                     DataOption, DownloadCount, ReadCount, SrtMsg)
            End Select

            ' -504 is treated as an empty result. The method sets NoDataFlg and leaves without a
            ' message, before the loop and before JVClose.
            If ReturnCode = -504 Then
                NoDataFlg = True
                GoTo JVDImportDataExit
            End If
            ' Because of the jump above, -504 never reaches this test. Any other code below -1 is
            ' shown in two message boxes; for example, -201 shows its number and sets NoDataFlg.
            ' -1 leaves without a message. 0 and positive codes fall through to the read setup.
            If ReturnCode < -1 Then
                NoDataFlg = True
                MsgBox("JVOpenエラー")
                MsgBox("Error No(ReturnCode) = " & ReturnCode)
                GoTo JVDImportDataExit
            ElseIf ReturnCode = -1 Then
                NoDataFlg = True
                GoTo JVDImportDataExit
            End If
            ' Reached only when the open returned 0 or more.
            NoDataFlg = False

            ExitDoFlg = False
            ' Both flags start False on every import, so DataServeM clears the sokuhou tables anew
            ' on each run.
            ThisWeekDataGetFlg = False
            TodaySeisekiGetFlg = False

            ' The buffer is filled with buffSize null characters. CInt throws OverflowException
            ' when buffSize is above Integer.MaxValue, and that exception lands in the Catch
            ' below.
            Buff = New String(CChar(vbNullChar), CInt(buffSize))

            ' And binds tighter than Or, so this reads as (DownloadCount > 0 And DataType = 2) Or
            ' DataType = 1. DownloadCount stands in JVOpen's fourth place, its read count (the
            ' files to read, already saved or not). A JVRTOpen read always enters the loop. A
            ' JVOpen read with no file to read skips straight to JVClose.
            If DownloadCount > 0 And DataType = 2 Or DataType = 1 Then
                ' ReadNum is zeroed again right before the first JVRead.
                ReadNum = 0
                ' The loop has no count limit. In the DataKind 4 to 10, 18 and 19 branches,
                ' DataServeM sets ExitDoFlg when JVRead returns 0 or a negative code other than -1
                ' and -3.
                Do
                    ' DoEvents lets the form repaint the progress text and handle input between
                    ' reads. This also means other UI handlers can run while the import is
                    ' mid-way.
                    System.Windows.Forms.Application.DoEvents()
                    ' JVRead writes the record into Buff and the file name into FName. The return
                    ' code, not Buff, tells DataServeM whether Buff holds a record.
                    ReturnCode = MyJVLink.JVRead(Buff, buffSize, FName)

                    ' Buff goes to DataServeM ByVal, so ExitDoFlg is the only value that comes
                    ' back.
                    DataServeM(Buff, DataKind, ReturnCode, ExitDoFlg)

                Loop While ExitDoFlg = False
            End If
            ' On the normal path JVClose runs after the loop, including when the loop gate was
            ' false. The GoTo exits above and the Catch do not pass through this line.
            ReturnCode = MyJVLink.JVClose()

        Catch
            ' Exceptions from JVInit, the opens, the buffer setup or JVRead end up here.
            ' Exceptions raised inside DataServeM are caught there, so they do not stop the loop.
            MsgBox("Data組込みエラー:JVDImportM")
            MsgBox(Err.Description)

        End Try

' Single exit point for every GoTo above. The function returns Nothing.
JVDImportDataExit:

    End Function

    ''' <summary>
    ''' Handles one JVRead result. It first adds Len(buff) to ReadNum and shows the total, then
    ''' branches on DataKind and, inside that, on ReturnCode. For DataKind 4 to 10, 18 and 19: 0 and
    ''' unlisted negative codes set ExitDoFlg, -1 only refreshes the text, and -3 does nothing, so
    ''' JVDImport simply reads again.
    ''' </summary>
    Public Function DataServeM(ByVal buff As String, ByVal DataKind As Integer, ByVal ReturnCode As Long, ByRef ExitDoFlg As Boolean)
        Dim NumOfRaceInfo As Integer
        Dim RecordSpec As String
        Dim DataMethod As String
        Dim DataMethodNum As Integer
        Dim Seiseki As String
        Dim Tuki As String
        Dim RaceD As Integer
        Dim RaceM As Integer
        Dim TorokuNO As Integer
        Dim RaceY As Integer
        Try
            ' This DoEvents comes on top of the one in JVDImport's loop, so the progress label can
            ' repaint after its text changes below.
            System.Windows.Forms.Application.DoEvents()
            ' Counted on every call, whatever ReturnCode is, so buffers without a record add to
            ' the total too. For example, three calls with a 40000-character buff show 120000.
            ReadNum = ReadNum + Len(buff)
            MyExplainText.Text = "Reading Data : " & ReadNum.ToString

            Select Case DataKind
                Case 4, 5, 6, 7, 8, 9   'レース関係
                    Select Case ReturnCode
                        ' A positive code means buff holds a record. Characters 1-2 are its spec
                        ' and character 3 is its data-creation character.
                        Case Is > 0
                            'レコードスペック、データ作成区分を抽出
                            RecordSpec = Mid(buff, 1, 2)
                            'データ作成区分
                            DataMethod = Mid(buff, 3, 1)
                            ' For DataKind 4, 5 and 6, only SE and RA with creation character 7
                            ' and HR with 2 are stored, each with NumOfRaceInfo 1. The writers
                            ' take that as their DataMethod 1: a row in HTInspection.MDB, with any
                            ' earlier row for the same key deleted first. Other specs and
                            ' characters are ignored.
                            If DataKind = 4 Or DataKind = 5 Or DataKind = 6 Then
                                '今週データ処理
                                If RecordSpec = "SE" And DataMethod = "7" Then
                                    NumOfRaceInfo = 1
                                    MkJVDSeiSeM(buff, NumOfRaceInfo)
                                ElseIf RecordSpec = "RA" And DataMethod = "7" Then
                                    NumOfRaceInfo = 1
                                    MkJVDSeiRaM(buff, NumOfRaceInfo)
                                ElseIf RecordSpec = "HR" And DataMethod = "2" Then
                                    NumOfRaceInfo = 1
                                    MkJVDSeiHrM(buff, NumOfRaceInfo)
                                End If
                            ElseIf DataKind = 7 Or DataKind = 8 Or DataKind = 9 Then
                                '速報データ処理
                                If RecordSpec = "SE" And (DataMethod = "3" Or DataMethod = "4" Or DataMethod = "5" Or DataMethod = "6" Or DataMethod = "7") Then
                                    ' The first accepted sokuhou record of any of the three specs
                                    ' clears all three sokuhou tables. Later records in the same
                                    ' import skip this because the flag stays True until JVDImport
                                    ' resets it.
                                    If TodaySeisekiGetFlg = False Then
                                        '取得時に、速報系の情報がある場合、今週データから再作成する必要があるため、速報データは最初に削除する
                                        TodaySeisekiDelete()
                                        TodaySeisekiGetFlg = True
                                    End If
                                    ' 2 makes the writer target the sokuhou table in
                                    ' HTExpectation.MDB, and only for the race whose key equals
                                    ' NowRace.
                                    NumOfRaceInfo = 2
                                    MkJVDSeiSeM(buff, NumOfRaceInfo)
                                ElseIf RecordSpec = "RA" And (DataMethod = "3" Or DataMethod = "4" Or DataMethod = "5" Or DataMethod = "6" Or DataMethod = "7") Then
                                    If TodaySeisekiGetFlg = False Then
                                        '取得時に、速報系の情報がある場合、今週データから再作成する必要があるため、速報データは最初に削除する
                                        TodaySeisekiDelete()
                                        TodaySeisekiGetFlg = True
                                    End If
                                    NumOfRaceInfo = 2
                                    MkJVDSeiRaM(buff, NumOfRaceInfo)
                                ElseIf RecordSpec = "HR" And (DataMethod = "1" Or DataMethod = "2") Then
                                    If TodaySeisekiGetFlg = False Then
                                        '取得時に、速報系の情報がある場合、今週データから再作成する必要があるため、速報データは最初に削除する
                                        TodaySeisekiDelete()
                                        TodaySeisekiGetFlg = True
                                    End If
                                    NumOfRaceInfo = 2
                                    MkJVDSeiHrM(buff, NumOfRaceInfo)
                                End If
                            End If
                        ' -1 only refreshes the progress text. ExitDoFlg stays False and JVRead is
                        ' called again.
                        Case -1
                            MyExplainText.Text = "Reading Data : " & ReadNum.ToString
                        ' 0 ends the read loop in JVDImport.
                        Case 0
                            ExitDoFlg = True
                        ' -3 takes no action, so the loop calls JVRead again.
                        Case -3
                        ' Any other non-positive code, meaning a negative other than -1 and -3,
                        ' stops the loop and shows the code.
                        Case Else
                            ExitDoFlg = True     'エラー
                            MsgBox("JVReadエラー")
                            MsgBox("Error No = " & ReturnCode)
                    End Select
                Case 10     '取消
                    Select Case ReturnCode
                        Case Is > 0
                            'レコードスペックを抽出
                            RecordSpec = Mid(buff, 1, 2)
                            ' For DataKind 10 only AV records are stored. Records with other specs
                            ' are read and dropped.
                            If RecordSpec = "AV" Then
                                MkJVDTorikeshiM(buff)
                            End If
                        Case -1
                            MyExplainText.Text = "Reading Data : " & ReadNum.ToString
                        Case 0
                            ExitDoFlg = True
                        Case -3
                        Case Else
                            ExitDoFlg = True     'エラー
                            MsgBox("JVReadエラー")
                            MsgBox("Error No = " & ReturnCode)
                    End Select
                Case 18
                    Select Case ReturnCode
                        Case Is > 0
                            'レコードスペック、データ作成区分を抽出
                            RecordSpec = Mid(buff, 1, 2)
                            'データ作成区分
                            DataMethodNum = CInt(Mid(buff, 36, 2))
                            ' Builds the 12-character race key from characters 20-21, then 12-15,
                            ' then 22-27, the same layout the writers use. For example, if
                            ' characters 12-27 read AAAABBBBCCDDDDDD, the key is CCAAAADDDDDD.
                            Seiseki = Mid(buff, 20, 2) + Mid(buff, 12, 4) + Mid(buff, 22, 6)

                            If RecordSpec = "O1" Then
                                ' O1 records go to OddsCalM.MkJVDOddsWinM with the built key.
                                ' Other specs are ignored.
                                Call OddsCalM.MkJVDOddsWinM(buff, Seiseki)
                            End If

                        Case -1
                            MyExplainText.Text = "Reading Data : " & ReadNum.ToString
                        Case 0
                            ExitDoFlg = True
                        Case -3
                        Case Else
                            ExitDoFlg = True     'エラー
                            MsgBox("JVReadエラー")
                            MsgBox("Error No = " & ReturnCode)
                    End Select
                Case 19
                    Select Case ReturnCode
                        Case Is > 0
                            'レコードスペックを抽出
                            RecordSpec = Mid(buff, 1, 2)
                            If RecordSpec = "WH" Then
                                ' All five parsed fields must equal the module's NowTrna,
                                ' NowMonth, NowDay, NowYear and NowRaceNo values before the WH
                                ' record is stored. A WH record for any other race is dropped.
                                RaceY = CLng(Mid(buff, 12, 4))
                                RaceM = CLng(Mid(buff, 16, 2))
                                RaceD = CLng(Mid(buff, 18, 2))
                                ' CInt followed by CStr drops leading zeros, and CDbl in the test
                                ' turns the text back into a number. So characters 20-21 reading
                                ' 05 compare equal to a NowTrna of 5.
                                Tuki = CStr(CInt(Mid(buff, 20, 2)))
                                TorokuNO = CInt(Mid(buff, 26, 2))
                                If NowTrna = CDbl(Tuki) And NowMonth = RaceM And NowDay = RaceD And NowYear = RaceY And NowRaceNo = TorokuNO Then
                                    Call MkJVDHorseWeightM(buff)
                                End If
                            End If
                        Case -1
                            MyExplainText.Text = "Reading Data : " & ReadNum.ToString
                        Case 0
                            ExitDoFlg = True
                        Case -3
                        ' Unlike the other branches, an error code here stops the loop without
                        ' showing a message.
                        Case Else
                            ExitDoFlg = True     'エラー
                    End Select
                Case 11, 12, 13, 14, 15, 16, 17    '競争馬系

            End Select

        Catch ex As Exception
            ' An exception from a conversion or from a writer lands here. ExitDoFlg keeps its
            ' value, so JVDImport goes on to the next JVRead.
            MsgBox("Data組込みエラー2:DataServeM")
            MsgBox(Err.Description)
        End Try

    End Function

    '=========================================================================
    'JVDHorseWeightデータ処理関数
    '=========================================================================
    Private Function MkJVDHorseWeightM(ByVal HorseWeightData As String)
        '=========================================================================
        'JVDHorseWeight格納文字列定義
        '=========================================================================
        Dim Hi As Integer
        Dim ValueByte() As Byte
        Dim HorseNoInfo As Integer '馬番
        Dim HorseName As String  '馬名
        Dim HorseWeight As Integer  '馬体重
        Dim PMSign As String  '増減符号
        Dim WeightDif As String  '体重差
        Dim HorseInfoCount As Integer
        Dim RaceYMD As String
        Dim RaceY As Long
        Dim Tuki As Long
        Dim RNo As Integer
        '=========================================================================

        Dim MyCon As System.Data.OleDb.OleDbConnection
        Dim MyCom As System.Data.OleDb.OleDbCommand

        Dim MySQL As String

        Try

            ' Stores a WH record as up to 18 rows in JVDHorseWeight, one per slot with a nonzero
            ' horse number, all under the same race key. The connection object is created once and
            ' opened and closed around every insert.
            MyCon = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            '文字列を１バイト配列に
            ValueByte = Str2Byte(HorseWeightData)

            ' Uses the same positions as the Mid-based race keys elsewhere (20-21, 12-15, 22-27),
            ' here passed to MidB2S with the array from Str2Byte.
            RaceYMD = MidB2S(ValueByte, 20, 2) + MidB2S(ValueByte, 12, 4) + MidB2S(ValueByte, 22, 6)
            RaceY = CLng(MidB2S(ValueByte, 12, 4))
            Tuki = CLng(MidB2S(ValueByte, 16, 4))
            Hi = CInt(MidB2S(ValueByte, 20, 2))
            RNo = CInt(MidB2S(ValueByte, 26, 2))

            ' Slots sit 45 positions apart. For slot n, the horse number starts at 45n-9, the name
            ' at 45n-7 (36 long), the weight at 45n+29 (3), the sign at 45n+32 (1) and the
            ' difference at 45n+33 (3). For example, n=1 gives 36, 38, 74, 77 and 78, and n=18
            ' gives 801, 803, 839, 842 and 843.
            For HorseInfoCount = 1 To 18

                HorseNoInfo = CInt(MidB2S(ValueByte, (45 * HorseInfoCount - 9), 2))
                ' A horse number of 0 marks an empty slot and is skipped. A non-numeric number
                ' makes CInt throw, which ends the loop in the Catch; rows already inserted stay
                ' in the table.
                If HorseNoInfo <> 0 Then
                    '馬名
                    HorseName = MidB2S(ValueByte, (45 * HorseInfoCount - 7), 36)
                    '馬体重
                    HorseWeight = CInt(MidB2S(ValueByte, (45 * HorseInfoCount + 29), 3))
                    '増減符号
                    PMSign = MidB2S(ValueByte, (45 * HorseInfoCount + 32), 1)
                    '体重差
                    WeightDif = MidB2S(ValueByte, (45 * HorseInfoCount + 33), 3)

                    MySQL = "INSERT INTO JVDHorseWeight(RACE,HNo,HName,HWeight,PM,WeightDif)" _
                       & " VALUES (?,?,?,?,?,?)"

                    ' A new command is built for each row, all bound to the shared MyCon.
                    MyCom = New System.Data.OleDb.OleDbCommand(MySQL, MyCon)
                    ' OleDb binds ? markers by position, so the AddWithValue order must follow the
                    ' column list: RACE, HNo, HName, HWeight, PM, WeightDif.
                    MyCom.Parameters.AddWithValue("?", RaceYMD)
                    ' Stored as text. CInt then CStr turns 07 into 7.
                    MyCom.Parameters.AddWithValue("?", CStr(HorseNoInfo))
                    MyCom.Parameters.AddWithValue("?", HorseName)
                    MyCom.Parameters.AddWithValue("?", CStr(HorseWeight))
                    MyCom.Parameters.AddWithValue("?", PMSign)
                    MyCom.Parameters.AddWithValue("?", WeightDif)
                    MyCon.Open()

                    MyCom.ExecuteNonQuery()
                    ' Closing after each row lets the next slot call Open on the same connection
                    ' object.
                    MyCon.Close()
                End If
            Next HorseInfoCount

        Catch ex As Exception
            MsgBox("MkJVDHorseWeightM Error!")
            MsgBox(Err.Description)
        End Try

    End Function

    '=========================================================================
    '取消データ作成
    '=========================================================================
    Private Function MkJVDTorikeshiM(ByVal TorikeshiData As String) As Boolean
        Dim RaceBaSein As String
        Dim UmaBan As Long
        Dim TorikeshiFlg As Integer
        Dim MyCon As System.Data.OleDb.OleDbConnection
        Dim MyCom As System.Data.OleDb.OleDbCommand
        Dim MySQL As String

        Try

            ' The result stays False until the insert has run. Any exception while parsing or
            ' inserting leaves it False after the message boxes.
            MkJVDTorikeshiM = False
            ' Same 12-character race key as in DataServeM: characters 20-21, 12-15, then 22-27.
            RaceBaSein = Mid(TorikeshiData, 20, 2) + Mid(TorikeshiData, 12, 4) + Mid(TorikeshiData, 22, 6)
            ' Horse number from characters 36-37, stored as text. CLng then CStr drops leading
            ' zeros, so 07 is stored as 7.
            UmaBan = CLng(Mid(TorikeshiData, 36, 2))
            ' Flag is the character at position 3, the same one DataServeM reads as the
            ' data-creation character for race records.
            TorikeshiFlg = CInt(Mid(TorikeshiData, 3, 1))

            MyCon = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' No delete comes before this insert, so reading the same AV record in two imports
            ' adds two rows.
            MySQL = "INSERT INTO JVDTorikeshi(RACE,HNO,Flg)" _
                  & " VALUES (?,?,?)"

            MyCom = New System.Data.OleDb.OleDbCommand(MySQL, MyCon)
            MyCom.Parameters.AddWithValue("?", RaceBaSein)
            MyCom.Parameters.AddWithValue("?", CStr(UmaBan))
            MyCom.Parameters.AddWithValue("?", CStr(TorikeshiFlg))

            MyCon.Open()

            MyCom.ExecuteNonQuery()
            MyCon.Close()
            MkJVDTorikeshiM = True
        Catch
            MsgBox("取り消し確認エラー")
            MsgBox(Err.Description)
        End Try

    End Function

    '=========================================================================
    '今週データJVDSeiSe作成
    '=========================================================================
    Private Function MkJVDSeiSeM(ByVal SeData As String, ByVal DataMethod As Integer) As Boolean
        Dim ByteNum As Long
        Dim ValueByte() As Byte
        Dim HorseValueByte() As Byte
        Dim RaceBaSein As String
        Dim DataMakingYBN As String
        Dim UmaBan As Integer   '馬番
        Dim WakuBan As Integer  '枠番
        Dim UmaMei As String    '馬名
        Dim Ord1 As Integer
        Dim Ord2 As Integer
        Dim Acd As Integer
        Dim Tmdf As String
        Dim Tim As Long
        Dim L3f As Long
        Dim Jwt As Integer
        Dim Hwt As Integer
        Dim Cord As String
        Dim Bln As Long
        Dim Hage As Integer
        Dim Hage2 As Integer
        Dim Mf As Integer
        Dim Jno As Long
        Dim Trno As Long
        Dim Fav As Integer
        Dim OddsValue As Long
        Dim MyCon As System.Data.OleDb.OleDbConnection
        Dim MyCom As System.Data.OleDb.OleDbCommand
        Dim MySQL As String

        Try

            ' The result is True whenever the method reaches its end, even if no row was written.
            ' It is False only when an exception was caught.
            MkJVDSeiSeM = False

            ByteNum = 555
            ReDim ValueByte(ByteNum)
            ValueByte = Str2Byte(SeData)

            'レースコード
            HorseValueByte = MidB2B(ValueByte, 12, 16)
            ' MidB2B cuts out positions 12-27, and a position p inside that slice is record
            ' position 11+p. So 9, 1 and 11 here are record positions 20, 12 and 22, giving the
            ' same key layout as the Mid-based code.
            RaceBaSein = MidB2S(HorseValueByte, 9, 2) + MidB2S(HorseValueByte, 1, 4) + MidB2S(HorseValueByte, 11, 6)

            'データ作成区分
            HorseValueByte = MidB2B(ValueByte, 1, 11)
            ' The creation character is tested again against the same sets DataServeM accepts: 7
            ' for DataMethod 1, and 3 to 7 for DataMethod 2. Any other value skips the insert but
            ' still returns True.
            DataMakingYBN = MidB2S(HorseValueByte, 3, 1)

            If (DataMethod = 1 And DataMakingYBN = "7") Or _
               (DataMethod = 2 And (DataMakingYBN = "3" Or DataMakingYBN = "4" Or DataMakingYBN = "5" _
                Or DataMakingYBN = "6" Or DataMakingYBN = "7")) Then

                ' Every CInt and CLng below throws on a blank or non-numeric field. The whole
                ' record is then dropped in the Catch, with a message box.
                UmaBan = CInt(MidB2S(ValueByte, 29, 2))
                UmaMei = MidB2S(ValueByte, 41, 36)
                WakuBan = CInt(MidB2S(ValueByte, 28, 1))
                Ord1 = CInt(MidB2S(ValueByte, 333, 2))
                Ord2 = CInt(MidB2S(ValueByte, 335, 2))
                ' The time field is four digits: the first digit is multiplied by 600 and added to
                ' the last three. For example, 1234 at positions 339-342 gives 600*1+234 = 834.
                Tim = 600 * CLng(MidB2S(ValueByte, 339, 1)) + CLng(MidB2S(ValueByte, 340, 3))
                L3f = CLng(MidB2S(ValueByte, 391, 3))
                ' acdCor2 receives the parsed time and L3f values together with the raw record
                ' string, not the byte array.
                Acd = DataCorrectClass.acdCor2(Tim, L3f, SeData)
                Tmdf = MidB2S(ValueByte, 343, 3)
                Jwt = CInt(MidB2S(ValueByte, 289, 3))
                Hwt = CInt(MidB2S(ValueByte, 325, 3))
                Cord = MidB2S(ValueByte, 352, 8)
                Bln = CLng(MidB2S(ValueByte, 31, 10))
                Hage = CInt(MidB2S(ValueByte, 83, 2))
                Hage2 = DataCorrectClass.HAGEM2(Hage)
                Mf = CInt(MidB2S(ValueByte, 79, 1))
                Jno = CLng(MidB2S(ValueByte, 297, 5))
                Trno = CLng(MidB2S(ValueByte, 86, 5))
                Fav = CInt(MidB2S(ValueByte, 364, 2))
                OddsValue = CLng(MidB2S(ValueByte, 360, 4))

                ' DataMethod 1 writes to JVDSeiSe in HTInspection.MDB. DataMethod 2 writes to
                ' JVDSokuhouSeisekiSe in HTExpectation.MDB, and only when the race key equals
                ' NowRace, so sokuhou runners of other races are dropped.
                If DataMethod = 1 Then
                    MyCon = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTInspection.MDB")

                    MySQL = "INSERT INTO JVDSeiSe(RACE,HNO,BNO,HNAME,ORD1,ORD2,ACD,TMDF,TIM,L3F,JWT,HWT,CORD,BLN,HAGE,HAGE2,MF,JNO,TRNO,FAV,ODDS)" _
                    & "VALUES (?,?,?,?,?,?,?," _
                    & "?,?,?,?,?,?,?," _
                    & "?,?,?,?,?,?,?)"

                    MyCom = New System.Data.OleDb.OleDbCommand(MySQL, MyCon)
                    ' The 21 values are added in column order. With OleDb's positional ? markers,
                    ' any reordering would put values in the wrong columns.
                    MyCom.Parameters.AddWithValue("?", RaceBaSein)
                    MyCom.Parameters.AddWithValue("?", CStr(UmaBan))
                    MyCom.Parameters.AddWithValue("?", CStr(WakuBan))
                    MyCom.Parameters.AddWithValue("?", UmaMei)
                    MyCom.Parameters.AddWithValue("?", CStr(Ord1))
                    MyCom.Parameters.AddWithValue("?", CStr(Ord2))
                    MyCom.Parameters.AddWithValue("?", CStr(Acd))
                    MyCom.Parameters.AddWithValue("?", Tmdf & " ")
                    MyCom.Parameters.AddWithValue("?", CStr(Tim))
                    MyCom.Parameters.AddWithValue("?", CStr(L3f))
                    MyCom.Parameters.AddWithValue("?", CStr(Jwt))
                    MyCom.Parameters.AddWithValue("?", CStr(Hwt))
                    MyCom.Parameters.AddWithValue("?", Cord)
                    MyCom.Parameters.AddWithValue("?", CStr(Bln))
                    MyCom.Parameters.AddWithValue("?", CStr(Hage))
                    MyCom.Parameters.AddWithValue("?", CStr(Hage2))
                    MyCom.Parameters.AddWithValue("?", CStr(Mf))
                    MyCom.Parameters.AddWithValue("?", CStr(Jno))
                    MyCom.Parameters.AddWithValue("?", CStr(Trno))
                    MyCom.Parameters.AddWithValue("?", CStr(Fav))
                    MyCom.Parameters.AddWithValue("?", CStr(OddsValue))
                    ' A race that a later import brings again replaces its stored runner.
                    Dim DelCom As New System.Data.OleDb.OleDbCommand("DELETE FROM JVDSeiSe WHERE RACE = ? AND HNO = ?", MyCon)
                    DelCom.Parameters.AddWithValue("?", RaceBaSein)
                    DelCom.Parameters.AddWithValue("?", UmaBan)
                    ' Delete and insert run on one open connection, delete first, so this path
                    ' leaves a single row per RACE and HNO.
                    MyCon.Open()
                    DelCom.ExecuteNonQuery()
                    MyCom.ExecuteNonQuery()
                    MyCon.Close()
                ElseIf DataMethod = 2 And NowRace = RaceBaSein Then
                    MyCon = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

                    MySQL = "INSERT INTO JVDSokuhouSeisekiSe(RACE,HNO,BNO,HNAME,ORD1,ORD2,ACD,TMDF,TIM,L3F,JWT,HWT,CORD,BLN,HAGE,HAGE2,MF,JNO,TRNO,FAV,ODDS)" _
                    & "VALUES (?,?,?,?,?,?,?," _
                    & "?,?,?,?,?,?,?," _
                    & "?,?,?,?,?,?,?)"

                    MyCom = New System.Data.OleDb.OleDbCommand(MySQL, MyCon)
                    MyCom.Parameters.AddWithValue("?", RaceBaSein)
                    MyCom.Parameters.AddWithValue("?", CStr(UmaBan))
                    MyCom.Parameters.AddWithValue("?", CStr(WakuBan))
                    MyCom.Parameters.AddWithValue("?", UmaMei)
                    MyCom.Parameters.AddWithValue("?", CStr(Ord1))
                    MyCom.Parameters.AddWithValue("?", CStr(Ord2))
                    MyCom.Parameters.AddWithValue("?", CStr(Acd))
                    MyCom.Parameters.AddWithValue("?", Tmdf & " ")
                    MyCom.Parameters.AddWithValue("?", CStr(Tim))
                    MyCom.Parameters.AddWithValue("?", CStr(L3f))
                    MyCom.Parameters.AddWithValue("?", CStr(Jwt))
                    MyCom.Parameters.AddWithValue("?", CStr(Hwt))
                    MyCom.Parameters.AddWithValue("?", Cord)
                    MyCom.Parameters.AddWithValue("?", CStr(Bln))
                    MyCom.Parameters.AddWithValue("?", CStr(Hage))
                    MyCom.Parameters.AddWithValue("?", CStr(Hage2))
                    MyCom.Parameters.AddWithValue("?", CStr(Mf))
                    MyCom.Parameters.AddWithValue("?", CStr(Jno))
                    MyCom.Parameters.AddWithValue("?", CStr(Trno))
                    MyCom.Parameters.AddWithValue("?", CStr(Fav))
                    MyCom.Parameters.AddWithValue("?", CStr(OddsValue))
                    MyCon.Open()
                    MyCom.ExecuteNonQuery()
                    MyCon.Close()
                End If

            End If

            MkJVDSeiSeM = True
        Catch ex As Exception
            ' On failure the exception text is shown and the method returns False. DataServeM does
            ' not read the return value.
            MessageBox.Show(ex.Message, "JVDSeiSeに追加できません！", MessageBoxButtons.OK)
        End Try
    End Function

    '=========================================================================
    '今週データJVDSeiRa作成
    '=========================================================================
    Private Function MkJVDSeiRaM(ByVal RaData As String, ByVal DataMethod As Integer) As Boolean
        Dim ByteNum As Long
        Dim ValueByte() As Byte
        Dim RaValueByte() As Byte
        Dim RaceBaSein As String
        Dim DataMakingYBN As String
        Dim Tsukihi As String
        Dim MyYear As Long
        Dim Basho As Integer
        Dim DG As Integer
        Dim Youbi As Integer
        Dim Shubetu As Integer
        Dim JyoukenMoji As String
        Dim Kyori As Long
        Dim TrackCode As String
        Dim Hondai As String
        Dim NKai As Integer
        Dim Grade As String
        Dim Tenkou As Integer
        Dim Baba As Integer
        Dim Baba2 As Integer
        Dim Tousuu As Integer
        Dim MyCon As System.Data.OleDb.OleDbConnection
        Dim MyCom As System.Data.OleDb.OleDbCommand
        Dim MySQL As String

        Try
            ' As in MkJVDSeiSeM, the result is True on reaching the end, even when the
            ' creation-character test skips the insert.
            MkJVDSeiRaM = False

            ByteNum = 1273
            ReDim ValueByte(ByteNum)
            ValueByte = Str2Byte(RaData)

            'レースコード
            RaValueByte = MidB2B(ValueByte, 12, 16)
            ' Inside the slice of positions 12-27, positions 9, 1 and 11 are record positions 20,
            ' 12 and 22, the usual race-key layout.
            RaceBaSein = MidB2S(RaValueByte, 9, 2) + MidB2S(RaValueByte, 1, 4) + MidB2S(RaValueByte, 11, 6)

            'データ作成区分
            RaValueByte = MidB2B(ValueByte, 1, 11)
            DataMakingYBN = MidB2S(RaValueByte, 3, 1)

            If (DataMethod = 1 And DataMakingYBN = "7") Or _
                (DataMethod = 2 And (DataMakingYBN = "3" Or DataMakingYBN = "4" Or DataMakingYBN = "5" _
                 Or DataMakingYBN = "6" Or DataMakingYBN = "7")) Then
                ' Distance, track code and runner count are read from the full array. CStr(CInt())
                ' drops leading zeros from the track code before it is stored and passed to
                ' GRCDJVD and DGStr.
                Kyori = CLng(MidB2S(ValueByte, 698, 4))
                TrackCode = CStr(CInt(MidB2S(ValueByte, 706, 2)))
                Tousuu = CInt(MidB2S(ValueByte, 882, 2))
                Grade = MidB2S(ValueByte, 615, 1)

                ' The slice of positions 12-27 is taken again. Its positions 5-8 and 1-4 are
                ' record positions 16-19 and 12-15.
                RaValueByte = MidB2B(ValueByte, 12, 16)
                Tsukihi = MidB2S(RaValueByte, 5, 4)
                MyYear = CLng(MidB2S(RaValueByte, 1, 4))

                ' Slice of positions 28-614, where a position p inside it is record position 27+p.
                ' So Hondai at 6 starts at 33 and runs 60 long, and NKai at 585 covers 612-614.
                RaValueByte = MidB2B(ValueByte, 28, 587)
                Youbi = CInt(MidB2S(RaValueByte, 1, 1))
                Hondai = MidB2S(RaValueByte, 6, 60)
                NKai = CInt(MidB2S(RaValueByte, 585, 3))

                ' Slice of positions 617-637. Shubetu is record positions 617-618, and the 12-long
                ' condition text starts at 623.
                RaValueByte = MidB2B(ValueByte, 617, 21)
                Shubetu = CInt(MidB2S(RaValueByte, 1, 2))
                JyoukenMoji = MidB2S(RaValueByte, 7, 12)

                ' Only the first position (888) of this three-position slice is used.
                RaValueByte = MidB2B(ValueByte, 888, 3)
                Tenkou = CInt(MidB2S(RaValueByte, 1, 1))

                ' Baba comes from the raw string and the track code, Basho from the race key, and
                ' DG from the track code. Baba2 is derived from Baba, so it must be computed after
                ' Baba.
                Baba = DataCorrectClass.GRCDJVD(RaData, TrackCode)
                Basho = DataCorrectClass.TRNAM(RaceBaSein)
                DG = DataCorrectClass.DGStr(TrackCode)
                Baba2 = DataCorrectClass.GRCD2(Baba)

                ' Same split as MkJVDSeiSeM: DataMethod 1 deletes then inserts in JVDSeiRa,
                ' keeping one row per RACE. DataMethod 2 inserts into the sokuhou table only for
                ' NowRace.
                If DataMethod = 1 Then
                    MyCon = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTInspection.MDB")

                    MySQL = "INSERT INTO JVDSeiRa(RACE,TSUKIHI,YR,BASHO,DG,YOUBI,SHUBETU" _
                        & ",JOUKEN, KYORI, TRACK, HONDAI, NKAI" _
                        & ",GRADE,TENKOU, BABA,BABA2,TOUSUU)"
                    ' 17 columns and 17 markers. The parameters below follow the column order one
                    ' for one.
                    MySQL = MySQL & " VALUES (?,?,?,?,?,?,?" _
                        & ",?,?,?,?,?" _
                        & ",?,?,?,?,?)"

                    MyCom = New System.Data.OleDb.OleDbCommand(MySQL, MyCon)
                    MyCom.Parameters.AddWithValue("?", RaceBaSein)
                    MyCom.Parameters.AddWithValue("?", Tsukihi)
                    MyCom.Parameters.AddWithValue("?", CStr(MyYear))
                    MyCom.Parameters.AddWithValue("?", CStr(Basho))
                    MyCom.Parameters.AddWithValue("?", CStr(DG))
                    MyCom.Parameters.AddWithValue("?", CStr(Youbi) & " ")
                    MyCom.Parameters.AddWithValue("?", CStr(Shubetu))
                    MyCom.Parameters.AddWithValue("?", JyoukenMoji)
                    MyCom.Parameters.AddWithValue("?", CStr(Kyori))
                    MyCom.Parameters.AddWithValue("?", TrackCode)
                    MyCom.Parameters.AddWithValue("?", Hondai & " ")
                    MyCom.Parameters.AddWithValue("?", CStr(NKai))
                    MyCom.Parameters.AddWithValue("?", Grade)
                    MyCom.Parameters.AddWithValue("?", CStr(Tenkou))
                    MyCom.Parameters.AddWithValue("?", CStr(Baba))
                    MyCom.Parameters.AddWithValue("?", CStr(Baba2))
                    MyCom.Parameters.AddWithValue("?", CStr(Tousuu))
                    ' A race that a later import brings again replaces its stored row.
                    Dim DelCom As New System.Data.OleDb.OleDbCommand("DELETE FROM JVDSeiRa WHERE RACE = ?", MyCon)
                    DelCom.Parameters.AddWithValue("?", RaceBaSein)
                    MyCon.Open()
                    DelCom.ExecuteNonQuery()
                    MyCom.ExecuteNonQuery()
                    MyCon.Close()
                ElseIf DataMethod = 2 And NowRace = RaceBaSein Then
                    MyCon = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

                    MySQL = "INSERT INTO JVDSokuhouSeisekiRa(RACE,TSUKIHI,YR,BASHO,DG,YOUBI,SHUBETU" _
                       & ",JOUKEN, KYORI, TRACK, HONDAI, NKAI" _
                       & ",GRADE,TENKOU, BABA,BABA2,TOUSUU)"
                    MySQL = MySQL & " VALUES (?,?,?,?,?,?,?" _
                       & ",?,?,?,?,?" _
                       & ",?,?,?,?,?)"

                    MyCom = New System.Data.OleDb.OleDbCommand(MySQL, MyCon)
                    MyCom.Parameters.AddWithValue("?", RaceBaSein)
                    MyCom.Parameters.AddWithValue("?", Tsukihi)
                    MyCom.Parameters.AddWithValue("?", CStr(MyYear))
                    MyCom.Parameters.AddWithValue("?", CStr(Basho))
                    MyCom.Parameters.AddWithValue("?", CStr(DG))
                    MyCom.Parameters.AddWithValue("?", CStr(Youbi) & " ")
                    MyCom.Parameters.AddWithValue("?", CStr(Shubetu))
                    MyCom.Parameters.AddWithValue("?", JyoukenMoji)
                    MyCom.Parameters.AddWithValue("?", CStr(Kyori))
                    MyCom.Parameters.AddWithValue("?", TrackCode)
                    MyCom.Parameters.AddWithValue("?", Hondai & " ")
                    MyCom.Parameters.AddWithValue("?", CStr(NKai))
                    MyCom.Parameters.AddWithValue("?", Grade)
                    MyCom.Parameters.AddWithValue("?", CStr(Tenkou))
                    MyCom.Parameters.AddWithValue("?", CStr(Baba))
                    MyCom.Parameters.AddWithValue("?", CStr(Baba2))
                    MyCom.Parameters.AddWithValue("?", CStr(Tousuu))
                    MyCon.Open()
                    MyCom.ExecuteNonQuery()
                    MyCon.Close()
                End If

            End If
            MkJVDSeiRaM = True
        Catch ex As Exception
            ' On failure the exception text is shown and the method returns False.
            MessageBox.Show(ex.Message, "JVDSeiRaに追加できません！", MessageBoxButtons.OK)
        End Try
    End Function

    '=========================================================================
    '今週データJVDSeiHr作成
    '=========================================================================
    Private Function MkJVDSeiHrM(ByVal HrData As String, ByVal DataMethod As Integer) As Boolean
        Dim MyCon As System.Data.OleDb.OleDbConnection
        Dim MyCom As System.Data.OleDb.OleDbCommand
        Dim MySQL As String
        Dim RaceBaSein As String
        Dim DataMakingYBN As String
        '単勝
        Dim TanNo1, TanKin1, TanNo2, TanKin2, TanNo3, TanKin3 As String
        '複勝
        Dim FukuNo1, FukuKin1, FukuNo2, FukuKin2, FukuNo3, FukuKin3, FukuNo4, FukuKin4, FukuNo5, FukuKin5 As String
        '枠連
        Dim WakuBan1, WakuHaitou1, WakuBan2, WakuHaitou2, WakuBan3, WakuHaitou3 As String
        '馬連
        Dim UmaBan1, UmaHaitou1, UmaBan2, UmaHaitou2, UmaBan3, UmaHaitou3 As String
        'ワイド
        Dim WideBan1, WideHaitou1, WideBan2, WideHaitou2, WideBan3, WideHaitou3, WideBan4, WideHaitou4 As String
        Dim WideBan5, WideHaitou5, WideBan6, WideHaitou6, WideBan7, WideHaitou7 As String
        '馬単
        Dim UmaT1, UmaTKin1, UmaT2, UmaTKin2, UmaT3, UmaTKin3 As String
        Dim UmaT4, UmaTKin4, UmaT5, UmaTKin5, UmaT6, UmaTKin6 As String
        '3連複
        Dim Uma3R1, Uma3RKin1, Uma3R2, Uma3RKin2, Uma3R3, Uma3RKin3 As String
        '3連単
        Dim Uma3RT1, Uma3RTKin1, Uma3RT2, Uma3RTKin2, Uma3RT3, Uma3RTKin3 As String
        Dim Uma3RT4, Uma3RTKin4, Uma3RT5, Uma3RTKin5, Uma3RT6, Uma3RTKin6 As String

        Try

            MkJVDSeiHrM = False

            ' DataMethod selects the database up front. DataServeM passes only 1 or 2, so MyCon is
            ' set before any use.
            Select Case DataMethod
                Case 1
                    MyCon = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTInspection.MDB")
                Case 2
                    MyCon = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            End Select

            'レースコード
            RaceBaSein = Mid(HrData, 20, 2) + Mid(HrData, 12, 4) + Mid(HrData, 22, 6)
            'データ作成区分
            DataMakingYBN = Mid(HrData, 3, 1)

            ' DataMethod 2 accepts creation character 1 or 2, and DataMethod 1 accepts only 2,
            ' matching DataServeM's filter. Other records skip all parsing and still return True.
            If (DataMethod = 2 And (DataMakingYBN = "1" Or DataMakingYBN = "2")) Or (DataMethod = 1 And DataMakingYBN = "2") Then

                '単勝データ
                TanNo1 = DataCorrectClass.ZeroMake(Mid(HrData, 103, 2))
                ' Every field is read with Mid and passed through ZeroMake before storing. Win,
                ' place and bracket slots repeat every 13 characters: 103, 116, 129 for win, 142
                ' to 194 for place, 207 to 233 for bracket.
                TanKin1 = DataCorrectClass.ZeroMake(Mid(HrData, 105, 9))
                TanNo2 = DataCorrectClass.ZeroMake(Mid(HrData, 116, 2))
                TanKin2 = DataCorrectClass.ZeroMake(Mid(HrData, 118, 9))
                TanNo3 = DataCorrectClass.ZeroMake(Mid(HrData, 129, 2))
                TanKin3 = DataCorrectClass.ZeroMake(Mid(HrData, 131, 9))

                '複勝データ
                FukuNo1 = DataCorrectClass.ZeroMake(Mid(HrData, 142, 2))
                FukuKin1 = DataCorrectClass.ZeroMake(Mid(HrData, 144, 9))
                FukuNo2 = DataCorrectClass.ZeroMake(Mid(HrData, 155, 2))
                FukuKin2 = DataCorrectClass.ZeroMake(Mid(HrData, 157, 9))
                FukuNo3 = DataCorrectClass.ZeroMake(Mid(HrData, 168, 2))
                FukuKin3 = DataCorrectClass.ZeroMake(Mid(HrData, 170, 9))
                FukuNo4 = DataCorrectClass.ZeroMake(Mid(HrData, 181, 2))
                FukuKin4 = DataCorrectClass.ZeroMake(Mid(HrData, 183, 9))
                FukuNo5 = DataCorrectClass.ZeroMake(Mid(HrData, 194, 2))
                FukuKin5 = DataCorrectClass.ZeroMake(Mid(HrData, 196, 9))

                '枠連データ
                WakuBan1 = DataCorrectClass.ZeroMake(Mid(HrData, 207, 2))
                WakuHaitou1 = DataCorrectClass.ZeroMake(Mid(HrData, 209, 9))
                WakuBan2 = DataCorrectClass.ZeroMake(Mid(HrData, 220, 2))
                WakuHaitou2 = DataCorrectClass.ZeroMake(Mid(HrData, 222, 9))
                WakuBan3 = DataCorrectClass.ZeroMake(Mid(HrData, 233, 2))
                WakuHaitou3 = DataCorrectClass.ZeroMake(Mid(HrData, 235, 9))

                '馬連データ
                UmaBan1 = DataCorrectClass.ZeroMake(Mid(HrData, 246, 4))
                ' Quinella and wide slots repeat every 16 characters: 246, 262, 278, and 294 up to
                ' 390.
                UmaHaitou1 = DataCorrectClass.ZeroMake(Mid(HrData, 250, 9))
                UmaBan2 = DataCorrectClass.ZeroMake(Mid(HrData, 262, 4))
                UmaHaitou2 = DataCorrectClass.ZeroMake(Mid(HrData, 266, 9))
                UmaBan3 = DataCorrectClass.ZeroMake(Mid(HrData, 278, 4))
                UmaHaitou3 = DataCorrectClass.ZeroMake(Mid(HrData, 282, 9))

                'ワイドデータ
                WideBan1 = DataCorrectClass.ZeroMake(Mid(HrData, 294, 4))
                WideHaitou1 = DataCorrectClass.ZeroMake(Mid(HrData, 298, 9))
                WideBan2 = DataCorrectClass.ZeroMake(Mid(HrData, 310, 4))
                WideHaitou2 = DataCorrectClass.ZeroMake(Mid(HrData, 314, 9))
                WideBan3 = DataCorrectClass.ZeroMake(Mid(HrData, 326, 4))
                WideHaitou3 = DataCorrectClass.ZeroMake(Mid(HrData, 330, 9))
                WideBan4 = DataCorrectClass.ZeroMake(Mid(HrData, 342, 4))
                WideHaitou4 = DataCorrectClass.ZeroMake(Mid(HrData, 346, 9))
                WideBan5 = DataCorrectClass.ZeroMake(Mid(HrData, 358, 4))
                WideHaitou5 = DataCorrectClass.ZeroMake(Mid(HrData, 362, 9))
                WideBan6 = DataCorrectClass.ZeroMake(Mid(HrData, 374, 4))
                WideHaitou6 = DataCorrectClass.ZeroMake(Mid(HrData, 378, 9))
                WideBan7 = DataCorrectClass.ZeroMake(Mid(HrData, 390, 4))
                WideHaitou7 = DataCorrectClass.ZeroMake(Mid(HrData, 394, 9))

                '馬単データ
                UmaT1 = DataCorrectClass.ZeroMake(Mid(HrData, 454, 4))
                ' Exacta slots also step by 16, from 454 to 534.
                UmaTKin1 = DataCorrectClass.ZeroMake(Mid(HrData, 458, 9))
                UmaT2 = DataCorrectClass.ZeroMake(Mid(HrData, 470, 4))
                UmaTKin2 = DataCorrectClass.ZeroMake(Mid(HrData, 474, 9))
                UmaT3 = DataCorrectClass.ZeroMake(Mid(HrData, 486, 4))
                UmaTKin3 = DataCorrectClass.ZeroMake(Mid(HrData, 490, 9))
                UmaT4 = DataCorrectClass.ZeroMake(Mid(HrData, 502, 4))
                UmaTKin4 = DataCorrectClass.ZeroMake(Mid(HrData, 506, 9))
                UmaT5 = DataCorrectClass.ZeroMake(Mid(HrData, 518, 4))
                UmaTKin5 = DataCorrectClass.ZeroMake(Mid(HrData, 522, 9))
                UmaT6 = DataCorrectClass.ZeroMake(Mid(HrData, 534, 4))
                UmaTKin6 = DataCorrectClass.ZeroMake(Mid(HrData, 538, 9))

                '3連複データ
                Uma3R1 = DataCorrectClass.ZeroMake(Mid(HrData, 550, 6))
                ' Trio slots step by 18: 550, 568, 586.
                Uma3RKin1 = DataCorrectClass.ZeroMake(Mid(HrData, 556, 9))
                Uma3R2 = DataCorrectClass.ZeroMake(Mid(HrData, 568, 6))
                Uma3RKin2 = DataCorrectClass.ZeroMake(Mid(HrData, 574, 9))
                Uma3R3 = DataCorrectClass.ZeroMake(Mid(HrData, 586, 6))
                Uma3RKin3 = DataCorrectClass.ZeroMake(Mid(HrData, 592, 9))

                '3連単データ
                Uma3RT1 = DataCorrectClass.ZeroMake(Mid(HrData, 604, 6))
                ' Trifecta slots step by 19: 604, 623, 642, up to 699.
                Uma3RTKin1 = DataCorrectClass.ZeroMake(Mid(HrData, 610, 9))
                Uma3RT2 = DataCorrectClass.ZeroMake(Mid(HrData, 623, 6))
                Uma3RTKin2 = DataCorrectClass.ZeroMake(Mid(HrData, 629, 9))
                Uma3RT3 = DataCorrectClass.ZeroMake(Mid(HrData, 642, 6))
                Uma3RTKin3 = DataCorrectClass.ZeroMake(Mid(HrData, 648, 9))
                Uma3RT4 = DataCorrectClass.ZeroMake(Mid(HrData, 661, 6))
                Uma3RTKin4 = DataCorrectClass.ZeroMake(Mid(HrData, 667, 9))
                Uma3RT5 = DataCorrectClass.ZeroMake(Mid(HrData, 680, 6))
                Uma3RTKin5 = DataCorrectClass.ZeroMake(Mid(HrData, 686, 9))
                Uma3RT6 = DataCorrectClass.ZeroMake(Mid(HrData, 699, 6))
                Uma3RTKin6 = DataCorrectClass.ZeroMake(Mid(HrData, 705, 9))

                ' Holds 73 values: the race key, then 72 fields in column order (6 win, 10 place,
                ' 6 bracket, 6 quinella, 14 wide, 12 exacta, 6 trio, 12 trifecta). Both inserts
                ' bind this array in order, so a new field needs matching changes here, in both
                ' column lists and in both marker lists.
                Dim HrValues() As String = {RaceBaSein, _
                    TanNo1, TanKin1, TanNo2, TanKin2, TanNo3, TanKin3, _
                    FukuNo1, FukuKin1, FukuNo2, FukuKin2, FukuNo3, FukuKin3, FukuNo4, FukuKin4, FukuNo5, FukuKin5, _
                    WakuBan1, WakuHaitou1, WakuBan2, WakuHaitou2, WakuBan3, WakuHaitou3, _
                    UmaBan1, UmaHaitou1, UmaBan2, UmaHaitou2, UmaBan3, UmaHaitou3, _
                    WideBan1, WideHaitou1, WideBan2, WideHaitou2, WideBan3, WideHaitou3, _
                    WideBan4, WideHaitou4, WideBan5, WideHaitou5, WideBan6, WideHaitou6, WideBan7, WideHaitou7, _
                    UmaT1, UmaTKin1, UmaT2, UmaTKin2, UmaT3, UmaTKin3, _
                    UmaT4, UmaTKin4, UmaT5, UmaTKin5, UmaT6, UmaTKin6, _
                    Uma3R1, Uma3RKin1, Uma3R2, Uma3RKin2, Uma3R3, Uma3RKin3, _
                    Uma3RT1, Uma3RTKin1, Uma3RT2, Uma3RTKin2, Uma3RT3, Uma3RTKin3, _
                    Uma3RT4, Uma3RTKin4, Uma3RT5, Uma3RTKin5, Uma3RT6, Uma3RTKin6}

                If DataMethod = 1 Then
                    ' The VALUES list has 73 markers, one per element of HrValues:
                    ' 1+6+10+6+6+6+8+12+6+12.
                    MySQL = "INSERT INTO JVDSeiHr" & _
                        "(Race,TNO1, TKIN1, TNO2, TKIN2, TNO3, TKIN3," & _
                            "FNO1, FKIN1, FNO2, FKIN2, FNO3, FKIN3, FNO4, FKIN4, FNO5, FKIN5," & _
                            "WakuBan01,WakuHaitou01,WakuBan02,WakuHaitou02,WakuBan03,WakuHaitou03," & _
                            "UmaBan01, UmaHaitou01, UmaBan02, UmaHaitou02, UmaBan03, UmaHaitou03 ," & _
                            "WideBan01, WideHaitou01, WideBan02, WideHaitou02, WideBan03, WideHaitou03 ," & _
                            "WideBan04, WideHaitou04, WideBan05, WideHaitou05, WideBan06, WideHaitou06, WideBan07, WideHaitou07 ," & _
                            "UmaT01, UmaTKin01, UmaT02, UmaTKin02, UmaT03 ," & _
                            "UmaTKin03, UmaT04, UmaTKin04, UmaT05, UmaTKin05, UmaT06, UmaTKin06 ," & _
                            "Uma3R01, Uma3RKin01, Uma3R02, Uma3RKin02, Uma3R03, Uma3RKin03 , " & _
                            "Uma3RT01, Uma3RTKin01, Uma3RT02, Uma3RTKin02, Uma3RT03," & _
                            " Uma3RTKin03, Uma3RT04, Uma3RTKin04, Uma3RT05, Uma3RTKin05, Uma3RT06, Uma3RTKin06)" _
                        & " VALUES (?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?,?,?,?,?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?,?,?," _
                        & "?,?,?,?,?,?,?,?,?,?,?,?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?,?,?,?,?,?,?)"

                    MyCom = New System.Data.OleDb.OleDbCommand(MySQL, MyCon)
                    ' OleDb matches ? markers by position, so the order of HrValues is the binding
                    ' order.
                    For Each HrValue As String In HrValues
                        MyCom.Parameters.AddWithValue("?", HrValue)
                    Next
                    ' A race that a later import brings again replaces its stored payouts.
                    Dim DelCom As New System.Data.OleDb.OleDbCommand("DELETE FROM JVDSeiHr WHERE Race = ?", MyCon)
                    DelCom.Parameters.AddWithValue("?", RaceBaSein)
                    ' Delete and insert share one open connection, delete first, so one payout row
                    ' per Race remains from this path.
                    MyCon.Open()
                    DelCom.ExecuteNonQuery()
                    MyCom.ExecuteNonQuery()
                    MyCon.Close()
                ElseIf DataMethod = 2 And NowRace = RaceBaSein Then
                    MySQL = "INSERT INTO JVDSokuhouSeisekiHr" & _
                        "(Race,TNO1, TKIN1, TNO2, TKIN2, TNO3, TKIN3," & _
                            "FNO1, FKIN1, FNO2, FKIN2, FNO3, FKIN3, FNO4, FKIN4, FNO5, FKIN5," & _
                            "WakuBan01,WakuHaitou01,WakuBan02,WakuHaitou02,WakuBan03,WakuHaitou03," & _
                            "UmaBan01, UmaHaitou01, UmaBan02, UmaHaitou02, UmaBan03, UmaHaitou03 ," & _
                            "WideBan01, WideHaitou01, WideBan02, WideHaitou02, WideBan03, WideHaitou03 ," & _
                            "WideBan04, WideHaitou04, WideBan05, WideHaitou05, WideBan06, WideHaitou06, WideBan07, WideHaitou07 ," & _
                            "UmaT01, UmaTKin01, UmaT02, UmaTKin02, UmaT03 ," & _
                            "UmaTKin03, UmaT04, UmaTKin04, UmaT05, UmaTKin05, UmaT06, UmaTKin06 ," & _
                            "Uma3R01, Uma3RKin01, Uma3R02, Uma3RKin02, Uma3R03, Uma3RKin03 , " & _
                            "Uma3RT01, Uma3RTKin01, Uma3RT02, Uma3RTKin02, Uma3RT03," & _
                            " Uma3RTKin03, Uma3RT04, Uma3RTKin04, Uma3RT05, Uma3RTKin05, Uma3RT06, Uma3RTKin06)" _
                        & " VALUES (?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?,?,?,?,?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?,?,?," _
                        & "?,?,?,?,?,?,?,?,?,?,?,?," _
                        & "?,?,?,?,?,?," _
                        & "?,?,?,?,?,?,?,?,?,?,?,?)"

                    MyCom = New System.Data.OleDb.OleDbCommand(MySQL, MyCon)
                    For Each HrValue As String In HrValues
                        MyCom.Parameters.AddWithValue("?", HrValue)
                    Next
                    MyCon.Open()
                    MyCom.ExecuteNonQuery()
                    MyCon.Close()
                End If
            End If

            MkJVDSeiHrM = True
        Catch ex As Exception
            ' On failure the exception text is shown and the method returns False.
            MessageBox.Show(ex.Message, "JVDSeiHrに追加できません！", MessageBoxButtons.OK)
        End Try

    End Function

    '=========================================================================
    '速報データ消去
    '=========================================================================
    Private Sub TodaySeisekiDelete()
        Dim UseColumn As String
        Dim DBName As String
        Dim TableName As String

        Try
            ' Passes the three sokuhou tables of HTExpectation.mdb, each with column RACE, to
            ' InitialTableM.CommonInitializeM3, in the order Ra, Se, Hr. DataServeM calls this
            ' before the first sokuhou row of an import. An exception on one table skips the
            ' tables after it, and the exception is only shown.
            DBName = "HTExpectation.mdb"
            UseColumn = "RACE"
            TableName = "JVDSokuhouSeisekiRa"
            InitialTableM.CommonInitializeM3(DBName, TableName, UseColumn)
            TableName = "JVDSokuhouSeisekiSe"
            InitialTableM.CommonInitializeM3(DBName, TableName, UseColumn)
            TableName = "JVDSokuhouSeisekiHr"
            InitialTableM.CommonInitializeM3(DBName, TableName, UseColumn)
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub
End Module
