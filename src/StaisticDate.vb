' Finds the earliest and latest year-month in the ItemsAnalize2 table of HTStatistic.MDB and
' stores them in StatisticDateMin and StatisticDateMax. DataCountM.DataCount is asked for a row
' count first, and only a positive count runs the Min/Max query; otherwise both values become 0.
' Any error is shown in a message box, and the Finally block closes whatever reader and connection
' were created.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.OleDb

Module StaisticDate
    Function statisticDateM()
        Dim ConnectionString, SountName, SoundFormat, SoundRate As String
        Dim ConnectionS As OleDbConnection
        Dim DataReader As OleDbDataReader
        Dim DataCommand As OleDbCommand
        Dim strsql As String

        Try


            ConnectionS = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTStatistic.MDB")

            Dim ctrlSoldino As Long, path, TableName, ctrlColunName As String

            path = "\HTStatistic.MDB"
            TableName = "ItemsAnalize2"
            ctrlColunName = "RACE"

            ctrlSoldino = DataCountM.DataCount(path, TableName, ctrlColunName)
            If ctrlSoldino > 0 Then
                ' Year Y and month M become Y*100+M, so months 1 to 12 stay below the next year's
                ' values and numeric order matches calendar order.
                strsql = "SELECT Min([YEAR]*100+[Month]) AS MinYearMonth, Max([YEAR]*100+[Month]) AS MaxYearMonth FROM ItemsAnalize2;"
                DataCommand = ConnectionS.CreateCommand
                DataCommand.CommandText = strsql

                ConnectionS.Open()

                DataReader = DataCommand.ExecuteReader


                ' The aggregate query returns a single row, so this loop body runs once.
                Do While DataReader.Read

                    StatisticDateMin = CStr(DataReader("MinYearMonth"))

                    StatisticDateMax = CStr(DataReader("MaxYearMonth"))

                Loop

                DataReader.Close()
                ConnectionS.Close()
            Else
                StatisticDateMin = 0
                StatisticDateMax = 0
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            ' On success these were already closed above; the checks matter when an exception
            ' interrupts before or during opening.
            If DataReader IsNot Nothing Then DataReader.Close()
            If ConnectionS IsNot Nothing Then ConnectionS.Close()
        End Try
    End Function

End Module
