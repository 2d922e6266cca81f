''' <summary>
''' Shows the result of the race whose key is in NowRace. The load handler sizes the form, fills the
''' race header labels from the shared Now* values and calls MyValueDrawM. MyValueDrawM reads two
''' Access tables through OLE DB, adds one row of 15 runtime labels for each joined row matching
''' NowRace, builds payout text for Label4 and Label6 to Label11, and then calls FieldNameM to add
''' the column headers. The Paint handler draws a background box whose height comes from the field
''' Linenum, which the load handler sets to NowHnum before MyValueDrawM runs, plus a rule under the
''' headers. Row data passes through the class fields, which each matched database row overwrites
''' just before its labels are built.
''' </summary>
Public Class ResultTodayForm

    ''' <summary>
    ''' Fields from ResultRace to ResultL3FTim hold the values of the current joined results row.
    ''' They are overwritten on every row that matches NowRace, so after the loop they hold the last
    ''' matched row, which is why ResultHonDai still holds the race title when the load handler
    ''' builds Label1.
    ''' </summary>
    Dim ResultRace As String
    Dim ResultYear As Long
    Dim ResultMonth As Integer
    Dim ResultDay As Integer
    Dim ResultTrnaJ As String
    Dim ResultDGJ As String
    Dim ResultKyori As Integer
    Dim ResultHonDai As String
    Dim ResultGradeJ As String
    Dim ResultGracdJ As String
    Dim ResultWeatherJ As String
    Dim ResultHnum As Integer
    Dim ResultHno As Integer
    Dim ResultBno As Integer
    Dim ResultHName As String
    Dim ResultOrder1 As Integer
    Dim ResultOrder2 As Integer
    Dim ResultAcd As String
    ''' <summary>
    ''' Acd holds the raw ACD code as a number and decides the row colour and the "-" placeholders.
    ''' ResultAcd holds the text that DataCorrectClass.AcdM returns for the same code.
    ''' </summary>
    Dim Acd As Integer
    Dim Result1COrder, Result2COrder, Result3COrder, Result4COrder, ResultTimDef As String
    Dim ResultFav As Integer
    ''' <summary>
    ''' Odds arrive as an integer count of tenths and are stored here after division by 10, for
    ''' example 123 becomes 12.3.
    ''' </summary>
    Dim ResultWinOdds As Single
    Dim ResultTim As String
    Dim ResultL3FTim As String
    ''' <summary>
    ''' TNO1 to Uma3RTKin06 come from the JVDSokuhouSeisekiHr row for NowRace. Each number field is
    ''' paired with the amount field that follows it. The payout section picks how many pairs to
    ''' show by testing, highest pair first, whether that pair's number converts to a positive
    ''' integer.
    ''' </summary>
    Dim TNO1 As String
    Dim TKIN1 As String
    Dim TNO2 As String
    Dim TKIN2 As String
    Dim TNO3 As String
    Dim TKIN3 As String
    Dim FNO1 As String
    Dim FKIN1 As String
    Dim FNO2 As String
    Dim FKIN2 As String
    Dim FNO3 As String
    Dim FKIN3 As String
    Dim FNO4 As String
    Dim FKIN4 As String
    Dim FNO5 As String
    Dim FKIN5 As String
    ''' <summary>
    ''' Three bracket pairs. Each bracket number is read as two one-character digits, so "12" is
    ''' shown as "1-2".
    ''' </summary>
    Dim WakuBan01 As String
    Dim WakuHaitou01 As String
    Dim WakuBan02 As String
    Dim WakuHaitou02 As String
    Dim WakuBan03 As String
    Dim WakuHaitou03 As String
    ''' <summary>
    ''' Three pairs for the [馬連] line. Each number holds two two-character horse numbers, so "0305"
    ''' is shown as "03-05" with its leading zeros kept.
    ''' </summary>
    Dim UmaBan01 As String
    Dim UmaHaitou01 As String
    Dim UmaBan02 As String
    Dim UmaHaitou02 As String
    Dim UmaBan03 As String
    Dim UmaHaitou03 As String
    ''' <summary>
    ''' Seven pairs for the [ワイド] line, formatted the same way as the UmaBan pairs.
    ''' </summary>
    Dim WideBan01 As String
    Dim WideHaitou01 As String
    Dim WideBan02 As String
    Dim WideHaitou02 As String
    Dim WideBan03 As String
    Dim WideHaitou03 As String
    Dim WideBan04 As String
    Dim WideHaitou04 As String
    Dim WideBan05 As String
    Dim WideHaitou05 As String
    Dim WideBan06 As String
    Dim WideHaitou06 As String
    Dim WideBan07 As String
    Dim WideHaitou07 As String
    ''' <summary>
    ''' Six pairs for the [馬単] line, formatted the same way as the UmaBan pairs.
    ''' </summary>
    Dim UmaT01 As String
    Dim UmaTKin01 As String
    Dim UmaT02 As String
    Dim UmaTKin02 As String
    Dim UmaT03 As String
    Dim UmaTKin03 As String
    Dim UmaT04 As String
    Dim UmaTKin04 As String
    Dim UmaT05 As String
    Dim UmaTKin05 As String
    Dim UmaT06 As String
    Dim UmaTKin06 As String
    ''' <summary>
    ''' Three pairs for the [３連複] line. Each number holds three two-character horse numbers, so
    ''' "010203" is shown as "01-02-03".
    ''' </summary>
    Dim Uma3R01 As String
    Dim Uma3RKin01 As String
    Dim Uma3R02 As String
    Dim Uma3RKin02 As String
    Dim Uma3R03 As String
    Dim Uma3RKin03 As String
    ''' <summary>
    ''' Six pairs for the [３連単] line, formatted the same way as the Uma3R pairs.
    ''' </summary>
    Dim Uma3RT01 As String
    Dim Uma3RTKin01 As String
    Dim Uma3RT02 As String
    Dim Uma3RTKin02 As String
    Dim Uma3RT03 As String
    Dim Uma3RTKin03 As String
    Dim Uma3RT04 As String
    Dim Uma3RTKin04 As String
    Dim Uma3RT05 As String
    Dim Uma3RTKin05 As String
    Dim Uma3RT06 As String
    Dim Uma3RTKin06 As String

    ''' <summary>
    ''' Set to NowHnum in the load handler and read only by the Paint handler to size the background
    ''' box. MyValueDrawM declares a local with the same name that counts drawn rows from 0, so this
    ''' field is not advanced per row.
    ''' </summary>
    Dim Linenum As Integer
    ''' <summary>
    ''' Form width and height in pixels, set once at load. Button, panel and background positions
    ''' are all computed from them.
    ''' </summary>
    Dim MyFormSizeX As Integer
    Dim MyFormSizeY As Integer

    ''' <summary>
    ''' Vertical pitch in pixels between horse rows. Row k, counted from 0, is placed at y = 104 +
    ''' 17 * k.
    ''' </summary>
    Dim YUnit = 17

    ''' <summary>
    ''' Runs once when the form loads. It sets the fixed window size and position, lays out the
    ''' header labels, then calls MyValueDrawM. Label1 is written last because its title text
    ''' depends on a field that MyValueDrawM fills.
    ''' </summary>
    Private Sub ResultPastForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'フォームサイズ
            MyFormSizeX = 620
            MyFormSizeY = 566

            With Me
                .Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
                .Name = "ResultPastForm"
                .StartPosition = FormStartPosition.CenterScreen
                .Text = "RaceResult"
                .FormBorderStyle = FormBorderStyle.FixedSingle

                ' Centres the form on the primary screen with integer division. For a 1920 x 1080
                ' screen, Left = (1920 - 620) \ 2 = 650 and Top = (1080 - 566) \ 2 = 257.
                Dim scr As Rectangle = Screen.PrimaryScreen.Bounds
                .Left = (scr.Width - .Width) \ 2
                .Top = (scr.Height - .Height) \ 2
            End With

            With Button1
                ' Anchors the close button near the bottom-right corner. With a 620 x 566 form it
                ' lands at (525, 501).
                .Location = New System.Drawing.Point(MyFormSizeX - 95, MyFormSizeY - 65)
                .Size = New System.Drawing.Size(80, 24)
            End With

            'レースコントロール
            With Label1
                .AutoSize = True
                .Size = New System.Drawing.Size(400, 16)
                .Location = New System.Drawing.Point(10, 2)
                ' Character set 128 is the GDI Shift-JIS set, so the Japanese text in the labels
                ' renders with MS UI Gothic.
                .Font = New System.Drawing.Font("MS UI Gothic", 14, FontStyle.Bold, GraphicsUnit.Point, 128)
            End With

            With Label2
                .AutoSize = True
                .Size = New System.Drawing.Size(400, 12)
                .Location = New System.Drawing.Point(10, 24)
                .Font = New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
                ' Distance, grade and field size come from the shared Now* values, not from the
                ' database row. The trailing vbCrLf adds an empty second line to this auto-sized
                ' label.
                .Text = NowDGJ & " " & NowKyori & "m Grade:" & NowGradeJ & " " & NowHnum & "頭" & vbCrLf
            End With

            With Label3
                .AutoSize = True
                .Size = New System.Drawing.Size(300, 12)
                .Location = New System.Drawing.Point(210, 24)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                ' Track condition and weather also come from the shared Now* values and sit at x =
                ' 210 on the same line as Label2.
                .Text = "馬場状態:" & NowGracdJ & "   天候:" & NowWeatherJ
            End With

            ' Must be set before the first paint. The background rectangle height is Linenum *
            ' YUnit + 53, so with 16 runners it is 16 * 17 + 53 = 325 px, reaching y = 382, just
            ' past the last row ending at 104 + 15 * 17 + 16 = 375.
            Linenum = NowHnum

            MyValueDrawM()
            ' If no row matched NowRace, ResultHonDai is still Nothing. Concatenation treats it as
            ' empty, so the title ends right after "R ".
            Label1.Text = "レース結果 " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & NowRaceNo & "R " & ResultHonDai

        Catch ex As Exception
            ' Any exception during layout or loading shows two message boxes. The form still opens
            ' with whatever had been placed before the failure.
            MsgBox("ResutForm_Load Error!")
            MsgBox(Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the result grid and payout text. It first reads every joined race/horse row and draws
    ''' a label row for each one matching NowRace. It then reads the payout table, keeps the row for
    ''' NowRace, turns each bet type into one display string and assigns those strings to Label4 and
    ''' Label6 to Label11. It ends by calling FieldNameM and forcing a repaint.
    ''' </summary>
    Private Sub MyValueDrawM()
        Dim conRs As System.Data.OleDb.OleDbConnection = Nothing
        Dim conSCom As System.Data.OleDb.OleDbCommand
        Dim conSql As String
        Dim dataRs As System.Data.OleDb.OleDbDataReader = Nothing
        ' This local row counter starts at 0 for each call and decides the y position of each
        ' horse row. It is not the class field of the same name that Paint uses.
        Dim Linenum As Integer

        ' Running tab index for the created labels, starting at 0 and increasing by one per label.
        Dim Tnum As Integer
        Dim NLabel As Integer

        Try
            '**********************************************************************
            'accessデータベースに接続し、SQL文を実行した値をセットします
            conRs = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            conRs.Open()
            ' Selects every race column plus the per-horse columns. Because of the join, the race
            ' columns repeat on every horse row, which is why the race fields are reassigned on
            ' each match.
            conSql = "SELECT JVDSokuhouSeisekiRa.*, JVDSokuhouSeisekiSe.BNO, JVDSokuhouSeisekiSe.HNO, JVDSokuhouSeisekiSe.HNAME,"
            conSql = conSql & "JVDSokuhouSeisekiSe.ORD1, JVDSokuhouSeisekiSe.ORD2, JVDSokuhouSeisekiSe.ACD,"
            conSql = conSql & " JVDSokuhouSeisekiSe.TMDF, JVDSokuhouSeisekiSe.TIM, JVDSokuhouSeisekiSe.CORD,"
            conSql = conSql & " JVDSokuhouSeisekiSe.L3F, JVDSokuhouSeisekiSe.FAV, JVDSokuhouSeisekiSe.HAGE,"
            conSql = conSql & " JVDSokuhouSeisekiSe.ODDS"
            conSql = conSql & " FROM JVDSokuhouSeisekiRa"
            ' Each horse row in JVDSokuhouSeisekiSe is paired with its race row through the RACE
            ' key. A horse row with no race row is dropped.
            conSql = conSql & " INNER JOIN JVDSokuhouSeisekiSe ON JVDSokuhouSeisekiRa.RACE = JVDSokuhouSeisekiSe.Race"
            ' Sorting by race and then ORD2 makes the matched horses arrive in ORD2 order, so rows
            ' are drawn top to bottom in that order.
            conSql = conSql & " ORDER BY JVDSokuhouSeisekiRa.RACE, JVDSokuhouSeisekiSe.ORD2;"
            conSCom = New System.Data.OleDb.OleDbCommand(conSql, conRs)
            dataRs = conSCom.ExecuteReader

            ' Reads all races in the table and filters in code. Rows for other races are skipped
            ' without drawing anything.
            Do While dataRs.Read
                If NowRace = dataRs("Race") Then
                    ResultYear = dataRs("YR")
                    ' TSUKIHI is read as a four-character month-day string. "0415" gives month
                    ' "04", converted to 4, and day "15", converted to 15.
                    ResultMonth = Mid(dataRs("TSUKIHI"), 1, 2)
                    ResultDay = Mid(dataRs("TSUKIHI"), 3, 2)
                    ' Each raw code column is passed through the matching DataCorrectClass method,
                    ' and the returned text is stored for display.
                    ResultTrnaJ = DataCorrectClass.BashoInt(dataRs("BASHO"))
                    ResultDGJ = DataCorrectClass.DGM(dataRs("DG"))
                    ResultKyori = dataRs("KYORI")
                    ResultHonDai = dataRs("HONDAI")
                    ResultGradeJ = DataCorrectClass.GRADEM(dataRs("GRADE"))
                    ResultGracdJ = DataCorrectClass.GRCDM(dataRs("BABA"))
                    ResultWeatherJ = DataCorrectClass.WeatherM(dataRs("TENKOU"))
                    ResultHnum = dataRs("TOUSUU")

                    ResultHno = dataRs("HNO")
                    ResultBno = dataRs("BNO")
                    ResultHName = dataRs("HNAME")
                    ResultOrder1 = dataRs("ORD1")
                    ResultOrder2 = dataRs("ORD2")
                    ResultAcd = DataCorrectClass.AcdM(dataRs("ACD"))
                    Acd = dataRs("ACD")

                    ' CORD holds four two-character values, one per corner. "01020304" is split
                    ' into "01", "02", "03" and "04", and each piece is converted separately by
                    ' ConOrderM.
                    Result1COrder = DataCorrectClass.ConOrderM(Mid(dataRs("CORD"), 1, 2))
                    Result2COrder = DataCorrectClass.ConOrderM(Mid(dataRs("CORD"), 3, 2))
                    Result3COrder = DataCorrectClass.ConOrderM(Mid(dataRs("CORD"), 5, 2))
                    Result4COrder = DataCorrectClass.ConOrderM(Mid(dataRs("CORD"), 7, 2))
                    ResultTimDef = DataCorrectClass.TimDefM(dataRs("TMDF"))
                    ResultFav = dataRs("FAV")
                    ResultWinOdds = dataRs("Odds") / 10


                    ' TIM is in tenths. For example 1234 gives 123.4 s: Fix(123.4 / 60) = 2 gives
                    ' "2分"; Fix(123.4 - 120) = 3, formatted "0#", gives "03秒"; (123.4 - 123) * 10
                    ' rounds to 4. The result is "2分03秒4".
                    ResultTim = Fix(dataRs("TIM") / 10 / 60) & "分" & Format(Fix(dataRs("TIM") / 10 - 60 * Fix((dataRs("TIM") / 10 / 60))), "0#") & "秒" & Format(((dataRs("TIM") / 10) - Fix((dataRs("TIM") / 10))) * 10, "0")
                    ' L3F is also in tenths. For example 345 gives Fix(34.5) = 34, shown as "34秒",
                    ' followed by 345 - 340 = 5. The result is "34秒5".
                    ResultL3FTim = Format(Fix(dataRs("L3F") / 10), "0#") & "秒" & Format((dataRs("L3F")) - (10 * Fix((dataRs("L3F") / 10))), "0")

                    'タイム系****************************************************
                    NLabel = 1
                    ' Builds one row of labels. NLabel is a column slot and x = 4 + NLabel * 20.
                    ' Each case advances NLabel straight to the next used slot (1, 3, 4, 5, 10,
                    ' 14, 16, 18, 19, 21, 22, 23, 24, 25, 26), so each row gets 15 labels. The +4
                    ' after slot 26 gives 30, which ends the loop.
                    Do While NLabel < 28
                        ' Because the Dim runs on every pass, a new Label is created for each
                        ' slot. The common settings below apply to all slots, and the Select then
                        ' overrides size, font and alignment per column.
                        Dim MyLabel As New Label
                        With MyLabel
                            .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                            .Size = New System.Drawing.Size(20, 14)

                            ' A nonzero ACD code shades the whole row light grey. The order,
                            ' favourite, odds and ORD1 columns then show "-" instead of numbers.
                            If Acd = 0 Then
                                .BackColor = Color.WhiteSmoke
                            Else
                                .BackColor = Color.LightGray
                            End If
                            .ForeColor = Color.Black

                            .TextAlign = ContentAlignment.TopLeft
                            ' The name joins the row number and the slot number, for example row
                            ' 2, slot 10 gives "MyLabel210".
                            .Name = "MyLabel" & Linenum.ToString & NLabel.ToString
                            .TabIndex = Tnum
                            Tnum = Tnum + 1
                        End With

                        ' Slot x positions are 24, 64, 84, 104, 204, 284, 324, 364, 384, 424, 444,
                        ' 464, 484, 504 and 524. Each label is sized so it ends before the next
                        ' slot, for example the 100 px horse name at x = 104 ends at x = 204 where
                        ' the time starts.
                        Select Case NLabel
                            Case 1
                                With MyLabel
                                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Bold, GraphicsUnit.Point, 128)
                                    .Size = New System.Drawing.Size(30, 16)
                                    ' The first row, with the local counter at 0, sits at y = 104,
                                    ' just below the rule that Paint draws at y = 100. The second
                                    ' row sits at 121.
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    If Acd = 0 Then
                                        ' The finishing position shown is ORD2, the same value
                                        ' used to sort the rows.
                                        .Text = ResultOrder2
                                    Else
                                        .Text = "-"
                                    End If
                                    .TextAlign = ContentAlignment.MiddleCenter

                                End With

                                Me.Controls.Add(MyLabel)
                                ' The order label is 30 px wide, covering x = 24 to 54, so slot 2
                                ' is skipped and the next slot is 3 at x = 64.
                                NLabel = NLabel + 2
                            Case 3
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(20, 16)
                                    .Text = ResultBno

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 1
                            Case 4
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    ' Only the horse-number column has a border, which sets it
                                    ' apart from the bracket number to its left.
                                    .BorderStyle = BorderStyle.FixedSingle
                                    .Size = New System.Drawing.Size(20, 16)
                                    .Text = ResultHno
                                    .TextAlign = ContentAlignment.MiddleCenter


                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 1

                            Case 5
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(100, 16)
                                    .Text = ResultHName

                                End With

                                Me.Controls.Add(MyLabel)
                                ' The 100 px name label spans slots 5 to 9, so NLabel jumps to 10.
                                NLabel = NLabel + 5
                            Case 10
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(60, 16)
                                    ' Right-aligned inside 60 px so times such as "2分03秒4" line up
                                    ' at their right edge.
                                    .Text = ResultTim
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                ' The 60 px time covers slots 10 to 12 and the slot step is +4, so
                                ' slot 13 is left blank as a gap before the margin column.
                                NLabel = NLabel + 4
                            Case 14
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(40, 16)
                                    .Text = ResultTimDef
                                    .TextAlign = ContentAlignment.TopLeft

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 2
                            Case 16
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(40, 16)
                                    .Text = ResultL3FTim
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 2
                            Case 18
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(20, 16)
                                    ' The favourite rank is shown only for rows with ACD code 0.
                                    If Acd = 0 Then
                                        .Text = ResultFav
                                    Else
                                        .Text = "-"
                                    End If
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 1

                            Case 19
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(40, 16)
                                    If Acd = 0 Then
                                        ' "###.0" always prints one decimal but no leading zero,
                                        ' so 12.3 shows as "12.3" and 0.5 shows as ".5".
                                        .Text = Format(ResultWinOdds, "###.0")
                                    Else
                                        .Text = "-"
                                    End If
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 2
                            Case 21
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(20, 16)
                                    ' Slots 21 to 24 hold the four corner positions in CORD order,
                                    ' each in a 20 px column.
                                    .Text = Result1COrder
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 1

                            Case 22
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(20, 16)
                                    .Text = Result2COrder
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 1
                            Case 23
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(20, 16)
                                    .Text = Result3COrder
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 1
                            Case 24
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(20, 16)
                                    .Text = Result4COrder
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 1
                            Case 25
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(20, 16)
                                    If Acd = 0 Then
                                        ' Slot 25 shows ORD1 under the 入線 header, while the first
                                        ' column shows ORD2.
                                        .Text = ResultOrder1
                                    Else
                                        .Text = "-"
                                    End If
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                NLabel = NLabel + 1
                            Case 26
                                With MyLabel
                                    .Location = New System.Drawing.Point((4 + NLabel * 20), 104 + YUnit * Linenum)
                                    .Size = New System.Drawing.Size(70, 16)
                                    ' The 70 px remarks label at x = 524 ends at x = 594, inside
                                    ' the 620 px form.
                                    .Text = ResultAcd
                                    .TextAlign = ContentAlignment.TopRight

                                End With

                                Me.Controls.Add(MyLabel)
                                ' +4 takes NLabel from 26 to 30, which ends the slot loop.
                                NLabel = NLabel + 4

                            Case Else
                                ' No path starting at slot 1 reaches this branch. It only advances
                                ' NLabel if a step is changed to land on an unused slot, and
                                ' without it such a slot would never increase and the loop would
                                ' not end.
                                NLabel = NLabel + 1

                        End Select

                    Loop

                    ' Moves the next matched horse down one YUnit.
                    Linenum = Linenum + 1

                End If
            Loop
            ' The reader and connection are closed before the variables are reused for the payout
            ' query. The Finally block only sees the objects assigned last.
            dataRs.Close()
            conRs.Close()
            '払戻系*************************************************************************************
            conRs = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' All payout rows are read and filtered in code. If several rows share NowRace, the
            ' last one read wins.
            conSql = "SELECT * From JVDSokuhouSeisekiHr"
            conSCom = conRs.CreateCommand()
            conSCom.CommandText = conSql
            ' The connection is opened after the command is created, and ExecuteReader needs it
            ' open.
            conRs.Open()
            dataRs = conSCom.ExecuteReader
            Do While dataRs.Read
                ' If no row matches, every payout field stays Nothing. CInt and CLng turn Nothing
                ' into 0, so the bet strings below fall back to "-" and the win line reads "0番
                ' \0".
                If NowRace = dataRs("Race") Then

                    TNO1 = dataRs("TNO1")
                    TKIN1 = dataRs("TKIN1")
                    TNO2 = dataRs("TNO2")
                    TKIN2 = dataRs("TKIN2")
                    TNO3 = dataRs("TNO3")
                    TKIN3 = dataRs("TKIN3")
                    FNO1 = dataRs("FNO1")
                    FKIN1 = dataRs("FKIN1")
                    FNO2 = dataRs("FNO2")
                    FKIN2 = dataRs("FKIN2")
                    FNO3 = dataRs("FNO3")
                    FKIN3 = dataRs("FKIN3")
                    FNO4 = dataRs("FNO4")
                    FKIN4 = dataRs("FKIN4")
                    FNO5 = dataRs("FNO5")
                    FKIN5 = dataRs("FKIN5")
                    WakuBan01 = dataRs("WakuBan01")
                    WakuHaitou01 = dataRs("WakuHaitou01")
                    WakuBan02 = dataRs("WakuBan02")
                    WakuHaitou02 = dataRs("WakuHaitou02")
                    WakuBan03 = dataRs("WakuBan03")
                    WakuHaitou03 = dataRs("WakuHaitou03")
                    UmaBan01 = dataRs("UmaBan01")
                    UmaHaitou01 = dataRs("UmaHaitou01")
                    UmaBan02 = dataRs("UmaBan02")
                    UmaHaitou02 = dataRs("UmaHaitou02")
                    UmaBan03 = dataRs("UmaBan03")
                    UmaHaitou03 = dataRs("UmaHaitou03")
                    WideBan01 = dataRs("WideBan01")
                    WideHaitou01 = dataRs("WideHaitou01")
                    WideBan02 = dataRs("WideBan02")
                    WideHaitou02 = dataRs("WideHaitou02")
                    WideBan03 = dataRs("WideBan03")
                    WideHaitou03 = dataRs("WideHaitou03")
                    WideBan04 = dataRs("WideBan04")
                    WideHaitou04 = dataRs("WideHaitou04")
                    WideBan05 = dataRs("WideBan05")
                    WideHaitou05 = dataRs("WideHaitou05")
                    WideBan06 = dataRs("WideBan06")
                    WideHaitou06 = dataRs("WideHaitou06")
                    WideBan07 = dataRs("WideBan07")
                    WideHaitou07 = dataRs("WideHaitou07")
                    UmaT01 = dataRs("UmaT01")
                    UmaTKin01 = dataRs("UmaTKin01")
                    UmaT02 = dataRs("UmaT02")
                    UmaTKin02 = dataRs("UmaTKin02")
                    UmaT03 = dataRs("UmaT03")
                    UmaTKin03 = dataRs("UmaTKin03")
                    UmaT04 = dataRs("UmaT04")
                    UmaTKin04 = dataRs("UmaTKin04")
                    UmaT05 = dataRs("UmaT05")
                    UmaTKin05 = dataRs("UmaTKin05")
                    UmaT06 = dataRs("UmaT06")
                    UmaTKin06 = dataRs("UmaTKin06")
                    Uma3R01 = dataRs("Uma3R01")
                    Uma3RKin01 = dataRs("Uma3RKin01")
                    Uma3R02 = dataRs("Uma3R02")
                    Uma3RKin02 = dataRs("Uma3RKin02")
                    Uma3R03 = dataRs("Uma3R03")
                    Uma3RKin03 = dataRs("Uma3RKin03")
                    Uma3RT01 = dataRs("Uma3RT01")
                    Uma3RTKin01 = dataRs("Uma3RTKin01")
                    Uma3RT02 = dataRs("Uma3RT02")
                    Uma3RTKin02 = dataRs("Uma3RTKin02")
                    Uma3RT03 = dataRs("Uma3RT03")
                    Uma3RTKin03 = dataRs("Uma3RTKin03")
                    Uma3RT04 = dataRs("Uma3RT04")
                    Uma3RTKin04 = dataRs("Uma3RTKin04")
                    Uma3RT05 = dataRs("Uma3RT05")
                    Uma3RTKin05 = dataRs("Uma3RTKin05")
                    Uma3RT06 = dataRs("Uma3RT06")
                    Uma3RTKin06 = dataRs("Uma3RTKin06")

                End If
            Loop
            dataRs.Close()
            conRs.Close()

            Dim ShoFukuStr$

            ' The highest populated pair sets how many entries are shown. For example, TNO2 = "07"
            ' with TNO3 = "00" shows two entries. An empty or non-numeric string makes CInt throw,
            ' and control jumps to the Catch, leaving the payout labels unfilled.
            If CInt(TNO3) > 0 Then
                ' CLng drops leading zeros. TNO1 = "05" with TKIN1 = "000350" gives "5番 \350".
                ' Three spaces separate the entries.
                ShoFukuStr = CLng(TNO1) & "番 \" & CLng(TKIN1) & "   " & CLng(TNO2) & "番 \" & CLng(TKIN2) & "   " & CLng(TNO3) & "番 \" & CLng(TKIN3)
            ElseIf CInt(TNO2) > 0 Then
                ShoFukuStr = CLng(TNO1) & "番 \" & CLng(TKIN1) & "   " & CLng(TNO2) & "番 \" & CLng(TKIN2)
            Else
                ' The win text always contains at least the first pair, even when TNO1 is 0.
                ShoFukuStr = CLng(TNO1) & "番 \" & CLng(TKIN1)
            End If

            Dim FukuStr$

            ' Unlike the win text, this chain needs FNO2 to be positive. With only FNO1 filled,
            ' the text is "-".
            If CInt(FNO5) > 0 Then
                FukuStr = CLng(FNO1) & "番 \" & CLng(FKIN1) & "   " & CLng(FNO2) & "番 \" & CLng(FKIN2) & "   " & CLng(FNO3) & "番 \" & CLng(FKIN3) & "   " & CLng(FNO4) & "番 \" & CLng(FKIN4) & "   " & CLng(FNO5) & "番 \" & CLng(FKIN5)
            ElseIf CInt(FNO4) > 0 Then
                FukuStr = CLng(FNO1) & "番 \" & CLng(FKIN1) & "   " & CLng(FNO2) & "番 \" & CLng(FKIN2) & "   " & CLng(FNO3) & "番 \" & CLng(FKIN3) & "   " & CLng(FNO4) & "番 \" & CLng(FKIN4)
            ElseIf CInt(FNO3) > 0 Then
                FukuStr = CLng(FNO1) & "番 \" & CLng(FKIN1) & "   " & CLng(FNO2) & "番 \" & CLng(FKIN2) & "   " & CLng(FNO3) & "番 \" & CLng(FKIN3)
            ElseIf CInt(FNO2) > 0 Then
                FukuStr = CLng(FNO1) & "番 \" & CLng(FKIN1) & "   " & CLng(FNO2) & "番 \" & CLng(FKIN2)
            Else
                FukuStr = "-"

            End If

            Dim WakuStr$

            ' Each bracket entry is shown as digit-dash-digit from WakuBan, and the amount loses
            ' its leading zeros through CLng. "12" with "000860" gives "1-2 \860".
            If CInt(WakuBan03) > 0 Then
                WakuStr = Mid(WakuBan01, 1, 1) & "-" & Mid(WakuBan01, 2, 1) & " \" & CLng(WakuHaitou01) & "   " & _
                            Mid(WakuBan02, 1, 1) & "-" & Mid(WakuBan02, 2, 1) & " \" & CLng(WakuHaitou02) & "   " & _
                            Mid(WakuBan03, 1, 1) & "-" & Mid(WakuBan03, 2, 1) & " \" & CLng(WakuHaitou03)
            ElseIf CInt(WakuBan02) > 0 Then
                WakuStr = Mid(WakuBan01, 1, 1) & "-" & Mid(WakuBan01, 2, 1) & " \" & CLng(WakuHaitou01) & "   " & _
                Mid(WakuBan02, 1, 1) & "-" & Mid(WakuBan02, 2, 1) & " \" & CLng(WakuHaitou02)
            ElseIf CInt(WakuBan01) > 0 Then
                WakuStr = Mid(WakuBan01, 1, 1) & "-" & Mid(WakuBan01, 2, 1) & " \" & CLng(WakuHaitou01)
            Else
                WakuStr = "-"

            End If

            Dim UmaStr$

            ' Horse pairs keep their two-digit form. UmaBan01 = "0305" with amount "001230" gives
            ' "03-05 \1230".
            If CInt(UmaBan03) > 0 Then
                UmaStr = Mid(UmaBan01, 1, 2) & "-" & Mid(UmaBan01, 3, 2) & " \" & CLng(UmaHaitou01) & "   " & _
                            Mid(UmaBan02, 1, 2) & "-" & Mid(UmaBan02, 3, 2) & " \" & CLng(UmaHaitou02) & "   " & _
                            Mid(UmaBan03, 1, 2) & "-" & Mid(UmaBan03, 3, 2) & " \" & CLng(UmaHaitou03)
            ElseIf CInt(UmaBan02) > 0 Then
                UmaStr = Mid(UmaBan01, 1, 2) & "-" & Mid(UmaBan01, 3, 2) & " \" & CLng(UmaHaitou01) & "   " & _
                Mid(UmaBan02, 1, 2) & "-" & Mid(UmaBan02, 3, 2) & " \" & CLng(UmaHaitou02)
            ElseIf CInt(UmaBan01) > 0 Then
                UmaStr = Mid(UmaBan01, 1, 2) & "-" & Mid(UmaBan01, 3, 2) & " \" & CLng(UmaHaitou01)
            Else
                UmaStr = "-"

            End If

            Dim WideStr$

            ' Same pattern for up to seven pairs, tested from the seventh down. If only WideBan01
            ' is positive, one entry is shown.
            If CInt(WideBan07) > 0 Then
                WideStr = Mid(WideBan01, 1, 2) & "-" & Mid(WideBan01, 3, 2) & " \" & CLng(WideHaitou01) & "   " & _
                            Mid(WideBan02, 1, 2) & "-" & Mid(WideBan02, 3, 2) & " \" & CLng(WideHaitou02) & "   " & _
                            Mid(WideBan03, 1, 2) & "-" & Mid(WideBan03, 3, 2) & " \" & CLng(WideHaitou03) & "   " & _
                            Mid(WideBan04, 1, 2) & "-" & Mid(WideBan04, 3, 2) & " \" & CLng(WideHaitou04) & "   " & _
                            Mid(WideBan05, 1, 2) & "-" & Mid(WideBan05, 3, 2) & " \" & CLng(WideHaitou05) & "   " & _
                            Mid(WideBan06, 1, 2) & "-" & Mid(WideBan06, 3, 2) & " \" & CLng(WideHaitou06) & "   " & _
                            Mid(WideBan07, 1, 2) & "-" & Mid(WideBan07, 3, 2) & " \" & CLng(WideHaitou07)
            ElseIf CInt(WideBan06) > 0 Then
                WideStr = Mid(WideBan01, 1, 2) & "-" & Mid(WideBan01, 3, 2) & " \" & CLng(WideHaitou01) & "   " & _
                            Mid(WideBan02, 1, 2) & "-" & Mid(WideBan02, 3, 2) & " \" & CLng(WideHaitou02) & "   " & _
                            Mid(WideBan03, 1, 2) & "-" & Mid(WideBan03, 3, 2) & " \" & CLng(WideHaitou03) & "   " & _
                            Mid(WideBan04, 1, 2) & "-" & Mid(WideBan04, 3, 2) & " \" & CLng(WideHaitou04) & "   " & _
                            Mid(WideBan05, 1, 2) & "-" & Mid(WideBan05, 3, 2) & " \" & CLng(WideHaitou05) & "   " & _
                            Mid(WideBan06, 1, 2) & "-" & Mid(WideBan06, 3, 2) & " \" & CLng(WideHaitou06)
            ElseIf CInt(WideBan05) > 0 Then
                WideStr = Mid(WideBan01, 1, 2) & "-" & Mid(WideBan01, 3, 2) & " \" & CLng(WideHaitou01) & "   " & _
                            Mid(WideBan02, 1, 2) & "-" & Mid(WideBan02, 3, 2) & " \" & CLng(WideHaitou02) & "   " & _
                            Mid(WideBan03, 1, 2) & "-" & Mid(WideBan03, 3, 2) & " \" & CLng(WideHaitou03) & "   " & _
                            Mid(WideBan04, 1, 2) & "-" & Mid(WideBan04, 3, 2) & " \" & CLng(WideHaitou04) & "   " & _
                            Mid(WideBan05, 1, 2) & "-" & Mid(WideBan05, 3, 2) & " \" & CLng(WideHaitou05)
            ElseIf CInt(WideBan04) > 0 Then
                WideStr = Mid(WideBan01, 1, 2) & "-" & Mid(WideBan01, 3, 2) & " \" & CLng(WideHaitou01) & "   " & _
                            Mid(WideBan02, 1, 2) & "-" & Mid(WideBan02, 3, 2) & " \" & CLng(WideHaitou02) & "   " & _
                            Mid(WideBan03, 1, 2) & "-" & Mid(WideBan03, 3, 2) & " \" & CLng(WideHaitou03) & "   " & _
                            Mid(WideBan04, 1, 2) & "-" & Mid(WideBan04, 3, 2) & " \" & CLng(WideHaitou04)
            ElseIf CInt(WideBan03) > 0 Then
                WideStr = Mid(WideBan01, 1, 2) & "-" & Mid(WideBan01, 3, 2) & " \" & CLng(WideHaitou01) & "   " & _
                            Mid(WideBan02, 1, 2) & "-" & Mid(WideBan02, 3, 2) & " \" & CLng(WideHaitou02) & "   " & _
                            Mid(WideBan03, 1, 2) & "-" & Mid(WideBan03, 3, 2) & " \" & CLng(WideHaitou03)
            ElseIf CInt(WideBan02) > 0 Then
                WideStr = Mid(WideBan01, 1, 2) & "-" & Mid(WideBan01, 3, 2) & " \" & CLng(WideHaitou01) & "   " & _
                            Mid(WideBan02, 1, 2) & "-" & Mid(WideBan02, 3, 2) & " \" & CLng(WideHaitou02)
            ElseIf CInt(WideBan01) > 0 Then
                WideStr = Mid(WideBan01, 1, 2) & "-" & Mid(WideBan01, 3, 2) & " \" & CLng(WideHaitou01)
            Else
                WideStr = "-"

            End If

            Dim UmaTStr$

            ' Same pattern for up to six ordered pairs, tested from the sixth down.
            If CInt(UmaT06) > 0 Then
                UmaTStr = Mid(UmaT01, 1, 2) & "-" & Mid(UmaT01, 3, 2) & " \" & CLng(UmaTKin01) & "   " & _
                            Mid(UmaT02, 1, 2) & "-" & Mid(UmaT02, 3, 2) & " \" & CLng(UmaTKin02) & "   " & _
                            Mid(UmaT03, 1, 2) & "-" & Mid(UmaT03, 3, 2) & " \" & CLng(UmaTKin03) & "   " & _
                            Mid(UmaT04, 1, 2) & "-" & Mid(UmaT04, 3, 2) & " \" & CLng(UmaTKin04) & "   " & _
                            Mid(UmaT05, 1, 2) & "-" & Mid(UmaT05, 3, 2) & " \" & CLng(UmaTKin05) & "   " & _
                            Mid(UmaT06, 1, 2) & "-" & Mid(UmaT06, 3, 2) & " \" & CLng(UmaTKin06)
            ElseIf CInt(UmaT05) > 0 Then
                UmaTStr = Mid(UmaT01, 1, 2) & "-" & Mid(UmaT01, 3, 2) & " \" & CLng(UmaTKin01) & "   " & _
                            Mid(UmaT02, 1, 2) & "-" & Mid(UmaT02, 3, 2) & " \" & CLng(UmaTKin02) & "   " & _
                            Mid(UmaT03, 1, 2) & "-" & Mid(UmaT03, 3, 2) & " \" & CLng(UmaTKin03) & "   " & _
                            Mid(UmaT04, 1, 2) & "-" & Mid(UmaT04, 3, 2) & " \" & CLng(UmaTKin04) & "   " & _
                            Mid(UmaT05, 1, 2) & "-" & Mid(UmaT05, 3, 2) & " \" & CLng(UmaTKin05)
            ElseIf CInt(UmaT04) > 0 Then
                UmaTStr = Mid(UmaT01, 1, 2) & "-" & Mid(UmaT01, 3, 2) & " \" & CLng(UmaTKin01) & "   " & _
                            Mid(UmaT02, 1, 2) & "-" & Mid(UmaT02, 3, 2) & " \" & CLng(UmaTKin02) & "   " & _
                            Mid(UmaT03, 1, 2) & "-" & Mid(UmaT03, 3, 2) & " \" & CLng(UmaTKin03) & "   " & _
                            Mid(UmaT04, 1, 2) & "-" & Mid(UmaT04, 3, 2) & " \" & CLng(UmaTKin04)
            ElseIf CInt(UmaT03) > 0 Then
                UmaTStr = Mid(UmaT01, 1, 2) & "-" & Mid(UmaT01, 3, 2) & " \" & CLng(UmaTKin01) & "   " & _
                            Mid(UmaT02, 1, 2) & "-" & Mid(UmaT02, 3, 2) & " \" & CLng(UmaTKin02) & "   " & _
                            Mid(UmaT03, 1, 2) & "-" & Mid(UmaT03, 3, 2) & " \" & CLng(UmaTKin03)
            ElseIf CInt(UmaT02) > 0 Then
                UmaTStr = Mid(UmaT01, 1, 2) & "-" & Mid(UmaT01, 3, 2) & " \" & CLng(UmaTKin01) & "   " & _
                            Mid(UmaT02, 1, 2) & "-" & Mid(UmaT02, 3, 2) & " \" & CLng(UmaTKin02)
            ElseIf CInt(UmaT01) > 0 Then
                UmaTStr = Mid(UmaT01, 1, 2) & "-" & Mid(UmaT01, 3, 2) & " \" & CLng(UmaTKin01)
            Else
                UmaTStr = "-"

            End If

            Dim ThreeUmaStr$

            If CInt(Uma3R03) > 0 Then
                ' Three-horse entries split six characters into three two-character parts.
                ' "010203" with "012340" gives "01-02-03 \12340".
                ThreeUmaStr = Mid(Uma3R01, 1, 2) & "-" & Mid(Uma3R01, 3, 2) & "-" & Mid(Uma3R01, 5, 2) & " \" & CLng(Uma3RKin01) & "   " & _
                             Mid(Uma3R02, 1, 2) & "-" & Mid(Uma3R02, 3, 2) & "-" & Mid(Uma3R02, 5, 2) & " \" & CLng(Uma3RKin02) & "   " & _
                            Mid(Uma3R03, 1, 2) & "-" & Mid(Uma3R03, 3, 2) & "-" & Mid(Uma3R03, 5, 2) & " \" & CLng(Uma3RKin03)
            ElseIf CInt(Uma3R02) > 0 Then
                ThreeUmaStr = Mid(Uma3R01, 1, 2) & "-" & Mid(Uma3R01, 3, 2) & "-" & Mid(Uma3R01, 5, 2) & " \" & CLng(Uma3RKin01) & "   " & _
                                   Mid(Uma3R02, 1, 2) & "-" & Mid(Uma3R02, 3, 2) & "-" & Mid(Uma3R02, 5, 2) & " \" & CLng(Uma3RKin02)
            ElseIf CInt(Uma3R01) > 0 Then
                ThreeUmaStr = Mid(Uma3R01, 1, 2) & "-" & Mid(Uma3R01, 3, 2) & "-" & Mid(Uma3R01, 5, 2) & " \" & CLng(Uma3RKin01)
            Else
                ThreeUmaStr = "-"

            End If

            Dim ThreeUmaTStr$

            ' Same three-part format for up to six entries, tested from the sixth down.
            If CInt(Uma3RT06) > 0 Then
                ThreeUmaTStr = Mid(Uma3RT01, 1, 2) & "-" & Mid(Uma3RT01, 3, 2) & "-" & Mid(Uma3RT01, 5, 2) & " \" & CLng(Uma3RTKin01) & "   " & _
                            Mid(Uma3RT02, 1, 2) & "-" & Mid(Uma3RT02, 3, 2) & "-" & Mid(Uma3RT02, 5, 2) & " \" & CLng(Uma3RTKin02) & "   " & _
                            Mid(Uma3RT03, 1, 2) & "-" & Mid(Uma3RT03, 3, 2) & "-" & Mid(Uma3RT03, 5, 2) & " \" & CLng(Uma3RTKin03) & "   " & _
                            Mid(Uma3RT04, 1, 2) & "-" & Mid(Uma3RT04, 3, 2) & "-" & Mid(Uma3RT04, 5, 2) & " \" & CLng(Uma3RTKin04) & "   " & _
                            Mid(Uma3RT05, 1, 2) & "-" & Mid(Uma3RT05, 3, 2) & "-" & Mid(Uma3RT05, 5, 2) & " \" & CLng(Uma3RTKin05) & "   " & _
                            Mid(Uma3RT06, 1, 2) & "-" & Mid(Uma3RT06, 3, 2) & "-" & Mid(Uma3RT06, 5, 2) & " \" & CLng(Uma3RTKin06)
            ElseIf CInt(Uma3RT05) > 0 Then
                ThreeUmaTStr = Mid(Uma3RT01, 1, 2) & "-" & Mid(Uma3RT01, 3, 2) & "-" & Mid(Uma3RT01, 5, 2) & " \" & CLng(Uma3RTKin01) & "   " & _
                            Mid(Uma3RT02, 1, 2) & "-" & Mid(Uma3RT02, 3, 2) & "-" & Mid(Uma3RT02, 5, 2) & " \" & CLng(Uma3RTKin02) & "   " & _
                            Mid(Uma3RT03, 1, 2) & "-" & Mid(Uma3RT03, 3, 2) & "-" & Mid(Uma3RT03, 5, 2) & " \" & CLng(Uma3RTKin03) & "   " & _
                            Mid(Uma3RT04, 1, 2) & "-" & Mid(Uma3RT04, 3, 2) & "-" & Mid(Uma3RT04, 5, 2) & " \" & CLng(Uma3RTKin04) & "   " & _
                            Mid(Uma3RT05, 1, 2) & "-" & Mid(Uma3RT05, 3, 2) & "-" & Mid(Uma3RT05, 5, 2) & " \" & CLng(Uma3RTKin05)

            ElseIf CInt(Uma3RT04) > 0 Then
                ThreeUmaTStr = Mid(Uma3RT01, 1, 2) & "-" & Mid(Uma3RT01, 3, 2) & "-" & Mid(Uma3RT01, 5, 2) & " \" & CLng(Uma3RTKin01) & "   " & _
                            Mid(Uma3RT02, 1, 2) & "-" & Mid(Uma3RT02, 3, 2) & "-" & Mid(Uma3RT02, 5, 2) & " \" & CLng(Uma3RTKin02) & "   " & _
                            Mid(Uma3RT03, 1, 2) & "-" & Mid(Uma3RT03, 3, 2) & "-" & Mid(Uma3RT03, 5, 2) & " \" & CLng(Uma3RTKin03) & "   " & _
                            Mid(Uma3RT04, 1, 2) & "-" & Mid(Uma3RT04, 3, 2) & "-" & Mid(Uma3RT04, 5, 2) & " \" & CLng(Uma3RTKin04)

            ElseIf CInt(Uma3RT03) > 0 Then
                ThreeUmaTStr = Mid(Uma3RT01, 1, 2) & "-" & Mid(Uma3RT01, 3, 2) & "-" & Mid(Uma3RT01, 5, 2) & " \" & CLng(Uma3RTKin01) & "   " & _
                            Mid(Uma3RT02, 1, 2) & "-" & Mid(Uma3RT02, 3, 2) & "-" & Mid(Uma3RT02, 5, 2) & " \" & CLng(Uma3RTKin02) & "   " & _
                            Mid(Uma3RT03, 1, 2) & "-" & Mid(Uma3RT03, 3, 2) & "-" & Mid(Uma3RT03, 5, 2) & " \" & CLng(Uma3RTKin03)
            ElseIf CInt(Uma3RT02) > 0 Then
                ThreeUmaTStr = Mid(Uma3RT01, 1, 2) & "-" & Mid(Uma3RT01, 3, 2) & "-" & Mid(Uma3RT01, 5, 2) & " \" & CLng(Uma3RTKin01) & "   " & _
                                   Mid(Uma3RT02, 1, 2) & "-" & Mid(Uma3RT02, 3, 2) & "-" & Mid(Uma3RT02, 5, 2) & " \" & CLng(Uma3RTKin02)
            ElseIf CInt(Uma3RT01) > 0 Then
                ThreeUmaTStr = Mid(Uma3RT01, 1, 2) & "-" & Mid(Uma3RT01, 3, 2) & "-" & Mid(Uma3RT01, 5, 2) & " \" & CLng(Uma3RTKin01)
            Else
                ThreeUmaTStr = "-"

            End If


            With Panel1

                ' The payout panel fills the form width minus 104 px and sits 136 px above the
                ' form's bottom edge. With 620 x 566 that gives 516 px wide at y = 430, to the
                ' left of the close button.
                .Size = New System.Drawing.Size(MyFormSizeX - 104, 95)
                .Location = New System.Drawing.Point(6, MyFormSizeY - 136)

            End With

            With Label4
                .AutoSize = True
                .Size = New System.Drawing.Size(100, 10)
                .Location = New System.Drawing.Point(3, 3)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                ' Win and place share the first line. The lines below are placed at y = 16, 30,
                ' 43, 56, 69 and 82, steps of 13 or 14 px that fit within the panel's 95 px
                ' height.
                .Text = "[単勝] " & ShoFukuStr & "     [複勝] " & FukuStr

            End With

            With Label6
                .AutoSize = True
                .Size = New System.Drawing.Size(100, 10)
                .Location = New System.Drawing.Point(3, 3 + 13)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "[枠連] " & WakuStr
            End With

            With Label7
                .AutoSize = True
                .Size = New System.Drawing.Size(100, 10)
                .Location = New System.Drawing.Point(3, 30)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "[馬連] " & UmaStr
            End With
            With Label8
                .AutoSize = True
                .Size = New System.Drawing.Size(100, 10)
                .Location = New System.Drawing.Point(3, 43)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "[ワイド] " & WideStr
            End With

            With Label9
                .AutoSize = True
                .Size = New System.Drawing.Size(100, 10)
                .Location = New System.Drawing.Point(3, 56)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "[馬単] " & UmaTStr

            End With

            With Label10
                .AutoSize = True
                .Size = New System.Drawing.Size(100, 10)
                .Location = New System.Drawing.Point(3, 69)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "[３連複] " & ThreeUmaStr

            End With
            With Label11
                .AutoSize = True
                .Size = New System.Drawing.Size(100, 10)
                .Location = New System.Drawing.Point(3, 82)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "[３連単] " & ThreeUmaTStr

            End With

            ' Headers are added after the data rows, so they go into the form's Controls
            ' collection after the row labels.
            FieldNameM()

            ' Forces a repaint so the background box and rule are drawn with the final layout.
            Me.Refresh()

        Catch ex As Exception
            ' On failure the error text is shown first, then the method name. Labels already added
            ' stay on the form.
            MsgBox(Err.Description)

            MsgBox("MyValueDrawM Error!")

        Finally
            ' Closes whatever reader and connection were assigned last, which covers an exception
            ' thrown while either query is running.
            If dataRs IsNot Nothing Then dataRs.Close()
            If conRs IsNot Nothing Then conRs.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Adds the 15 fixed column header labels above the result grid. Each header is placed near the
    ''' x position of the column it names.
    ''' </summary>
    Private Sub FieldNameM()
        Dim i As Integer
        Dim Tnum As Integer
        Dim Hensa As Integer
        Dim Hensa2 As Integer


        Try

            '大頭系********************************************************************

            Hensa = 64
            ' Headers alternate between two baselines, odd-numbered at y = 64 and even-numbered at
            ' y = 83. This staggering keeps neighbouring headers from overlapping, since the
            ' columns are only about 20 px apart.
            Hensa2 = 83
            ' A fresh Label is created for every i. The Select sets its text and location, and
            ' every case from 1 to 15 adds it to the form.
            For i = 1 To 15
                Dim MyFLabel As New Label

                With MyFLabel

                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                    ' With AutoSize on, the text decides the final label size, so the Size values
                    ' set here and in each case do not limit it.
                    .AutoSize = True
                    .Size = New System.Drawing.Size(20, 16)
                    .BackColor = Color.WhiteSmoke
                    .ForeColor = Color.Black
                    .TextAlign = ContentAlignment.TopLeft
                    .Name = "FieldLabel" & i.ToString
                    ' Tnum is local and starts at 0, so these tab indexes repeat the range that
                    ' MyValueDrawM gave the row labels.
                    .TabIndex = Tnum
                    Tnum = Tnum + 1


                End With

                Select Case i

                    Case 1
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            ' The x values track the data slots: 25 for the order column at 24, 84
                            ' for the horse number, 220 for the time at 204, and 545 for the
                            ' remarks at 524.
                            .Location = New System.Drawing.Point(25, Hensa)
                            .Text = "着 順"

                        End With

                        Me.Controls.Add(MyFLabel)
                    Case 2
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(55, Hensa2)
                            .Text = "枠番"
                        End With

                        Me.Controls.Add(MyFLabel)
                    Case 3
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(84, Hensa)
                            .Text = "馬番"
                        End With

                        Me.Controls.Add(MyFLabel)

                    Case 4
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(124, Hensa2)
                            .Text = "馬　名"
                        End With

                        Me.Controls.Add(MyFLabel)
                    Case 5
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(220, Hensa)
                            .Text = "タイム"
                        End With

                        Me.Controls.Add(MyFLabel)
                    Case 6
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(286, Hensa2)
                            .Text = "着差"
                        End With

                        Me.Controls.Add(MyFLabel)

                    Case 7
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(325, Hensa)
                            .Text = "ラスト３F"
                        End With

                        Me.Controls.Add(MyFLabel)

                    Case 8
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(365, Hensa2)
                            .Text = "人気"
                        End With

                        Me.Controls.Add(MyFLabel)

                    Case 9
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(394, Hensa)
                            .Text = "単勝"
                        End With

                        Me.Controls.Add(MyFLabel)

                    Case 10
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(425, Hensa2)
                            .Text = "１角"
                        End With

                        Me.Controls.Add(MyFLabel)

                    Case 11
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(445, Hensa)
                            .Text = "２角"
                        End With

                        Me.Controls.Add(MyFLabel)

                    Case 12
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(465, Hensa2)
                            .Text = "３角"
                        End With

                        Me.Controls.Add(MyFLabel)

                    Case 13
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(485, Hensa)
                            .Text = "４角"
                        End With

                        Me.Controls.Add(MyFLabel)

                    Case 14
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(505, Hensa2)
                            .Text = "入線"
                        End With

                        Me.Controls.Add(MyFLabel)


                    Case 15
                        With MyFLabel
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(545, Hensa)
                            .Text = "備  考"
                        End With

                        Me.Controls.Add(MyFLabel)

                End Select
            Next

        Catch ex As Exception
            MsgBox(Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every repaint. It fills a WhiteSmoke box behind the header and grid area and draws a
    ''' 3 px black rule at y = 100, between the staggered headers (y = 64 and 83) and the first data
    ''' row (y = 104).
    ''' </summary>
    Private Sub ResultPastForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim i As Integer
        Dim Pen As System.Drawing.Pen = Nothing, Pen2 As System.Drawing.Pen = Nothing

        Try
            i = 0

            'ペン作成
            Pen = New System.Drawing.Pen(System.Drawing.Color.Black, 3)
            Pen2 = New System.Drawing.Pen(System.Drawing.Color.Black, 1)

            ' The box starts at (7, 57) and is 20 px narrower than the form. Its height grows with
            ' the field Linenum, so a larger NowHnum gives a taller box; with 10 runners the
            ' height is 10 * 17 + 53 = 223.
            e.Graphics.FillRectangle(Brushes.WhiteSmoke, 7, 57, MyFormSizeX - 20, Linenum * YUnit + 53)

            ' The rule runs from x = 13 to 17 px short of the form's right edge, which is x = 603
            ' for the 620 px form.
            e.Graphics.DrawLine(Pen, 13, 100, MyFormSizeX - 17, 100)

            Pen.Dispose()

        Catch ex As Exception
            MsgBox("ResultForm_Paint Error!")
            MsgBox(Err.Description)

        Finally
            ' The pens are released here whether or not drawing failed, since a new pair is
            ' created on every paint.
            If Pen IsNot Nothing Then Pen.Dispose()
            If Pen2 IsNot Nothing Then Pen2.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The close button only closes this form. The Try shows the error text if closing throws.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

End Class
