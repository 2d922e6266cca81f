Option Strict Off
Option Explicit On
''' <summary>
''' The program's main window: its menu opens the screens that no other form opens, and its status
''' label is MyExplainText, which every job writes its progress to.
''' </summary>
Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        ' Module1 makes this form before the splash sets MyPath, so nothing here opens a database.
        InitializeComponent()

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call mWindowSize()
            MyExplainText = Label1
            ' The date range of the statistics kept in HTStatistic.MDB, 0 when there are none: the
            ' statistics screens ask before downloading only when there are some.
            StaisticDate.statisticDateM()
            MyExplainText.Text = "Ready!"
            ' RaceMenuFormFlg, ResultMenuFlg and MailTransFormFlg are True while their form is closed:
            ' each form's own close button sets its flag again.
            RaceMenuFormFlg = True
            ResultMenuFlg = True
            MailTransFormFlg = True
            MyListBox2 = ListBox1
            Call MenuDraw.MenuDataDrawM2()
            ' ResultMenu is the left-hand list of the latest results, which every forecast run refills.
            Call ResultMenuMenu_Click(ResultMenuMenu, EventArgs.Empty)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "MainForm Load Error")
        End Try
    End Sub

    Private Sub VersionMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionMenu.Click
        Dim r As New VersionInfo
        r.ShowDialog()
    End Sub

    Private Sub RaceMenuMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaceMenuMenu.Click
        If RaceMenuFormFlg = True Then
            RaceMenuFormFlg = False
            Dim r As New RaceMenuForm
            r.Show()
        End If
    End Sub

    Private Sub ResultMenuMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResultMenuMenu.Click
        If ResultMenuFlg = True Then
            ResultMenuFlg = False
            Dim r As New ResultMenu
            r.Show(Me)
        End If
    End Sub

    Private Sub PastResultDeleteMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastResultDeleteMenu.Click
        Dim r As New PastResultDelete
        r.Show()
    End Sub

    ''' <summary>
    ''' A kept prediction (MyListBox2): ResultMain and ExpIndexMain are built from LastTableKeep and
    ''' ExpIndexKeep as ResultMenu builds them from the latest rows, and ResultForm opens in past mode.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim MyRaceID, Sql As String
        Try
            If ResultFormOpenFlg = True Or ListBox1.SelectedIndex < 0 Then Exit Sub
            MyExplainText.Text = "Analizing Expected Data！"
            MyExplainText.Refresh()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim SelectedItem As String = CType(ListBox1.SelectedItem, String)
            Dim cn1 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim cm1 As New OleDb.OleDbCommand("SELECT LastTableKeep.RACE, LastTableKeep.YEAR, LastTableKeep.Month, LastTableKeep.Day, LastTableKeep.TRNAJ, LastTableKeep.RaceNo FROM LastTableKeep;", cn1)
            cn1.Open()
            Dim dr As OleDb.OleDbDataReader = cm1.ExecuteReader()
            ' The item is read by position, as ResultMenu reads its own list.
            Do While dr.Read()
                If Mid(SelectedItem, 1, 4) = dr("YEAR") And _
                    Mid(SelectedItem, 6, 2) = dr("Month") And _
                    Mid(SelectedItem, 9, 2) = dr("Day") And _
                    Mid(SelectedItem, 12, 2) = Mid(dr("TRNAJ"), 1, 2) And _
                    Mid(SelectedItem, 15, 2) = dr("RaceNo") Then
                    MyRaceID = CType(dr("RACE"), String)
                End If
            Loop
            dr.Close()
            cn1.Close()

            For Each Sql In New String() {"Drop table ResultMain", "Drop table ExpIndexMain"}
                cm1 = New OleDb.OleDbCommand(Sql, cn1)
                cn1.Open()
                Try
                    cm1.ExecuteNonQuery()
                Catch ex As OleDb.OleDbException
                    ' The table may not exist yet.
                End Try
                cn1.Close()
            Next

            Sql = "SELECT LastTableKeep.* INTO ResultMain" & _
                  " FROM LastTableKeep WHERE (((LastTableKeep.RACE)=?)) ORDER BY LastTableKeep.HNO;"
            cm1 = New OleDb.OleDbCommand(Sql, cn1)
            cm1.Parameters.AddWithValue("?", If(MyRaceID, ""))
            cn1.Open()
            cm1.ExecuteNonQuery()
            cn1.Close()

            Sql = "SELECT ResultMain.RACE, ResultMain.Year, ResultMain.Month, ResultMain.Day, ResultMain.TRNAJ, ResultMain.RaceNo, ResultMain.HONDAI, ResultMain.BNO, ResultMain.HNO,"
            Sql = Sql & " ResultMain.HNAME, ExpIndexKeep.ExpIndex, ExpIndexKeep.ExpIndexWin, ResultMain.Odds AS WinOdds, ResultMain.Probability,"
            Sql = Sql & " ResultMain.ProbOrder, ResultMain.Expectation, ResultMain.ExpectOrder, ResultMain.NoDatFlg,"
            Sql = Sql & " ResultMain.DataNum INTO ExpIndexMain"
            Sql = Sql & " FROM ExpIndexKeep INNER JOIN ResultMain ON (ExpIndexKeep.RACE = ResultMain.RACE)"
            Sql = Sql & " AND (ExpIndexKeep.HNO = ResultMain.HNO) AND (ExpIndexKeep.BLN = ResultMain.BLN)"
            Sql = Sql & " ORDER BY ResultMain.HNO;"
            cm1 = New OleDb.OleDbCommand(Sql, cn1)
            cn1.Open()
            cm1.ExecuteNonQuery()
            cn1.Close()

            MyExplainText.Text = "Calcurating Recommended Horse!"
            System.Windows.Forms.Application.DoEvents()
            Call TicketChice.TicketChoiceM(MyRaceID)
            Call TicketChice.TicketChoicePelveBexM(MyRaceID)
            MyExplainText.Text = ""
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            MyExpMethod = 4
            Dim MyForm As New ResultForm
            MyForm.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        MyExplainText.Text = "Ready!"
    End Sub

    Private Sub PastInspectionMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastInspectionMenu.Click
        Dim InspectionForm As New MultiInspection
        ' InspectionKind is set before Show so the new form can read it.
        InspectionKind = 2
        InspectionForm.Show()
    End Sub

    Private Sub InspectionGraphMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatisticGraphMenu.Click, PastGraphMenu.Click
        Dim GraphForm As New InspectionGraphChoice
        If sender Is StatisticGraphMenu Then
            InspectionKind = 3
        Else
            InspectionKind = 4
        End If
        GraphForm.Show()
    End Sub

    ''' <summary>
    ''' This week's race data: HTSource.lzh, then HTSource2.lzh, of the whole week or of one day.
    ''' </summary>
    Private Sub WeekDataMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WeekDataMenu.Click, Day1Menu.Click, Day2Menu.Click, Day3Menu.Click, Day4Menu.Click
        Try
            DownLoadFlg = False
            If sender Is Day1Menu Then
                DownLoadM.DownLoadHTSourceM1()
            ElseIf sender Is Day2Menu Then
                DownLoadM.DownLoadHTSourceM2()
            ElseIf sender Is Day3Menu Then
                DownLoadM.DownLoadHTSourceM3()
            ElseIf sender Is Day4Menu Then
                DownLoadM.DownLoadHTSourceM4()
            Else
                DownLoadM.DownLoadHTSourceM()
            End If
            Call LzhThawKillM(MyPath, "HTSource.lzh")
            If sender Is Day1Menu Then
                DownLoadM.DownLoadHTSource2M1()
            ElseIf sender Is Day2Menu Then
                DownLoadM.DownLoadHTSource2M2()
            ElseIf sender Is Day3Menu Then
                DownLoadM.DownLoadHTSource2M3()
            ElseIf sender Is Day4Menu Then
                DownLoadM.DownLoadHTSource2M4()
            Else
                DownLoadM.DownLoadHTSource2M()
            End If
            Call LzhThawKillM(MyPath, "HTSource2.lzh")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        MyExplainText.Text = "Ready!"
    End Sub

    Private Sub SourcePMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourcePMenu.Click
        Try
            DownLoadFlg = False
            DownLoadM.DownLoadHTSourcePM()
            Call LzhThawKillM(MyWinPath, "HTSourceP.lzh")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        MyExplainText.Text = "Ready!"
    End Sub

    ''' <summary>
    ''' Each download sets DownLoadFlg once its archive has arrived: that archive is unpacked where
    ''' it landed and removed, as StatisticForm does for HTStatistic.lzh.
    ''' </summary>
    Private Sub LzhThawKillM(ByVal Folder As String, ByVal LzhName As String)
        If DownLoadFlg = True Then
            DownLoadFlg = False
            UnLha32Class.LzhThawM(Folder & "\" & LzhName, Folder & "\")
            Kill(Folder & "\" & LzhName)
        End If
    End Sub

    Private Sub MailTransMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MailTransMenu.Click
        ' Opened once: its close button (Button4) sets MailTransFormFlg again.
        If MailTransFormFlg = True Then
            MailTransFormFlg = False
            Dim MailForm As New MailTransForm
            MailForm.Show()
        End If
    End Sub

    Private Sub ExitMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenu.Click
        Me.Close()
    End Sub

End Class
