' Shows and edits the CondGrcd, CondWeather and CondHno codes stored per race in ConditionTable of
' the HTExpectation database, and writes them back. On load, MyCondDrawM builds one row in Panel1
' for each table record: a caption label and three combo boxes. CodeTrna is then read to count
' venues into TrnaNum, and CheckBoxTextM and CheckBoxDrawM build a quick-choice block for each
' venue in GroupBox1. Edits go back to the table by control name. RemakeConditionTableM writes
' each grid row through ConditionTableWrite. RemakeConditionTable2M writes each venue's quick
' choice through ConditionTableWrite2, and MyCondDraw2M then reloads the grid text from the table.
' Button1 saves the grid, imports condition records through AxJVLink1 into JVDCondition, and
' applies the latest record per venue with ConditionTableCorrctM and ConditionTableWrite3; closing
' the form saves the grid first.
Imports ADODB

Partial Public Class ConditionF


    '****************************************************************************************
    '*　天候・馬場状態設定フォーム
    '*　
    '*　機能：馬場コンディションの設定フォーム
    '****************************************************************************************
    Private RSetNum As Integer
    ''' <summary>
    ''' Number of name changes found in CodeTrna during load. CheckBoxDrawM lays out TrnaNum * 2
    ''' quick-choice steps from it, and RemakeConditionTable2M writes that many venues.
    ''' </summary>
    Private TrnaNum As Integer
    ''' <summary>
    ''' Starts False, so MkJVDConditionM stores nothing until ConditionImportM has passed JVInit in
    ''' this form instance.
    ''' </summary>
    Private ConditionDataFlg As Boolean = False
    ''' <summary>
    ''' Holds the kind character read at position 34 of the last record that MkJVDConditionM parsed.
    ''' It is stored in JVDCondition.DataKind, where ConditionTableCorrctM uses it to decide which
    ''' values that record overwrites.
    ''' </summary>
    Private CondDataKind As Integer

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The race grid is built from ConditionTable first. CodeTrna is read afterwards to size and
    ''' label the quick-choice area. RSetNum is reset before MyCondDrawM, so the count it stores
    ''' covers only this build.
    ''' </summary>
    Private Sub ConditionF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.Location = New Point(456, 50)
            Me.Size = New Size(350, 560)

            ' Panel1 holds the race grid. Rows are 20 pixels apart starting at y = 3, so row 8
            ' ends at y = 159 and row 9 would end at 179, past the 176-pixel height; AutoScroll
            ' makes later rows reachable.
            Me.Panel1.Size = New Size(324, 176)
            Me.Panel1.Location = New Point(10, 57)
            Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
            Me.Panel1.AutoScroll = True

            ' Slots 1 to 10 receive venue names in the order they are found. Slot 0 stays Nothing,
            ' which VB string comparison treats as an empty string, so the first non-empty name
            ' always counts as new.
            Dim MyTrnaName(10) As String
            RSetNum = 0
            ' MyCondDrawM needs no venue count, so it can run before TrnaNum is known.
            Call MyCondDrawM()

            ToolTip1.SetToolTip(Me, "このフォームは、予想計算に採用する天候・馬場状態を設定するフォームです。" & vbCrLf & _
                                "初期値は、天候晴れ、馬場状態良です。「現在の状態に設定ボタンをクリックすると、" & vbCrLf & _
                                "現在の状態が設定されます。レースごとに設定する場合は上段の各状態表示箇所で設定" & vbCrLf & _
                                "します。開催場所ごとにまとめて設定する場合は下段のクイックチョイスを使うと便利です。")
            ToolTip1.SetToolTip(Me.Label1, "このフォームは、予想計算に採用する天候・馬場状態を設定するフォームです。" & vbCrLf & _
                                "初期値は、天候晴れ、馬場状態良です。「現在の状態に設定ボタンをクリックすると、" & vbCrLf & _
                                "現在の状態が設定されます。レースごとに設定する場合は上段の各状態表示箇所で設定" & vbCrLf & _
                                "します。開催場所ごとにまとめて設定する場合は下段のクイックチョイスを使うと便利です。")

            ToolTip1.SetToolTip(Me.Button1, "現在の天候馬場状態を設定します。")
            ToolTip1.SetToolTip(Me.Button3, "全レースの設定を天候晴れ、馬場状態良に設定します。")
            ToolTip1.SetToolTip(Me.Button2, "フォームを閉じます。")
            ToolTip1.SetToolTip(Me.Button5, "QuickChoiceで設定した状態を適用します。")

            ' Each pass opens this connection, runs its reader and closes it again. The counting
            ' pass must finish before the listing pass, because CheckBoxDrawM, reached through
            ' CheckBoxTextM, loops up to TrnaNum * 2.
            Dim MyCon0 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            MyCon0.Open()

            Dim MyCOM2 As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT * FROM CodeTrna", MyCon0)

            Try
                Dim MyDR2 As OleDb.OleDbDataReader = MyCOM2.ExecuteReader
                ' Counts changes between consecutive TRNAJ values, so the result depends on row
                ' order. For names A, A, B, C the counter goes from 1 to 4 and TrnaNum becomes 3;
                ' A, B, A would count 3 as well. An empty table leaves TrnaNum at 0.
                Dim MyCount As Integer = 1
                Dim MyLastName As String = ""
                While MyDR2.Read
                    If MyLastName <> MyDR2("TRNAJ") Then
                        MyLastName = MyDR2("TRNAJ")
                        MyCount += 1
                    End If
                End While
                ' The counter starts at 1, so one is taken off to get the number of changes.
                TrnaNum = MyCount - 1
                MyDR2.Close()
                MyCon0.Close()

                ' Runs the same query again on the reopened connection, this time creating one
                ' venue label for each name change.
                MyCon0.Open()
                MyCOM2 = New OleDb.OleDbCommand("SELECT * FROM CodeTrna", MyCon0)
                MyDR2 = MyCOM2.ExecuteReader
                MyCount = 1
                While MyDR2.Read
                    ' MyCount reaching 11 means ten names are already stored, the most MyTrnaName
                    ' can hold. The loop ends whichever button is pressed in the message.
                    If MyCount > 10 Then
                        Dim MyData As Integer = MsgBox("開催場所が多すぎます！", MsgBoxStyle.OkCancel)
                        Exit While
                    End If
                    ' Compares with the name stored in the previous slot. Each new venue takes the
                    ' next slot and is passed to CheckBoxTextM with its 1-based position, which
                    ' decides where its label goes.
                    If MyTrnaName(MyCount - 1) <> MyDR2("TRNAJ") Then
                        MyTrnaName(MyCount) = MyDR2("TRNAJ")
                        Call CheckBoxTextM(MyCount, MyTrnaName(MyCount))
                        MyCount += 1
                    End If
                End While
                MyDR2.Close()
                MyCon0.Close()

            Catch ex As Exception
                Dim MyData As Integer = MsgBox(Err.Description)
            End Try
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' For every ConditionTable record, creates a caption label and three combo boxes in Panel1,
    ''' named by row and column so other methods can find them again. Row 3 gives MyLabel31, then
    ''' MyComboBox32 for CondGrcd, MyComboBox33 for CondWeather and MyComboBox34 for CondHno. The
    ''' query has no ORDER BY, so MyCondDraw2M and RemakeConditionTableM rely on the provider
    ''' returning records in the same order every time.
    ''' </summary>
    Private Sub MyCondDrawM()
        Try
            Dim MyCon0 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim MySQL0 As String
            MySQL0 = "SELECT * From ConditionTable;"
            Dim MyCOM1 As OleDb.OleDbCommand = MyCon0.CreateCommand()
            MyCOM1.CommandText = MySQL0

            MyCon0.Open()
            Dim MyDR0 As OleDb.OleDbDataReader = MyCOM1.ExecuteReader
            Dim MyRow1 As Integer = 1
            Dim MyLabelTab As Integer
            Dim MyComboTab As Integer
            While MyDR0.Read
                Dim Axis3 As String = MyDR0("RACE")
                Dim MyYear As Integer = MyDR0("Year")
                Dim Axis2 As String = MyDR0("TSUKIHI")
                Dim Axis1 As Integer = MyDR0("TRNANo")
                Dim Axis00 As String = MyDR0("TRNAJ")
                Dim MyRaceNo As Integer = MyDR0("RaceNO")

                Dim MyDg As Integer = MyDR0("DG")
                Dim MyDg2 As String = MyDR0("DG2")
                Dim MyCondGrcd As Integer = MyDR0("CondGrcd")
                Dim MyCondWeather As Integer = MyDR0("CondWeather")
                Dim MyCondHno As Integer = MyDR0("CondHno")

                ' Turns stored codes into the display words held in the combo lists.
                ' RemakeConditionTableM applies the matching Revs methods to turn them back, so
                ' the two directions have to agree.
                Dim ConvCondGrcd As String = DataCorrectClass.GRCDM(MyCondGrcd)
                Dim ConvCondWeather As String = DataCorrectClass.WeatherChangeM(MyCondWeather)
                Dim ConvCondHno As String = DataCorrectClass.HnoChangeM(MyCondHno)

                ' MyColumnCount is an x cursor in units of 10 pixels, not a column number. It
                ' visits 1, 13, 17 and 21, then jumps to 30, past the limit of 22. Each row
                ' therefore makes exactly four passes, and MyColumn runs from 1 to 4.
                Dim MyColumnCount As Integer = 1
                Dim MyColumn As Integer = 1
                While MyColumnCount < 22
                    ' A Label and a ComboBox are created on every pass, but only the one the case
                    ' needs is added to the panel. Both TabIndex counters still advance on every
                    ' pass.
                    Dim MyLabel1 As New Label
                    Dim MyComboBox1 As New ComboBox
                    With MyLabel1
                        .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                        .Size = New System.Drawing.Size(60, 16)
                        .BackColor = System.Drawing.Color.WhiteSmoke
                        .ForeColor = Color.Black
                        .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                        ' The column digit always comes last and is a single digit, so names like
                        ' MyComboBox112 (row 11, column 2) cannot collide across rows.
                        .Name = "MyLabel" & MyRow1.ToString & MyColumn.ToString
                        .TabIndex = MyLabelTab
                        MyLabelTab += 1
                    End With
                    With MyComboBox1
                        .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                        .Size = New System.Drawing.Size(60, 16)
                        .BackColor = System.Drawing.Color.WhiteSmoke
                        .ForeColor = Color.Black
                        .Name = "MyComboBox" & MyRow1.ToString & MyColumn.ToString
                        .TabIndex = MyComboTab
                        MyComboTab += 1
                    End With
                    Select Case MyColumnCount
                        Case 1
                            With MyLabel1
                                .Size = New System.Drawing.Size(121, 16)
                                .BorderStyle = BorderStyle.FixedSingle
                                ' x = 2 + 1 * 10 = 12. y = 20 * row - 17, which gives 3 for row 1
                                ' and 23 for row 2.
                                .Location = New System.Drawing.Point(2 + MyColumnCount * 10, 20 * MyRow1 - 17)
                                ' RemakeConditionTableM parses this caption back into the record
                                ' key. The order is two-digit year, '-', TSUKIHI, '/', venue name,
                                ' a space, race number, 'R ', then DG2. For year 2021, TSUKIHI
                                ' 0509 and race 11 it starts '21-0509/', continues with the venue
                                ' and ' 11R ', and ends with DG2.
                                .Text = Mid(MyYear.ToString, 3, 2) & "-" & Axis2 & "/" & Axis00 & " " & MyRaceNo.ToString & "R " & MyDg2
                            End With
                            Panel1.Controls.Add(MyLabel1)
                            ' Moves the cursor to 13, so the first combo sits at x = 3 + 130 =
                            ' 133, where the 121-pixel label starting at x = 12 ends.
                            MyColumnCount += 12
                        Case 13
                            With MyComboBox1
                                .Location = New System.Drawing.Point(3 + MyColumnCount * 10, 20 * MyRow1 - 17)
                                .Size = New System.Drawing.Size(40, 16)
                                .Text = ConvCondGrcd
                                ' DropDown style lets the box show and accept text that is not in
                                ' its list. Whatever is typed here reaches the reverse lookup.
                                .DropDownStyle = ComboBoxStyle.DropDown
                                .Items.AddRange(New Object() {"良", "稍重", "重", "不良"})
                            End With
                            Panel1.Controls.Add(MyComboBox1)
                            ' The next combo goes to x = 3 + 170 = 173, 40 pixels to the right,
                            ' which is exactly this box's width.
                            MyColumnCount += 4
                            MyComboBox1 = New ComboBox
                        Case 17
                            With MyComboBox1
                                .Location = New System.Drawing.Point(3 + MyColumnCount * 10, 20 * MyRow1 - 17)
                                .Size = New System.Drawing.Size(40, 16)
                                .Text = ConvCondWeather
                                .DropDownStyle = ComboBoxStyle.DropDown
                                .Items.AddRange(New Object() {"晴", "雲", "雨", "小雨", "雪", "小雪"})
                            End With
                            Panel1.Controls.Add(MyComboBox1)
                            MyColumnCount += 4
                            MyComboBox1 = New ComboBox
                        Case 21
                            With MyComboBox1
                                .Location = New System.Drawing.Point(3 + MyColumnCount * 10, 20 * MyRow1 - 17)
                                .Size = New System.Drawing.Size(90, 16)
                                .Text = ConvCondHno
                                .DropDownStyle = ComboBoxStyle.DropDown
                                .Items.AddRange(New Object() {"正常", "内側やや荒れ", "内側極荒れ", "外側やや荒れ", "外側極荒れ", _
                                     "柵を内側に移動", "柵を外側に移動"})
                            End With
                            Panel1.Controls.Add(MyComboBox1)
                            ' Moves the cursor to 30, past the loop limit of 22, which ends this
                            ' record's row.
                            MyColumnCount += 9
                            MyComboBox1 = New ComboBox
                        Case Else
                            MyColumnCount += 1
                    End Select
                    MyColumn += 1
                End While
                MyRow1 += 1
            End While

            MyDR0.Close()
            MyCon0.Close()
            ' RSetNum records how many grid rows were built. RemakeConditionTableM walks exactly
            ' that many rows by name.
            RSetNum = MyRow1 - 1

            Me.Refresh()

        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Re-reads ConditionTable and rewrites the text of controls that MyCondDrawM already built,
    ''' matching the Nth record to the controls named for row N. It creates no controls, so records
    ''' beyond the rows built at load find no match and are not shown. Captions are rewritten too,
    ''' so each row shows whichever record now comes at that position.
    ''' </summary>
    Private Sub MyCondDraw2M()
        Try
            Dim MyCon0 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim MySQL0 As String
            MySQL0 = "SELECT * From ConditionTable;"
            Dim MyCOM1 As OleDb.OleDbCommand = MyCon0.CreateCommand()
            MyCOM1.CommandText = MySQL0

            MyCon0.Open()
            Dim MyDR0 As OleDb.OleDbDataReader = MyCOM1.ExecuteReader
            Dim MyRow1 As Integer = 1
            Dim MyColumn As Integer = 1
            While MyDR0.Read
                Dim Axis3 As String = MyDR0("RACE")
                Dim MyYear As Integer = MyDR0("Year")
                Dim Axis2 As String = MyDR0("TSUKIHI")
                Dim Axis1 As Integer = MyDR0("TRNANo")
                Dim Axis00 As String = MyDR0("TRNAJ")
                Dim MyRaceNo As Integer = MyDR0("RaceNO")

                Dim MyDg As Integer = MyDR0("DG")
                Dim MyDg2 As String = MyDR0("DG2")
                Dim MyCondGrcd As Integer = MyDR0("CondGrcd")
                Dim MyCondWeather As Integer = MyDR0("CondWeather")
                Dim MyCondHno As Integer = MyDR0("CondHno")

                Dim ConvCondGrcd As String = DataCorrectClass.GRCDM(MyCondGrcd)
                Dim ConvCondWeather As String = DataCorrectClass.WeatherChangeM(MyCondWeather)
                Dim ConvCondHno As String = DataCorrectClass.HnoChangeM(MyCondHno)

                ' For each of the four column passes, every control in Panel1 is scanned. Column 1
                ' updates the caption label and columns 2 to 4 update the matching combo.
                For MyColumn = 1 To 4
                    Dim ct0 As Control
                    For Each ct0 In Panel1.Controls

                        ' Setting Text on a DropDown combo replaces its edit text even when the
                        ' word is not in its list.
                        If MyColumn = 1 And ct0.Name = "MyLabel" & MyRow1.ToString & MyColumn.ToString Then
                            ct0.Text = Mid(MyYear.ToString, 3, 2) & "-" & Axis2 & "/" & Axis00 & " " & MyRaceNo.ToString & "R " & MyDg2
                        End If

                        If MyColumn = 2 And ct0.Name = "MyComboBox" & MyRow1.ToString & MyColumn.ToString Then
                            ct0.Text = ConvCondGrcd
                        ElseIf MyColumn = 3 And ct0.Name = "MyComboBox" & MyRow1.ToString & MyColumn.ToString Then
                            ct0.Text = ConvCondWeather
                        ElseIf MyColumn = 4 And ct0.Name = "MyComboBox" & MyRow1.ToString & MyColumn.ToString Then
                            ct0.Text = ConvCondHno
                        End If
                    Next ct0
                Next MyColumn
                MyRow1 += 1
            End While

            MyDR0.Close()
            MyCon0.Close()
            Me.Refresh()

        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Writes each grid row back to ConditionTable. For rows 1 to RSetNum it reads the three combos
    ''' through the DataCorrectClass reverse lookups and recovers the record key by parsing the
    ''' caption label. It then calls ConditionTableWrite, which updates the record with that key.
    ''' </summary>
    Private Sub RemakeConditionTableM()
        Try
            '天候データ等テーブルに現在の設定を記録する
            Dim MyGrcdG As Integer
            Dim MyGrcdD As Integer
            Dim Axis1 As Integer
            Dim MyTSUKIHI As String
            Dim MyCondHno As Integer
            Dim MyWeather As Integer
            Dim MyRow0 As Integer
            Dim MyColumn0 As Integer
            Dim MyBasho As Integer
            Dim MyData As String
            Dim MyYear20 As Integer

            For MyRow0 = 1 To RSetNum
                For MyColumn0 = 1 To 4
                    Dim MyLabel0 As String

                    ' Column numbers follow MyCondDrawM's naming: 1 is the caption label, and 2 to
                    ' 4 are the CondGrcd, CondWeather and CondHno combos.
                    Select Case MyColumn0
                        Case 2, 3, 4
                            MyLabel0 = "MyComboBox" & MyRow0.ToString & MyColumn0.ToString
                        Case 1
                            MyLabel0 = "MyLabel" & MyRow0.ToString & MyColumn0.ToString
                    End Select

                    Dim ct0 As Control
                    For Each ct0 In Panel1.Controls
                        If TypeOf ct0 Is ComboBox AndAlso MyLabel0 = ct0.Name Then
                            MyData = CType(ct0, ComboBox).Text
                            Dim MyLen As Integer = Len(MyData)
                            Select Case MyColumn0
                                Case 2
                                    ' Mid(MyData, 1, MyLen) is the whole text, so the lookup
                                    ' receives exactly what the box shows, including typed text.
                                    MyGrcdG = DataCorrectClass.GRCDRevsM(Mid(MyData, 1, MyLen))
                                Case 3
                                    MyWeather = DataCorrectClass.WeatherChangeRevsM(Mid(MyData, 1, MyLen))
                                Case 4
                                    MyCondHno = DataCorrectClass.HnoChangeRevsM(Mid(MyData, 1, MyLen))
                            End Select
                        End If
                        ' The caption is the only Label matched in a row. It supplies every part
                        ' of the key except the condition codes.
                        If TypeOf ct0 Is Label AndAlso MyLabel0 = ct0.Name Then
                            MyData = CType(ct0, Label).Text
                            Dim MyLen As Integer = Len(MyData)
                            Dim Mychar As String
                            Dim MyCount As Integer
                            ' Scans the caption one character at a time. Each later 'R' or '/'
                            ' overwrites the earlier result, so the last occurrence decides.
                            For MyCount = 1 To MyLen
                                Mychar = Mid(MyData, MyCount, 1)
                                If Mychar = "R" Then
                                    ' Takes the two characters before 'R' as the race number:
                                    ' '11R' gives '11'. A one-digit race leaves a leading space, '
                                    ' 1', which still converts to 1.
                                    Axis1 = Mid(MyData, MyCount - 2, 2)
                                    ' Two characters after 'R' skips the space and lands on the
                                    ' first character of DG2. DGRevsM turns that character back
                                    ' into the DG value used in the key.
                                    MyGrcdD = DataCorrectClass.DGRevsM(Mid(MyData, MyCount + 2, 1))
                                ElseIf Mychar = "/" Then
                                    ' Takes the two characters after '/' as the venue name, so
                                    ' only two-character names come back whole.
                                    MyBasho = DataCorrectClass.BashoRevs(Mid(MyData, MyCount + 1, 2))
                                End If
                            Next MyCount
                            ' Year is '20' followed by the first two characters, so '21' becomes
                            ' 2021. TSUKIHI is characters 4 to 7, the four characters after '-'.
                            MyYear20 = "20" & Mid(MyData, 1, 2)
                            MyTSUKIHI = Mid(MyData, 4, 4)
                        End If
                    Next ct0
                Next MyColumn0
                ' One write per row, made only after all four columns have been read.
                ConditionTableWrite(MyYear20, MyTSUKIHI, MyBasho, Axis1, MyGrcdD, MyGrcdG, MyWeather, MyCondHno)
            Next MyRow0
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the bracketed venue-name label for quick-choice venue TrnaCount to GroupBox1. Venues 1,
    ''' 2 and 3 sit 70 pixels apart at y = 16, 86 and 156, each just above its two rows of combos.
    ''' RemakeConditionTable2M finds these labels as MyLabel7, MyLabel8 and MyLabel9 and reads the
    ''' name between the brackets. CheckBoxDrawM runs at the start of every call, so each call adds
    ''' its full set of combos again.
    ''' </summary>
    Private Sub CheckBoxTextM(ByVal TrnaCount As Integer, ByVal TrnaName As String)
        Try
            Dim MyTabIndex As Integer
            Call CheckBoxDrawM()
            Dim MyTrnaName As New Label
            ' For counts above 3 no case matches, and the Label created at declaration is added
            ' with default settings and no text.
            Select Case TrnaCount
                Case 1
                    MyTrnaName = New Label
                    With MyTrnaName
                        .Font = New Font("MS UI Gothic", 10, FontStyle.Bold, GraphicsUnit.Point, 128)
                        .ForeColor = Color.Black
                        .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                        .Name = "MyLabel7"

                        ' MyTabIndex is local and starts at 0 on each call, so every venue label
                        ' gets TabIndex 0.
                        .TabIndex = MyTabIndex
                        MyTabIndex += 1
                        .Location = New Point(8, 16)
                        .Size = New Size(50, 14)
                        .Text = "[" & TrnaName & "]"
                    End With
                Case 2
                    With MyTrnaName
                        .Font = New Font("MS UI Gothic", 10, FontStyle.Bold, GraphicsUnit.Point, 128)
                        .ForeColor = Color.Black
                        .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                        .Name = "MyLabel8"

                        .TabIndex = MyTabIndex
                        MyTabIndex += 1
                        .Location = New Point(8, 86)
                        .Size = New Size(50, 14)
                        .Text = "[" & TrnaName & "]"
                    End With
                Case 3
                    With MyTrnaName
                        .Font = New Font("MS UI Gothic", 10, FontStyle.Bold, GraphicsUnit.Point, 128)
                        .ForeColor = Color.Black
                        .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                        .Name = "MyLabel9"

                        .TabIndex = MyTabIndex
                        MyTabIndex += 1
                        .Location = New Point(8, 156)
                        .Size = New Size(50, 14)
                        .Text = "[" & TrnaName & "]"
                    End With
            End Select
            ' Added to GroupBox1, not Panel1, which is where RemakeConditionTable2M looks for it.
            GroupBox1.Controls.Add(MyTrnaName)
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out the quick-choice boxes in GroupBox1 in steps of up to three items, with two steps
    ''' per venue. Odd steps hold the '馬場 芝' and '馬場 ダ' boxes plus weather; even steps hold the two
    ''' '内外' boxes. Combos are numbered MyComboG1, MyComboG2 and so on in the order they are added.
    ''' That gives five per venue, in the order RemakeConditionTable2M reads them: MyGrcdG, MyGrcdD,
    ''' MyWeather, MyCondHnoG, MyCondHnoD.
    ''' </summary>
    Private Sub CheckBoxDrawM()
        Try
            ' Horizontal unit of 12 pixels and vertical unit of 23 pixels. MyRowNum multiplies the
            ' first and sets x; MyColumnNum multiplies the second and sets y.
            Dim MyRowRange As Integer = 12
            Dim MyColumnRange As Integer = 23
            Dim MyRowNum As Integer = 0
            Dim MyColumnNum As Integer = 0
            Dim MyRow0 As Integer = 1
            Dim MyColumn0 As Integer = 1
            Dim MyTSUKIHI As Integer
            Dim MyTrnaNo As Integer
            Dim MyLabelTab As Integer
            Dim MyComboTab As Integer
            ' Steps run from 1 to TrnaNum * 2, with venue k on steps 2k - 1 and 2k. Positions and
            ' item lists are set only for steps 1 to 6, which covers three venues.
            For MyTSUKIHI = 1 To TrnaNum * 2
                For MyTrnaNo = 1 To 3
                    Dim MyLabelG As New Label
                    Dim MyComboBox2 As New ComboBox
                    With MyLabelG
                        ' Within a step, items 1, 2 and 3 sit at x units 1, 10 and 19; even steps
                        ' use units 1 and 14. Venues 1, 2 and 3 occupy y units 1-2, 4-5 and 7-8,
                        ' which puts venue 2's rows at y = 104 and 127, below its name label at
                        ' 86.
                        If MyTrnaNo = 1 And MyTSUKIHI = 1 Then
                            MyRowNum = 1
                            MyColumnNum = 1
                            .Text = "馬場 芝"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 1 Then
                            MyRowNum = 10
                            MyColumnNum = 1
                            .Text = "馬場 ダ"
                        ElseIf MyTrnaNo = 3 And MyTSUKIHI = 1 Then
                            MyRowNum = 19
                            MyColumnNum = 1
                            .Text = " 天　候"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 2 Then
                            MyRowNum = 1
                            MyColumnNum = 2
                            .Text = "内外 芝"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 2 Then
                            MyRowNum = 14
                            MyColumnNum = 2
                            .Text = "内外 ダ"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 3 Then
                            MyRowNum = 1
                            MyColumnNum = 4
                            .Text = "馬場 芝"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 3 Then
                            MyRowNum = 10
                            MyColumnNum = 4
                            .Text = "馬場 ダ"
                        ElseIf MyTrnaNo = 3 And MyTSUKIHI = 3 Then
                            MyRowNum = 19
                            MyColumnNum = 4
                            .Text = " 天　候"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 4 Then
                            MyRowNum = 1
                            MyColumnNum = 5
                            .Text = "内外 芝"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 4 Then
                            MyRowNum = 14
                            MyColumnNum = 5
                            .Text = "内外 ダ"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 5 Then
                            MyRowNum = 1
                            MyColumnNum = 7
                            .Text = "馬場 芝"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 5 Then
                            MyRowNum = 10
                            MyColumnNum = 7
                            .Text = "馬場 ダ"
                        ElseIf MyTrnaNo = 3 And MyTSUKIHI = 5 Then
                            MyRowNum = 19
                            MyColumnNum = 7
                            .Text = " 天　候"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 6 Then
                            MyRowNum = 1
                            MyColumnNum = 8
                            .Text = "内外 芝"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 6 Then
                            MyRowNum = 14
                            MyColumnNum = 8
                            .Text = "内外 ダ"
                        End If
                        .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                        .ForeColor = Color.Black
                        .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                        ' MyRow0 counts only labels that were added, so the names run MyLabelG1,
                        ' MyLabelG2 and so on without gaps.
                        .Name = "MyLabelG" & MyRow0.ToString

                        .TabIndex = MyLabelTab
                        MyLabelTab += 1
                        ' Worked example for step 1, item 2 at units (10, 1): the label goes to
                        ' (10 * 12 - 5, 1 * 23 + 12) = (115, 35), and at 580 its combo goes to (10
                        ' * 12 + 40, 35) = (160, 35).
                        .Location = New Point(MyRowNum * MyRowRange - 5, MyColumnNum * MyColumnRange + 12)
                        .Size = New Size(4 * MyRowRange - 3, MyColumnRange)
                        ' Drops labels for steps 5-6 when there are fewer than three venues, and
                        ' for steps 3-4 when there is fewer than two.
                        If Not ((MyTSUKIHI = 5 Or MyTSUKIHI = 6) And TrnaNum < 3) Then
                            If Not ((MyTSUKIHI = 3 Or MyTSUKIHI = 4) And TrnaNum < 2) Then
                                GroupBox1.Controls.Add(MyLabelG)
                                MyRow0 += 1
                            End If
                        End If
                    End With
                    With MyComboBox2
                        .DropDownStyle = ComboBoxStyle.DropDown

                        If MyTrnaNo = 1 And MyTSUKIHI = 1 Then
                            MyRowNum = 1
                            MyColumnNum = 1
                            .Items.AddRange(New Object() {"良", "稍重", "重", "不良"})
                            .Text = "良"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 1 Then
                            MyRowNum = 10
                            MyColumnNum = 1
                            .Items.AddRange(New Object() {"良", "稍重", "重", "不良"})
                            .Text = "良"
                        ElseIf MyTrnaNo = 3 And MyTSUKIHI = 1 Then
                            MyRowNum = 19
                            MyColumnNum = 1
                            .Items.AddRange(New Object() {"晴", "雲", "雨", "小雨", "雪", "小雪"})
                            .Text = "晴"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 2 Then
                            MyRowNum = 1
                            MyColumnNum = 2
                            .Items.AddRange(New Object() {"正常", "内側やや荒れ", "内側極荒れ", "外側やや荒れ", "外側極荒れ", _
                                            "柵を内側に移動", "柵を外側に移動"})
                            .Text = "正常"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 2 Then
                            MyRowNum = 14
                            MyColumnNum = 2
                            .Items.AddRange(New Object() {"正常", "内側やや荒れ", "内側極荒れ", "外側やや荒れ", "外側極荒れ", _
                                            "柵を内側に移動", "柵を外側に移動"})
                            .Text = "正常"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 3 Then
                            MyRowNum = 1
                            MyColumnNum = 4
                            .Items.AddRange(New Object() {"良", "稍重", "重", "不良"})
                            .Text = "良"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 3 Then
                            MyRowNum = 10
                            MyColumnNum = 4
                            .Items.AddRange(New Object() {"良", "稍重", "重", "不良"})
                            .Text = "良"
                        ElseIf MyTrnaNo = 3 And MyTSUKIHI = 3 Then
                            MyRowNum = 19
                            MyColumnNum = 4
                            .Items.AddRange(New Object() {"晴", "雲", "雨", "小雨", "雪", "小雪"})
                            .Text = "晴"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 4 Then
                            MyRowNum = 1
                            MyColumnNum = 5
                            .Items.AddRange(New Object() {"正常", "内側やや荒れ", "内側極荒れ", "外側やや荒れ", "外側極荒れ", _
                                            "柵を内側に移動", "柵を外側に移動"})
                            .Text = "正常"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 4 Then
                            MyRowNum = 14
                            MyColumnNum = 5
                            .Items.AddRange(New Object() {"正常", "内側やや荒れ", "内側極荒れ", "外側やや荒れ", "外側極荒れ", _
                                            "柵を内側に移動", "柵を外側に移動"})
                            .Text = "正常"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 5 Then
                            MyRowNum = 1
                            MyColumnNum = 7
                            .Items.AddRange(New Object() {"良", "稍重", "重", "不良"})
                            .Text = "良"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 5 Then
                            MyRowNum = 10
                            MyColumnNum = 7
                            .Items.AddRange(New Object() {"良", "稍重", "重", "不良"})
                            .Text = "良"
                        ElseIf MyTrnaNo = 3 And MyTSUKIHI = 5 Then
                            MyRowNum = 19
                            MyColumnNum = 7
                            .Items.AddRange(New Object() {"晴", "雲", "雨", "小雨", "雪", "小雪"})
                            .Text = "晴"
                        ElseIf MyTrnaNo = 1 And MyTSUKIHI = 6 Then
                            MyRowNum = 1
                            MyColumnNum = 8
                            .Items.AddRange(New Object() {"正常", "内側やや荒れ", "内側極荒れ", "外側やや荒れ", "外側極荒れ", _
                                            "柵を内側に移動", "柵を外側に移動"})
                            .Text = "正常"
                        ElseIf MyTrnaNo = 2 And MyTSUKIHI = 6 Then
                            MyRowNum = 14
                            MyColumnNum = 8
                            .Items.AddRange(New Object() {"正常", "内側やや荒れ", "内側極荒れ", "外側やや荒れ", "外側極荒れ", _
                                            "柵を内側に移動", "柵を外側に移動"})
                            .Text = "正常"
                        End If
                        .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                        .BackColor = Color.WhiteSmoke
                        .ForeColor = Color.Black
                        ' MyColumn0 starts at 1 on each call, so repeated calls add more boxes
                        ' under names already in use. RemakeConditionTable2M then reads the first
                        ' box with a given name.
                        .Name = "MyComboG" & MyColumn0.ToString
                        .TabIndex = MyComboTab
                        MyComboTab += 1


                        .Location = New Point(MyRowNum * MyRowRange + 40, MyColumnNum * MyColumnRange + 12)
                        ' '内外' boxes on even steps are 96 pixels wide (8 * 12), twice the 48 of
                        ' the others, to fit longer list entries.
                        If MyTSUKIHI = 2 Or MyTSUKIHI = 4 Or MyTSUKIHI = 6 Then
                            .Size = New Size(8 * MyRowRange, MyColumnRange)
                        Else
                            .Size = New Size(4 * MyRowRange, MyColumnRange)
                        End If
                        ' Even steps have only two combos, so item 3 is never added there and the
                        ' numbering stays at five per venue. The item-3 label on even steps is
                        ' still added, with no text, at the previous item's position.
                        If Not (MyTrnaNo = 3 And (MyTSUKIHI = 2 Or MyTSUKIHI = 4 Or MyTSUKIHI = 6)) Then
                            If Not ((MyTSUKIHI = 5 Or MyTSUKIHI = 6) And TrnaNum < 3) Then
                                If Not ((MyTSUKIHI = 3 Or MyTSUKIHI = 4) And TrnaNum < 2) Then
                                    GroupBox1.Controls.Add(MyComboBox2)
                                    ' Advances only when a box is actually added, which keeps
                                    ' MyComboG numbers contiguous.
                                    MyColumn0 += 1
                                End If
                            End If
                        End If
                    End With
                Next MyTrnaNo
            Next MyTSUKIHI
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Repaints the light background behind the grid and a 2-pixel divider line.
    ''' </summary>
    Private Sub ConditionF_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            Dim MyColumn0 As Integer = 0
            Dim pn As New Pen(Color.Black, 2)
            With e.Graphics
                ' The rectangle spans y = 30 to 233, ending exactly at Panel1's bottom edge (57 +
                ' 176). The divider at y = 55 sits just above the panel's top at 57.
                .FillRectangle(Brushes.WhiteSmoke, 10, 30, 324, 203)
            End With
            e.Graphics.DrawLine(pn, 13, 55, 333, 55)
            pn.Dispose()
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Turns each venue's quick-choice boxes into one ConditionTableWrite2 call. Venue k reads
    ''' boxes MyComboG(5k - 4) to MyComboG(5k), in the order MyGrcdG, MyGrcdD, MyWeather,
    ''' MyCondHnoG, MyCondHnoD. It takes the venue code from the bracketed label MyLabel7, MyLabel8
    ''' or MyLabel9.
    ''' </summary>
    Private Sub RemakeConditionTable2M()
        Try
            '場所ごとの設定をテーブルに記録
            Dim MyTrnaNo As Integer
            Dim MyRow0 As Integer = 1
            Dim MyColumn0 As Integer = 1
            Dim MyGrcdG As Integer
            Dim MyGrcdD As Integer
            Dim MyWeather As Integer
            Dim MyCondHnoG As Integer
            Dim MyCondHnoD As Integer
            Dim MyBasho As Integer
            ' Venues are numbered 1 to TrnaNum, the same count CheckBoxDrawM used for its layout.
            For MyTrnaNo = 1 To TrnaNum
                For MyRow0 = 1 To 5
                    Dim MyComboName0 As String
                    ' MyColumn0 carries over between venues, so venue 2 starts at MyComboG6. It
                    ' advances only when a box is found, so a box missing by name shifts every
                    ' later read by one.
                    MyComboName0 = "MyComboG" & MyColumn0.ToString
                    ' MyFlg accepts only the first box with the current name in GroupBox1's
                    ' control order, which is the order controls were added.
                    Dim MyFlg As Boolean = False
                    Dim ct0 As Control
                    For Each ct0 In GroupBox1.Controls
                        Dim MyData As String
                        If TypeOf ct0 Is ComboBox AndAlso MyComboName0 = ct0.Name Then
                            MyData = CType(ct0, ComboBox).Text

                            Dim Mytext As String = CType(ct0, ComboBox).Name
                            Dim MyLen As Integer = Len(MyData)
                            ' MyRow0 picks which value the box text feeds; the reverse lookups
                            ' used here match the ones RemakeConditionTableM uses for the same
                            ' kinds of value.
                            If MyRow0 = 1 And Not MyFlg Then
                                MyGrcdG = DataCorrectClass.GRCDRevsM(Mid(MyData, 1, MyLen))
                                MyColumn0 += 1
                                MyFlg = True
                            ElseIf MyRow0 = 2 And Not MyFlg Then
                                MyGrcdD = DataCorrectClass.GRCDRevsM(Mid(MyData, 1, MyLen))
                                MyColumn0 += 1
                                MyFlg = True
                            ElseIf MyRow0 = 3 And Not MyFlg Then
                                MyWeather = DataCorrectClass.WeatherChangeRevsM(Mid(MyData, 1, MyLen))
                                MyColumn0 += 1
                                MyFlg = True
                            ElseIf MyRow0 = 4 And Not MyFlg Then
                                MyCondHnoG = DataCorrectClass.HnoChangeRevsM(Mid(MyData, 1, MyLen))
                                MyColumn0 += 1
                                MyFlg = True
                            ElseIf MyRow0 = 5 And Not MyFlg Then
                                MyCondHnoD = DataCorrectClass.HnoChangeRevsM(Mid(MyData, 1, MyLen))
                                MyColumn0 += 1
                                MyFlg = True
                            End If
                        End If
                        If TypeOf ct0 Is Label Then
                            ' Labels are matched by venue number: MyLabel7 for venue 1, MyLabel8
                            ' for 2, MyLabel9 for 3. The scan repeats on each of the five box
                            ' passes and gives the same result each time.
                            If CType(ct0, Label).Name = "MyLabel7" And MyTrnaNo = 1 Then
                                MyData = CType(ct0, Label).Text
                                Dim MyLen As Integer = Len(MyData)
                                Dim Mychar As String
                                Dim MyCount As Integer
                                Dim MyFirstPoint As Integer
                                Dim MyLength As Integer
                                ' Worked example for '[AB]': '[' at position 1 sets the start to
                                ' 2, ']' at 4 gives length 4 - 1 - 2 + 1 = 2, and Mid returns 'AB'
                                ' for BashoRevs.
                                For MyCount = 1 To MyLen
                                    Mychar = Mid(MyData, MyCount, 1)
                                    If Mychar = "[" Then
                                        MyFirstPoint = MyCount + 1
                                    ElseIf Mychar = "]" Then
                                        MyLength = MyCount - 1 - MyFirstPoint + 1
                                    End If
                                Next MyCount
                                MyData = Mid(MyData, MyFirstPoint, MyLength)
                                MyBasho = DataCorrectClass.BashoRevs(MyData)
                            ElseIf CType(ct0, Label).Name = "MyLabel8" And MyTrnaNo = 2 Then
                                MyData = CType(ct0, Label).Text
                                Dim MyLen As Integer = Len(MyData)
                                Dim Mychar As String
                                Dim MyCount As Integer
                                Dim MyFirstPoint As Integer
                                Dim MyLength As Integer
                                For MyCount = 1 To MyLen
                                    Mychar = Mid(MyData, MyCount, 1)
                                    If Mychar = "[" Then
                                        MyFirstPoint = MyCount + 1
                                    ElseIf Mychar = "]" Then
                                        MyLength = MyCount - 1 - MyFirstPoint + 1
                                    End If
                                Next MyCount
                                MyData = Mid(MyData, MyFirstPoint, MyLength)
                                MyBasho = DataCorrectClass.BashoRevs(MyData)

                            ElseIf CType(ct0, Label).Name = "MyLabel9" And MyTrnaNo = 3 Then
                                MyData = CType(ct0, Label).Text
                                Dim MyLen As Integer = Len(MyData)
                                Dim Mychar As String
                                Dim MyCount As Integer
                                Dim MyFirstPoint As Integer
                                Dim MyLength As Integer
                                For MyCount = 1 To MyLen
                                    Mychar = Mid(MyData, MyCount, 1)
                                    If Mychar = "[" Then
                                        MyFirstPoint = MyCount + 1
                                    ElseIf Mychar = "]" Then
                                        MyLength = MyCount - 1 - MyFirstPoint + 1
                                    End If
                                Next MyCount
                                MyData = Mid(MyData, MyFirstPoint, MyLength)
                                MyBasho = DataCorrectClass.BashoRevs(MyData)
                            End If
                        End If
                    Next ct0
                Next MyRow0
                ' MyBasho becomes the TRNANo in the update, so BashoRevs must return the numbering
                ' that ConditionTable uses.
                ConditionTableWrite2(MyBasho, MyGrcdG, MyGrcdD, MyWeather, MyCondHnoG, MyCondHnoD)
            Next MyTrnaNo
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Updates the three condition codes of the ConditionTable record matching this year, TSUKIHI,
    ''' venue, race number and DG, through an ADODB recordset with a dynamic cursor and optimistic
    ''' locking. Only the first record of the result is changed. If nothing matches, touching Fields
    ''' at end of file raises an error that the Catch shows. Finally closes the connection whichever
    ''' path was taken.
    ''' </summary>
    Private Sub ConditionTableWrite(ByVal MyYear As Integer, ByVal MyTSUKIHI As String, ByVal MyTrna As Integer, ByVal MyRaceNo As Integer, _
                                    ByVal MyDg As Integer, ByVal MyGrcd As Integer, ByVal MyWeather As Integer, ByVal MyCondHno As Integer)
        Dim MyCon0 As New ConnectionClass
        Dim MyRen0 As New RecordsetClass
        Try
            Dim MySQL0 As String
            MyCon0.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB"
            MyCon0.Open()
            ' Numbers are joined into the SQL as they are; the one text value has its single
            ' quotes doubled for Jet SQL.
            MySQL0 = "Select * From ConditionTable Where (Year = " & MyYear & ") and (TSUKIHI = '" & Replace(MyTSUKIHI, "'", "''") & "') and (TRNANo = " & MyTrna & _
                     ") and (RaceNO = " & MyRaceNo & ") and (DG = " & MyDg & ")"
            With MyRen0
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(MySQL0, MyCon0)
            End With
            With MyRen0
                ' Only the three Cond fields change; the key fields stay as they are.
                .Fields("CondGrcd").Value = MyGrcd
                .Fields("CondWeather").Value = MyWeather
                .Fields("CondHno").Value = MyCondHno
                .Update()
            End With
            MyRen0.Close()
            MyCon0.Close()
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        Finally
            If MyCon0.State = ObjectStateEnum.adStateOpen Then MyCon0.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Applies one venue's quick choice to all of that venue's ConditionTable rows. DG 1 rows get
    ''' MyGrcdG and MyCondHnoG, DG 2 rows get MyGrcdD and MyCondHnoD, and rows with any other DG
    ''' keep those fields. Every row gets the weather.
    ''' </summary>
    Private Sub ConditionTableWrite2(ByVal MyTrna As Integer, ByVal MyGrcdG As Integer, ByVal MyGrcdD As Integer, ByVal MyWeather As Integer, _
                                     ByVal MyCondHnoG As Integer, ByVal MyCondHnoD As Integer)
        Dim MyCon0 As New ConnectionClass
        Dim MyRen0 As New RecordsetClass
        Try
            Dim MySQL0 As String
            MyCon0.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB"
            MyCon0.Open()
            MySQL0 = "Select * From ConditionTable Where (TRNANo = " & MyTrna & ")"
            With MyRen0
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(MySQL0, MyCon0)
            End With
            ' MoveFirst on a result with no rows raises an ADO error, so a venue with no rows ends
            ' in the Catch message.
            MyRen0.MoveFirst()
            While Not MyRen0.EOF
                With MyRen0
                    ' Update runs after each row's changes, before MoveNext.
                    If .Fields("DG").Value = 1 Then
                        .Fields("CondGrcd").Value = MyGrcdG
                        .Fields("CondHno").Value = MyCondHnoG
                    ElseIf .Fields("DG").Value = 2 Then
                        .Fields("CondGrcd").Value = MyGrcdD
                        .Fields("CondHno").Value = MyCondHnoD
                    End If
                    .Fields("CondWeather").Value = MyWeather
                    .Update()
                    .MoveNext()
                End With
            End While
            MyRen0.Close()
            MyCon0.Close()
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        Finally
            If MyCon0.State = ObjectStateEnum.adStateOpen Then MyCon0.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Applies the latest imported conditions to one venue's rows whose HTime is at or after
    ''' LastHTime. It sets CondGrcd by DG the same way ConditionTableWrite2 does, and sets the
    ''' weather, but leaves CondHno unchanged.
    ''' </summary>
    Private Sub ConditionTableWrite3(ByVal LastHTime As Long, ByVal MyTrna As Integer, ByVal MyGrcdG As Integer, ByVal MyGrcdD As Integer, ByVal MyWeather As Integer)
        Dim MyCon0 As New ConnectionClass
        Dim MyRen0 As New RecordsetClass
        Try
            Dim MySQL0 As String
            MyCon0.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB"
            MyCon0.Open()
            MySQL0 = "Select * From ConditionTable Where (TRNANo = " & MyTrna & ")"
            With MyRen0
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(MySQL0, MyCon0)
            End With
            MyRen0.MoveFirst()
            While Not MyRen0.EOF
                With MyRen0
                    ' With LastHTime 1430, rows with HTime 1430 or 1500 are updated and a row at
                    ' 1300 is skipped unchanged.
                    If .Fields("HTime").Value >= LastHTime Then
                        If .Fields("DG").Value = 1 Then
                            .Fields("CondGrcd").Value = MyGrcdG
                        ElseIf .Fields("DG").Value = 2 Then
                            .Fields("CondGrcd").Value = MyGrcdD
                        End If
                        .Fields("CondWeather").Value = MyWeather
                        .Update()
                    End If
                    .MoveNext()
                End With
            End While
            MyRen0.Close()
            MyCon0.Close()
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        Finally
            If MyCon0.State = ObjectStateEnum.adStateOpen Then MyCon0.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grid back to ConditionTable on demand, through the same path the form uses when
    ''' closing.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Call RemakeConditionTableM()
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Every close, whether from Button2 or the window frame, first writes the grid back, so grid
    ''' edits are kept. If that fails, a message is shown and the form still closes, because Cancel
    ''' is never set.
    ''' </summary>
    Private Sub ConditionF_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            '閉じる前にコンディションデータの記録を行う
            Cursor.Current = Cursors.WaitCursor
            Call RemakeConditionTableM()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels any AxJVLink1 read in progress, then closes; the save happens in ConditionF_Closing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            'データの読込みをキャンセルして閉じる
            AxJVLink1.JVCancel()

            Me.Close()
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The quick choice is written to the table first, then MyCondDraw2M reloads the grid. Without
    ''' the reload the grid would keep its old values, and saving it on close would write them over
    ''' the quick choice.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Call RemakeConditionTable2M()
            Call MyCondDraw2M()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the grid first, so manual edits reach ConditionTable before imported values are
    ''' applied over them.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Call RemakeConditionTableM()
            ' Correction and redraw run only when ConditionImportM left ConditionDataFlg True.
            Call ConditionImportM()
            If ConditionDataFlg Then
                Call ConditionTableCorrctM()
                Call MyCondDraw2M()
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Dim MyData As Integer = MsgBox(Err.Description)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Reads today's condition records through AxJVLink1 and stores each record whose first two
    ''' characters are 'WE' in JVDCondition, using MkJVDConditionM. JVClose in Finally runs on every
    ''' path, including the early Exit Sub returns inside the Try.
    ''' </summary>
    Private Sub ConditionImportM()
        Try
            Dim RTOpenTime As String
            Dim RTReadTime As Long
            Dim MykeyB As String
            Dim MyData As String
            Dim MyDataR As String
            Dim MyDataSpec As String
            Dim MyRet As Long

            ' JVInit must succeed before JVRTOpen. If it fails, nothing is read and
            ' ConditionDataFlg is cleared.
            MyRet = AxJVLink1.JVInit("UNKNOWN")
            If MyRet <> 0 Then
                ConditionDataFlg = False
                Dim MyData0 As Integer = MsgBox("JVInitエラー")
                Exit Sub
            End If
            ' This flag lets MkJVDConditionM store records and also tells Button1_Click to go on
            ' and correct the table. It is cleared when JVRTOpen reports no data or an error,
            ' or when reading fails.
            ConditionDataFlg = True

            ' Takes characters 1-4, 6-7 and 9-10 of Today's text. These form yyyymmdd only when
            ' the current culture writes dates as yyyy/MM/dd; for example '2021/05/09 0:00:00'
            ' gives 20210509.
            Dim MyToday As String = Mid(Today.ToString, 1, 10)
            Dim MyDayY As String = Mid(MyToday, 1, 4)
            Dim MyDayM As String = Mid(MyToday, 6, 2)
            Dim MyDayD As String = Mid(MyToday, 9, 2)
            RTOpenTime = MyDayY & MyDayM & MyDayD
            MyDataSpec = "0B14"
            MykeyB = RTOpenTime

            ' Results below -1 are treated as errors and -1 as no data for the key. Both clear the
            ' flag and leave before anything is read.
            MyRet = AxJVLink1.JVRTOpen(MyDataSpec, MykeyB)
            If MyRet < -1 Then
                ConditionDataFlg = False
                MsgBox("JVRTOpenエラー")
                MsgBox("Error No = " & MyRet)
                Exit Sub
            End If
            If MyRet = -1 Then
                ConditionDataFlg = False
                Dim MyData0 As Integer = MsgBox("該当するデータがありません。")
                Exit Sub
            End If
            ' JVRead receives MyDataR, a 1000-character buffer of null characters, with RTReadTime
            ' as its size.
            RTReadTime = 1000

            MyDataR = New String(Chr(0), RTReadTime)
            ' Called once with JVDCondition and RACE, before the read loop fills that table.
            Call InitialTableM.CommonInitializeM2("JVDCondition", "RACE")

            Do
                ' Only 0 and unlisted return values leave the loop; -1 and -3 go straight on to
                ' the next JVRead.
                MyRet = AxJVLink1.JVRead(MyDataR, RTReadTime, MyData)
                If MyRet > 0 Then   'データがあった場合は、MyRetにファイルサイズが返ってくる
                    Dim MyRecSpec As String
                    ' The record kind is read from the first two characters of the buffer.
                    MyRecSpec = Mid(MyDataR, 1, 2)
                    If MyRecSpec = "WE" Then
                        Call MkJVDConditionM(MyDataR)
                        ConditionDataFlg = True
                    End If
                ElseIf MyRet = -1 Then ' First TargetFile まで Read した場合
                ElseIf MyRet = 0 Then ' 最終ファイルまで Read した場合
                    Exit Do
                ElseIf MyRet = -3 Then ' First Target Open Fiileの場合
                Else
                    ConditionDataFlg = False
                    MsgBox("JVReadエラー")
                    MsgBox("Error No = " & MyRet)
                    Exit Do
                End If
            Loop

            'JVCloseは必ず行う
        Catch ex As Exception
            ConditionDataFlg = False
            AxJVLink1.JVClose()
            MsgBox("データ読込みエラー")
            MsgBox(Err.Description)
        Finally
            AxJVLink1.JVClose()
        End Try

    End Sub
    ''' <summary>
    ''' Parses one record string by fixed 1-based positions and inserts it as a JVDCondition row.
    ''' Returns True after the insert. Returns False when the flag is clear or any step fails; a
    ''' failure also shows two messages.
    ''' </summary>
    Public Function MkJVDConditionM(ByVal ConditionData As String) As Boolean
        Try
            If Not (ConditionDataFlg) Then
                Exit Function
            End If
            MkJVDConditionM = False

            Dim MyBasho As String
            Dim MyCon9 As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim MySQL5 As String
            Dim MyCOM5 As System.Data.OleDb.OleDbCommand
            Dim MyDate As String
            Dim MyIssueTime As String
            Dim MyYear As Integer
            Dim MyMonth As Integer
            Dim MyDay As Integer
            Dim MyGrcdG As Integer
            Dim MyGrcdD As Integer
            Dim MyWeather As Integer

            MyDate = ConditionData
            'レース
            Dim Race1 As String = Mid(MyDate, 20, 2) & Mid(MyDate, 12, 4) & Mid(MyDate, 22, 6)
            '発表時刻
            MyIssueTime = Mid(MyDate, 26, 8)
            ' Year is at 12-15, month 16-17, day 18-19 and venue 20-21. Single-character codes
            ' follow: 34 for the kind, 35 weather, 36 GrcdG and 37 GrcdD. Non-numeric text in an
            ' Integer field throws and ends in the Catch.
            MyYear = Mid(MyDate, 12, 4)
            MyMonth = Mid(MyDate, 16, 2)
            MyDay = Mid(MyDate, 18, 2)
            MyBasho = Mid(MyDate, 20, 2)
            CondDataKind = Mid(MyDate, 34, 1)
            MyGrcdG = Mid(MyDate, 36, 1)
            MyGrcdD = Mid(MyDate, 37, 1)
            MyWeather = Mid(MyDate, 35, 1)
            ' Every value, numbers included, is written as a quoted literal; only the text values
            ' have their quotes doubled.
            MySQL5 = "INSERT INTO " & "JVDCondition" _
                        & "(RACE,IssueTime,MyYear,MyMonth,MyDay,Basho,GrcdG,GrcdD,Weather,DataKind) " _
                        & "VALUES ('" & Replace(Race1, "'", "''") & "','" & Replace(MyIssueTime, "'", "''") & "','" & MyYear & "','" & MyMonth & "','" & MyDay & "','" & _
                          Replace(MyBasho, "'", "''") & "','" & MyGrcdG & "','" & MyGrcdD & "','" & MyWeather & "','" & CondDataKind & "')"

            MyCOM5 = New OleDb.OleDbCommand(MySQL5, MyCon9)
            MyCon9.Open()
            MyCOM5.ExecuteNonQuery()
            MyCon9.Close()
            ' Reached only after the insert succeeded.
            MkJVDConditionM = True
        Catch ex As Exception
            Dim MyData0 As Integer = MsgBox("コンディションデータ読み取りエラー")
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Reduces JVDCondition to one latest set of values per venue and applies it with
    ''' ConditionTableWrite3. The first query walks all records and, depending on DataKind,
    ''' overwrites the slots for the venue index that bashoM returns, so the last record read for a
    ''' venue wins. The second query lists each venue once and writes its slots.
    ''' </summary>
    Private Sub ConditionTableCorrctM()
        Try
            ' Slots 0 to 10 only: a bashoM result outside that range throws and ends the whole
            ' correction in the Catch. MyCondHnoG and MyCondHnoD hold the GrcdG and GrcdD values
            ' and are passed on as the Grcd arguments.
            Dim MyCondHnoG(10) As Integer
            Dim MyCondHnoD(10) As Integer
            Dim MyWeather(10) As Integer
            Dim LastHTime(10) As Long
            Dim BashoG(10) As Integer
            Dim MyCon2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim MySQL4 As String = "select * From JVDCondition"
            Dim MyCOM2 As OleDb.OleDbCommand = MyCon2.CreateCommand()
            MyCOM2.CommandText = MySQL4
            MyCon2.Open()

            Dim MyDR2 As OleDb.OleDbDataReader = MyCOM2.ExecuteReader

            While MyDR2.Read
                ' DataKind 1 sets both Grcd values and the weather, 2 only the weather, and 3 only
                ' the Grcd pair. Each kind also sets the cut-off from characters 5-8 of IssueTime,
                ' so an IssueTime ending in 1430 gives 1430.
                If MyDR2("DataKind") = 1 Then
                    MyCondHnoG(DataCorrectClass.bashoM(MyDR2("Basho"))) = MyDR2("GrcdG")
                    MyCondHnoD(DataCorrectClass.bashoM(MyDR2("Basho"))) = MyDR2("GrcdD")
                    MyWeather(DataCorrectClass.bashoM(MyDR2("Basho"))) = MyDR2("Weather")
                    LastHTime(DataCorrectClass.bashoM(MyDR2("Basho"))) = CLng(Mid(MyDR2("IssueTime"), 5, 4))
                ElseIf MyDR2("DataKind") = 2 Then
                    MyWeather(DataCorrectClass.bashoM(MyDR2("Basho"))) = MyDR2("Weather")
                    LastHTime(DataCorrectClass.bashoM(MyDR2("Basho"))) = CLng(Mid(MyDR2("IssueTime"), 5, 4))
                ElseIf MyDR2("DataKind") = 3 Then
                    MyCondHnoG(DataCorrectClass.bashoM(MyDR2("Basho"))) = MyDR2("GrcdG")
                    MyCondHnoD(DataCorrectClass.bashoM(MyDR2("Basho"))) = MyDR2("GrcdD")
                    LastHTime(DataCorrectClass.bashoM(MyDR2("Basho"))) = CLng(Mid(MyDR2("IssueTime"), 5, 4))
                End If
            End While
            MyDR2.Close()
            MyCon2.Close()

            MyCon2 = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' GROUP BY yields each venue once, so each venue gets exactly one ConditionTableWrite3
            ' call.
            MySQL4 = "SELECT JVDCondition.Basho as Basho From JVDCondition GROUP BY JVDCondition.Basho;"
            MyCOM2 = MyCon2.CreateCommand()
            MyCOM2.CommandText = MySQL4
            MyCon2.Open()
            MyDR2 = MyCOM2.ExecuteReader

            While MyDR2.Read
                ' The venue index is also used as TRNANo in the update, so bashoM must follow
                ' ConditionTable's venue numbering.
                BashoG(DataCorrectClass.bashoM(MyDR2("Basho"))) = DataCorrectClass.bashoM(MyDR2("Basho"))
                Call ConditionTableWrite3(LastHTime(DataCorrectClass.bashoM(MyDR2("Basho"))), BashoG(DataCorrectClass.bashoM(MyDR2("Basho"))), MyCondHnoG(DataCorrectClass.bashoM(MyDR2("Basho"))) _
                                          , MyCondHnoD(DataCorrectClass.bashoM(MyDR2("Basho"))) _
                                          , MyWeather(DataCorrectClass.bashoM(MyDR2("Basho"))))

            End While
            MyDR2.Close()
            MyCon2.Close()

        Catch ex As Exception
            Dim MyData0 As Integer = MsgBox("ConditionTable修正エラー1")
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the table to defaults. Deletes every ConditionTable row that has a RACE, rebuilds one
    ''' row per race from JVDRaceRa joined to JVDRaceRa2 with all three condition codes set to 1,
    ''' then refreshes the grid.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim MyCon As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' The delete must finish before the insert, or the rebuilt rows would sit beside the
            ' old ones.
            Dim MySQL2 As String = "DELETE ConditionTable.*, ConditionTable.RACE FROM ConditionTable WHERE (((ConditionTable.RACE) Is Not Null));"
            Dim MyCOM As OleDb.OleDbCommand = New OleDb.OleDbCommand(MySQL2, MyCon)
            MyCon.Open()
            MyCOM.ExecuteNonQuery()
            MyCon.Close()

            MySQL2 = "INSERT INTO ConditionTable ( HTime, RACE, [YEAR], TSUKIHI, TRNANo, TRNAJ, RaceNO, DG, DG2, CondGrcd, CondWeather, CondHno )"
            MySQL2 = MySQL2 & " SELECT JVDRaceRa.HTIME, JVDRaceRa.RACE, JVDRaceRa.YEAR, JVDRaceRa.TSUKIHI, JVDRaceRa2.Trna AS TRNANo,"
            ' RaceNO is characters 11-12 of RACE converted to a number, the same value that ORDER
            ' BY uses last.
            MySQL2 = MySQL2 & " JVDRaceRa2.TrnaJ, CInt(Mid([JVDRaceRa]![RACE],11,2)) AS RaceNO, JVDRaceRa.DG, JVDRaceRa2.DGJ AS DG2,"
            MySQL2 = MySQL2 & " 1 AS CondGrcd, 1 AS CondWeather, 1 AS CondHno"
            MySQL2 = MySQL2 & " FROM JVDRaceRa INNER JOIN JVDRaceRa2 ON JVDRaceRa.RACE = JVDRaceRa2.RACE"
            MySQL2 = MySQL2 & " ORDER BY JVDRaceRa.RACE, JVDRaceRa.YEAR, JVDRaceRa.TSUKIHI, JVDRaceRa2.Trna,"
            MySQL2 = MySQL2 & "  CInt(Mid([JVDRaceRa]![RACE],11,2));"
            MyCOM = New OleDb.OleDbCommand(MySQL2, MyCon)
            MyCon.Open()
            MyCOM.ExecuteNonQuery()
            MyCon.Close()

            ' MyCondDraw2M only rewrites controls that already exist, so after a rebuild the grid
            ' still shows only as many rows as were built at load.
            Call MyCondDraw2M()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page in a browser window created through late-bound COM; if creation or
    ''' navigation fails, the error text is shown.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        Try
            Dim objIE As Object = CreateObject("InternetExplorer.application")
            objIE.Visible = True
            objIE.Navigate("http://www.help-manual.example/manual/HTWindows/W05.html")
        Catch ex As Exception
            Dim MyData As Integer = MsgBox(Err.Description)
        End Try
    End Sub

End Class
