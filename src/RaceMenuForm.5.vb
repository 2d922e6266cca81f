' Filters the entries of ListBox1 by meeting day and race number, chosen from a grid of sixteen
' check boxes. It also opens the coefficient window and copies or counts rows in
' HTExpectation.MDB. Button6_Click and Button7_Click each parse every entry the same way: the two
' characters after 日 give the day, the two characters before R give the race, and the last two
' characters give Kaime. Each entry is then selected or deselected. The CheckedChanged handlers
' keep at most one box checked within each group, which the buttons' If/ElseIf chains depend on.
' LastTableStockConfirm returns its count through the shared StockDataNum field rather than a
' return value.
Imports System.Data.OleDb
Imports System.Drawing.Printing 'プリンタ設定を取得するのに必要
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.Win32

Partial Public Class RaceMenuForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the entries whose final two digits are 0 and whose race number reaches the threshold
    ''' set by the check boxes, and deselects every other entry. For example, CheckBox10 sets
    ''' RNumStr2 to the first two characters of its text and MaxRNum to 9, so entries on that day
    ''' are selected from race 9 onward.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim FillData As String
        Dim StrSplit As Integer
        Dim i As Integer
        Dim j As Integer
        Dim Kaime As Integer
        Dim RRaceNum As String
        Dim RNum As Integer
        Dim MaxRNum As Integer
        Dim MaxDNum As Integer
        Dim MaxPlusNum As Integer
        Dim KaisaiReadDate As String
        Dim RNumStr2 As String
        Dim RNumStr3 As String
        Dim RNumStr4 As String
        Try
            MaxRNum = 0
            MaxDNum = 0
            MaxPlusNum = 0
            RNumStr2 = ""
            RNumStr3 = ""
            RNumStr4 = ""
            ' CheckBox1, 5, 9 and 13 form the all-days group. Any of them overrides the three
            ' per-day groups, which the per-day handlers do not clear.
            If CheckBox13.Checked = True Or CheckBox9.Checked = True Or CheckBox5.Checked = True Or CheckBox1.Checked = True Then

                ' The "All" marker tells the loop to ignore the day text, and the three thresholds
                ' are set equal so comparing MaxRNum alone is enough.
                RNumStr2 = "All"
                RNumStr3 = "All"
                RNumStr4 = "All"

                ' The chain tests CheckBox1 before 5, 9 and 13, so if several were checked the
                ' lowest threshold would win.
                If CheckBox1.Checked = True Then
                    MaxRNum = 0
                    MaxDNum = 0
                    MaxPlusNum = 0
                ElseIf CheckBox5.Checked = True Then
                    MaxRNum = 6
                    MaxDNum = 6
                    MaxPlusNum = 6
                ElseIf CheckBox9.Checked = True Then
                    MaxRNum = 9
                    MaxDNum = 9
                    MaxPlusNum = 9
                ElseIf CheckBox13.Checked = True Then
                    MaxRNum = 11
                    MaxDNum = 11
                    MaxPlusNum = 11
                End If

            Else
                ' Each day slot is filled on its own: boxes 2/6/10/14 set RNumStr2 and MaxRNum,
                ' 3/7/11/15 set RNumStr3 and MaxDNum, and 4/8/12/16 set RNumStr4 and MaxPlusNum. A
                ' slot with no box checked keeps threshold 0 and stays unfilled.
                If CheckBox2.Checked = True Then
                    RNumStr2 = Mid(CheckBox2.Text, 1, 2)
                    MaxRNum = 0
                ElseIf CheckBox6.Checked = True Then
                    RNumStr2 = Mid(CheckBox6.Text, 1, 2)
                    MaxRNum = 6
                ElseIf CheckBox10.Checked = True Then
                    RNumStr2 = Mid(CheckBox10.Text, 1, 2)
                    MaxRNum = 9
                ElseIf CheckBox14.Checked = True Then
                    RNumStr2 = Mid(CheckBox14.Text, 1, 2)
                    MaxRNum = 11
                End If

                If CheckBox3.Checked = True Then
                    RNumStr3 = Mid(CheckBox3.Text, 1, 2)
                    MaxDNum = 0
                ElseIf CheckBox7.Checked = True Then
                    RNumStr3 = Mid(CheckBox7.Text, 1, 2)
                    MaxDNum = 6
                ElseIf CheckBox11.Checked = True Then
                    RNumStr3 = Mid(CheckBox11.Text, 1, 2)
                    MaxDNum = 9
                ElseIf CheckBox15.Checked = True Then
                    RNumStr3 = Mid(CheckBox15.Text, 1, 2)
                    MaxDNum = 11
                End If

                If CheckBox4.Checked = True Then
                    RNumStr4 = Mid(CheckBox4.Text, 1, 2)
                    MaxPlusNum = 0
                ElseIf CheckBox8.Checked = True Then
                    RNumStr4 = Mid(CheckBox8.Text, 1, 2)
                    MaxPlusNum = 6
                ElseIf CheckBox12.Checked = True Then
                    RNumStr4 = Mid(CheckBox12.Text, 1, 2)
                    MaxPlusNum = 9
                ElseIf CheckBox16.Checked = True Then
                    RNumStr4 = Mid(CheckBox16.Text, 1, 2)
                    MaxPlusNum = 11
                End If
            End If


            For i = 0 To ListBox1.Items.Count - 1


                ' The item object is converted to a string implicitly, so the parsing below
                ' assumes text entries.
                FillData = ListBox1.Items.Item(i)

                StrSplit = Len(FillData)

                ' The last two characters are read as an integer; an entry ending in "03" gives
                ' Kaime 3. A non-numeric ending makes CInt throw, which stops the whole loop and
                ' leaves later entries with their earlier selection.
                Kaime = CInt(Mid(FillData, StrSplit - 1, 2))


                ' Every character is scanned, so if 日 or R appears more than once, the last
                ' occurrence wins. KaisaiReadDate and RNum are not reset for each entry, so an
                ' entry without one of the markers keeps the value from the previous entry.
                For j = 1 To StrSplit

                    RRaceNum = Mid(FillData, j, 1)
                    Select Case RRaceNum

                        Case "日"
                            ' The character right after 日 is skipped and the next two are taken.
                            ' For example, in "日 12" the day key becomes "12".
                            KaisaiReadDate = Mid(FillData, j + 2, 2)


                        Case "R"
                            ' The two characters just before R are taken, so "11R" gives race 11.
                            ' An R in the first or second position gives Mid a start below 1,
                            ' which throws.
                            RNum = CInt(Mid(FillData, j - 2, 2))

                    End Select
                Next

                ' Only entries ending in 00 are candidates here; any other ending is deselected
                ' outright.
                If Kaime = 0 Then


                    If RNumStr2 <> "All" Then


                        ' An entry is selected when its day matches any filled slot and its race
                        ' is at least that slot's threshold. For example, with RNumStr2 = "12" and
                        ' MaxRNum = 9, day "12" race 10 is selected and race 8 is not.
                        If (KaisaiReadDate = RNumStr2 And RNum >= MaxRNum) Or (KaisaiReadDate = RNumStr3 And RNum >= MaxDNum) Or (KaisaiReadDate = RNumStr4 And RNum >= MaxPlusNum) Then

                            ListBox1.SetSelected(i, True)

                        Else
                            ListBox1.SetSelected(i, False)
                        End If


                    Else


                        ' In the all-days case the day is ignored; with CheckBox9, any entry with
                        ' race 9 or later is selected.
                        If RNum >= MaxRNum Then
                            ListBox1.SetSelected(i, True)
                        Else
                            ListBox1.SetSelected(i, False)
                        End If

                    End If


                Else
                    ' Deselecting explicitly clears selections left by an earlier click of either
                    ' button.
                    ListBox1.SetSelected(i, False)
                End If

            Next

        Catch ex As Exception
            ' Err.Description holds the text of the caught exception. Entries processed before the
            ' failure keep their new selection state.
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Works exactly like Button6_Click, except that entries whose final two digits are 3 or less
    ''' become candidates instead of only 0.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim FillData As String
        Dim StrSplit As Integer
        Dim i As Integer
        Dim j As Integer
        Dim Kaime As Integer
        Dim RRaceNum As String
        Dim RNum As Integer
        Dim MaxRNum As Integer
        Dim MaxDNum As Integer
        Dim MaxPlusNum As Integer
        Dim KaisaiReadDate As String
        Dim RNumStr2 As String
        Dim RNumStr3 As String
        Dim RNumStr4 As String
        Try

            MaxRNum = 0
            MaxDNum = 0
            MaxPlusNum = 0
            RNumStr2 = ""
            RNumStr3 = ""
            RNumStr4 = ""
            If CheckBox13.Checked = True Or CheckBox9.Checked = True Or CheckBox5.Checked = True Or CheckBox1.Checked = True Then

                RNumStr2 = "All"
                RNumStr3 = "All"
                RNumStr4 = "All"

                If CheckBox1.Checked = True Then
                    MaxRNum = 0
                    MaxDNum = 0
                    MaxPlusNum = 0
                ElseIf CheckBox5.Checked = True Then
                    MaxRNum = 6
                    MaxDNum = 6
                    MaxPlusNum = 6
                ElseIf CheckBox9.Checked = True Then
                    MaxRNum = 9
                    MaxDNum = 9
                    MaxPlusNum = 9
                ElseIf CheckBox13.Checked = True Then
                    MaxRNum = 11
                    MaxDNum = 11
                    MaxPlusNum = 11
                End If

            Else
                If CheckBox2.Checked = True Then
                    RNumStr2 = Mid(CheckBox2.Text, 1, 2)
                    MaxRNum = 0
                ElseIf CheckBox6.Checked = True Then
                    RNumStr2 = Mid(CheckBox6.Text, 1, 2)
                    MaxRNum = 6
                ElseIf CheckBox10.Checked = True Then
                    RNumStr2 = Mid(CheckBox10.Text, 1, 2)
                    MaxRNum = 9
                ElseIf CheckBox14.Checked = True Then
                    RNumStr2 = Mid(CheckBox14.Text, 1, 2)
                    MaxRNum = 11
                End If

                If CheckBox3.Checked = True Then
                    RNumStr3 = Mid(CheckBox3.Text, 1, 2)
                    MaxDNum = 0
                ElseIf CheckBox7.Checked = True Then
                    RNumStr3 = Mid(CheckBox7.Text, 1, 2)
                    MaxDNum = 6
                ElseIf CheckBox11.Checked = True Then
                    RNumStr3 = Mid(CheckBox11.Text, 1, 2)
                    MaxDNum = 9
                ElseIf CheckBox15.Checked = True Then
                    RNumStr3 = Mid(CheckBox15.Text, 1, 2)
                    MaxDNum = 11
                End If

                If CheckBox4.Checked = True Then
                    RNumStr4 = Mid(CheckBox4.Text, 1, 2)
                    MaxPlusNum = 0
                ElseIf CheckBox8.Checked = True Then
                    RNumStr4 = Mid(CheckBox8.Text, 1, 2)
                    MaxPlusNum = 6
                ElseIf CheckBox12.Checked = True Then
                    RNumStr4 = Mid(CheckBox12.Text, 1, 2)
                    MaxPlusNum = 9
                ElseIf CheckBox16.Checked = True Then
                    RNumStr4 = Mid(CheckBox16.Text, 1, 2)
                    MaxPlusNum = 11
                End If
            End If


            For i = 0 To ListBox1.Items.Count - 1


                FillData = ListBox1.Items.Item(i)

                StrSplit = Len(FillData)

                ' Parsed the same way as in Button6_Click: the last two characters, then the day
                ' after 日 and the race before R.
                Kaime = CInt(Mid(FillData, StrSplit - 1, 2))


                For j = 1 To StrSplit

                    RRaceNum = Mid(FillData, j, 1)
                    Select Case RRaceNum

                        Case "日"
                            KaisaiReadDate = Mid(FillData, j + 2, 2)


                        Case "R"
                            RNum = CInt(Mid(FillData, j - 2, 2))

                    End Select
                Next

                ' For example, endings 00 through 03 are candidates, while an entry ending in 04
                ' is deselected.
                If Kaime <= 3 Then


                    If RNumStr2 <> "All" Then


                        ' The same day-slot test as Button6_Click: a day match on any filled slot
                        ' plus a race at or above that slot's threshold.
                        If (KaisaiReadDate = RNumStr2 And RNum >= MaxRNum) Or (KaisaiReadDate = RNumStr3 And RNum >= MaxDNum) Or (KaisaiReadDate = RNumStr4 And RNum >= MaxPlusNum) Then

                            ListBox1.SetSelected(i, True)

                        Else
                            ListBox1.SetSelected(i, False)
                        End If


                    Else


                        If RNum >= MaxRNum Then
                            ListBox1.SetSelected(i, True)
                        Else
                            ListBox1.SetSelected(i, False)
                        End If

                    End If


                Else
                    ListBox1.SetSelected(i, False)
                End If

            Next

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Makes CheckBox4, 8, 12 and 16 act as one option group for the third day slot, so the
    ''' buttons' chain sees at most one of them checked.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        Try

            ' Only a change to checked clears the others. Clearing them raises their own
            ' CheckedChanged events, but those handlers act only on checking, so nothing cascades.
            If CheckBox4.Checked = True Then
                CheckBox16.Checked = False
                CheckBox12.Checked = False
                CheckBox8.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same exclusivity within the third slot's group, triggered by the threshold-6 box.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        Try

            If CheckBox8.Checked = True Then
                CheckBox16.Checked = False
                CheckBox12.Checked = False
                CheckBox4.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same exclusivity within the third slot's group, triggered by the threshold-9 box.
    ''' </summary>
    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged
        Try

            If CheckBox12.Checked = True Then
                CheckBox16.Checked = False
                CheckBox8.Checked = False
                CheckBox4.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same exclusivity within the third slot's group, triggered by the threshold-11 box.
    ''' </summary>
    Private Sub CheckBox16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox16.CheckedChanged
        Try

            If CheckBox16.Checked = True Then
                CheckBox12.Checked = False
                CheckBox8.Checked = False
                CheckBox4.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps CheckBox3, 7, 11 and 15 exclusive; together they fill the second day slot (RNumStr3
    ''' and MaxDNum).
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        Try

            ' Unchecking this box leaves the second slot unfilled, which the buttons treat as
            ' threshold 0.
            If CheckBox3.Checked = True Then
                CheckBox15.Checked = False
                CheckBox11.Checked = False
                CheckBox7.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        Try

            If CheckBox7.Checked = True Then
                CheckBox15.Checked = False
                CheckBox11.Checked = False
                CheckBox3.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        Try

            If CheckBox11.Checked = True Then
                CheckBox15.Checked = False
                CheckBox7.Checked = False
                CheckBox3.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBox15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox15.CheckedChanged
        Try

            If CheckBox15.Checked = True Then
                CheckBox11.Checked = False
                CheckBox7.Checked = False
                CheckBox3.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps CheckBox2, 6, 10 and 14 exclusive; together they fill the first day slot (RNumStr2 and
    ''' MaxRNum).
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        Try

            If CheckBox2.Checked = True Then

                CheckBox14.Checked = False
                CheckBox10.Checked = False
                CheckBox6.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        Try

            If CheckBox6.Checked = True Then
                CheckBox14.Checked = False
                CheckBox10.Checked = False
                CheckBox2.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        Try

            If CheckBox10.Checked = True Then
                CheckBox14.Checked = False
                CheckBox6.Checked = False
                CheckBox2.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBox14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox14.CheckedChanged
        Try

            If CheckBox14.Checked = True Then
                CheckBox10.Checked = False
                CheckBox6.Checked = False
                CheckBox2.Checked = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Checking an all-days box clears the other three all-days boxes and all twelve per-day boxes,
    ''' so only one filter mode is shown as active.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Try

            If CheckBox1.Checked = True Then

                CheckBox13.Checked = False
                CheckBox9.Checked = False
                CheckBox5.Checked = False

                CheckBox14.Checked = False
                CheckBox10.Checked = False
                CheckBox6.Checked = False
                CheckBox2.Checked = False
                CheckBox15.Checked = False
                CheckBox11.Checked = False
                CheckBox7.Checked = False
                CheckBox3.Checked = False
                CheckBox16.Checked = False
                CheckBox12.Checked = False
                CheckBox8.Checked = False
                CheckBox4.Checked = False

            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same clearing as CheckBox1, for the all-days box with threshold 6.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        Try

            If CheckBox5.Checked = True Then
                CheckBox13.Checked = False
                CheckBox9.Checked = False
                CheckBox1.Checked = False

                CheckBox14.Checked = False
                CheckBox10.Checked = False
                CheckBox6.Checked = False
                CheckBox2.Checked = False
                CheckBox15.Checked = False
                CheckBox11.Checked = False
                CheckBox7.Checked = False
                CheckBox3.Checked = False
                CheckBox16.Checked = False
                CheckBox12.Checked = False
                CheckBox8.Checked = False
                CheckBox4.Checked = False

            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same clearing as CheckBox1, for the all-days box with threshold 9.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        Try

            If CheckBox9.Checked = True Then
                CheckBox13.Checked = False
                CheckBox5.Checked = False
                CheckBox1.Checked = False

                CheckBox14.Checked = False
                CheckBox10.Checked = False
                CheckBox6.Checked = False
                CheckBox2.Checked = False
                CheckBox15.Checked = False
                CheckBox11.Checked = False
                CheckBox7.Checked = False
                CheckBox3.Checked = False
                CheckBox16.Checked = False
                CheckBox12.Checked = False
                CheckBox8.Checked = False
                CheckBox4.Checked = False

            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same clearing as CheckBox1, for the all-days box with threshold 11.
    ''' </summary>
    Private Sub CheckBox13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox13.CheckedChanged
        Try

            If CheckBox13.Checked = True Then
                CheckBox9.Checked = False
                CheckBox5.Checked = False
                CheckBox1.Checked = False

                CheckBox14.Checked = False
                CheckBox10.Checked = False
                CheckBox6.Checked = False
                CheckBox2.Checked = False
                CheckBox15.Checked = False
                CheckBox11.Checked = False
                CheckBox7.Checked = False
                CheckBox3.Checked = False
                CheckBox16.Checked = False
                CheckBox12.Checked = False
                CheckBox8.Checked = False
                CheckBox4.Checked = False

            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Each click creates a new CoefficientF and shows it modelessly, so several can be open at
    ''' once and this form stays usable.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Try
            Dim r As New CoefficientF

            r.Show()


        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Appends every row of LastTable to LastTableStock with one INSERT ... SELECT run inside the
    ''' database engine. The two tables need column layouts that match by position, and LastTable
    ''' itself is left unchanged.
    ''' </summary>
    Private Sub LastTableAddM()
        Try
            ' A backslash is added before the file name, so MyPath must hold the folder without a
            ' trailing one. Using disposes the connection even if ExecuteNonQuery throws.
            Using MyCon As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim INSERTstrSQL As String
            Dim mcmd As OleDbCommand

            INSERTstrSQL = "INSERT INTO LastTableStock SELECT LastTable.* FROM LastTable;"
            mcmd = New OleDbCommand(INSERTstrSQL, MyCon)
            MyCon.Open()
            ' The affected-row count returned here is ignored, so an empty LastTable succeeds
            ' silently.
            mcmd.ExecuteNonQuery()
            MyCon.Close()
            End Using

        Catch ex As Exception
            ' Two boxes are shown: a fixed label first, then the failure text.
            MsgBox("ErrorLastTableAdd!")
            MsgBox(Err.Description)
        End Try

    End Sub


    ''' <summary>
    ''' Same copy pattern as LastTableAddM: every row of ExpIndex is appended to ExpIndexStock,
    ''' again matching columns by position.
    ''' </summary>
    Private Sub ExpIndexAddM()
        Try
            Using MyCon As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim INSERTstrSQL As String
            Dim mcmd As OleDbCommand

            INSERTstrSQL = "INSERT INTO ExpIndexStock SELECT ExpIndex.* FROM ExpIndex;"
            mcmd = New OleDbCommand(INSERTstrSQL, MyCon)
            MyCon.Open()
            mcmd.ExecuteNonQuery()
            MyCon.Close()
            End Using

        Catch ex As Exception
            MsgBox("ErrorLastTableAdd!")
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Counts the LastTableStock rows whose RACE equals DelRace and leaves the result in
    ''' StockDataNum for the caller to read afterwards.
    ''' </summary>
    Private Sub LastTableStockConfirm(ByVal DelRace As String)

        Try

            Dim con As New ADODB.Connection
            Dim rs As New ADODB.Recordset
            Dim sqlstr As String

            ' Reset first, so a failure after this point leaves StockDataNum at 0 rather than a
            ' count from a previous call.
            StockDataNum = 0

            con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB"
            con.Open()
            Try

            ' Single quotes are doubled so the value stays inside the SQL literal; for example,
            ' A'B becomes 'A''B'.
            sqlstr = "SELECT Count(LastTableStock.RACE) AS DataNum FROM LastTableStock WHERE (((LastTableStock.RACE)='" & Replace(DelRace, "'", "''") & "'));"


            rs.Open(sqlstr, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


            ' A Count query returns exactly one row even when nothing matches, so MoveFirst
            ' succeeds and the loop runs once, giving 0 for no rows.
            rs.MoveFirst()

            Do Until rs.EOF
                StockDataNum = rs.Fields("DataNum").Value
                rs.MoveNext()

            Loop

            rs.Close()
            'データベースを切断する・
            con.Close()
            Finally
                ' Checking the state avoids closing objects twice after a normal pass, while still
                ' closing them if the query or read threw.
                If rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
                If con.State <> ADODB.ObjectStateEnum.adStateClosed Then con.Close()
            End Try


        Catch ex As Exception
            MsgBox("Error LastTableStockConfirm!")
            MsgBox(Err.Description)

        End Try

    End Sub


End Class
