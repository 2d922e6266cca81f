' Estimates hit probabilities, formats star ratings, and loads trifecta odds into the shared
' MyOdds array for one race. Odds3QWConFirmM runs first. It builds the race key OddDateS, clears
' the odds tables, and probes the real-time feed through AxJVLink1 to set Odds3QKind.
' Odds3QWImportM then reopens the same key. It sends each record to JVDOdds3QM when Odds3QKind is
' not 1, or to JVDOdds3QWM when it is 1. Prob1stM fills Prob1st from the ResultMain table. The
' buttons change MinAiteNum within bounds and rerun IkkakuSenkinM.
Imports System.Data.OleDb

Partial Public Class IkkakuSenkin
    Inherits System.Windows.Forms.Form

    '‚ª‚˜‚ª‚˜‚¿‚ñ‚·ÌÞ¼Þ
    Private Sub RegularObj(ByRef Obj As Object)
        ' Obj is late bound, so any control lacking one of these properties throws at run time;
        ' the Catch shows the message instead of stopping. The 16x16 size is superseded by
        ' AutoSize being set to True.
        Try
            With Obj
                .TextAlign = ContentAlignment.MiddleCenter
                .Size = New System.Drawing.Size(16, 16)
                .AutoSize = True
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .BorderStyle = BorderStyle.None
                .BackColor = Color.WhiteSmoke
                .AutoSize = True
            End With
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
    Private Function HitProbM(ByVal Prob1 As Single, ByVal Prob2 As Single, ByVal Prob3 As Single) As Single
        Try
            Dim Probability2 As Single
            Dim Probability1 As Single
            Dim Probability3 As Single
            'Å‰‚©‚ç1—ˆAÅˆ«‚Å‚à2“Á‚¾‚»‚¤‚µ
            Probability1 = (Prob1 / 100)
            Probability2 = (Prob2 / 100)
            Probability3 = (Prob3 / 100)
            Probability2 = Probability2 * (1 / (1 - Probability1))
            Probability3 = Probability3 * (1 / (1 - Probability1 - (Prob2 / 100)))
            HitProbM = 100 * (Probability1 * Probability2 * Probability3)
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    Private Sub Prob1stM()
        '‚V’¦’†‚P’¦”»’f
        Dim MyHorseNum As Integer
        Dim MyProb As Single
        Dim t_connect As OleDbConnection
        Dim sql As String
        Dim t_cmd As OleDbCommand
        Dim t_adptr As OleDbDataReader
        ' Each ResultMain row stores Probability/100 in Prob1st, indexed by HNO. A later row with
        ' the same HNO overwrites the earlier one.
        Try
            t_connect = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" + "Data Source=" + MyPath + "\HTExpectation.MDB")
            sql = "SELECT * From ResultMain;"
            t_cmd = t_connect.CreateCommand
            t_cmd.CommandText = sql
            t_connect.Open()
            t_adptr = t_cmd.ExecuteReader()
            Do While t_adptr.Read
                MyHorseNum = t_adptr("HNO")
                MyProb = (t_adptr("Probability") / 100)
                Prob1st(MyHorseNum) = MyProb
            Loop
            t_adptr.Close()
            t_connect.Close()
        Catch oExcept As Exception
            System.Windows.Forms.MessageBox.Show(oExcept.Message, "ProbExpQu - Prob1st2nd3rdM Error")
        Finally
            ' The reader and connection are closed again here so that an exception after Open
            ' still releases the database file.
            If t_adptr IsNot Nothing Then t_adptr.Close()
            If t_connect IsNot Nothing Then t_connect.Close()
        End Try
    End Sub
    Private Function HitRecommendM(ByVal Recommend As String, ByVal Recommend2 As Integer, ByVal Recommend3 As Integer) As String
        Try
            Dim i As Integer
            Dim LenRecommend As Integer
            Dim RecomHoseTotal As Integer
            Dim ReAv As Integer

            LenRecommend = Len(Recommend)
            RecomHoseTotal = Recommend2 + Recommend3
            HitRecommendM = ""
            '11ƒpƒ^[ƒ“(2ŒÂ‘g‚Ý).12,13,21,22,23,31,32,33,Single,0,1
            ReAv = (LenRecommend * 1 + RecomHoseTotal) / 3
            If ReAv > 5 Then
                ReAv = 5
            End If
            If ReAv < 1 Then
                ReAv = 1
            End If

            For i = 1 To ReAv
                HitRecommendM += "★"
            Next
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    Private Function Odds3QWConFirmM()
        Try
            Dim Ret As Long
            Dim Buff As String
            Dim ReadCount As Long
            Dim Rbuff As String
            Dim bufSize As Integer
            Dim SumReadLen As Long

            Dim t_connect As OleDbConnection

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Odds3QKind starts at 2 and ends as 0 when no data or an error occurs, 1 when an "O6"
            ' record is seen, and 2 when the stream ends without one. Odds3QWImportM relies on
            ' this value.
            Odds3QKind = 2
            'JVInit
            Ret = AxJVLink1.JVInit("UNKNOWN")
            If Ret <> 0 Then
                MsgBox("JVInit" & "エラー")
                Exit Function
            End If
            System.Windows.Forms.Application.DoEvents()

            '‘¼‚ÌŒó•â‚ÌÌÞ¼Þ‚Ý‚½‚¢‚È‚Ì‚ÍŠÂ‹«·²½Ìß‚Å•ŽÀ‘Ô‚ð‘‚«Š·‚¦‚é„Ž©•ª
            t_connect = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" + "Data Source=" + MyPath + "\HTExpectation.MDB")

            OddYearS = NowYear
            ' Month, day, venue and race number are each zero-padded to two characters. Example:
            ' month 3 becomes "03" and race 11 stays "11". Values outside the accepted ranges
            ' abort with a message before the feed is opened.
            Select Case NowMonth
                Case Is < 10
                    OddMonthS = "0" & NowMonth
                Case 10, 11, 12
                    OddMonthS = NowMonth
                Case Else
                    MsgBox("月日が不正です。")
                    Exit Function
            End Select
            Select Case NowDay
                Case Is < 10
                    OddDayS = "0" & NowDay
                Case 10 To 31
                    OddDayS = NowDay
                Case Else
                    MsgBox("月日が不正です。")
                    Exit Function
            End Select
            Select Case NowTrna
                Case Is < 10
                    OddBashoS = "0" & NowTrna
                Case 10
                    OddBashoS = NowTrna
                Case Else
                    MsgBox("開催場所データが不正です。")
                    Exit Function
            End Select
            Select Case NowRaceNo
                Case Is < 10
                    OddRaceS = "0" & NowRaceNo
                Case 10 To 12
                    OddRaceS = NowRaceNo
                Case Else
                    MsgBox("レース番号が不正です。")
                    Exit Function
            End Select
            System.Windows.Forms.Application.DoEvents()

            ' The key is the year followed by the four two-character fields. Odds3QWImportM reuses
            ' it, so this method must run first.
            OddDateS = OddYearS & OddMonthS & OddDayS & OddBashoS & OddRaceS

            'JVRTOpen
            Ret = AxJVLink1.JVRTOpen("0B30", OddDateS)
            ' -504, -1 and every other negative code all leave Odds3QKind at 0. Only the values
            ' below -1 produce message boxes, and only those other than -504.
            If Ret = -504 Then
                Odds3QKind = 0
            ElseIf Ret < -1 Then
                MsgBox("JVRTOpen" & "エラー")
                MsgBox("Error No(ReturnCode) = " + CStr(Ret))
                Odds3QKind = 0
            ElseIf Ret = -1 Then
                Odds3QKind = 0
            Else
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                bufSize = 85000
                Buff = New String(vbNullChar, bufSize)
                SumReadLen = 0

                '2007/08/14
                Call InitialTableM.CommonInitializeM("Odds3QW")
                Call InitialTableM.CommonInitializeM("Odds3Q")
                Odds3QKind = 2

                Do
                    System.Windows.Forms.Application.DoEvents()
                    ReadCount = bufSize
                    Ret = AxJVLink1.JVRead(Buff, ReadCount, Rbuff)
                    ' The length JVRead reports back becomes the size requested on the next pass.
                    bufSize = ReadCount
                    Select Case Ret
                        'Žæ“¾ŠJŽn&áŠQ•t‚«
                        Case Is > 0
                            ' Only the first two characters matter here. The loop stops at the
                            ' first "O6" record, so the rest of the stream is not read.
                            Select Case Mid(Buff, 1, 2)
                                Case "O6"
                                    Odds3QKind = 1
                                    Exit Do
                            End Select
                        ' -1 and -3 fall through and the loop reads again. 0 ends the stream with
                        ' Odds3QKind still 2.
                        Case -1
                        Case 0
                            Exit Do
                        Case -3
                        Case Else
                            MsgBox("JVRead" & "エラー")
                            MsgBox("Error No = " + CStr(Ret))
                            Odds3QKind = 0
                            Exit Do
                    End Select
                Loop
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            'JVClose
            Ret = AxJVLink1.JVClose()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Depends on OddDateS and Odds3QKind left by Odds3QWConFirmM, and opens the feed a second time
    ''' to read every record.
    ''' </summary>
    Private Function Odds3QWImportM()
        Try
            Dim Ret As Long
            Dim Buff As String
            Dim ReadCount As Long
            Dim Rbuff As String
            Dim bufSize As Integer
            Dim SumReadLen As Long

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            'JVInit
            Ret = AxJVLink1.JVInit("UNKNOWN")
            If Ret <> 0 Then
                MsgBox("JVInit" & "エラー")
                Exit Function
            End If
            System.Windows.Forms.Application.DoEvents()

            'JVRTOpen
            Ret = AxJVLink1.JVRTOpen("0B30", OddDateS)
            If Ret = -504 Then
                Odds3QKind = 0
            ElseIf Ret < -1 Then
                MsgBox("JVRTOpen" & "エラー")
                MsgBox("Error No(ReturnCode) = " + CStr(Ret))
                Odds3QKind = 0
            ElseIf Ret = -1 Then
                Odds3QKind = 0
            Else
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                bufSize = 85000
                Buff = New String(vbNullChar, bufSize)
                SumReadLen = 0

                Do
                    System.Windows.Forms.Application.DoEvents()
                    ReadCount = bufSize
                    Ret = AxJVLink1.JVRead(Buff, ReadCount, Rbuff)
                    bufSize = ReadCount

                    System.Windows.Forms.Application.DoEvents()
                    ' Adds the full buffer length on every pass, including passes that return -1
                    ' or -3. The label therefore shows a running total of buffer lengths, not of
                    ' record bytes.
                    SumReadLen = SumReadLen + Len(Buff)
                    MyExplainText.Text = "Reading Data : " & SumReadLen.ToString

                    Dim MyAj As Integer
                    Select Case Ret
                        Case Is > 0

                            ' A non-numeric value at positions 36-37 makes CInt throw, which ends
                            ' the import through the outer Catch.
                            MyAj = CInt(Mid(Buff, 36, 2))
                            '2007/08/14
                            If Odds3QKind <> 1 Then
                                Select Case Mid(Buff, 1, 2)
                                    Case "O5"
                                        Call JVDOdds3QM(Buff)
                                    Case Else
                                End Select
                            ElseIf Odds3QKind = 1 Then
                                Select Case Mid(Buff, 1, 2)
                                    Case "O6"
                                        Call JVDOdds3QWM(Buff)
                                    Case Else
                                End Select
                            End If

                        Case -1
                            MyExplainText.Text = "Reading Data : " & SumReadLen.ToString
                            MyExplainText.Refresh()
                        Case 0
                            Exit Do
                        Case -3
                        Case Else
                            MsgBox("JVRead" & "エラー")
                            MsgBox("Error No = " + CStr(Ret))
                            Odds3QKind = 0
                            Exit Do
                    End Select
                Loop
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            'JVClose
            Ret = AxJVLink1.JVClose()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    Private Function JVDOdds3QM(ByVal OddsData As String) As Boolean
        Try
            JVDOdds3QM = False
            Dim iOddsCount As Integer
            Dim OddsData2 As String
            OddsData2 = OddsData
            Dim TotalSanrentan As String
            Dim MyAiFusoku As String
            Dim TotalSanrentanNum As Integer
            Dim No1th, No2th, No3th As Integer
            Dim MyAi1, MyAi2, MyAi3 As Integer
            Dim MyOddsVal As Long
            Dim MyOddsValS As String

            iOddsCount = 1

            ' Reads the runner count from positions 36-37. The loops skip storing any combination
            ' that uses a horse number above it.
            TotalSanrentan = Mid(OddsData2, 20, 2) & Mid(OddsData2, 12, 4) & Mid(OddsData2, 22, 6)

            TotalSanrentanNum = Mid(OddsData2, 36, 2)

            '"01"•ª"02"•ª"03"•ª
            For MyAi1 = 1 To 16
                For MyAi2 = MyAi1 + 1 To 17
                    For MyAi3 = MyAi2 + 1 To 18
                        If MyAi2 <= TotalSanrentanNum And MyAi1 <= TotalSanrentanNum And MyAi3 <= TotalSanrentanNum Then
                            ' Slot n holds the six-digit horse triple at 15n+26 and the
                            ' six-character odds at 15n+32. For n = 1, these are positions 41-46
                            ' and 47-52.
                            MyAiFusoku = Mid(OddsData2, iOddsCount * 15 + 26, 6)
                            No1th = Mid(MyAiFusoku, 1, 2)
                            No2th = Mid(MyAiFusoku, 3, 2)
                            No3th = Mid(MyAiFusoku, 5, 2)
                            MyOddsValS = Mid(OddsData2, 15 * iOddsCount + 32, 6)
                            ' Odds made only of spaces, dashes or asterisks are not stored. MyOdds
                            ' keeps whatever it already held for that triple.
                            If MyOddsValS <> StrDup(6, " ") And MyOddsValS <> StrDup(6, "-") And MyOddsValS <> StrDup(6, "*") Then
                                MyOddsVal = CLng(MyOddsValS)
                                ' The value is written only when the triple in the record matches
                                ' the loop indices.
                                If MyAi1 = No1th And MyAi2 = No2th And MyAi3 = No3th Then
                                    MyOdds(MyAi1, MyAi2, MyAi3) = MyOddsVal
                                End If
                            Else
                                MyOddsVal = 0
                            End If
                            iOddsCount = iOddsCount + 1
                        Else
                            iOddsCount = iOddsCount + 1
                        End If

                    Next MyAi3
                Next MyAi2
            Next MyAi1
            JVDOdds3QM = True
            Exit Function
        Catch ex As Exception
            MsgBox("Odds3Q" & "作成エラーPB")  '2007/09/03 BugFixHT004
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Parses an "O6" record, in which finishing order matters, into MyOdds.
    ''' </summary>
    Private Function JVDOdds3QWM(ByVal OddsData As String) As Boolean
        Try
            Dim t_connect As OleDbConnection
            t_connect = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" + "Data Source=" + MyPath + "\HTExpectation.MDB")
            JVDOdds3QWM = False
            Dim iOddsCount As Integer
            Dim OddsData2 As String
            OddsData2 = OddsData
            Dim TotalSanrentan As String
            Dim MyAiFusoku As String
            Dim TotalSanrentanNum As Integer
            Dim No1th, No2th, No3th As Integer
            Dim MyAi1, MyAi2, MyAi3 As Integer
            Dim MyOddsVal As Long
            Dim MyOddsValS As String
            iOddsCount = 1
            TotalSanrentan = Mid(OddsData2, 20, 2) & Mid(OddsData2, 12, 4) & Mid(OddsData2, 22, 6)
            TotalSanrentanNum = Mid(OddsData2, 36, 2)
            Dim OddReadTotal As Long
            ' OddReadTotal is a local that starts at zero, so the label shows only this record's
            ' length.
            OddReadTotal = OddReadTotal + Len(OddsData)
            MyExplainText.Text = "Reading Data : " & OddReadTotal.ToString


            '"01"•ª"02"•ª"03"•ª
            For MyAi1 = 1 To 18
                For MyAi2 = 1 To 18
                    If MyAi1 <> MyAi2 Then
                        For MyAi3 = 1 To 18
                            If Not (MyAi1 = MyAi3 Or MyAi2 = MyAi3) Then
                                If MyAi2 <= TotalSanrentanNum And MyAi1 <= TotalSanrentanNum And MyAi3 <= TotalSanrentanNum Then
                                    ' Slot n holds the horse triple at 17n+24 and seven-character
                                    ' odds at 17n+30. For n = 1, these are positions 41-46 and
                                    ' 47-53.
                                    MyAiFusoku = Mid(OddsData2, iOddsCount * 17 + 24, 6)
                                    No1th = Mid(MyAiFusoku, 1, 2)
                                    No2th = Mid(MyAiFusoku, 3, 2)
                                    No3th = Mid(MyAiFusoku, 5, 2)
                                    MyOddsValS = Mid(OddsData2, 17 * iOddsCount + 30, 7)
                                    If MyOddsValS <> StrDup(7, " ") And MyOddsValS <> StrDup(7, "-") And MyOddsValS <> StrDup(7, "*") Then
                                        ' Unlike JVDOdds3QM, the odds are converted only after the
                                        ' order check, so a mismatched slot is never parsed.
                                        If MyAi1 = No1th And MyAi2 = No2th And MyAi3 = No3th Then
                                            MyOdds(MyAi1, MyAi2, MyAi3) = CLng(MyOddsValS)
                                        End If
                                    Else
                                        MyOddsVal = 0
                                    End If
                                    iOddsCount = iOddsCount + 1
                                Else
                                    iOddsCount = iOddsCount + 1
                                End If
                            Else
                            End If
                        Next MyAi3
                    End If
                Next MyAi2
            Next MyAi1
            JVDOdds3QWM = True
            Exit Function
        Catch ex As Exception
            MsgBox("Odds3QW" & "作成エラー2PB")  '2007/09/03 BugFixHT004
            MsgBox(Err.Description)
        End Try
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The guard stops MinAiteNum from going below 2. IncDecFlg records the direction before
        ' IkkakuSenkinM recomputes.
        If MinAiteNum >= 3 Then
            IncDecFlg = 1
            MinAiteNum = MinAiteNum - 1
            Call IkkakuSenkinM()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Allows MinAiteNum to rise to at most NowHnum.
        If MinAiteNum <= NowHnum - 1 Then
            MinAiteNum = MinAiteNum + 1
            IncDecFlg = 2
            Call IkkakuSenkinM()
        End If
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        Try
            Dim iWebb
            ' Starts Internet Explorer through COM late binding. Any failure to create or drive it
            ' ends in the Catch message.
            iWebb = CreateObject("InternetExplorer.application")
            iWebb.Visible = True
            iWebb.Navigate("http://www.vendor.example/manual/HTWindows/W24.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

End Class
