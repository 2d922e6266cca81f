Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' 買い目: the ticket picks of the current race, as TicketChice wrote them when the race was
''' opened from ResultMenu (TicketChoiceM into TicketChoice3, TicketChoicePelveBexM into
''' TicketChoicePelveBex). One line per kind of pick; "該当なし" where the kind has none.
''' Button2 opens IkkakuSenkin, the trio and trifecta picks of the same race.
''' </summary>
Public Class TicketChoiceF

    Dim MyFormSizeX As Integer = 620
    Dim MyFormSizeY As Integer = 566
    ''' <summary>The line the next MyLineM call draws, counted from 0 below the title.</summary>
    Dim Linenum As Integer

    Private Sub TicketChoiceF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With Me
                .FormBorderStyle = FormBorderStyle.FixedSingle
                .StartPosition = FormStartPosition.CenterScreen
                .Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            End With

            Button1.Location = New System.Drawing.Point(MyFormSizeX - 100, MyFormSizeY - 65)
            Button1.Size = New System.Drawing.Size(80, 24)
            Button2.Location = New System.Drawing.Point(20, MyFormSizeY - 65)
            Button2.Size = New System.Drawing.Size(120, 24)

            With Label1
                .AutoSize = True
                .Location = New System.Drawing.Point(10, 2)
                .Font = New System.Drawing.Font("MS UI Gothic", 14, FontStyle.Bold, GraphicsUnit.Point, 128)
                .Text = "買い目 " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & NowRaceNo & "R " & NowHonDai
            End With

            Linenum = 0
            MyValueDrawM()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub MyValueDrawM()
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader

        Try
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            cn.Open()

            '単勝・馬連の買い目
            cm = New OleDbCommand("SELECT * From TicketChoice3;", cn)
            dr = cm.ExecuteReader()
            While dr.Read()
                MyLineM("■回収率重視型", "", True)
                MyLineM("　○軸", HnoList(dr, "WinTip1", "WinTip2", "WinTip3", "WinTip4"), False)
                MyLineM("　○連", QuList(dr, "QuTck1", "QuTck2", "QuTck3", "QuTck4", "QuTck5", "QuTck6"), False)
                MyLineM("■的中率重視型", "", True)
                MyLineM("　○軸", HnoList(dr, "WinTip1L1", "WinTip2L1", "WinTip3L1", "WinTip4L1", "WinSafe1", "WinSafe2", "WinSafe3", "WinTip1L2"), False)
                MyLineM("　○連", QuList(dr, "QuHotTc1", "QuHotTc2", "QuHotTc3", "QuHotTc4", "QuHotTc5", "QuHotTc6"), False)
                MyLineM("■本命狙い", "", True)
                MyLineM("　○軸", HnoList(dr, "WinHit1", "WinHit2", "WinHit3"), False)
                MyLineM("　○連", QuList(dr, "QuHitTc1", "QuHitTc2", "QuHitTc3", "QuHitTc4", "QuHitTc5", "QuHitTc6"), False)
                MyLineM("■穴狙い", "", True)
                MyLineM("　○軸", HnoList(dr, "SpecialTip1", "SpecialTip2"), False)
                MyLineM("■危険な人気馬", HnoList(dr, "Dager1", "Dager2", "Dager3"), True)
            End While
            dr.Close()

            'PelveBexの買い目
            cm = New OleDbCommand("SELECT * From TicketChoicePelveBex;", cn)
            dr = cm.ExecuteReader()
            While dr.Read()
                MyLineM("■PelveBex", "", True)
                MyLineM("　○勝負馬券", HnoList(dr, "TcRcmdA1", "TcRcmdA2", "TcRcmdA3", "TcRcmdA4"), False)
                MyLineM("　○準勝負馬券", HnoList(dr, "TcRcmdB1", "TcRcmdB2", "TcRcmdB3", "TcRcmdB4", "TcRcmdB5", "TcRcmdB6"), False)
                MyLineM("　○相手1", HnoList(dr, "TcRcmdC1", "TcRcmdC2", "TcRcmdC3", "TcRcmdC4", "TcRcmdC5", "TcRcmdC6"), False)
                MyLineM("　○相手2", HnoList(dr, "TcRcmdD1", "TcRcmdD2", "TcRcmdD3", "TcRcmdD4", "TcRcmdD5", "TcRcmdD6"), False)
                MyLineM("　○儲からない人気馬", HnoList(dr, "TcDgrs1", "TcDgrs2", "TcDgrs3"), False)
            End While
            dr.Close()
            cn.Close()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The horse numbers held in the named fields, as "3番 7番 ". A field that is empty or starts
    ''' with "-", "*" or "N" holds no pick, as in the mail of the same picks (MailTransForm.4.vb).
    ''' </summary>
    Private Function HnoList(ByVal dr As OleDbDataReader, ByVal ParamArray Fields() As String) As String
        Dim f As String
        Dim v As String
        HnoList = ""
        For Each f In Fields
            v = IIf(IsDBNull(dr(f)), "", dr(f))
            Select Case Mid$(v, 1, 1)
                Case "-", "*", "N", ""
                Case Else
                    HnoList = HnoList & CInt(v) & "番 "
            End Select
        Next
    End Function

    ''' <summary>The quinella tickets held in the named fields as they are stored, e.g. "03-07".</summary>
    Private Function QuList(ByVal dr As OleDbDataReader, ByVal ParamArray Fields() As String) As String
        Dim f As String
        Dim v As String
        QuList = ""
        For Each f In Fields
            v = IIf(IsDBNull(dr(f)), "", dr(f))
            Select Case Mid$(v, 1, 1)
                Case "-", "*", "N", ""
                Case Else
                    QuList = QuList & v & "  "
            End Select
        Next
    End Function

    ''' <summary>
    ''' One line: the caption, and the picks beside it. A heading (MyHead) with no picks of its own
    ''' shows only the caption; any other line with none shows 該当なし.
    ''' </summary>
    Private Sub MyLineM(ByVal Caption As String, ByVal Value As String, ByVal MyHead As Boolean)
        Dim MyLabel As Label

        MyLabel = New Label
        With MyLabel
            .AutoSize = False
            .Font = New System.Drawing.Font("MS UI Gothic", 9, IIf(MyHead, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.Point, 128)
            .Location = New System.Drawing.Point(20, 40 + 20 * Linenum)
            .Size = New System.Drawing.Size(150, 16)
            .Text = Caption
            .Name = "MyLabelC" & Linenum.ToString
        End With
        Me.Controls.Add(MyLabel)

        If Value <> "" Or MyHead = False Then
            MyLabel = New Label
            With MyLabel
                .AutoSize = False
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Location = New System.Drawing.Point(170, 40 + 20 * Linenum)
                .Size = New System.Drawing.Size(MyFormSizeX - 200, 16)
                .BackColor = Color.WhiteSmoke
                If Value = "" Then
                    .Text = "該当なし"
                Else
                    .Text = Value
                End If
                .Name = "MyLabelV" & Linenum.ToString
            End With
            Me.Controls.Add(MyLabel)
        End If

        Linenum = Linenum + 1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    '一獲千金(3連複・3連単の買い目)
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            Dim WinLoadFrom As New IkkakuSenkin
            WinLoadFrom.Show()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

End Class
