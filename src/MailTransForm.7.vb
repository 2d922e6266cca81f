' Rebuilds per-race summary data in the HTExpectation.MDB Jet database. It empties AvgDataNum,
' refills it from LastTable with one row per RACE, then empties ExpIndex and calls
' ExpIndexPrivateM followed by ExpIndexAddM. MyExplainText reports each stage, and the Finally
' block restores the status text, cursor and flag whether or not a step failed.
Option Strict Off
Option Explicit On


Imports ADODB
Imports System.io
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports System.Timers


Partial Public Class MailTransForm
    Inherits System.Windows.Forms.Form
#Region "variables"
#End Region
#Region "ExpIndexCal"
    '****期待値インデックス処理***************************
    Private Sub ExpIndexCal()
        Dim SqlStr As String
        Try
            ' Set for the duration of the averaging and index steps. Finally clears it, also after
            ' an error, or ResultMenu would wait for it forever.
            ThreadMoveFlg = True
            MyExplainText.Text = "Calculating Average Data!"
            MyExplainText.Refresh()
            Dim ADOcn As OleDbConnection
            Dim myCommand As OleDbCommand

            ' MyPath must name the folder that holds the database. The connection is opened and
            ' closed around each command rather than held open.
            ADOcn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            MyExplainText.Text = "Calculating Average Data!"
            MyExplainText.Refresh()
            ' Only rows whose Race is not null are deleted.
            myCommand = New OleDbCommand("DELETE AvgDataNum.*, AvgDataNum.Race FROM(AvgDataNum) WHERE (((AvgDataNum.Race) Is Not Null));", ADOcn)
            ADOcn.Open()
            myCommand.ExecuteNonQuery()
            ADOcn.Close()
            ' This groups by RACE, so a race with DataNum values 4 and 6 gets AvgDataNum 5. Var
            ' returns null for a race with a single row.
            SqlStr = "INSERT INTO AvgDataNum ( RACE, AvgDataNum, VarAbl )"
            SqlStr = SqlStr & " SELECT LastTable.RACE, Avg(LastTable.DataNum) AS AvgDataNum, Var(LastTable.Expectation) AS VarAbl"
            SqlStr = SqlStr & " FROM LastTable GROUP BY LastTable.RACE;"
            myCommand = New OleDbCommand(SqlStr, ADOcn)
            ADOcn.Open()
            myCommand.ExecuteNonQuery()
            ADOcn.Close()

            MyExplainText.Text = "Calculating Expectation Index!"
            MyExplainText.Refresh()
            ' ExpIndex is emptied before the two follow-up calls run.
            myCommand = New OleDbCommand("DELETE ExpIndex.*, ExpIndex.Race FROM(ExpIndex) WHERE (((ExpIndex.Race) Is Not Null));", ADOcn)
            ADOcn.Open()
            myCommand.ExecuteNonQuery()
            ADOcn.Close()

            MyExplainText.Text = ""
            MyExplainText.Refresh()
            '***個別馬の期待値インデックスを開く*************************************************
            MyExplainText.Text = "Calculating Expectation Index!"
            MyExplainText.Refresh()
            Call ExpIndexPrivateM()
            MyExplainText.Text = ""
            MyExplainText.Refresh()
            '***期待値インデックスの書き込み*********************
            MyExplainText.Text = "Writing Expectation Index!"
            MyExplainText.Refresh()
            Call ExpIndexAddM()
        Catch ex As Exception
            ' The second box shows the error text taken from Err.
            MsgBox("ExpIndexCal Error!")
            MsgBox(Err.Description)
        Finally
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ThreadMoveFlg = False
        End Try
    End Sub
#End Region
End Class
