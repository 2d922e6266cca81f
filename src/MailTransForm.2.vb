' Sends prediction mails for each race listed in the MailRaceList table of HTExpectation.MDB.
' Button8_Click walks that list and skips any EntryNo already handled in this run. For each new
' race it calls MailTransCal, and only when that returns True does it call MailTransCal2 and then
' MailTrans. MailTrans reads the mail settings from MailReqTab into this form's fields and the
' race details from ResultMain into the Now* variables. It then builds the title and the sections
' those settings select and hands the text to TransText.
Option Strict Off
Option Explicit On
Imports system.data.oledb
Imports jro

Partial Public Class MailTransForm
    Inherits System.Windows.Forms.Form

    Dim MainText As String
    Dim SubText As String
    Dim TitleText As String

    ''' <summary>
    ''' Each of these is filled by MailTrans from the MailReqTab column of the same name; a flag
    ''' selects its part of the mail only when it equals 1.
    ''' </summary>
    Dim SMTPAdd As String
    Dim FromAdd As String
    Dim ToAdd As String
    Dim MaxOrder As Integer
    Dim ProbFlg As Integer
    Dim ExpFlg As Integer
    Dim ExpIndexFlgP As Integer
    Dim ExpIndexFlgW As Integer
    Dim HNeme As Integer
    Dim FavFlg As Integer
    Dim JockeyFlg As Integer
    Dim TranerFlg As Integer
    Dim OddsFlg As Integer
    Dim AblTimeFlg As Integer
    Dim L3FTimeFlg As Integer

    Dim TicketRankFlg As Integer
    Dim ProbOrderFlg As Integer
    Dim ExpOrderFlg As Integer

    Dim TcExpFlg As Integer
    Dim TcHitFlg As Integer
    Dim TcPopFlg As Integer
    Dim TcHotFlg As Integer
    Dim TcPelveBexFlg As Integer
    Dim OddsGetTime As String


    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim Cmd As OleDbCommand
        Dim MyConnection As OleDbConnection
        Dim MyReader As OleDbDataReader

        Dim i As Integer

        Try

            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Now Waiting !"
            MyExplainText.refresh()

            SendNum = 0
            CalFinishFlg = True
            ' A send starts with the cancel flag clear: a cancel of an earlier run does not stop it.
            CalCacelFlg = False
            ' Repeated DoEvents calls let the form handle pending messages, such as repainting the
            ' text just set, before the database work holds the thread.
            For i = 1 To 1000
                System.Windows.Forms.Application.DoEvents()
            Next
            ' Only Button3 stays enabled during the run; both the Finally block and the outer
            ' Catch switch it back off and re-enable the rest.
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = True
            Button4.Enabled = False
            Button5.Enabled = False
            Button6.Enabled = False
            Button7.Enabled = False
            Button8.Enabled = False

            MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' ListNum is the count DataCountM.DataCount returns for MailRaceList and bounds the
            ' reset loop below.
            ListNum = DataCountM.DataCount("\HTExpectation.MDB", "MailRaceList", "Race")
            ' ReDim gives indexes 0 to EntryNo, the highest number given to an entry, so every
            ' EntryNo in MailRaceList falls in that range.
            ReDim AlreadySend(EntryNo)
            ' The fresh array from ReDim already holds False, and index 0 is not touched here.
            For i = 1 To ListNum
                AlreadySend(i) = False
            Next


            Try
                If CalFinishFlg = False Then Exit Sub
                MyConnection.Open()
                Cmd = New OleDbCommand("SELECT MailRaceList.EntryNo, MailRaceList.Race, MailRaceList.MailTime FROM MailRaceList;", MyConnection)


                MyReader = Cmd.ExecuteReader()
                While MyReader.Read()
                    ' With Option Strict Off, the reader's Object value is converted at run time
                    ' to serve as the index. Rows that repeat an EntryNo are handled once: two
                    ' rows with EntryNo 3 lead to one MailTransCal call.
                    If AlreadySend(MyReader("EntryNo")) = False Then
                        MyExplainText.Text = "Started the calculating!"
                        MyExplainText.refresh()
                        CalFinishFlg = False
                        '計算stuff
                        If MailTransCal(MyReader("Race")) Then
                            MailTransCal2(MyReader("Race"))

                            MailTrans()
                        End If

                        AlreadySend(MyReader("EntryNo")) = True
                    End If
                End While
                MyReader.Close()
                MyConnection.Close()

            Catch ex As Exception
                ' A failure part-way resets EntryNo to 0 and empties ListBox2, and rows not yet
                ' read are not sent in this run.
                EntryNo = 0
                ListBox2.Items.Clear()
                MsgBox("Timer1_Elapsed Error!")
                MsgBox(Err.Description)
            Finally
                ' Closed and restored whether the sends ran through or failed.
                If Not MyReader Is Nothing Then MyReader.Close()
                MyConnection.Close()
                Button1.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = False
                Button4.Enabled = True
                Button5.Enabled = True
                Button6.Enabled = True
                Button7.Enabled = True
                Button8.Enabled = True

            End Try

        Catch ex As Exception

            ' This outer Catch covers failures before the inner Try, such as in DataCount or the
            ' ReDim.
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = False
            Button4.Enabled = True
            Button5.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True
            Button8.Enabled = True
            MsgBox(Err.Description)
        End Try
    End Sub
    Private Sub MailTrans()
        Dim Cmd As OleDbCommand
        Dim MyConnection As OleDbConnection
        Dim MyReader As OleDbDataReader

        ' Both buffers start empty for each race, so no text from the previous race's mail carries
        ' over.
        MainText = ""
        SubText = ""

        MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
        Try
            MyConnection.Open()

            Cmd = New OleDbCommand("SELECT * FROM MailReqTab;", MyConnection)
            MyReader = Cmd.ExecuteReader()
            ' Every MailReqTab row overwrites the same fields, so the last row read supplies the
            ' settings. A DBNull column fails its conversion and ends in the Catch below.
            While MyReader.Read()
                SMTPAdd = MyReader("SMTPAdd")
                FromAdd = MyReader("FromAdd")
                ToAdd = MyReader("ToAdd")
                MaxOrder = MyReader("MaxOrder")
                ProbFlg = MyReader("ProbFlg")
                ExpFlg = MyReader("ExpFlg")
                ExpIndexFlgP = MyReader("ExpIndexFlgP")
                ExpIndexFlgW = MyReader("ExpIndexFlgW")
                HNeme = MyReader("HNeme")
                FavFlg = MyReader("FavFlg")
                JockeyFlg = MyReader("JockeyFlg")
                TranerFlg = MyReader("TranerFlg")
                OddsFlg = MyReader("OddsFlg")
                AblTimeFlg = MyReader("AblTimeFlg")
                L3FTimeFlg = MyReader("L3FTimeFlg")
                TicketRankFlg = MyReader("TicketRankFlg")
                ProbOrderFlg = MyReader("ProbOrderFlg")
                ExpOrderFlg = MyReader("ExpOrderFlg")
                TcExpFlg = MyReader("TcExpFlg")
                TcHitFlg = MyReader("TcHitFlg")
                TcPopFlg = MyReader("TcPopFlg")
                TcHotFlg = MyReader("TcHotFlg")
                TcPelveBexFlg = MyReader("TcPelveBexFlg")
            End While
            MyReader.Close()

            Cmd = New OleDbCommand("SELECT * FROM ResultMain;", MyConnection)
            MyReader = Cmd.ExecuteReader()
            ' As with the settings, the last ResultMain row read supplies the race details.
            While MyReader.Read()
                NowRace = MyReader("RACE")
                NowYear = MyReader("Year")
                NowMonth = MyReader("Month")
                NowDay = MyReader("Day")
                NowTrnaJ = MyReader("TrnaJ")
                NowTrna = MyReader("Trna")
                NowDGJ = MyReader("DGJ")
                NowKyori = MyReader("Kyori")
                NowTRACKJ = MyReader("TRACKJ")
                NowSHUBETUJ = MyReader("SHUBETUJ")
                NowRaceNo = MyReader("RaceNo")
                NowHonDai = MyReader("HONDAI")
                NowGradeJ = MyReader("GRADEJ")
                ' The condition codes are stored after conversion by the DataCorrectClass methods
                ' rather than as read.
                NowGracdJ = DataCorrectClass.GRCDM(MyReader("CondGrcd"))
                NowWeatherJ = DataCorrectClass.WeatherChangeM(MyReader("CondWeather"))
                NowCondHnoJ = DataCorrectClass.HnoChangeM(MyReader("CondHno"))
                NowHnum = MyReader("TOUSUU")
                NowTenkaiJ = DataCorrectClass.TenkaiChangeM(MyReader("Tenkai"))
                ' The label is prefixed here, and the result is appended at the end of the body.
                OddsGetTime = "解析日時:" & MyReader("OddsGetTime")
            End While
            MyReader.Close()

            ' The connection is closed before the text is built, so the section builders work only
            ' from values already loaded.
            MyConnection.Close()

            '送信文章の作成
            TitleText = "PelveBexMail" & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R "
            ' ExpIndexOrderM runs once whenever either index section is chosen, ahead of both of
            ' them.
            If ExpIndexFlgP = 1 Or ExpIndexFlgW = 1 Then ProbExpectCal.ExpIndexOrderM()

            If ProbFlg = 1 Then MailProb(MainText)
            If ExpFlg = 1 Then MailExp(MainText)
            If ExpIndexFlgP = 1 Then MailExpIndexP(MainText)
            If ExpIndexFlgW = 1 Then MailExpIndexW(MainText)
            ' When no section added text, this send is skipped and the odds time is not appended.
            If MainText <> "" Then
                MainText = MainText & OddsGetTime & vbLf & vbLf
                TransText(MainText)
            End If
            ' Any one of the five Tc flags at 1 triggers this part. MailKaime receives MainText
            ' and TitleText, and MainText is then passed to TransText a second time.
            If (TcExpFlg = 1) Or (TcHitFlg = 1) Or (TcPopFlg = 1) Or (TcHotFlg = 1) Or (TcPelveBexFlg = 1) Then
                MailKaime(MainText, TitleText)
                TransText(MainText)
            End If


        Catch ex As Exception
            MsgBox("MailTrans Error!")
            MsgBox(Err.Description)
            ' Closing an already closed OleDbConnection does not throw, so this also holds after
            ' the earlier Close.
            If Not MyReader Is Nothing Then MyReader.Close()
            MyConnection.Close()
        End Try
    End Sub
End Class
