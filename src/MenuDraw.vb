' Fills the two shared list boxes with one line per race, read from the HTExpectation.MDB Jet
' database under MyPath. MenuDataDrawM1 picks its query from MyExpMethod and fills MyListBox1,
' while MenuDataDrawM2 reads grouped rows of LastTableKeep into MyListBox2. Both build each entry
' from the year, zero-padded month and day, TRNAJ and race number. Both show database or other
' errors in a message box instead of passing them to the caller. MyPath, MyExpMethod and the list
' boxes are module-level values from Module2 that must be set before either function runs.
Imports System.Data.OleDb

Module MenuDraw

    Function MenuDataDrawM1() As Object
        Try
            Dim MyResultMenu As New ResultMenu
            ' Year, month and day are cut from fixed positions 1-4, 6-7 and 9-10, so this relies
            ' on Today.ToString starting with the four-digit-year layout noted here; only method 2
            ' uses these parts, to keep today's rows.
            Dim YYYYMMDD As String = Mid(Today.ToString, 1, 10) '2005/07/01 00:00:00
            Dim MyYear As String = Mid(YYYYMMDD, 1, 4)
            Dim MyMonth As String = Mid(YYYYMMDD, 6, 2)
            Dim MyDay As String = Mid(YYYYMMDD, 9, 2)

            Dim MyDayS As String
            Dim MyMonthS As String
 
            Dim MyConnHT As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            ' Any value other than 1, 2 or 3 is written back to the shared MyExpMethod as 1, so
            ' later calls also see 1.
            If MyExpMethod <> 1 And MyExpMethod <> 2 And MyExpMethod <> 3 Then
                MyExpMethod = 1
            End If

            Dim txt1 As String
            Select Case MyExpMethod
                Case 1
                    txt1 = "SELECT * FROM ResultTable"
                ' Methods 2 and 3 share one query: LastTableStock grouped by the race fields, so
                ' each distinct race yields a single row with its NoDatFlg values summed.
                Case 2, 3
                    txt1 = "SELECT LastTableStock.RACE, LastTableStock.YEAR, LastTableStock.Month, LastTableStock.Day, LastTableStock.TRNAJ,"
                    txt1 += " LastTableStock.RaceNo, LastTableStock.DGJ, LastTableStock.KYORI, LastTableStock.TOUSUU,"
                    txt1 += " Sum(LastTableStock.NoDatFlg) AS TotalNoDatFlg"
                    txt1 += " FROM LastTableStock "
                    txt1 += " GROUP BY LastTableStock.RACE, LastTableStock.YEAR, LastTableStock.Month, LastTableStock.Day,"
                    txt1 += " LastTableStock.TRNAJ, LastTableStock.RaceNo, LastTableStock.DGJ, LastTableStock.KYORI,"
                    txt1 += " LastTableStock.TOUSUU;"
            End Select

            ' Cleared before the query runs, so if an error is caught the list keeps only the rows
            ' added before it.
            MyListBox1.Items.Clear()
            Dim MyTenkai As String
            Dim MyOleDbComm As OleDbCommand
            Dim myReader As OleDbDataReader

            Try
                MyOleDbComm = MyConnHT.CreateCommand
                MyOleDbComm.CommandText = txt1
                MyConnHT.Open()

                myReader = MyOleDbComm.ExecuteReader()

                While myReader.Read

                    ' Methods 1 and 3 list every row; method 2 keeps only rows whose YEAR, Month
                    ' and Day equal today's parts after each part is converted to Long.
                    If (MyExpMethod = 1) Or (MyExpMethod = 3) Or ((MyExpMethod = 2) And _
                        (myReader.Item("YEAR") = CType(MyYear, Long)) And (myReader.Item("Month") = CType(MyMonth, Long)) And _
                        (myReader.Item("Day") = CType(MyDay, Long))) Then
                        ' Month and Day are zero-padded to two digits: Month 7 gives 07, while
                        ' Month 11 stays 11.
                        If (myReader.Item("Month") < 10) Then
                            MyMonthS = "0" & myReader.Item("Month").ToString
                        Else
                            MyMonthS = myReader.Item("Month").ToString
                        End If
                        If (myReader.Item("Day") < 10) Then
                            MyDayS = "0" & myReader.Item("Day").ToString
                        Else
                            MyDayS = myReader.Item("Day").ToString
                        End If
                        ' RaceNo is padded on the right to two characters so the R lines up: race
                        ' 3 gives "3 R" and race 12 gives "12R".
                        MyTenkai = myReader.Item("YEAR").ToString & "/" & MyMonthS & "/" & MyDayS & " " & _
                            myReader.Item("TRNAJ").ToString & " " & myReader.Item("RaceNo").ToString.PadRight(2, " "c) & "R"

                        MyListBox1.Items.AddRange(New Object() {MyTenkai})
                    End If
                End While

                myReader.Close()
                MyOleDbComm.Dispose()
                MyConnHT.Close()
                MyListBox1.Refresh()
            Catch OraEx As OleDbException
                ' OleDbException object specified. 
                Dim OraExMsg As OleDbException = CType(OraEx, OleDbException)
                MessageBox.Show(OraExMsg.Message, "MenuDrawM1's error")
            Catch Ex As Exception
                ' General exception object specified. 
                MessageBox.Show(Ex.Message, "Other Error")
            Finally
                ' Runs after success and after either Catch; the IsClosed check keeps the reader
                ' from being closed twice, and the connection is closed here as well in case Open
                ' or the read loop threw.
                If Not IsNothing(myReader) Then
                    If Not myReader.IsClosed Then
                        myReader.Close()
                    End If
                End If
                MyConnHT.Close()
                MyOleDbComm.Dispose()
            End Try
        Catch MyErr As Exception
            ' Catches anything thrown outside the inner Try, such as while building the connection
            ' or query, and shows Err.Description.
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Lists every grouped row of LastTableKeep in MyListBox2 with no date filter and no
    ''' MyExpMethod check, using the same date and race-number formatting as MenuDataDrawM1.
    ''' </summary>
    Function MenuDataDrawM2() As Object
        Try
            Dim MyConnHT As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim txt1 As String
            txt1 = "SELECT LastTableKeep.RACE, LastTableKeep.YEAR, LastTableKeep.Month, LastTableKeep.Day, LastTableKeep.TRNAJ,"
            txt1 += " LastTableKeep.RaceNo, LastTableKeep.DGJ, LastTableKeep.KYORI, LastTableKeep.TOUSUU,"
            txt1 += " Sum(LastTableKeep.NoDatFlg) AS TotalNoDatFlg"
            txt1 += " FROM LastTableKeep "
            txt1 += " GROUP BY LastTableKeep.RACE, LastTableKeep.YEAR, LastTableKeep.Month, LastTableKeep.Day,"
            txt1 += " LastTableKeep.TRNAJ, LastTableKeep.RaceNo, LastTableKeep.DGJ, LastTableKeep.KYORI,"
            txt1 += " LastTableKeep.TOUSUU;"

            MyListBox2.Items.Clear()
            Dim MyMonth, MyDay, MyTenkai As String
            Dim MyOleDbComm As OleDbCommand
            Dim myReader As OleDbDataReader

            Try
                MyOleDbComm = MyConnHT.CreateCommand
                MyOleDbComm.CommandText = txt1
                MyConnHT.Open()

                myReader = MyOleDbComm.ExecuteReader()

                While myReader.Read
                    If (myReader.Item("Month") < 10) Then
                        MyMonth = "0" & myReader.Item("Month").ToString
                    Else
                        MyMonth = myReader.Item("Month").ToString
                    End If
                    If (myReader.Item("Day") < 10) Then
                        MyDay = "0" & myReader.Item("Day").ToString
                    Else
                        MyDay = myReader.Item("Day").ToString
                    End If
                    ' Unlike MenuDataDrawM1, each entry ends in "R " with a trailing space, so
                    ' race 12 reads as "12R " here.
                    MyTenkai = myReader.Item("YEAR").ToString & "/" & MyMonth & "/" & MyDay & " " & _
                        myReader.Item("TRNAJ").ToString & " " & myReader.Item("RaceNo").ToString.PadRight(2, " "c) & "R "

                    MyListBox2.Items.AddRange(New Object() {MyTenkai})
                End While

                myReader.Close()
                MyConnHT.Close()
            Catch OraEx As OleDbException
                ' OleDbException object specified. 
                Dim OraExMsg As OleDbException = CType(OraEx, OleDbException)
                MessageBox.Show(OraExMsg.Message, "MenuDraw2's error")
            Catch Ex As Exception
                ' General exception object specified. 
                MessageBox.Show(Ex.Message, "Other Error")
            Finally
                If Not IsNothing(myReader) Then
                    If Not myReader.IsClosed Then
                        myReader.Close()
                    End If
                End If
                MyConnHT.Close()
                MyOleDbComm.Dispose()
            End Try
        Catch MyErr As Exception
            MsgBox(Err.Description)
        End Try
    End Function

End Module
