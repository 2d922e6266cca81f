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

        Catch ex As Exception
            MessageBox.Show(ex.Message, "MainForm Load Error")
        End Try
    End Sub

    Private Sub VersionMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionMenu.Click
        Dim r As New VersionInfo
        r.ShowDialog()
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

    Private Sub ExitMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenu.Click
        Me.Close()
    End Sub

End Class
