''' <summary>
''' Shows the current race's win, place and bracket quinella odds in one fixed-size window, with
''' each odds cell coloured by the band it falls in. The Load handler lays out the colour legend and
''' the panel, then calls OddsDrawM. OddsDrawM takes win odds from WinOddsM2 and reads the place and
''' bracket tables from HTExpectation.MDB under MyPath, adding one label per value through
''' AddOddsLabelM. The race shown comes from shared values such as NowRace, NowHnum and NowYear, so
''' these must be set before the form opens. The close button is enabled only once drawing has
''' ended, whether or not it succeeded.
''' </summary>
Public Class OddsForm

    ''' <summary>
    ''' These set the whole window size including borders, replacing the designer's client size.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566

    ''' <summary>
    ''' Runs once as the form opens. A failure anywhere in the layout below goes straight to the
    ''' message box, and OddsDrawM is then not called.
    ''' </summary>
    Private Sub OddsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, j, k As Integer
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' A fixed border stops the user from resizing the window, so the fixed pixel positions
            ' used below stay inside it.
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.Location = New Point(2, 45)
            ' With 792 by 566, the legend row sits at y 518 and the close button at (712, 506).
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)

            ' The button is placed relative to the form size, so it moves if these values change.
            Button1.Location = New Point(MyFormSizeX - 80, MyFormSizeY - 60)
            ' The button stays disabled until OddsDrawM has finished drawing or has failed.
            Button1.Enabled = False

            '---初期化---

            Label1.Text = ""
            ' This places the header label off to the right, near the bottom edge. OddsDrawM moves
            ' it to (10, 10) once the odds are drawn.
            Label1.Location = New Point(780, MyFormSizeY - 30)
            ' i is the legend x position, j is the gap from a swatch to its text, and k is the
            ' text width step, with extra pixels after each range text by its length.
            i = 7 : j = 12 : k = 60
            '-------------------
            Label2.Text = ""
            ' First swatch at x 7, for the band under 10.0, which AddOddsLabelM paints green.
            Label2.BorderStyle = BorderStyle.FixedSingle
            Label2.BackColor = System.Drawing.Color.Green
            Label2.AutoSize = False
            Label2.Size = New Size(12, 12)
            Label2.Location = New Point(i, MyFormSizeY - 48)
            ' Charset 128 is the GDI Shift-JIS character set, needed for the Japanese text.
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))

            ' The range text starts 12 pixels after its swatch, at x 19. AutoSize is on, so the
            ' label takes its width from its text rather than from the Size set below.
            i = i + j
            Label3.AutoSize = True
            Label3.Size = New Size(40, 16)
            Label3.Location = New Point(i, MyFormSizeY - 48)
            Label3.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = "0.0-9.9倍,"

            ' Next swatch at 19 + 60 + 10 = 89. The step after this first range text is the
            ' shortest because its text is the shortest.
            i = i + k + 10
            Label4.Text = ""
            Label4.BorderStyle = BorderStyle.FixedSingle
            Label4.BackColor = System.Drawing.Color.YellowGreen
            Label4.AutoSize = False
            Label4.Size = New Size(12, 12)
            Label4.Location = New Point(i, MyFormSizeY - 48)
            Label4.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))

            i = i + j
            Label5.AutoSize = True
            Label5.Size = New Size(40, 16)
            Label5.Location = New Point(i, MyFormSizeY - 48)
            Label5.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label5.Text = "10.0-19.9倍,"

            ' 101 + 60 + 24 = 185, leaving room for the longer "10.0-19.9" text.
            i = i + k + 24
            Label6.AutoSize = False
            Label6.BackColor = System.Drawing.Color.LightYellow
            Label6.BorderStyle = BorderStyle.FixedSingle
            Label6.Size = New Size(12, 12)
            Label6.Location = New Point(i, MyFormSizeY - 48)
            Label6.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label6.Text = ""

            i = i + j
            Label7.AutoSize = True
            Label7.Size = New Size(40, 16)
            Label7.Location = New Point(i, MyFormSizeY - 48)
            Label7.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label7.Text = "20.0-49.9倍,"

            ' Swatch at 197 + 84 = 281.
            i = i + k + 24
            Label8.AutoSize = False
            Label8.BackColor = System.Drawing.Color.Yellow
            Label8.BorderStyle = BorderStyle.FixedSingle
            Label8.Size = New Size(12, 12)
            Label8.Location = New Point(i, MyFormSizeY - 48)
            Label8.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label8.Text = ""

            i = i + j
            Label9.AutoSize = True
            Label9.Size = New Size(40, 16)
            Label9.Location = New Point(i, MyFormSizeY - 48)
            Label9.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label9.Text = "50.0-99.9倍,"

            ' Swatch at 293 + 84 = 377.
            i = i + k + 24
            Label10.AutoSize = False
            Label10.BackColor = System.Drawing.Color.Orange
            Label10.BorderStyle = BorderStyle.FixedSingle
            Label10.Size = New Size(12, 12)
            Label10.Location = New Point(i, MyFormSizeY - 48)
            Label10.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label10.Text = ""

            i = i + j
            Label11.AutoSize = True
            Label11.Size = New Size(40, 16)
            Label11.Location = New Point(i, MyFormSizeY - 48)
            Label11.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label11.Text = "100.0-499.9倍,"

            ' The 100.0-499.9 text is the widest, so the step grows by 38: the swatch lands at 389
            ' + 98 = 487.
            i = i + k + 38
            Label12.AutoSize = False
            Label12.BackColor = System.Drawing.Color.Red
            Label12.BorderStyle = BorderStyle.FixedSingle
            Label12.Size = New Size(12, 12)
            Label12.Location = New Point(i, MyFormSizeY - 48)
            Label12.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label12.Text = ""

            ' The last text label sits at x 499 and describes the open-ended top band.
            i = i + j
            Label13.AutoSize = True
            Label13.Size = New Size(40, 16)
            Label13.Location = New Point(i, MyFormSizeY - 48)
            Label13.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label13.Text = "500.0- ∞倍"

            i = i + k + 28
            ' The panel fills the area between the header and the legend row at MyFormSizeY - 48.
            Panel1.Location = New Point(7, 28)
            Panel1.BackColor = System.Drawing.Color.WhiteSmoke
            ' 772 by 476 pixels, so the panel spans y 28 to 504, just above the legend at 518.
            Panel1.Size = New Size(MyFormSizeX - 20, MyFormSizeY - 90)
            '---開始---
            OddsDrawM()
            '---------------

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' In a VB Catch block, Err is filled from the caught exception, so this shows its
            ' message.
            MsgBox(Err.Description)
        End Try
    End Sub

    '--------------------------------オッズ表示関連--------------------------------------
    ''' <summary>
    ''' Three blocks in the panel: win odds by horse (WinOddsM2), place odds by horse (OddsPl) and,
    ''' for more than 8 runners, bracket quinella odds (OddsBq) with one column per first bracket.
    ''' </summary>
    Private Sub OddsDrawM()
        ' This outer handler catches anything thrown by the inner handler's own cleanup or message
        ' boxes.
        Try
            ' Declared outside the inner Try so that its Catch can close whatever was opened
            ' before the failure.
            Dim tYosouConnection As OleDb.OleDbConnection = Nothing
            Dim tYosouReader As OleDb.OleDbDataReader = Nothing
            Try
                tYosouConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
                Dim tYosouCommand As OleDb.OleDbCommand
                Dim Hno, Bno1, Bno2 As Integer
                Dim pitch, pitch2 As Integer
                Dim myTicket As String

                ' pitch 66 is one bracket column: a 24-wide pair label at +0 and a 40-wide odds
                ' label at +24, ending at +64. pitch2 is the 20-pixel row height shared by all
                ' three blocks.
                pitch = 66 : pitch2 = 20

                '見出し
                AddOddsLabelM("単勝", 10, 4, 80, 0, False)
                ' Headers take row 0 at y 4, so horse rows begin at Hno = 1, which lands at y 24.
                AddOddsLabelM("複勝", 110, 4, 106, 0, False)

                '単勝（馬番順）
                For Hno = 1 To NowHnum
                    ' Horse Hno sits at y = 4 + 20 × Hno, so horse 3 is at y 64. Its number goes
                    ' in a 38-wide cell at x 10 and its odds at x 50.
                    AddOddsLabelM(CStr(Hno), 10, 4 + pitch2 * Hno, 38, 0, False)
                    ' WinOddsM2 is used as it is, with no division by 10, and the same value picks
                    ' the cell colour.
                    AddOddsLabelM(Format(WinOddsM2(NowRace, Hno), "###0.0"), 50, 4 + pitch2 * Hno, 40, WinOddsM2(NowRace, Hno), True)
                Next

                '複勝（下限-上限、色は下限）
                tYosouCommand = tYosouConnection.CreateCommand()
                ' OddsPl rows may arrive in any order, because each row's position comes from its
                ' horse number and not from its place in the result.
                tYosouCommand.CommandText = "SELECT * from OddsPl"
                tYosouConnection.Open()
                tYosouReader = tYosouCommand.ExecuteReader
                Do While tYosouReader.Read()
                    ' TicketPl is read as the horse number, so each place row lines up with the
                    ' win row of the same horse.
                    Hno = CInt(tYosouReader("TicketPl"))
                    AddOddsLabelM(CStr(Hno), 110, 4 + pitch2 * Hno, 38, 0, False)
                    ' Stored values are tenths: OddsPlMin 12 and OddsPlMax 35 show as "1.2-3.5",
                    ' and the colour follows 1.2, which is green.
                    AddOddsLabelM(Format(tYosouReader("OddsPlMin") / 10, "##0.0") & "-" & Format(tYosouReader("OddsPlMax") / 10, "##0.0"), 150, 4 + pitch2 * Hno, 66, tYosouReader("OddsPlMin") / 10, True)
                Loop
                tYosouReader.Close()
                ' The connection is closed after each block so that the bracket block can open it
                ' again.
                tYosouConnection.Close()

                ' Bracket odds exist only for more than 8 runners, as in ProbExpWin. TicketBq holds
                ' the two brackets in characters 1 and 2; the row is the second bracket's place from
                ' the first, so "11" and "12" stand at the top of column 1.
                If NowHnum > 8 Then
                    ' The header marks the left edge of bracket column 1, at x 236.
                    AddOddsLabelM("枠連", 236, 4, 64, 0, False)
                    tYosouCommand = tYosouConnection.CreateCommand()
                    tYosouCommand.CommandText = "SELECT * from OddsBq"
                    tYosouConnection.Open()
                    tYosouReader = tYosouCommand.ExecuteReader
                    Do While tYosouReader.Read()
                        myTicket = CStr(tYosouReader("TicketBq"))
                        ' Each bracket is one character. For ticket "35", Bno1 = 3 and Bno2 = 5,
                        ' so the pair label sits at x 236 + 66 × 2 = 368 and y 4 + 20 × 3 = 64,
                        ' and the odds at x 392.
                        Bno1 = CInt(Mid(myTicket, 1, 1))
                        Bno2 = CInt(Mid(myTicket, 2, 1))
                        AddOddsLabelM(Bno1 & "-" & Bno2, 236 + pitch * (Bno1 - 1), 4 + pitch2 * (Bno2 - Bno1 + 1), 24, 0, False)
                        ' Bracket odds are stored in tenths, like place odds.
                        AddOddsLabelM(Format(tYosouReader("OddsBq") / 10, "###0.0"), 260 + pitch * (Bno1 - 1), 4 + pitch2 * (Bno2 - Bno1 + 1), 40, tYosouReader("OddsBq") / 10, True)
                    Loop
                    tYosouReader.Close()
                    tYosouConnection.Close()
                End If

                Label1.AutoSize = True
                ' With AutoSize on, the label grows to fit its text. It moves from its parking
                ' spot to the top left, above the panel.
                Label1.Size = New Size(MyFormSizeX - 50, 10)
                Label1.Location = New Point(10, 10)
                Label1.Font = New System.Drawing.Font("MS UI Gothic", 12, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                ' Characters 11 and 12 of NowRace are shown before "R", between the date and venue
                ' on one side and NowHonDai on the other.
                Label1.Text = "単複枠連オッズ   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai

                ' Reached only once every block has been drawn without error.
                Button1.Enabled = True
            Catch ex As Exception
                ' Either object may still be Nothing if the failure came before it was created.
                If tYosouReader IsNot Nothing Then tYosouReader.Close()
                If tYosouConnection IsNot Nothing Then tYosouConnection.Dispose()
                ' The button is enabled on failure too, so the window can always be closed.
                Button1.Enabled = True
                MsgBox(Err.Description)
                MsgBox("MyValueDrawM Error!")
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Odds Drawing Form Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one label to the panel. An odds label (MyColorFlg) is coloured by MyValue in the bands
    ''' of the legend built in the Load handler.
    ''' </summary>
    Private Sub AddOddsLabelM(ByVal MyText As String, ByVal MyX As Integer, ByVal MyY As Integer, ByVal MyWidth As Integer, ByVal MyValue As Single, ByVal MyColorFlg As Boolean)
        ' Each call makes one new label and hands it to Panel1, which then holds it for the life
        ' of the form.
        Dim mLabel As New Label

        With mLabel
            .Font = New System.Drawing.Font("MS UI Gothic", 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            .BackColor = System.Drawing.Color.WhiteSmoke
            .ForeColor = System.Drawing.Color.Black
            .Size = New Size(MyWidth, 16)
            .BorderStyle = BorderStyle.FixedSingle
            .Location = New Point(MyX, MyY)
            .Text = MyText
            ' The count of labels already in the panel becomes the TabIndex, so tab order follows
            ' drawing order.
            .TabIndex = Panel1.Controls.Count
            If MyColorFlg Then
                .TextAlign = ContentAlignment.MiddleRight
                ' Bands are tested from the top down. 15.3 fails 500, 100, 50 and 20, then matches
                ' 10 and turns YellowGreen. Exactly 10.0 is YellowGreen, and 9.9 is green.
                If MyValue >= 500.0 Then
                    .BackColor = System.Drawing.Color.Red
                ElseIf MyValue >= 100.0 And MyValue < 500.0 Then
                    .BackColor = System.Drawing.Color.Orange
                ElseIf MyValue >= 50.0 And MyValue < 100.0 Then
                    .BackColor = System.Drawing.Color.Yellow
                ElseIf MyValue >= 20.0 And MyValue < 50.0 Then
                    .BackColor = System.Drawing.Color.LightYellow
                ElseIf MyValue >= 10.0 And MyValue < 20.0 Then
                    .BackColor = System.Drawing.Color.YellowGreen
                ElseIf MyValue < 10.0 Then
                    ' Only the lowest band switches to white text, against the dark green
                    ' background.
                    .BackColor = System.Drawing.Color.Green
                    .ForeColor = System.Drawing.Color.White
                End If
            Else
                ' Plain cells such as headers and horse numbers are centred, take no colour, and
                ' ignore MyValue.
                .TextAlign = ContentAlignment.MiddleCenter
            End If
        End With
        Panel1.Controls.Add(mLabel)

    End Sub

    ''' <summary>
    ''' Closes the window. The button is disabled until OddsDrawM ends.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Cursor.Current = System.Windows.Forms.Cursors.Default
            Me.Close()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking this label opens the window's help page.
    ''' </summary>
    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        Dim IE
        Try
            ' CreateObject with a ProgID returns a late-bound COM object, so IE is left untyped.
            IE = CreateObject("InternetExplorer.application") '' IEを呼び出す
            ' The browser is made visible before navigating, so the page shows in an open window.
            IE.Visible = True                                 '' IEを表示する

            ' Opens the help page for this odds window in the new browser.
            IE.Navigate("http://www.help-manual.example/manual/HTWindows/W23.html")
        Catch ex As Exception
            ' This also covers the case where the browser object cannot be created.
            MsgBox(Err.Description)
        End Try


    End Sub

End Class
