' Shows a grid of odds for two-number tickets, read from the OddsQu table of the Jet database file
' HTExpectation.MDB in the folder MyPath. On load the form fixes its size and lays out a colour
' legend along the bottom. It then calls OddsDrawM, which creates two labels per table row (the
' ticket pair and its odds, coloured by the same bands as the legend) and adds them to the form.
' Button1 stays disabled until OddsDrawM finishes or fails, so the form can only be closed after
' loading. The Paint handler fills a WhiteSmoke backdrop behind the generated labels.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ADOX
Imports JRO
Public Class OddsFormQu

    '各フォーム表示位置＆サイズ指定
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566

    'オッズ読込み中フラグ
    Dim NoOddsFlg As Boolean
    '各オッズボタンのモジュール内変数値
    Dim OddsGetTime As String

    ''' <summary>
    ''' Sets up the static layout and shows a loading state, then builds the odds grid synchronously
    ''' through OddsDrawM before the form is first shown.
    ''' </summary>
    Private Sub OddsFormQu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            '各フォーム表示位置＆サイズ指定
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Location = New Point(2, 45)
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)

            ' With the 792 x 566 size this puts Button1 at (712, 506); it stays disabled until
            ' OddsDrawM re-enables it.
            Button1.Location = New Point(MyFormSizeX - 80, MyFormSizeY - 60)
            Button1.Enabled = False
            Label15.Font = New Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label15.AutoSize = True
            ' Centres the loading message roughly: 792 / 2 - 70 = 326 across, 566 - 65 = 501 down;
            ' OddsDrawM clears its text when loading ends.
            Label15.Location = New Point((MyFormSizeX / 2) - 70, MyFormSizeY - 65)
            Label15.Name = "Label15"
            Label15.Size = New Size(100, 11)
            Label15.Text = "オッズ読込み中！"
            MyExplainText.Text = "Reading Odds Data！"
            Label1.Text = ""
            ' Label1 starts empty near the right edge; OddsDrawM moves it to (10, 10) and fills in
            ' the title only when reading succeeds.
            Label1.Location = New Point(780, MyFormSizeY - 30)

            ' LabelSx is a running x cursor for the legend row at y = 518. Each swatch advances it
            ' by 12 and each text label by 60 plus an extra gap for wider text. This gives x = 7,
            ' 19, 79, 91, 169, 181, 259, 271, 349, 361, 449, 461 for Label2 through Label13.
            Dim LabelSx As Integer = 7
            Dim AddSx1 As Integer = 12
            Dim AddSx2 As Integer = 60

            '未投票色表示
            Label2.Text = ""
            Label2.BorderStyle = BorderStyle.FixedSingle
            Label2.BackColor = Color.Green
            Label2.AutoSize = False
            Label2.Size = New Size(12, 12)
            Label2.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label2.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            LabelSx = LabelSx + AddSx1
            Label3.AutoSize = True
            Label3.Size = New Size(40, 16)
            Label3.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label3.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label3.Text = "0.0-9.9倍,"
            LabelSx = LabelSx + AddSx2
            Label4.Text = ""
            Label4.BorderStyle = BorderStyle.FixedSingle
            Label4.BackColor = Color.YellowGreen
            Label4.AutoSize = False
            Label4.Size = New Size(12, 12)
            Label4.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label4.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            LabelSx = LabelSx + AddSx1
            Label5.AutoSize = True
            Label5.Size = New Size(40, 16)
            Label5.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label5.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label5.Text = "10.0-19.9倍,"
            ' The extra 18 pixels, and 28 after the wider 100.0-499.9 text, make room for longer
            ' band captions than the first one.
            LabelSx = LabelSx + AddSx2 + 18
            Label6.AutoSize = False
            Label6.BackColor = Color.LightYellow
            Label6.BorderStyle = BorderStyle.FixedSingle
            Label6.Size = New Size(12, 12)
            Label6.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label6.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label6.Text = ""
            LabelSx = LabelSx + AddSx1
            Label7.AutoSize = True
            Label7.Size = New Size(40, 16)
            Label7.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label7.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label7.Text = "20.0-49.9倍,"
            LabelSx = LabelSx + AddSx2 + 18
            Label8.AutoSize = False
            Label8.BackColor = Color.Yellow
            Label8.BorderStyle = BorderStyle.FixedSingle
            Label8.Size = New Size(12, 12)
            Label8.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label8.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label8.Text = ""
            LabelSx = LabelSx + AddSx1
            Label9.AutoSize = True
            Label9.Size = New Size(40, 16)
            Label9.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label9.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label9.Text = "50.0-99.9倍,"
            LabelSx = LabelSx + AddSx2 + 18
            Label10.AutoSize = False
            Label10.BackColor = Color.Orange
            Label10.BorderStyle = BorderStyle.FixedSingle
            Label10.Size = New Size(12, 12)
            Label10.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label10.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label10.Text = ""
            LabelSx = LabelSx + AddSx1
            Label11.AutoSize = True
            Label11.Size = New Size(40, 16)
            Label11.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label11.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label11.Text = "100.0-499.9倍,"
            LabelSx = LabelSx + AddSx2 + 28
            Label12.AutoSize = False
            Label12.BackColor = Color.Red
            Label12.BorderStyle = BorderStyle.FixedSingle
            Label12.Size = New Size(12, 12)
            Label12.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label12.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label12.Text = ""
            LabelSx = LabelSx + AddSx1
            Label13.AutoSize = True
            Label13.Size = New Size(40, 16)
            Label13.Location = New Point(LabelSx, MyFormSizeY - 48)
            Label13.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label13.Text = "500.0- ∞倍"
            LabelSx = LabelSx + AddSx2 + 18

            ' Reads every OddsQu row and adds the grid labels; any failure is reported inside
            ' OddsDrawM, so Load continues and restores the cursor.
            OddsDrawM()


            ' Lets queued window messages, including painting of the newly added labels, run
            ' before the wait cursor is reset.
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the database, reads every row of OddsQu, and adds two labels per row: a ticket label
    ''' showing the pair as "aa-bb" and an odds label showing the odds with one decimal. Afterwards
    ''' it sets the title in Label1. It reads the shared values MyPath, NowHnum, NowYear, NowMonth,
    ''' NowDay, NowTrnaJ, NowRace and NowHonDai, which must be set before the form loads.
    ''' </summary>
    Private Sub OddsDrawM()

        Try
            'ADO変数設定&オープン

            Dim MyConnection As System.Data.OleDb.OleDbConnection
            Dim MyCommand As System.Data.OleDb.OleDbCommand
            Dim MyReader As System.Data.OleDb.OleDbDataReader
            Dim Myno As Integer
            Dim Mytateno As Integer
            Dim Myyokono As Integer
            Dim MyLabelName As String
            Dim MyLabelName2 As String
            Dim MyOddsData As String
            Dim Myyokoval As Integer


            Try
                ' Uses the Jet OLE DB 4.0 provider, so the file must be an .MDB in the folder held
                ' by MyPath.
                MyConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
                Dim MySQLstrM As String = "SELECT * from OddsQu"
                Dim MyTickPrice As String
                Dim MyOddsHyou As String
                Dim MyValue As Single


                MyCommand = MyConnection.CreateCommand()
                MyCommand.CommandText = MySQLstrM

                MyConnection.Open()
                MyReader = MyCommand.ExecuteReader()
                ' Labels are created row by row in reader order; no sorting is needed because each
                ' label's position depends only on its own ticket string.
                While (MyReader.Read())

                    MyTickPrice = CStr(MyReader.Item("TicketQu"))
                    ' OddsQu holds odds in tenths: a stored 1234 becomes 123.4, shown as "123.4"
                    ' and coloured Orange.
                    MyOddsHyou = Format(MyReader.Item("OddsQu") / 10, "###0.0")
                    MyValue = MyReader.Item("OddsQu") / 10

                    ' TicketQu is read as two 2-digit numbers. For a first number of 1 to 9, the
                    ' column offset Myyokoval is 42 per step and the row is the second number
                    ' minus (first - 1). For example, "0305" gives Myyokoval 84 and row 5 - 2 = 3.
                    ' A first number outside 1 to 17 matches no case, so the row and column from
                    ' the previous row are kept. A non-numeric substring makes CInt throw into the
                    ' inner Catch.
                    Select Case CInt(Mid(MyTickPrice, 1, 2))
                        Case 1  '01 12 23 34 45 56 67 78 89
                            Myyokoval = 0
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2))
                        Case 2
                            Myyokoval = 42
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) - 1
                        Case 3
                            Myyokoval = 84
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) - 2
                        Case 4
                            Myyokoval = 126
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) - 3
                        Case 5
                            Myyokoval = 168
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) - 4
                        Case 6
                            Myyokoval = 210
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) - 5
                        Case 7
                            Myyokoval = 252
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) - 6
                        Case 8
                            Myyokoval = 294
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) - 7
                        Case 9
                            Myyokoval = 336
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) - 8

                        ' First numbers 10 to 17 reuse the column offsets of 9 down to 2, with the
                        ' row shifted by 19 - NowHnum. For example, with NowHnum = 19, "1011"
                        ' gives Myyokoval 336 and row 11.
                        Case 10  'NowHnum=19の時、90 81 72 63 54 45 36 27 18
                            Myyokoval = 336
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) + (19 - NowHnum)
                        Case 11
                            Myyokoval = 294
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) + (19 - NowHnum)
                        Case 12
                            Myyokoval = 252
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) + (19 - NowHnum)
                        Case 13
                            Myyokoval = 210
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) + (19 - NowHnum)
                        Case 14
                            Myyokoval = 168
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) + (19 - NowHnum)
                        Case 15
                            Myyokoval = 126
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) + (19 - NowHnum)
                        Case 16
                            Myyokoval = 84
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) + (19 - NowHnum)
                        Case 17
                            Myyokoval = 42
                            Mytateno = CInt(Mid(MyTickPrice, 3, 2)) + (19 - NowHnum)

                    End Select

                    Dim MyLabelQu1 As New Label()
                    Dim MyLabelQu2 As New Label()

                    With MyLabelQu1
                        .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                        .BackColor = Color.WhiteSmoke
                        .ForeColor = Color.Black
                        .TextAlign = System.Drawing.ContentAlignment.TopLeft
                        ' Myno is a counter starting at 0, so ticket labels get increasing tab
                        ' order in the order rows are read.
                        .TabIndex = Myno
                        Myno = Myno + 1
                    End With
                    With MyLabelQu2
                        .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                        .BackColor = Color.WhiteSmoke
                        .ForeColor = Color.Black
                        .TextAlign = System.Drawing.ContentAlignment.TopLeft
                        .TabIndex = Myyokono
                        Myyokono = Myyokono + 1
                    End With

                    With MyLabelQu1
                        .Size = New Size(38, 16)
                        .BorderStyle = BorderStyle.FixedSingle
                        ' Control names join the row and column numbers, e.g. row 3 and offset 84
                        ' give "MyLabelQu1384".
                        .Name = "MyLabelQu1" & Mytateno.ToString & Myyokoval.ToString
                        ' Myyokoval / 10 * 20 is floating-point division, so 84 gives 168 pixels.
                        ' Ticket "0305" is placed at (188, 65) and its odds label 40 pixels
                        ' further right at (228, 65).
                        .Location = New Point(20 + (Myyokoval / 10 * 20), 5 + (20 * Mytateno))
                        .Text = Mid(MyTickPrice, 1, 2) & "-" & Mid(MyTickPrice, 3, 2)
                        .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                    End With
                    Me.Controls.Add(MyLabelQu1)
                    With MyLabelQu2
                        .Size = New Size(40, 16)
                        .BorderStyle = BorderStyle.FixedSingle
                        .Name = "MyLabelQu2" & Mytateno.ToString & Myyokoval.ToString
                        .Location = New Point(60 + (Myyokoval / 10 * 20), 5 + (20 * Mytateno))
                        .Text = MyOddsHyou
                        .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                        ' The odds bands are checked from highest to lowest and match the legend
                        ' swatches. Only the under-10 band also switches to white text, for
                        ' contrast on green. For example, 9.5 is Green and 500.0 is Red.
                        If MyValue >= 500 Then
                            .BackColor = Color.Red
                        ElseIf MyValue >= 100 And MyValue < 500 Then
                            .BackColor = Color.Orange
                        ElseIf MyValue >= 50 And MyValue < 100 Then
                            .BackColor = Color.Yellow
                        ElseIf MyValue >= 20 And MyValue < 50 Then
                            .BackColor = Color.LightYellow
                        ElseIf MyValue >= 10 And MyValue < 20 Then
                            .BackColor = Color.YellowGreen
                        ElseIf MyValue < 10 Then
                            .BackColor = Color.Green
                            .ForeColor = Color.White
                        End If
                    End With
                    Me.Controls.Add(MyLabelQu2)

                End While

                ' Reader and connection are closed only after all rows are turned into labels.
                MyReader.Close()
                MyConnection.Close()
                Label1.AutoSize = True
                Label1.Size = New Size(MyFormSizeX - 50, 10)
                Label1.Location = New Point(10, 10)
                Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, 128)
                ' The title joins fixed text, the date parts, NowTrnaJ, characters 11-12 of
                ' NowRace followed by "R", and NowHonDai.
                Label1.Text = "馬連オッズ   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai
                Label15.Text = ""
                Button1.Enabled = True
            Catch ex As Exception
                ' Button1 is re-enabled on failure too, so the user can still close the form.
                Button1.Enabled = True
                ' Either object may be Nothing if the failure came before Open or ExecuteReader
                ' completed, hence the checks before closing.
                If MyReader IsNot Nothing Then MyReader.Close()
                If MyConnection IsNot Nothing Then MyConnection.Close()
                MsgBox(Err.Description)
                MsgBox("MyValueDrawM Error!")
            End Try

        Catch ex As Exception
            ' Catches anything thrown outside the inner Try, for example while declaring or before
            ' the connection is created.
            MessageBox.Show(ex.Message, "Odds Drawing Form Error!")
        End Try

    End Sub

    ''' <summary>
    ''' Paints a WhiteSmoke rectangle from (7, 28), 772 x 470 at the fixed size, which matches the
    ''' labels' background, behind the grid area and above the legend row.
    ''' </summary>
    Private Sub OddsFormQu_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Try
            Dim LArr As Integer = 0
            Dim KakomiPen As Pen = New Pen(Color.Black, 3)
            Dim AroPen As Pen = New Pen(Color.Black, 1)

            e.Graphics.FillRectangle(Brushes.WhiteSmoke, 7, 28, MyFormSizeX - 20, MyFormSizeY - 96)
            KakomiPen.Dispose()
            AroPen.Dispose()

        Catch ex As Exception
            MsgBox("OddsForm_Paint Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form; it can only be clicked once OddsDrawM has re-enabled it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Me.Close()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a browser through COM automation by ProgID, makes it visible and opens a fixed help
    ''' page; any COM failure is shown as a message box.
    ''' </summary>
    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

        Try
            Dim MyIe As Object = CreateObject("InternetExplorer.application")
            MyIe.Visible = True
            MyIe.Navigate("http://www.helpdesk.example/manual/HTWindows/W23.html")

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

End Class
