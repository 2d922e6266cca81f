' Builds the plain-text body of a Japanese report mail from the Access file HTExpectation.MDB in
' MyPath and sends it over SMTP. The four section builders (MailExpIndexW, MailExpIndexP,
' MailProb, MailExp) each take the same MainText by reference and append a header plus one block
' per rank from 1 to MaxOrder. For every matching row they call MailSubText, which appends
' optional detail lines chosen by the class's flag fields. The HnoStr family turns raw
' horse-number strings into display text, and TransText mails whatever body it is given. Every
' member reports errors with message boxes instead of rethrowing.
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.Mail
Partial Public Class MailTransForm
    Inherits System.Windows.Forms.Form

#Region "Ｍａｉｌ"

    ''' <summary>
    ''' Text starting with "-", "*", "N", or an empty string gives an empty result, so blank or
    ''' placeholder numbers print nothing. Otherwise the value is parsed as an integer so leading
    ''' zeros drop, e.g. "07" becomes "7番 " with a trailing space. Non-numeric text makes CInt
    ''' throw, a message box appears and the function returns Nothing.
    ''' </summary>
    Private Function HnoStr(ByVal BaseStr As String) As String
        Try
            Select Case Mid$(BaseStr, 1, 1)
                Case "-", "*", "N", ""
                    HnoStr = ""
                Case Else
                    HnoStr = CInt(BaseStr) & "番 "
            End Select
        Catch
            MsgBox(Err.Description)
        End Try
    End Function

    '  HnoStr関数ではスペースが挿入されるので、このHnoStr2でスペースなしの関数を作成
    Function HnoStr2(ByVal BaseStr As String) As String
        ' Uses the same blank-marker rule and parse as HnoStr but returns only the digits, e.g.
        ' "07" gives "7". A parse failure shows the error and returns Nothing.
        Try
            Select Case Mid$(BaseStr, 1, 1)
                Case "-", "*", "N", ""
                    HnoStr2 = ""
                Case Else
                    HnoStr2 = CStr(CInt(BaseStr))
            End Select
        Catch
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' The value is not parsed here, so leading zeros stay and no validation happens: "07" gives
    ''' "07" followed by two spaces. Marker input gives an empty string.
    ''' </summary>
    Private Function HnoStrQu(ByVal BaseStr As String) As String
        Try
            Select Case Mid$(BaseStr, 1, 1)
                Case "-", "*", "N", ""
                    HnoStrQu = ""
                Case Else
                    HnoStrQu = BaseStr & "  "
            End Select
        Catch
            MsgBox(Err.Description)
        End Try
    End Function

    '2003/01/13　訂正　馬番を馬連・ワイドでセットするときにスペースを追加するように修正
    Private Function HnoStrQu2(ByVal BaseStr1 As String, ByVal BaseStr2 As String, _
                               ByVal DataCount As Integer) As String
        ' If either number starts with a blank marker, the pair is empty. Both are parsed before
        ' being compared, so "05" and "5" count as the same horse and also give an empty string,
        ' while "03" and "12" give "3-12" followed by two spaces.
        Try
            Select Case Mid$(BaseStr1, 1, 1)
                Case "-", "*", "N", ""
                    HnoStrQu2 = ""
                Case Else
                    Select Case Mid$(BaseStr2, 1, 1)
                        Case "-", "*", "N", ""
                            HnoStrQu2 = ""
                        Case Else
                            If CStr(CInt(BaseStr1)) <> CStr(CInt(BaseStr2)) Then
                                HnoStrQu2 = CInt(BaseStr1) & "-" & CInt(BaseStr2) & "  "
                                ' DataCount is passed ByVal, so this increment changes only the
                                ' local copy.
                                DataCount = DataCount + 1
                            Else
                                HnoStrQu2 = ""
                            End If
                    End Select
            End Select
        Catch
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' MainText is untyped, so any object can be passed as the body. Sender, recipient, subject and
    ''' server come from the class members FromAdd, ToAdd, TitleText and SMTPAdd.
    ''' </summary>
    Sub TransText(ByVal MainText)
        Try
            Dim msg As New MailMessage
            msg.From = FromAdd
            msg.To = ToAdd
            msg.Subject = TitleText
            msg.Body = MainText
            ' The body is encoded with code page 50220.
            msg.BodyEncoding = System.Text.Encoding.GetEncoding(50220)
            ' SmtpServer is a shared setting of SmtpMail, so it applies to every later send in the
            ' process, not just this message.
            SmtpMail.SmtpServer = SMTPAdd
            SmtpMail.Send(msg)
        Catch
            ' Any failure in building or sending the message ends up here, and nothing is
            ' rethrown, so callers cannot tell whether the mail went out.
            MsgBox("TransText Error! " & vbLf & _
            "メール送信設定に誤りがあるか、SMTPサービスが正常に動作していない可能性があります。" & vbLf & _
            "送信設定またはSMTPサービスの動作を確認していください。")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the ranked list by the single-win recovery index. For each rank from 1 to MaxOrder
    ''' the whole join is run again and every row is scanned, keeping those whose ExpIndexWinOrder
    ''' equals the rank. Tied rows all print, a rank with no row prints nothing, and a MaxOrder
    ''' below 1 leaves only the header.
    ''' </summary>
    Private Sub MailExpIndexW(ByRef MainText As String)       'PIMAT version 110002
        Dim DbCom As OleDb.OleDbCommand
        Dim DbConection As OleDb.OleDbConnection
        Dim DbReader As OleDb.OleDbDataReader
        Dim OrderCount As Integer
        Dim Hname As String
        Dim SqlStr As String        '2002/05/15
        Try
            ' The connection is opened per call, and MailSubText opens a separate one to the same
            ' file for each matched row.
            DbConection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                & "Data Source=" & MyPath & "\HTExpectation.MDB")

            Hname = ""

            MainText = MainText & vbLf & _
                "■■回収指数単・上位" & MaxOrder.ToString & _
                "頭■■" & vbLf

            DbConection.Open()
            For OrderCount = 1 To MaxOrder
                SqlStr = "SELECT ExpIndexMain.*, ExpIndexOrderTable.ExpIndexOrder, ExpIndexWinOrderTable.ExpIndexWinOrder"
                ' The inner joins keep only horses that have rows in both order tables for the
                ' same HNO and RACE, so a horse missing from either table is left out of the list.
                SqlStr = SqlStr & " FROM (ExpIndexMain INNER JOIN ExpIndexOrderTable ON (ExpIndexMain.HNO = ExpIndexOrderTable.BLN)"
                SqlStr = SqlStr & " AND (ExpIndexMain.RACE = ExpIndexOrderTable.RACE)) INNER JOIN ExpIndexWinOrderTable"
                SqlStr = SqlStr & "  ON (ExpIndexMain.HNO = ExpIndexWinOrderTable.BLN)"
                SqlStr = SqlStr & "  AND (ExpIndexMain.RACE = ExpIndexWinOrderTable.RACE);"
                DbCom = New OleDb.OleDbCommand(SqlStr, DbConection)
                ' The previous reader is closed at the end of each pass, because a connection can
                ' hold only one open data reader at a time.
                DbReader = DbCom.ExecuteReader
                While DbReader.Read
                    If DbReader("ExpIndexWinOrder") = OrderCount Then
                        If HNeme = 1 Then
                            ' Only when HNeme is 1 is the name added, cut to its first 9
                            ' characters.
                            Hname = Mid(DbReader("HNAME"), 1, 9)
                        Else
                            Hname = ""
                        End If
                        MainText = MainText & "○" & OrderCount.ToString & "位→ " & DbReader("HNO").ToString & _
                                               "番 " & Hname & vbLf
                        MainText = MainText & "  回収指数単:" & DbReader("ExpIndexWin") & ControlChars.Lf

                        '2002/05/28
                        Call MailSubText(MainText, DbReader("HNO"))
                    End If
                End While
                DbReader.Close()
            Next OrderCount

            DbConection.Close()
        Catch
            ' The checks for Nothing cover a failure before the connection or reader was assigned.
            ' Text already appended stays in the caller's MainText, because it is passed by
            ' reference.
            If Not DbReader Is Nothing Then DbReader.Close()
            If Not DbConection Is Nothing Then DbConection.Close()
            MsgBox("MailExpIndexW Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Works like MailExpIndexW but ranks by ExpIndexOrder and prints the ExpIndex column. Because
    ''' it runs the same three-table join, a horse still needs a win-order row to appear.
    ''' </summary>
    Private Sub MailExpIndexP(ByRef MainText As String)       'PIMAT version 110002
        Dim DbCom As OleDb.OleDbCommand
        Dim DbConection As OleDb.OleDbConnection
        Dim DbReader As OleDb.OleDbDataReader
        Dim OrderCount As Integer
        Dim Hname As String
        Dim SqlStr As String        '2002/05/15
        Try
            DbConection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                & "Data Source=" & MyPath & "\HTExpectation.MDB")

            Hname = ""

            MainText = MainText & vbLf & _
                "■■回収指数複・上位" & MaxOrder.ToString & _
                "頭■■" & vbLf

            DbConection.Open()
            For OrderCount = 1 To MaxOrder
                SqlStr = "SELECT ExpIndexMain.*, ExpIndexOrderTable.ExpIndexOrder, ExpIndexWinOrderTable.ExpIndexWinOrder"
                SqlStr = SqlStr & " FROM (ExpIndexMain INNER JOIN ExpIndexOrderTable ON (ExpIndexMain.HNO = ExpIndexOrderTable.BLN)"
                SqlStr = SqlStr & " AND (ExpIndexMain.RACE = ExpIndexOrderTable.RACE)) INNER JOIN ExpIndexWinOrderTable"
                SqlStr = SqlStr & "  ON (ExpIndexMain.HNO = ExpIndexWinOrderTable.BLN)"
                SqlStr = SqlStr & "  AND (ExpIndexMain.RACE = ExpIndexWinOrderTable.RACE);"
                DbCom = New OleDb.OleDbCommand(SqlStr, DbConection)
                DbReader = DbCom.ExecuteReader
                While DbReader.Read
                    ' The numeric rank column is compared with the loop counter, so each pass
                    ' picks out every row holding that rank.
                    If DbReader("ExpIndexOrder") = OrderCount Then
                        If HNeme = 1 Then
                            Hname = Mid(DbReader("HNAME"), 1, 9)
                        Else
                            Hname = ""
                        End If
                        MainText = MainText & "○" & OrderCount.ToString & "位→ " & DbReader("HNO").ToString & _
                                               "番 " & Hname & vbLf
                        MainText = MainText & "  回収指数複:" & DbReader("ExpIndex") & ControlChars.Lf

                        '2002/05/28
                        Call MailSubText(MainText, DbReader("HNO"))
                    End If
                End While
                DbReader.Close()
            Next OrderCount

            DbConection.Close()
        Catch
            If Not DbReader Is Nothing Then DbReader.Close()
            If Not DbConection Is Nothing Then DbConection.Close()
            MsgBox("MailExpIndexP Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the top MaxOrder horses by estimated win rate, scanning all of ResultMain once per
    ''' rank and matching ProbOrder to the counter.
    ''' </summary>
    Private Sub MailProb(ByRef MainText As String)       'PIMAT version 110002
        Dim DbCom As OleDb.OleDbCommand
        Dim DbConection As OleDb.OleDbConnection
        Dim DbReader As OleDb.OleDbDataReader
        Dim OrderCount As Integer
        Dim Hname As String
        Try
            DbConection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                & "Data Source=" & MyPath & "\HTExpectation.MDB")

            Hname = ""

            MainText = MainText & vbLf & _
                "■■推定勝率上位" & MaxOrder.ToString & _
                "頭■■" & vbLf

            DbConection.Open()
            For OrderCount = 1 To MaxOrder
                DbCom = New OleDb.OleDbCommand("SELECT * FROM ResultMain;", DbConection)
                DbReader = DbCom.ExecuteReader
                While DbReader.Read
                    If DbReader("ProbOrder") = OrderCount Then
                        If HNeme = 1 Then
                            Hname = Mid(DbReader("HNAME"), 1, 9)
                        Else
                            Hname = ""
                        End If
                        MainText = MainText & "○" & OrderCount.ToString & "位→ " & DbReader("Hno").ToString & _
                                               "番 " & Hname & vbLf
                        ' The "##0.0" format keeps one decimal place, e.g. 12.4 prints as "12.4%"
                        ' and 5 prints as "5.0%".
                        MainText = MainText & "  推定勝率:" & Format(DbReader("Probability"), "##0.0") & "%" & vbLf

                        '2002/05/28
                        Call MailSubText(MainText, DbReader("HNO"))
                    End If
                End While
                DbReader.Close()
            Next OrderCount

            DbConection.Close()
        Catch
            If Not DbReader Is Nothing Then DbReader.Close()
            If Not DbConection Is Nothing Then DbConection.Close()
            MsgBox("MailProb Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same scan as MailProb, but the rank comes from ExpectOrder and the value printed is
    ''' Expectation with one decimal and no percent sign.
    ''' </summary>
    Private Sub MailExp(ByRef MainText As String)       'PIMAT version 110002
        Dim DbCom As OleDb.OleDbCommand
        Dim DbConection As OleDb.OleDbConnection
        Dim DbReader As OleDb.OleDbDataReader
        Dim OrderCount As Integer
        Dim Hname As String
        Try
            DbConection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                & "Data Source=" & MyPath & "\HTExpectation.MDB")

            Hname = ""

            MainText = MainText & vbLf & _
                "■■期待値上位" & MaxOrder.ToString & _
                "頭■■" & vbLf

            DbConection.Open()
            For OrderCount = 1 To MaxOrder
                DbCom = New OleDb.OleDbCommand("SELECT * FROM ResultMain;", DbConection)
                DbReader = DbCom.ExecuteReader
                While DbReader.Read
                    ' With duplicate ExpectOrder values, every tied horse gets a block under the
                    ' same rank.
                    If DbReader("ExpectOrder") = OrderCount Then
                        If HNeme = 1 Then
                            Hname = Mid(DbReader("HNAME"), 1, 9)
                        Else
                            Hname = ""
                        End If
                        MainText = MainText & "○" & OrderCount.ToString & "位→ " & DbReader("Hno").ToString & _
                                               "番 " & Hname & vbLf
                        MainText = MainText & "  推定期待値:" & Format(DbReader("Expectation"), "##0.0") & vbLf

                        '2002/05/28
                        Call MailSubText(MainText, DbReader("HNO"))
                    End If
                End While
                DbReader.Close()
            Next OrderCount

            DbConection.Close()
        Catch
            If Not DbReader Is Nothing Then DbReader.Close()
            If Not DbConection Is Nothing Then DbConection.Close()
            MsgBox("MailExp Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    '2002/05/28
    Private Function MailSubText(ByRef MainText As String, ByVal Hno As Integer)
        Dim DbCom As OleDb.OleDbCommand
        Dim DbConection As OleDb.OleDbConnection
        Dim DbReader As OleDb.OleDbDataReader
        Try
            DbConection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                & "Data Source=" & MyPath & "\HTExpectation.MDB")
            DbConection.Open()
            DbCom = New OleDb.OleDbCommand("SELECT * FROM ResultMain;", DbConection)
            DbReader = DbCom.ExecuteReader
            While DbReader.Read
                ' A row whose HNO cannot be compared as a number throws, and the Catch below ends
                ' the scan for this horse.
                If Hno = DbReader("HNO") Then
                    If JockeyFlg = 1 Then
                        MainText = MainText & "  騎手:" & DbReader("KISKANJI") & ControlChars.Lf
                    End If
                    If TranerFlg = 1 Then
                        MainText = MainText & "  調教師:" & DbReader("CHOKANJI") & ControlChars.Lf
                    End If
                    If OddsFlg = 1 Then
                        ' The "###0.0" format prints odds with one decimal, e.g. 3 becomes "3.0倍".
                        MainText = MainText & "  単勝:" & Format(DbReader("Odds"), "###0.0") & "倍" & vbLf
                    End If
                    '2002/07/17
                    If AblTimeFlg = 1 Then
                        ' Ability times print with three decimals, e.g. 1.5 becomes "1.500".
                        MainText = MainText & "  能力T:" & Format(DbReader("BaseAbl2Lst"), "0.000") & vbLf
                    End If
                    'PmatVersion 163005
                    If L3FTimeFlg = 1 Then
                        MainText = MainText & "  L3F能力T:" & Format(DbReader("AvgL3FAblLst"), "0.000") & vbLf
                    End If
                    '2003/07/19
                    If TicketRankFlg = 1 Then
                        ' This column is read by its Japanese name, so the table must keep that
                        ' exact column name.
                        MainText = MainText & "  馬券ランク: " & DbReader("馬券ランク") & ControlChars.Lf
                    End If
                    'PIMAT version 2012/08/28
                    If ProbOrderFlg = 1 Then
                        MainText = MainText & "  勝率順位: " & DbReader("ProbOrder") & "位" & ControlChars.Lf
                    End If
                    'PIMAT version 2012/08/28
                    If ExpOrderFlg = 1 Then
                        MainText = MainText & "  期待値順位: " & DbReader("ExpectOrder") & "位" & ControlChars.Lf
                    End If
                End If
            End While
            DbReader.Close()
            DbConection.Close()
        Catch
            ' An error here shows its own message but does not stop the caller's loop, which goes
            ' on to the next matching row.
            If Not DbReader Is Nothing Then DbReader.Close()
            If Not DbConection Is Nothing Then DbConection.Close()
            MsgBox("MailSubText Error!")
            MsgBox(Err.Description)
        End Try
    End Function

#End Region

End Class
