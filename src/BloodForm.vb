' Shows a pedigree table for the runners of the current race and stores each pedigree in a
' database table along the way. On load the form sizes and places its fixed controls. FieldNameM
' then adds a row of column headers. MyValueDrawM reads every ResultMain row, finds that horse's
' parents and grandparents in JVDUmaThisWeek by matching BLN to KettoNum, inserts them into
' NowBloodTable and adds one row of labels per horse. The Paint handler draws grid lines behind
' those rows from the shared runner count NowHnum, and three buttons set the shared BloodKind and
' open BloodForm2.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Public Class BloodForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fixed form size in pixels. The load handler centres the form with it, and control positions
    ''' and the painted grid are measured from these two values.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566

    ''' <summary>
    ''' Per-runner values from the current ResultMain row: horse number, name, BLN (matched against
    ''' KettoNum) and race key. They are overwritten on each pass of MyValueDrawM's outer loop.
    ''' </summary>
    Dim MyHno As Integer
    Dim MyHname As String
    Dim MyBLN As Long
    ''' <summary>
    ''' Horse number as two digits, e.g. 7 becomes "07" and 12 stays "12". It is used as the suffix
    ''' of the pedigree label names, so each row gets distinct names.
    ''' </summary>
    Dim MyHnos As String
    Dim MyRace As String
    ''' <summary>
    ''' Pedigree slots 0 to 5 of the matched JVDUmaThisWeek row, stored as number/name pairs. Their
    ''' column order is father, mother, father's father, father's mother, mother's father, mother's
    ''' mother, and the F/M suffixes spell out that path.
    ''' </summary>
    Dim KETTOFNo As Long
    Dim KETTOF As String
    Dim KETTOMNo As Long
    Dim KETTOM As String
    Dim KETTOFFNo As Long
    Dim KETTOFF As String
    Dim KETTOFMNo As Long
    Dim KETTOFM As String
    Dim KETTOMFNo As Long
    Dim KETTOMF As String
    Dim KETTOMMNo As Long
    Dim KETTOMM As String

    Public Sub New()
        MyBase.New()

        '「Windows フォーム Design」でこのフォームをデザインします。

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Lays out the fixed controls, then builds the header row before the data rows. Any exception
    ''' is reported in two dialogs, one from the exception and one from Err.
    ''' </summary>
    Private Sub BloodForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Lets pending window messages run, so the wait cursor and the partial layout show
            ' before the slower database work starts.
            Application.DoEvents()

            'ここに処理を記述する。

            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' Centres the form on the screen size held in MyWindowWidth and MyWindowHeight. The
            ' division yields a Double that Option Strict Off converts with banker's rounding,
            ' e.g. width 1280 gives (1280-792-3)/2 = 242.5, placed at 242.
            Me.Location = New Point((MyWindowWidth - MyFormSizeX - 3) / 2, (MyWindowHeight - MyFormSizeY - 2) / 2)
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)

            ' The Close button sits 100 px from the right edge and 65 px from the bottom of the
            ' fixed size. The three breakdown buttons line up at y = MyFormSizeY - 60 and x = 20,
            ' 160 and 300.
            Button1.Location = New Point(MyFormSizeX - 100, MyFormSizeY - 65)
            Label1.AutoSize = False
            Label1.Size = New System.Drawing.Size(MyFormSizeX - 300, 17)
            Label1.Location = New Point(10, 5)
            Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, 128)
            ' Heading plus the current race: the date parts, NowTrnaJ, the characters at positions
            ' 11 and 12 of NowRace followed by R, and NowHonDai. Mid returns fewer characters, or
            ' none, if NowRace is shorter.
            Label1.Text = "血統" & "   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai
            Label1.Refresh()
            ' Each breakdown button pairs with BloodKind 1, 2 or 3 in its click handler. Its
            ' caption and tooltip name the ancestor whose progeny results it covers: father,
            ' father's father or mother's father.
            Button2.Size = New System.Drawing.Size(120, 21)
            Button2.Location = New Point(20, MyFormSizeY - 60)
            Button2.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            Button2.Text = "産駒成績・父"
            Button2.Refresh()
            ToolTip1.SetToolTip(Button2, "父の産駒の芝・ダート・距離区分別成績を表示します。")
            Button3.Size = New System.Drawing.Size(120, 21)
            Button3.Location = New Point(160, MyFormSizeY - 60)
            Button3.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            Button3.Text = "産駒成績・父の父"
            Button3.Refresh()
            ToolTip1.SetToolTip(Button3, "父の父の産駒の芝・ダート・距離区分別成績を表示します。")
            Button4.Size = New System.Drawing.Size(120, 21)
            Button4.Location = New Point(300, MyFormSizeY - 60)
            Button4.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            Button4.Text = "産駒成績・母の父"
            Button4.Refresh()
            ToolTip1.SetToolTip(Button4, "母の父の産駒の芝・ダート・距離区分別成績を表示します。")



            Application.DoEvents()

            ' Header labels go first at y 83, so the data rows added next start below them at y
            ' 104.
            FieldNameM()

            Application.DoEvents()
            '
            MyValueDrawM()

        Catch ex As Exception

            MessageBox.Show(ex.Message, "BloodForm_Load Error!")
            MsgBox(Err.Description)
            'エラーが出た場合に、何のエラーを知らせる
            'メッセージボックス

        End Try

    End Sub

    ''' <summary>
    ''' For each ResultMain row, scans JVDUmaThisWeek from the start until the first row whose
    ''' KettoNum equals BLN, copies the six ancestors and inserts them into NowBloodTable, then
    ''' draws one row of labels. Rows appear in the order the reader returns them, and a runner with
    ''' no match still gets a row, with empty ancestor cells.
    ''' </summary>
    Private Sub MyValueDrawM()

        Dim MyConnectionE As OleDbConnection = Nothing
        Dim MyDataReaderE As OleDbDataReader = Nothing
        Dim MyConnectionE2 As OleDbConnection = Nothing
        Dim MyDataReaderE2 As OleDbDataReader = Nothing
        Dim MyConnectionG As OleDbConnection = Nothing

        Try

            Dim MySelectE As String
            Dim MyCommandE As OleDbCommand

            Dim MySelectE2 As String
            Dim MyCommandE2 As OleDbCommand

            Dim MyStrSQLG As String
            Dim MyCommandG As OleDbCommand

            Dim i As Integer
            Dim RecordCount As Integer
            Dim LoopCount As Integer
            Dim j As Integer
            Dim NewLb1 As Label
            Dim MyMyLabel As String

            RecordCount = 0

            MyMyLabel = "NowBloodTable"

            ' Prepares NowBloodTable through InitialTableM before any insert here; the string
            ' passed names that table.
            Call InitialTableM.CommonInitializeM(MyMyLabel)


            ' This reader stays open on HTExpectation.MDB for the whole loop, while separate
            ' connections insert into the same file.
            MyConnectionE = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            MySelectE = "SELECT * From ResultMain;"

            MyCommandE = MyConnectionE.CreateCommand()

            MyCommandE.CommandText = MySelectE

            MyConnectionE.Open()

            MyDataReaderE = MyCommandE.ExecuteReader()

            While MyDataReaderE.Read()

                MyHno = MyDataReaderE("HNO")
                MyHname = MyDataReaderE("HNAME")
                MyBLN = MyDataReaderE("BLN")
                MyRace = MyDataReaderE("RACE")

                ' Cleared for each runner, so one with no JVDUmaThisWeek row shows no pedigree.
                KETTOFNo = 0
                KETTOF = ""
                KETTOMNo = 0
                KETTOM = ""
                KETTOFFNo = 0
                KETTOFF = ""
                KETTOFMNo = 0
                KETTOFM = ""
                KETTOMFNo = 0
                KETTOMF = ""
                KETTOMMNo = 0
                KETTOMM = ""

                If MyHno < 10 Then
                    MyHnos = "0" & MyHno.ToString
                Else : MyHnos = MyHno.ToString
                End If

                ' A new connection and a full scan of JVDUmaThisWeek are made for every runner, so
                ' the work grows with runners times rows. The reader and connection are closed
                ' right after the scan.
                MyConnectionE2 = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource2.MDB")
                MySelectE2 = "SELECT * From JVDUmaThisWeek;"
                MyCommandE2 = MyConnectionE2.CreateCommand()
                MyCommandE2.CommandText = MySelectE2

                MyConnectionE2.Open()
                MyDataReaderE2 = MyCommandE2.ExecuteReader()
                While MyDataReaderE2.Read()

                    ' Late-bound comparison under Option Strict Off. Only the first matching row
                    ' is used, because the Exit While after the insert ends the scan.
                    If MyBLN = MyDataReaderE2("KettoNum") Then
                        KETTOFNo = MyDataReaderE2("Ketto3No0")
                        KETTOF = MyDataReaderE2("Ketto3Name0")
                        KETTOMNo = MyDataReaderE2("Ketto3No1")
                        KETTOM = MyDataReaderE2("Ketto3Name1")
                        KETTOFFNo = MyDataReaderE2("Ketto3No2")
                        KETTOFF = MyDataReaderE2("Ketto3Name2")
                        KETTOFMNo = MyDataReaderE2("Ketto3No3")
                        KETTOFM = MyDataReaderE2("Ketto3Name3")
                        KETTOMFNo = MyDataReaderE2("Ketto3No4")
                        KETTOMF = MyDataReaderE2("Ketto3Name4")
                        KETTOMMNo = MyDataReaderE2("Ketto3No5")
                        KETTOMM = MyDataReaderE2("Ketto3Name5")

                        ' OleDb binds the ? placeholders by position, not by the @ names. The
                        ' AddWithValue calls below must stay in the same order as this column
                        ' list.
                        MyStrSQLG = "INSERT INTO NowBloodTable(RACE,HNO,KettoNum,HName,Ketto3No0,Ketto3Name0,Ketto3No1,Ketto3Name1,"
                        MyStrSQLG = MyStrSQLG & " Ketto3No2,Ketto3Name2,Ketto3No3,Ketto3Name3,Ketto3No4,Ketto3Name4,Ketto3No5,Ketto3Name5)"
                        MyStrSQLG = MyStrSQLG & " VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"

                        ' Opened and closed around a single insert for each matched runner.
                        MyConnectionG = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
                        MyCommandG = New OleDb.OleDbCommand(MyStrSQLG, MyConnectionG)
                        MyCommandG.Parameters.AddWithValue("@RACE", MyRace)
                        ' Numeric values are passed as strings through CStr, leaving conversion to
                        ' the table's column types. A runner with no match never reaches this
                        ' insert.
                        MyCommandG.Parameters.AddWithValue("@HNO", CStr(MyHno))
                        MyCommandG.Parameters.AddWithValue("@KettoNum", CStr(MyBLN))
                        MyCommandG.Parameters.AddWithValue("@HName", MyHname)
                        MyCommandG.Parameters.AddWithValue("@Ketto3No0", CStr(KETTOFNo))
                        MyCommandG.Parameters.AddWithValue("@Ketto3Name0", KETTOF)
                        MyCommandG.Parameters.AddWithValue("@Ketto3No1", CStr(KETTOMNo))
                        MyCommandG.Parameters.AddWithValue("@Ketto3Name1", KETTOM)
                        MyCommandG.Parameters.AddWithValue("@Ketto3No2", CStr(KETTOFFNo))
                        MyCommandG.Parameters.AddWithValue("@Ketto3Name2", KETTOFF)
                        MyCommandG.Parameters.AddWithValue("@Ketto3No3", CStr(KETTOFMNo))
                        MyCommandG.Parameters.AddWithValue("@Ketto3Name3", KETTOFM)
                        MyCommandG.Parameters.AddWithValue("@Ketto3No4", CStr(KETTOMFNo))
                        MyCommandG.Parameters.AddWithValue("@Ketto3Name4", KETTOMF)
                        MyCommandG.Parameters.AddWithValue("@Ketto3No5", CStr(KETTOMMNo))
                        MyCommandG.Parameters.AddWithValue("@Ketto3Name5", KETTOMM)
                        MyConnectionG.Open()
                        MyCommandG.ExecuteNonQuery()
                        MyConnectionG.Close()
                        Exit While

                    End If

                End While
                MyDataReaderE2.Close()
                MyConnectionE2.Close()

                ' Builds one row of labels. LoopCount steps 1, 2, 7, 12, 17, 22, 27, 32 and then
                ' reaches 37, which ends the loop, so eight labels are added. Each x is 4 +
                ' LoopCount*20, giving 24, 44, 144 and so on up to 644.
                LoopCount = 1
                While LoopCount < 33

                    NewLb1 = New Label
                    With NewLb1
                        .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                        .Size = New Size(100, 16)
                        .BackColor = Color.WhiteSmoke
                        .ForeColor = Color.Black
                        .TextAlign = ContentAlignment.TopLeft
                        .Name = "MyLabel"
                        ' Tab-order counter shared across all rows. j starts at zero and rises by
                        ' one per label.
                        .TabIndex = j
                        j = j + 1
                    End With
                    Select Case LoopCount

                        Case 1
                            With NewLb1
                                .Size = New System.Drawing.Size(19, 16)
                                .BorderStyle = BorderStyle.FixedSingle
                                ' Row position is y = 104 + 20*i, so the first runner (i = 0) sits
                                ' at 104, just under the thick line painted at 100. Each later
                                ' runner lies 20 px lower, between the thin lines.
                                .Location = New System.Drawing.Point(4 + LoopCount * 20, 104 + 20 * i)
                                .Text = MyHno.ToString
                                .TextAlign = ContentAlignment.MiddleCenter

                            End With
                            Me.Controls.Add(NewLb1)
                            LoopCount = LoopCount + 1

                        Case 2
                            With NewLb1
                                .Location = New System.Drawing.Point(4 + LoopCount * 20, 104 + 20 * i)
                                .Size = New System.Drawing.Size(100, 16)
                                .Text = MyHname
                                ' The name label is named after BLN, e.g. a BLN of 123 gives
                                ' Label123.
                                .Name = "Label" & MyBLN.ToString
                            End With
                            Me.Controls.Add(NewLb1)
                            LoopCount = LoopCount + 5
                        Case 7
                            With NewLb1
                                .Location = New System.Drawing.Point(4 + LoopCount * 20, 104 + 20 * i)
                                ' Male ancestors are tinted light blue and female ones light pink.
                                ' Their names run MyLabel1 to MyLabel6 plus the padded horse
                                ' number, e.g. MyLabel307.
                                .BackColor = Color.LightBlue
                                .Text = KETTOF.ToString
                                .Name = "MyLabel1" & MyHnos
                            End With
                            Me.Controls.Add(NewLb1)
                            LoopCount = LoopCount + 5

                        Case 12
                            With NewLb1
                                .Location = New System.Drawing.Point(4 + LoopCount * 20, 104 + 20 * i)
                                .BackColor = Color.LightPink
                                .Text = KETTOM.ToString
                                .Name = "MyLabel2" & MyHnos
                            End With
                            Me.Controls.Add(NewLb1)
                            LoopCount = LoopCount + 5

                        Case 17
                            With NewLb1
                                .Location = New System.Drawing.Point(4 + LoopCount * 20, 104 + 20 * i)
                                .BackColor = Color.LightBlue
                                .Text = KETTOFF.ToString
                                .Name = "MyLabel3" & MyHnos
                            End With
                            Me.Controls.Add(NewLb1)
                            LoopCount = LoopCount + 5

                        Case 22
                            With NewLb1
                                .Location = New System.Drawing.Point(4 + LoopCount * 20, 104 + 20 * i)
                                .BackColor = Color.LightPink
                                .Text = KETTOFM.ToString
                                .Name = "MyLabel4" & MyHnos
                            End With
                            Me.Controls.Add(NewLb1)
                            LoopCount = LoopCount + 5

                        Case 27
                            With NewLb1
                                .Location = New System.Drawing.Point(4 + LoopCount * 20, 104 + 20 * i)
                                .BackColor = Color.LightBlue
                                .Text = KETTOMF.ToString
                                .Name = "MyLabel5" & MyHnos
                            End With
                            Me.Controls.Add(NewLb1)
                            LoopCount = LoopCount + 5

                        Case 32
                            With NewLb1
                                .Location = New System.Drawing.Point(4 + LoopCount * 20, 104 + 20 * i)
                                .BackColor = Color.LightPink
                                .Text = KETTOMM.ToString
                                .Name = "MyLabel6" & MyHnos
                            End With
                            Me.Controls.Add(NewLb1)
                            ' 32 + 5 = 37, so the loop ends after the mother's mother label.
                            LoopCount = LoopCount + 5

                        Case Else
                            LoopCount = LoopCount + 1
                    End Select

                End While

                ' The next runner's labels go one row, 20 px, lower.
                i = i + 1

            End While

            MyDataReaderE.Close()
            MyConnectionE.Close()

            Me.Refresh()

        Catch ex As Exception

            MsgBox(Err.Description)
            'エラーが出た場合に、何のエラーを知らせる
            'メッセージボックス

        Finally

            ' Closes whatever is still open if an exception stopped the loop. The E2 and G
            ' variables hold only the most recent per-runner connection.
            If MyDataReaderE2 IsNot Nothing Then MyDataReaderE2.Close()
            If MyConnectionE2 IsNot Nothing Then MyConnectionE2.Close()
            If MyConnectionG IsNot Nothing Then MyConnectionG.Close()
            If MyDataReaderE IsNot Nothing Then MyDataReaderE.Close()
            If MyConnectionE IsNot Nothing Then MyConnectionE.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Adds eight header labels with tooltips at y = WidthY (83). Each x is WidthX * j - OffsetX,
    ''' less 16 for the longer captions. For example, j = 3 puts the father header at 101*3 - 120 =
    ''' 183, and j = 5 gives 505 - 136 = 369, a little right of the data columns at 144 and 344.
    ''' </summary>
    Private Sub FieldNameM()
        Dim NewLb2 As System.Windows.Forms.Label
        Dim j As Integer
        Dim i As Integer

        Dim c As Integer
        Dim WidthX As Integer
        Dim WidthY As Integer
        Dim OffsetX As Integer


        Try

            c = 64
            WidthY = 83
            WidthX = 101
            OffsetX = 120
            j = 1
            Do
                NewLb2 = New System.Windows.Forms.Label

                With NewLb2
                    .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                    .AutoSize = True
                    .Size = New System.Drawing.Size(20, 16)
                    .BackColor = Color.WhiteSmoke
                    .ForeColor = Color.Black
                    .TextAlign = ContentAlignment.TopLeft
                    ' The names run FieldLabel1 to FieldLabel8, following j.
                    .Name = "FieldLabel" & j.ToString
                    .TabIndex = i
                    i = i + 1
                End With
                Select Case j
                    ' Column 1 is placed at a fixed x of 20 rather than by the formula, which
                    ' would give 101 - 120 = -19.
                    Case 1
                        With NewLb2
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(20, WidthY)
                            .Text = "馬番"
                        End With
                        Me.Controls.Add(NewLb2)
                        ToolTip1.SetToolTip(NewLb2, "当該レースの出走馬の馬番")
                    Case 2
                        With NewLb2
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(WidthX * j - OffsetX - 16, WidthY)
                            .Text = "馬　名"
                        End With
                        Me.Controls.Add(NewLb2)
                        ToolTip1.SetToolTip(NewLb2, "当該レースの出走馬の馬名")
                    Case 3
                        With NewLb2
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(WidthX * j - OffsetX, WidthY)
                            .Text = "父"
                        End With
                        Me.Controls.Add(NewLb2)
                        ToolTip1.SetToolTip(NewLb2, "当該レースの出走馬の父の名")
                    Case 4
                        With NewLb2
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(WidthX * j - OffsetX, WidthY)
                            .Text = "母"
                        End With
                        Me.Controls.Add(NewLb2)
                        ToolTip1.SetToolTip(NewLb2, "当該レースの出走馬の母の名")
                    Case 5
                        With NewLb2
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(WidthX * j - OffsetX - 16, WidthY)
                            .Text = "父の父"
                        End With
                        Me.Controls.Add(NewLb2)
                        ToolTip1.SetToolTip(NewLb2, "当該レースの出走馬の父の父の名")
                    Case 6
                        With NewLb2
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(WidthX * j - OffsetX - 16, WidthY)
                            .Text = "父の母"
                        End With
                        Me.Controls.Add(NewLb2)
                        ToolTip1.SetToolTip(NewLb2, "当該レースの出走馬の父の母の名")
                    Case 7
                        With NewLb2
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(WidthX * j - OffsetX - 16, WidthY)
                            .Text = "母の父"
                        End With
                        Me.Controls.Add(NewLb2)
                        ToolTip1.SetToolTip(NewLb2, "当該レースの出走馬の母の父の名")
                    Case 8
                        With NewLb2
                            .Size = New System.Drawing.Size(20, 11)
                            .Location = New System.Drawing.Point(WidthX * j - OffsetX - 16, WidthY)
                            .Text = "母の母"
                        End With
                        Me.Controls.Add(NewLb2)
                        ToolTip1.SetToolTip(NewLb2, "当該レースの出走馬の母の母の名")
                End Select
                j = j + 1
            Loop Until j > 8

        Catch ex As Exception

            MsgBox(Err.Description)
            'エラーが出た場合に、何のエラーを知らせる
            'メッセージボックス

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every repaint of the form. The grid depends only on MyFormSizeX and NowHnum, not on
    ''' how many rows MyValueDrawM actually added.
    ''' </summary>
    Private Sub BloodForm_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Dim myPen1 As Pen
        Dim myPen2 As Pen
        Dim Ycoo As Integer
        Dim i As Integer

        Try

            'この中に描画処理を入力します。

            i = 0

            myPen1 = New System.Drawing.Pen(System.Drawing.Color.Black, 3)
            myPen2 = New System.Drawing.Pen(System.Drawing.Color.Black, 1)

            With e.Graphics
                ' Background panel from (7, 57), 772 px wide, tall enough for NowHnum rows plus
                ' the header area; e.g. 16 runners give 16*20 + 53 = 373 px.
                .FillRectangle(Brushes.WhiteSmoke, 7, 57, MyFormSizeX - 20, NowHnum * 20 + 53)
            End With

            ' The thick line under the headers at y 100 marks the top of the first data row.
            e.Graphics.DrawLine(myPen1, 13, 100, MyFormSizeX - 22, 100)

            myPen1.Dispose()

            ' One thin line under each runner row at y = i*20 + 100, e.g. 120 through 420 for 16
            ' runners.
            For i = 1 To NowHnum

                Ycoo = i * 20 + 100
                e.Graphics.DrawLine(myPen2, 16, Ycoo, MyFormSizeX - 25, Ycoo)

            Next i

            myPen2.Dispose()

        Catch ex As Exception

            MsgBox(Err.Description)
            'エラーが出た場合に、何のエラーを知らせる
            'メッセージボックス

        End Try

    End Sub

    ''' <summary>
    ''' Closes only this form; any BloodForm2 windows opened from it stay open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()

    End Sub


    ''' <summary>
    ''' Sets the shared BloodKind to 3 before creating and showing a new BloodForm2. The window is
    ''' modeless, so each click opens another one.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Try

            BloodKind = 3
            Dim NewForm As New BloodForm2
            NewForm.Show()

        Catch ex As Exception

            MsgBox(Err.Description)
            'エラーが出た場合に、何のエラーを知らせる
            'メッセージボックス

        End Try

    End Sub

    ''' <summary>
    ''' Same as the handler above, but with BloodKind 2.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Try

            BloodKind = 2
            Dim NewForm As New BloodForm2
            NewForm.Show()

        Catch ex As Exception

            MsgBox(Err.Description)
            'エラーが出た場合に、何のエラーを知らせる
            'メッセージボックス

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern, with BloodKind 1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try

            BloodKind = 1
            Dim NewForm As New BloodForm2
            NewForm.Show()

        Catch ex As Exception

            MsgBox(Err.Description)
            'エラーが出た場合に、何のエラーを知らせる
            'メッセージボックス

        End Try

    End Sub

    ''' <summary>
    ''' Starts a browser through late-bound COM automation (CreateObject under Option Strict Off),
    ''' makes it visible and opens a fixed manual page. Any failure, such as the component not being
    ''' registered, is shown with MsgBox.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

        Dim objIexp As Object

        Try
            objIexp = CreateObject("InternetExplorer.application")

            objIexp.Visible = True

            objIexp.Navigate("http://www.vendor-manual.example/manual/HTWindows/W09.html")

            Exit Sub

        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try

    End Sub

End Class
