' Computes expectation indexes for race entries and builds per-race result tables in the
' HTExpectation.MDB Jet database under MyPath, and also handles several buttons of the mail
' transfer form. ExpIndexPrivateM reads each LastTable row and hands it to ExpIndexSub, which
' finds the race's AvgDataNum row, gets two index values from ExpIndexMojule and inserts them into
' ExpIndex. MailTransCal2 then rebuilds ResultMain, ExpIndexMain, ResultIndex and ResultPastData
' for one race, joining ExpIndex back onto the LastTable rows, and passes the race to TicketChice.
' Database steps open and close their own connections, and errors are shown to the user in message
' boxes.
Imports System.Data.OleDb
Partial Public Class MailTransForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ExpIndex with one row per LastTable row that has a matching AvgDataNum race, by
    ''' calling ExpIndexSub once per row read.
    ''' </summary>
    Private Sub ExpIndexPrivateM()
        ' 通常Expectation Index setting　

        Try
            MyExplainText.Text = "Calculating Expectation Index!"
            MyExplainText.Refresh()

            Dim MyCnTENB As OleDbConnection
            MyCnTENB = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            MyCnTENB.Open()
            Dim MyCommand71 As OleDbCommand
            Dim MyDataReader71 As OleDbDataReader

            MyCommand71 = New OleDbCommand("SELECT * FROM LastTable", MyCnTENB)
            ' Starts at 0 and is shown before being incremented, so the first row displays 0, the
            ' second 1, and so on.
            Dim ii As Long
            Try
                MyDataReader71 = MyCommand71.ExecuteReader()
                Do While MyDataReader71.Read()
                    MyExplainText.Text = "Calculating Expectation Index : " & ii.ToString
                    ii += 1
                    MyExplainText.Refresh()

                    Dim MyRace As String
                    Dim MyBLN As Long
                    Dim MyHno As Integer
                    Dim MyExpectation As Single
                    Dim MyProbability As Single
                    Dim MyDGJ As String
                    Dim MyTOUSUU As Integer
                    Dim MyTRNA As Integer
                    Dim MyWeather As Integer
                    Dim MyKyori As Long
                    Dim MyNoData As Integer
                    Dim MyAvgL3FAblLast As Single
                    Dim MyGRCD As Integer

                    ' Each column is converted into a typed local; a DBNull in a numeric column
                    ' fails that conversion and ends the whole loop through the Catch below.
                    MyRace = MyDataReader71("RACE")
                    MyBLN = MyDataReader71("BLN")
                    MyHno = MyDataReader71("HNO")
                    MyExpectation = MyDataReader71("Expectation")
                    ' Probability is stored as a percentage and becomes a fraction here, e.g. 25
                    ' becomes 0.25.
                    MyProbability = MyDataReader71("Probability") / 100
                    MyDGJ = MyDataReader71("DGJ")
                    MyTRNA = MyDataReader71("TRNA")
                    ' Only CondGrcd, CondWeather and KYORI go through DataCorrectClass before use;
                    ' the other columns are passed as read.
                    MyGRCD = DataCorrectClass.GRCD2(MyDataReader71("CondGrcd"))
                    MyWeather = DataCorrectClass.Weather2(CType(MyDataReader71("CondWeather"), Integer))
                    MyKyori = DataCorrectClass.KYORIM2(MyDataReader71("KYORI"))
                    MyTOUSUU = MyDataReader71("TOUSUU")
                    MyAvgL3FAblLast = MyDataReader71("AvgL3FAblLst")
                    MyNoData = MyDataReader71("NoDatFlg")

                    ' Values are boxed because ExpIndexSub takes Object parameters and casts them
                    ' back to their types itself.
                    Call ExpIndexSub(MyRace, CObj(MyHno), CObj(MyBLN), CObj(MyExpectation), CObj(MyProbability),
                                     MyDGJ, CObj(MyTRNA), CObj(MyGRCD), CObj(MyWeather), CObj(MyKyori), CObj(MyTOUSUU), CObj(MyNoData), CObj(MyAvgL3FAblLast))

                Loop
                MyDataReader71.Close()
                MyCnTENB.Close()
            Catch ex As Exception
                ' An error on one row stops the loop, but ExpIndex rows already inserted for
                ' earlier rows stay in the table.
                MsgBox("ExpIndexPrivateM Error0")
                MsgBox(Err.Description)
            Finally
                ' The reader is still Nothing if ExecuteReader threw, hence the check before
                ' IsClosed.
                If Not IsNothing(MyDataReader71) Then
                    If Not MyDataReader71.IsClosed Then
                        MyDataReader71.Close()
                    End If
                End If
                ' Calling Close on an already closed OleDbConnection raises no error, so this is
                ' harmless after the normal close.
                MyCnTENB.Close()
            End Try

        Catch ex As Exception
            ' Catches failures outside the inner Try, such as building or opening the connection.
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Appends every current ExpIndex row to ExpIndexStock. SELECT * maps columns by position, so
    ''' both tables need the same column order. ExpIndex is not emptied, so each call copies all of
    ''' its rows again.
    ''' </summary>
    Private Sub ExpIndexAddM()
        Try
            Dim Cn As OleDbConnection
            Dim aCommand2 As OleDbCommand

            Cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            Dim SQLString As String = "INSERT INTO ExpIndexStock SELECT ExpIndex.* FROM ExpIndex;"

            aCommand2 = New OleDbCommand(SQLString, Cn)

            Cn.Open()
            Try
                aCommand2.ExecuteNonQuery()
            Finally
                Cn.Close()
            End Try

        Catch ex As Exception
            MsgBox("ErrorLastTableAdd!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Appends every LastTable row to LastTableStock in the same positional way. LastTable keeps
    ''' its rows.
    ''' </summary>
    Private Sub LastTableAddM()
        Try
            Dim Cn As OleDbConnection
            Dim aCommand2 As OleDbCommand

            Cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            Dim SQLString As String = "INSERT INTO LastTableStock SELECT LastTable.* FROM LastTable;"

            aCommand2 = New OleDbCommand(SQLString, Cn)

            Cn.Open()
            Try
                aCommand2.ExecuteNonQuery()
            Finally
                Cn.Close()
            End Try

        Catch ex As Exception
            MsgBox("ErrorLastTableAdd!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Scans AvgDataNum for the row whose RACE equals MyRace, computes ExpIndex and ExpIndexWin
    ''' from it and the passed horse data, and inserts one ExpIndex row. If no race row matches,
    ''' nothing is written and no message is shown.
    ''' </summary>
    Private Sub ExpIndexSub(ByVal MyRace As Object, ByVal MyHno As Object, ByVal MyBLN As Object, ByVal MyExpectation As Object, ByVal MyProbability As Object,
    ByVal MyDGJ As Object, ByVal MyTRNA As Object, ByVal MyGRCD As Object, ByVal MyWeather As Object, ByVal MyKyori As Object, ByVal MyTOUSUU As Object, ByVal MyNoData As Object, ByVal MyL3FAbl As Object)
        Try
            Dim Cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim aCommand As OleDbCommand
            ' A second connection to the same file, so the INSERT on Cn does not run on the
            ' connection the open reader is using.
            Dim Cn4 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim MyDataReader As OleDbDataReader
            Dim MyCommand33 As OleDbCommand
            Dim AvgDataNum As Single
            Dim MyExpIndex, MyExpIndexWin As Integer

            Dim MyVarAbl As Single
            Dim MyTokuIdx1, MyTokuIdx2, MyGapIdx, MyClassIdx As Integer
            Dim MySujiIdx1, MySujiIdx2, MyFutanBetsuju, MyTenkaiIdx1, MyTenkaiIdx2 As Integer

            Cn4.Open()
            MyCommand33 = New OleDbCommand("SELECT * FROM AvgDataNum", Cn4)
            Try
                MyDataReader = MyCommand33.ExecuteReader()
                ' Cn is opened only after the reader has started, and it stays open for the single
                ' insert.
                Cn.Open()
                Do While MyDataReader.Read()
                    ' Only the first matching AvgDataNum row is used; Exit Do below stops the scan
                    ' after it.
                    If MyRace = MyDataReader("RACE") Then
                        AvgDataNum = MyDataReader("AvgDataNum")
                        MyVarAbl = MyDataReader("VarAbl")
                        ' The nine Integer locals start at 0, go to OddsBalanceM, and are then
                        ' passed unchanged to both index functions, so both see the same values.
                        Call ExpIndexMojule.OddsBalanceM(CObj(MyRace), MyTokuIdx1, MyTokuIdx2, MyGapIdx, MyClassIdx, MySujiIdx1, MySujiIdx2, MyFutanBetsuju, MyTenkaiIdx1, MyTenkaiIdx2)
                        ' ExpIndexM and ExpIndexWinM get identical argument lists; their results
                        ' are kept as Integer.
                        MyExpIndex = ExpIndexMojule.ExpIndexM(CType(MyExpectation, Single), CType(MyProbability, Single), CType(MyDGJ, String), CType(MyTRNA, Integer),
                                                              CType(MyGRCD, Integer), CType(MyWeather, Integer), CType(MyKyori, Long), AvgDataNum,
                                                              CType(MyTOUSUU, Integer), MyVarAbl, MyTokuIdx1, MyTokuIdx2, MyGapIdx, MyClassIdx, MySujiIdx1, MySujiIdx2, MyFutanBetsuju, MyTenkaiIdx1, MyTenkaiIdx2, MyNoData, MyL3FAbl)
                        MyExpIndexWin = ExpIndexMojule.ExpIndexWinM(CType(MyExpectation, Single), CType(MyProbability, Single), CType(MyDGJ, String), CType(MyTRNA, Integer),
                                                              CType(MyGRCD, Integer), CType(MyWeather, Integer), CType(MyKyori, Long), AvgDataNum,
                                                              CType(MyTOUSUU, Integer), MyVarAbl, MyTokuIdx1, MyTokuIdx2, MyGapIdx, MyClassIdx, MySujiIdx1, MySujiIdx2, MyFutanBetsuju, MyTenkaiIdx1, MyTenkaiIdx2, MyNoData, MyL3FAbl)
                        ' OleDb parameters are positional, so the five AddWithValue calls must
                        ' stay in the same order as the column list.
                        Dim MyStr As String = "INSERT INTO ExpIndex(RACE,HNO,BLN,ExpIndex,ExpIndexWin) VALUES (?,?,?,?,?)"
                        aCommand = New OleDbCommand(MyStr, Cn)
                        ' Appending "" turns a Nothing value into an empty string. All five values
                        ' are sent as strings for Jet to convert to the column types.
                        aCommand.Parameters.AddWithValue("?", MyRace & "")
                        aCommand.Parameters.AddWithValue("?", MyHno & "")
                        aCommand.Parameters.AddWithValue("?", MyBLN & "")
                        aCommand.Parameters.AddWithValue("?", CStr(MyExpIndex))
                        aCommand.Parameters.AddWithValue("?", CStr(MyExpIndexWin))
                        aCommand.ExecuteNonQuery()
                        Exit Do
                    End If
                Loop

                Cn.Close()
                MyDataReader.Close()
                Cn4.Close()

            Catch ex As OleDbException
                ' OleDbException and other errors are told apart only by the caption of the
                ' message box.
                System.Windows.Forms.MessageBox.Show(ex.Message, "ExpIndexSub's Data Error")
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "ExpIndexSub Other Error")
            Finally
                If Not IsNothing(MyDataReader) Then
                    If Not MyDataReader.IsClosed Then
                        MyDataReader.Close()
                    End If
                End If
                ' Both connections are closed again here so that an exception cannot leave them
                ' open.
                Cn.Close()
                Cn4.Close()
            End Try

        Catch ex As Exception
            MsgBox("ExpIndexSub Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object and, never assigned, returns Nothing.
    ''' Uses On Error labels instead of Try blocks.
    ''' </summary>
    Private Function MailTransCal2(ByVal MyRace As String)
        ' L3 is the general handler: any unhandled error shows two message boxes and ends the
        ' function.
        On Error GoTo L3
        MyExplainText.Text = "Analizing Expected Data！"
        MyExplainText.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' When ResultFormOpenFlg is True, the table rebuild is skipped and only the ticket calls
        ' below run, on whatever tables already exist.
        If ResultFormOpenFlg = False Then
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim Cn As System.Data.OleDb.OleDbConnection
            Cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim MyCommand29 As OleDb.OleDbCommand

            Dim MyRace1 As String
            MyRace1 = MyRace

            Dim MySQLCmd As String
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' SELECT INTO fails if the target table exists, so it is dropped first. A failed drop,
            ' such as a missing table, jumps to L0. A successful drop falls through to L0 as well.
            MySQLCmd = "Drop table ResultMain"
            MyCommand29 = New OleDb.OleDbCommand(MySQLCmd, Cn)
            On Error GoTo L0
            Cn.Open()
            MyCommand29.ExecuteNonQuery()
L0:
            Cn.Close()
            ' Clears the pending error state so that On Error GoTo L3 is armed again. Otherwise an
            ' error taken by L0 would still count as active.
            On Error GoTo -1
            On Error GoTo L3

            ' Copies this race's LastTable rows, ordered by horse number, into a fresh ResultMain.
            MySQLCmd = "SELECT LastTable.* INTO ResultMain FROM LastTable WHERE (((LastTable.RACE)=?)) ORDER BY LastTable.HNO;"

            MyCommand29 = New OleDb.OleDbCommand(MySQLCmd, Cn)
            ' Guards against a Nothing race string by sending an empty string instead.
            MyCommand29.Parameters.AddWithValue("?", If(MyRace1, ""))
            Cn.Open()
            MyCommand29.ExecuteNonQuery()
            Cn.Close()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            MyExplainText.Refresh()
            Application.DoEvents()

            MySQLCmd = "Drop table ExpIndexMain"
            MyCommand29 = New OleDb.OleDbCommand(MySQLCmd, Cn)
            On Error GoTo L1
            Cn.Open()
            MyCommand29.ExecuteNonQuery()
L1:
            Cn.Close()
            On Error GoTo -1
            On Error GoTo L3

            ' Builds ExpIndexMain by joining ExpIndex to ResultMain on RACE, HNO and BLN. Because
            ' it is an inner join, horses without an ExpIndex row are left out. Odds is renamed
            ' WinOdds.
            MySQLCmd = "SELECT ResultMain.RACE, ResultMain.Year, ResultMain.Month, ResultMain.Day, ResultMain.TRNAJ, ResultMain.RaceNo, ResultMain.HONDAI, ResultMain.BNO, ResultMain.HNO,"
            MySQLCmd &= " ResultMain.HNAME, ExpIndex.ExpIndex, ExpIndex.ExpIndexWin, ResultMain.Odds AS WinOdds, ResultMain.Probability,"
            MySQLCmd &= " ResultMain.ProbOrder, ResultMain.Expectation, ResultMain.ExpectOrder, ResultMain.NoDatFlg,"
            MySQLCmd &= " ResultMain.DataNum INTO ExpIndexMain"

            MySQLCmd &= " FROM ExpIndex INNER JOIN ResultMain ON (ExpIndex.RACE = ResultMain.RACE)"
            MySQLCmd &= " AND (ExpIndex.HNO = ResultMain.HNO) AND (ExpIndex.BLN = ResultMain.BLN)"
            MySQLCmd &= " ORDER BY ResultMain.HNO;"
            MyCommand29 = New OleDb.OleDbCommand(MySQLCmd, Cn)
            Cn.Open()
            MyCommand29.ExecuteNonQuery()
            Cn.Close()

            Dim TableName = "ResultIndex"
            ' ResultIndex goes through InitialTableM.CommonInitializeM instead of being dropped,
            ' and is then filled by INSERT, so its table definition is reused.
            Call InitialTableM.CommonInitializeM(TableName)

            ' Takes only this race's ExpAptitudeIndex rows, ordered by 馬番.
            MySQLCmd = "INSERT INTO ResultIndex SELECT ExpAptitudeIndex.* FROM ExpAptitudeIndex WHERE (((ExpAptitudeIndex.RACE)=?)) ORDER BY ExpAptitudeIndex.馬番;"
            MyCommand29 = New OleDb.OleDbCommand(MySQLCmd, Cn)
            MyCommand29.Parameters.AddWithValue("?", If(MyRace1, ""))
            Cn.Open()
            MyCommand29.ExecuteNonQuery()
            Cn.Close()

            Application.DoEvents()

            '=============================================================================================================================================
            'Past Data handing
            MyExplainText.Text = "Handing Past Data!"
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Same drop-then-SELECT-INTO pattern, with L2 absorbing a failed drop.
            MySQLCmd = "Drop table ResultPastData"
            MyCommand29 = New OleDb.OleDbCommand(MySQLCmd, Cn)
            On Error GoTo L2
            Cn.Open()
            MyCommand29.ExecuteNonQuery()
L2:
            Cn.Close()
            On Error GoTo -1
            On Error GoTo L3

            MySQLCmd = "SELECT ResultMain.YEAR, ResultMain.Month, ResultMain.Day, ResultMain.TRNAJ, ResultMain.RaceNo, ResultMain.HONDAI,"
            MySQLCmd &= " ResultMain.GRADEJ, ResultMain.DGJ, ResultMain.KYORI, ResultMain.TRACKJ, ResultMain.SHUBETUJ,"
            MySQLCmd &= " ResultMain.TOUSUU, ResultMain.CondGrcd, ResultMain.CondWeather, ResultMain.CondHno, ResultMain.Tenkai,"
            ' The two ３Ｆ columns also appear in ExpPastData.* and are added again under the ASCII
            ' names L3FTime and L3FAbl.
            MySQLCmd &= " ExpPastData.*, ExpPastData.３Ｆタイム AS L3FTime, ExpPastData.３Ｆ能力 AS L3FAbl INTO ResultPastData"
            MySQLCmd &= " FROM ExpPastData INNER JOIN ResultMain ON (ExpPastData.RACE = ResultMain.RACE)"
            MySQLCmd &= "  AND (ExpPastData.血統番号 = ResultMain.BLN)"
            ' Within each horse, past runs are ordered with the newest year and date first.
            MySQLCmd &= " ORDER BY ExpPastData.RACE DESC, ExpPastData.馬番, ExpPastData.年 DESC, ExpPastData.月日 DESC;"
            MyCommand29 = New OleDb.OleDbCommand(MySQLCmd, Cn)
            Cn.Open()
            MyCommand29.ExecuteNonQuery()
            Cn.Close()
            Application.DoEvents()

        End If

        '=====================================================================================================================================
        MyExplainText.Text = "Calcurating Recommended Horse!"

        Application.DoEvents()

        ' Both ticket routines take the race key directly and run whether or not the tables were
        ' rebuilt above.
        Call TicketChice.TicketChoiceM(MyRace)


        Call TicketChice.TicketChoicePelveBexM(MyRace)


        MyExplainText.Text = ""
        Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Cursors.Default

        Exit Function
L3:
        MsgBox("MailTransCal2 Error")
        MsgBox(Err.Description)

    End Function

    ''' <summary>
    ''' Stops Timer1, sets MailTransFormFlg to True and closes the form.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Try

            Timer1.Stop()

            MyExplainText.Text = ""
            MyExplainText.Refresh()

            MailTransFormFlg = True

            MyExplainText.Text = "Ready!"

            Close()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Each click creates and shows a new, non-modal MailReq window.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        Try
            Dim MyWin7 As New MailReq
            MyWin7.Show()
            MyWin7.Activate()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Resets EntryNo to 0, clears ListBox2, re-initializes the MailRaceList table through
    ''' InitialTableM and stops Timer1.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Try
            EntryNo = 0
            ListBox2.Items.Clear()
            Dim TableName = "MailRaceList"
            InitialTableM.CommonInitializeM(TableName)
            Timer1.Stop()

            MyExplainText.Text = ""
            MyExplainText.Refresh()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Sets CalCacelFlg and stops Timer1, then enables Buttons 1, 2 and 4 to 7 and disables
    ''' Button3, so cancel cannot be pressed again until other code enables it.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        CalCacelFlg = True
        Timer1.Stop()

        MyExplainText.Text = ""
        MyExplainText.Refresh()
        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = False
        Button4.Enabled = True
        Button5.Enabled = True
        Button6.Enabled = True
        Button7.Enabled = True

        Exit Sub

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Opens the help page in a browser started by late-bound COM automation. If the COM class
    ''' cannot be created, the Catch shows the error text.
    ''' </summary>
    Private Sub Label20_Click(sender As System.Object, e As System.EventArgs) Handles Label20.Click
        Try

            Dim ie As Object
            ie = CreateObject("InternetExplorer.application")

            ie.Visible = True

            ie.Navigate("http://www.manual-site.example/manual/HTWindows/W02.html")

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

End Class
