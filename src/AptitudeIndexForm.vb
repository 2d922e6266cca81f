' Shows a fixed-size window with one row of index values per horse for the current race, read from
' the ResultIndex table of HTExpectation.MDB. On Load, MyFormStyleM sizes the form and writes the
' title, and the form is centered. MyValueDrawM then turns every record whose RACE equals NowRace
' into a row of labels, colouring most cells through BgColor1M or BgColor2M, and finally calls
' FieldNameM to add the two-line column headings. The Paint handler draws the background panel and
' the row rules behind those labels from NowHnum, so rules and labels line up only when NowHnum
' equals the number of matching records. The per-horse fields are scratch storage refilled for
' each matching record, and each routine reports its own exceptions in a message box instead of
' letting them escape.
Imports System.ComponentModel
Imports System.Data.OleDb

Public Class AptitudeIndexForm
    Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Form width in pixels. It also sets the right edge of the painted panel and rules, the
        ''' legend positions, and how far MyValueDrawM walks across the grid: (792 - 20) / 8.6 ≈
        ''' 89.8, so columns 1 to 89.
        ''' </summary>
        Private MyFormSizeX As Integer = 792
        ''' <summary>
        ''' Form height in pixels. The close button and the three footnote labels are placed
        ''' relative to this bottom edge.
        ''' </summary>
        Private MyFormSizeY As Integer = 566
        Private MyRace As String
        Private BLN As Long
        ''' <summary>
        ''' Values of the record being drawn. MyValueDrawM overwrites every one of them for each
        ''' record matching NowRace and reads them straight back while building that record's
        ''' labels, so they only hold the last matching horse once loading ends.
        ''' </summary>
        Private 馬番 As Integer
        Private データ数 As Integer
        ''' <summary>
        ''' FirstAbl and LastAbl fill the first and last value columns in bold and get no colour
        ''' band.
        ''' </summary>
        Private FirstAbl As Single
        Private LastAbl As Single
        ''' <summary>
        ''' These index values are colour-banded by BgColor1M, except たたき良化 and レース間隔適性, which use
        ''' the wider bands of BgColor2M.
        ''' </summary>
        Private 勝負強さ As Single
        Private 近走上昇 As Single
        Private たたき良化 As Single
        Private レース間隔適性 As Single
        Private 展開適性 As Single
        Private 距離経験 As Single
        Private 左右回り適性 As Single
        Private 距離適性 As Single
        ''' <summary>
        ''' 馬体重適性指数 is read from each record, but no grid column shows it.
        ''' </summary>
        Private 馬体重適性指数 As Single
        Private 馬場状態適性 As Single
        Private 天候適性 As Single
        Private 負担重量適性 As Single
        Private 馬番適性 As Single
        ''' <summary>
        ''' The maximum and minimum ability values are shown as plain numbers without a colour band.
        ''' </summary>
        Private 最大能力指数 As Single
        Private 最小能力指数 As Single
        ''' <summary>
        ''' The four record-based values (distance, distance class, season, venue) fill the columns
        ''' just before LastAbl and use BgColor1M bands.
        ''' </summary>
        Private 距離実績 As Single
        Private 距離区分実績 As Single
        Private 季節実績 As Single
        Private 開催場所実績 As Single

    Private Sub AptitudeIndexForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Must run before the centering below. It sets the 792 x 566 size, and the centering
            ' divides using the current Width and Height.
            Call MyFormStyleM()

            '画面を画面中央に表示
            Dim ts As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
            ' Integer division centers the form on the primary screen. For a 1920 x 1080 screen,
            ' Left = (1920 - 792) \ 2 = 564 and Top = (1080 - 566) \ 2 = 257.
            Left = (ts.Width - Width) \ 2
            Top = (ts.Height - Height) \ 2

            ' Builds the data grid and the headings. A failure in there is reported inside
            ' MyValueDrawM, so the legend below is still laid out.
            Call MyValueDrawM()

            ' Legend row at y = 42: five 12 x 12 swatches spaced 80 px apart from x = 792 - 400 =
            ' 392, each with its caption 16 px to its right. The swatch colours are the five that
            ' BgColor1M and BgColor2M assign, from Green for 有利条件 through LightGreen, LightYellow
            ' and Yellow down to OrangeRed for 不利条件.
            With Label5
                .Text = ""
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = Color.Green
                .AutoSize = False
                .Size = New Size(12, 12)
                .Location = New Point(MyFormSizeX - 400, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            End With

            ' AutoSize is on, so each caption label takes the size of its text and the Size given
            ' here does not fix its width.
            With Label6
                .AutoSize = True
                .Size = New Size(40, 16)
                .Location = New Point(MyFormSizeX - 384, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "有利条件"
            End With

            With Label7
                .Text = ""
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = Color.LightGreen
                .AutoSize = False
                .Size = New Size(12, 12)
                .Location = New Point(MyFormSizeX - 320, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            End With

            With Label8
                .AutoSize = True
                .Size = New Size(40, 16)
                .Location = New Point(MyFormSizeX - 304, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "やや有利"
            End With

            With Label9
                .Text = ""
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = Color.LightYellow
                .AutoSize = False
                .Size = New Size(12, 12)
                .Location = New Point(MyFormSizeX - 240, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            End With

            With Label10
                .AutoSize = True
                .Size = New Size(40, 16)
                .Location = New Point(MyFormSizeX - 224, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "影響なし"
            End With

            With Label11
                .Text = ""
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = Color.Yellow
                .AutoSize = False
                .Size = New Size(12, 12)
                .Location = New Point(MyFormSizeX - 160, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            End With

            With Label12
                .AutoSize = True
                .Size = New Size(40, 16)
                .Location = New Point(MyFormSizeX - 144, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "やや不利"
            End With

            ' The last swatch sits at 792 - 80 = 712 and its caption at 728, leaving room before
            ' the right edge.
            With Label13
                .Text = ""
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = Color.OrangeRed
                .AutoSize = False
                .Size = New Size(12, 12)
                .Location = New Point(MyFormSizeX - 80, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            End With

            With Label14
                .AutoSize = True
                .Size = New Size(40, 16)
                .Location = New Point(MyFormSizeX - 64, 42)
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Text = "不利条件"
            End With

        Catch ex As Exception
            ' Inside a Catch, Err.Description carries the caught exception's message, so a layout
            ' failure is shown and the form still opens.
            MsgBox(Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Runs on every repaint and draws only on the form surface. The data and heading labels are
    ''' child controls drawn over it, so this supplies the panel and the rules between rows.
    ''' </summary>
    Private Sub ExpIndex_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            Dim rows As Integer = 0
            Dim penB As New Pen(Color.Black, 3)
            Dim pen1 As New Pen(Color.Black, 1)
            ' Panel height grows 20 px per row. With NowHnum = 16 it spans y = 57 to 57 + 16*20 +
            ' 53 = 430, covering the heading band and all rows.
            e.Graphics.FillRectangle(System.Drawing.Brushes.WhiteSmoke, 7, 57, MyFormSizeX - 20, NowHnum * 20 + 53)
            ' Thick 3-pixel rule under the headings at y = 100. The first data row's labels start
            ' 4 px below it, at y = 104.
            e.Graphics.DrawLine(penB, 13, 100, MyFormSizeX - 22, 100)
            penB.Dispose()
            ' One thin rule under each row at y = rows*20 + 100 (120, 140, ...), matching
            ' MyValueDrawM's 20 px row pitch. Labels start at 104 + 20*row and are 16 px high, so
            ' each row fits between two rules.
            For rows = 1 To NowHnum
                Dim y As Integer = rows * 20 + 100
                e.Graphics.DrawLine(pen1, 16, y, MyFormSizeX - 25, y)
            Next
            pen1.Dispose()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Fixes the border and size, writes the title and sets up the close button. Anything that
    ''' reads Width or Height for positioning has to run after this.
    ''' </summary>
    Private Sub MyFormStyleM()
        Try
            FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)
            StartPosition = FormStartPosition.WindowsDefaultLocation

            Label1.AutoSize = True
            Label1.Size = New Size(400, 16)
            Label1.Location = New Point(10, 10)
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 14, FontStyle.Bold, GraphicsUnit.Point, 128)
            ' The title joins the date parts, NowTrnaJ, the two characters at positions 11 and 12
            ' of NowRace followed by R, and NowHonDai. The same NowRace is the key MyValueDrawM
            ' filters records on.
            Label1.Text = "適性指数   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai
            Label1.Refresh()

            ' The button sits 90 px from the right and 60 px from the bottom: (702, 506) on the
            ' 792 x 566 form.
            Button1.Location = New Point(MyFormSizeX - 90, MyFormSizeY - 60)
            Button1.Size = New Size(80, 24)
            Button1.Text = "閉じる"
            Button1.Refresh()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the ResultIndex records and, for each one whose RACE equals NowRace, lays one row of
    ''' labels across the form. It then sets the footnotes and calls FieldNameM for the headings.
    ''' Reader and connection are closed on both the normal path and the exception path.
    ''' </summary>
    Private Sub MyValueDrawM()
        ' Declared outside the Try and set to Nothing, so the Catch can tell whether each one was
        ' created before closing it.
        Dim ADOConnection1 As OleDbConnection = Nothing
        Dim ADODataReader1 As OleDbDataReader = Nothing
        Try
            ' Shared ByRef targets for BgColor1M and BgColor2M. Each banded cell copies them into
            ' its own ForeColor and BackColor right after the call.
            Dim MyForeColor As New System.Drawing.Color
            Dim MyBackColor As New System.Drawing.Color

            ' Jet OLE DB provider opening HTExpectation.MDB in the folder held by MyPath. A
            ' missing file makes Open throw, which lands in the Catch below.
            ADOConnection1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' There is no WHERE or ORDER BY. Every record is fetched and filtered in code, and
            ' horses appear in the order the provider returns them.
            Dim sQuery As String = "SELECT * From ResultIndex;"
            Dim ADOCommand1 As OleDbCommand = ADOConnection1.CreateCommand()
            ADOCommand1.CommandText = sQuery
            ADOConnection1.Open()

            ADODataReader1 = ADOCommand1.ExecuteReader()

            Dim cols As Integer        'MyLabel用列変数
            Dim colsCont As Integer    'コントロール文字列用列変数
            ' rows starts at 0 and grows only for matching records, so the first horse's labels
            ' sit at y = 104 and the nth at 104 + 20*(n-1).
            Dim rows As Integer        'MyLabel用行変数
            ' Grid unit: one column step is 8.6 px and one row is 20 px. A value cell spans 4
            ' steps (34.4 px) and is sy - 4 = 16 px high, leaving a 4 px strip for the painted
            ' rule.
            Dim sx As Single = 8.6F
            Dim sy As Single = 20
            ' Four column steps per value cell. It is both the cell width multiplier and the
            ' amount cols advances, which keeps the walk landing on the Case values 4, 8, ..., 84;
            ' a different step would miss them.
            Dim rowsCont As Integer = 4     '列の増分

            While ADODataReader1.Read()
                ' Non-matching records jump straight to the next Read without touching rows. A
                ' null in any read column cannot convert to Integer or Single, and that conversion
                ' failure ends the whole load in the Catch.
                If NowRace = ADODataReader1("RACE") Then
                    馬番 = ADODataReader1("馬番")
                    データ数 = ADODataReader1("データ数")
                    FirstAbl = ADODataReader1("FirstAbl")
                    LastAbl = ADODataReader1("LastAbl")
                    勝負強さ = ADODataReader1("勝負強さ")
                    近走上昇 = ADODataReader1("近走上昇")
                    たたき良化 = ADODataReader1("たたき良化")
                    レース間隔適性 = ADODataReader1("レース間隔適性")
                    展開適性 = ADODataReader1("展開適性")
                    距離経験 = ADODataReader1("距離経験")
                    左右回り適性 = ADODataReader1("左右回り適性")
                    距離適性 = ADODataReader1("距離適性")
                    馬体重適性指数 = ADODataReader1("馬体重適性指数")
                    馬場状態適性 = ADODataReader1("馬場状態適性")
                    天候適性 = ADODataReader1("天候適性")
                    負担重量適性 = ADODataReader1("負担重量適性")
                    馬番適性 = ADODataReader1("馬番適性")
                    最大能力指数 = ADODataReader1("最大能力指数")
                    最小能力指数 = ADODataReader1("最小能力指数")
                    距離実績 = ADODataReader1("距離実績")
                    距離区分実績 = ADODataReader1("距離区分実績")
                    季節実績 = ADODataReader1("季節実績")
                    開催場所実績 = ADODataReader1("開催場所実績")
                Else
                    Continue While
                End If

                ' Column walk per row. From 1 the horse-number cell advances 2 to column 3, Case
                ' Else moves to 4, and each value cell then advances 4: 8, 12, ... 84. After 84 it
                ' reaches 88, and Case Else steps 89 and 90, which fails the loop test (90 >
                ' 89.8).
                cols = 1
                Dim MyLabel As Label
                Do While cols < (MyFormSizeX - 20) / sx
                    ' A label is built for every column position, but only the Case branches that
                    ' call Controls.Add put one on the form.
                    MyLabel = New Label
                    With MyLabel
                        .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                        .Size = New Size(sx * 2, sy - 4)
                        ' Default row background: LightGray when データ数 is not positive (0 or
                        ' below), WhiteSmoke otherwise. Banded cells replace it with their band
                        ' colour.
                        If データ数 > 0 Then
                            .BackColor = Color.WhiteSmoke
                        Else
                            .BackColor = Color.LightGray
                        End If
                        .ForeColor = Color.Black
                        .TextAlign = ContentAlignment.TopLeft
                        ' The name joins row and column with no separator, e.g. row 1 column 12
                        ' gives MyLabel112. TabIndex comes from colsCont, which keeps counting
                        ' across all rows and never resets.
                        .Name = "MyLabel" & rows.ToString & cols.ToString
                        .TabIndex = colsCont
                        colsCont += 1
                    End With

                    Select Case cols
                        ' Horse-number cell: 3 steps wide (25.8 px), bordered, at x = 4 + 1*8.6 =
                        ' 12.6. Its advance of 2 lands on 3, which Case Else then steps to 4.
                        Case 1
                            With MyLabel
                                .Size = New Size(sx * 3, sy - 4)
                                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                                ' Point takes integers, so the Single coordinate is converted with
                                ' rounding. For example, column 12 gives x = 4 + 12*8.6 = 107.2,
                                ' drawn at 107.
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Text = 馬番.ToString
                                .TextAlign = ContentAlignment.MiddleCenter
                            End With

                            Me.Controls.Add(MyLabel)

                            ToolTip1.SetToolTip(MyLabel, "馬番")
                            cols += 2
                        ' Past-race count cell, centred and uncoloured. It is the value that
                        ' switches every other cell in the row to "-".
                        Case 4
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = データ数.ToString
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                            End With

                            ToolTip1.SetToolTip(MyLabel, "芝・ダート別の過去のレース数")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Basic ability cell in bold. With no data it shows "-" on the row's
                        ' default LightGray, since データ数 = 0 already chose LightGray above.
                        Case 8
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                ' "##0.0" gives one decimal with at least one integer digit, e.g.
                                ' 102.345 shows as 102.3 and 0.04 as 0.0.
                                .Text = Format(FirstAbl, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Bold, GraphicsUnit.Point, 128)
                                If データ数 = 0 Then
                                    .Text = "-"
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "過去のレースから算出した基本能力。" & vbCrLf & "(当レース条件に対する適性算出前の能力)")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Banded cells all follow one pattern: format to one decimal, ask
                        ' BgColor1M or BgColor2M for the colours, then override with "-" on
                        ' LightGray when データ数 = 0. The override must come after the colour call or
                        ' the band colour would win.
                        Case 12
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(勝負強さ, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                ' Example: 勝負強さ = 102.3 falls in BgColor1M's 100.5 to 105 band and
                                ' gets LightGreen with black text.
                                Call BgColor1M(勝負強さ, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "過去のレースにおけるグレード、距離別の着順比と" & vbCrLf & "走破タイムから算出した勝負強さを表す数値")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        Case 16
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(近走上昇, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(近走上昇, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "着順比、能力タイム、出走回数について全成績と最近２ヶ月間と" & vbCrLf & "を比較して算出した値。(馬齢考慮)")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' This cell uses BgColor2M's wider bands. A value of 100.8 gives
                        ' LightYellow here, where BgColor1M would have given LightGreen.
                        Case 20
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(たたき良化, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor2M(たたき良化, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "休養後のたたき回数と能力の関係について、競走馬全体の" & vbCrLf & "傾向と各馬が持つ傾向の両者を考慮して算出した値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Also BgColor2M. A value of 108 is LightGreen here but would be Green
                        ' under BgColor1M.
                        Case 24
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(レース間隔適性, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor2M(レース間隔適性, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "レース間隔と能力の関係について、競走馬全体の" & vbCrLf & "傾向と各馬が持つ傾向の両者を考慮して算出した値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Pace aptitude, banded by BgColor1M, at x = 4 + 28*8.6 = 244.8.
                        Case 28
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(展開適性, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(展開適性, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "展開予想（ハイ・スロー等）に対する適性を各馬のラスト３" & vbCrLf & "F能力と関連づけて算出した当レースの展開に対する適性値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Distance-experience value, banded by BgColor1M.
                        Case 32
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(距離経験, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(距離経験, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "当レースの距離の区分と同じ区分での出走数" & vbCrLf & "から算出した値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Turn-direction aptitude, banded by BgColor1M.
                        Case 36
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(左右回り適性, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(左右回り適性, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "右回り、左回りコースでの成績を比較して" & vbCrLf & "算出した回り方向に対する適性を表した値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Distance aptitude, banded by BgColor1M.
                        Case 40
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(距離適性, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(距離適性, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "過去のレースにおける距離と能力タイムの関係から" & vbCrLf & "求めた、当レース距離への適性を表した値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Going aptitude, banded by BgColor1M.
                        Case 44
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(馬場状態適性, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(馬場状態適性, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "馬場状態を良馬場と良以外に分類し、それぞれにおける" & vbCrLf & "各馬の能力タイム、着順比から算出した馬場状態に対する適性を表した値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Weather aptitude, banded by BgColor1M.
                        Case 48
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(天候適性, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(天候適性, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "天候を晴・曇とそれ以外（雨・雪）に分類し、それぞれに" & vbCrLf & "おける各馬の能力タイム、着順比から算出した天候に対する適性を表した値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Weight-carried aptitude, banded by BgColor1M.
                        Case 52
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(負担重量適性, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(負担重量適性, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "過去の全レースでの馬体重と負担重量の比と能力の関係から導いた" & vbCrLf & "当該負担重量の影響を示した値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Post-position aptitude, banded by BgColor1M.
                        Case 56
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(馬番適性, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(馬番適性, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "当コースの過去のレース結果から判断した馬番" & vbCrLf & "と能力の関係を元に算出した当該馬番の影響を示した値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Maximum ability value. It has no colour call, so it keeps the row
                        ' default background, and "-" replaces it when there is no data.
                        Case 60
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(最大能力指数, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                If データ数 = 0 Then
                                    .Text = "-"
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "過去のレースにおいて最も能力を発揮したときの能力タイム")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Minimum ability value, handled the same way as the maximum: plain
                        ' background, "-" without data.
                        Case 64
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(最小能力指数, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                If データ数 = 0 Then
                                    .Text = "-"
                                End If
                            End With
                            ToolTip1.SetToolTip(MyLabel, "過去のレースにおいて最も能力を発揮できなかったときの能力タイム")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' The four record-based cells from here to column 80 share BgColor1M
                        ' banding and the same no-data override.
                        Case 68
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(距離実績, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(距離実績, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "当レースと同距離での成績と全成績とを" & vbCrLf & "比較して割り出した実績の値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        Case 72
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(距離区分実績, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(距離区分実績, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "当レースと同じ距離区分での成績と全成績とを" & vbCrLf & "比較して割り出した実績の値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        Case 76
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(季節実績, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(季節実績, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "当レースと同じ季節での成績と全成績とを" & vbCrLf & "比較して割り出した実績の値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        Case 80
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(開催場所実績, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                Call BgColor1M(開催場所実績, MyForeColor, MyBackColor)
                                .ForeColor = MyForeColor
                                .BackColor = MyBackColor
                                If データ数 = 0 Then
                                    .Text = "-"
                                    .BackColor = Color.LightGray
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "当レースと同じ開催場所での成績と全成績とを" & vbCrLf & "比較して割り出した実績の値。")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        ' Final predicted ability in bold, the last cell of the row. It sits at x
                        ' = 4 + 84*8.6 = 726.4 and ends near 760.8, inside the 770 px end of the
                        ' painted rules.
                        Case 84
                            With MyLabel
                                .Location = New Point(4 + (cols * sx), 104 + (sy * rows))
                                .Size = New Size(sx * rowsCont, sy - 4)
                                .Text = Format(LastAbl, "##0.0")
                                .TextAlign = ContentAlignment.TopRight
                                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Bold, GraphicsUnit.Point, 128)
                                If データ数 = 0 Then
                                    .Text = "-"
                                End If
                            End With

                            ToolTip1.SetToolTip(MyLabel, "当レースの条件に対する全ての適性を加味した" & vbCrLf & "当レースでの予想能力を表した値")
                            Me.Controls.Add(MyLabel)
                            cols += rowsCont
                        Case Else
                            cols += 1
                    End Select
                Loop

                ' Advances only after a matching record has been drawn, so row numbers follow the
                ' matching records in read order with no gaps.
                rows += 1

            End While


            ' Normal-path cleanup. The Catch performs the same two closes if anything above
            ' throws.
            ADODataReader1.Close()
            ADOConnection1.Close()

            ' Three footnote lines at y = 482, 498 and 514 (MyFormSizeY - 84, - 68, - 52), 16 px
            ' apart. The second and third are indented to x = 24.
            Label2.AutoSize = True
            Label2.Size = New Size(50, 16)
            Label2.Location = New Point(12, MyFormSizeY - 84)
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label2.Text = "※このデータは、各項目についての適性や能力を指数に換算したものです。"

            Label3.AutoSize = True
            Label3.Size = New Size(60, 16)
            Label3.Location = New Point(24, MyFormSizeY - 68)
            Label3.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label3.Text = "各項目ごとに指数への変換方法が異なるため、各項目ごとに数値を比較することはできますが、異なる項目との比較はできません。"

            Label4.AutoSize = True
            Label4.Size = New Size(50, 16)
            Label4.Location = New Point(24, MyFormSizeY - 52)
            Label4.Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label4.Text = "実績の項目は、当該レースの条件とそれ以外の条件のレース結果を比較して指数化した数値です。"

            ' Headings are added only after the data rows, into the band between the panel top at
            ' 57 and the thick rule at 100.
            Call FieldNameM()

            ' Forces an immediate repaint of the form, which runs the Paint handler, and of the
            ' labels just added.
            Refresh()

        Catch ex As Exception
            ' Closes whichever of the two exist. An exception before ExecuteReader leaves the
            ' reader Nothing, and one before the connection is created leaves both Nothing.
            If ADODataReader1 IsNot Nothing Then ADODataReader1.Close()
            If ADOConnection1 IsNot Nothing Then ADOConnection1.Close()
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Maps an index to fore and back colours through ByRef arguments, with bands centred on 100:
    ''' below 95 OrangeRed, 95 up to 99.5 Yellow, 99.5 up to 100.5 LightYellow, 100.5 up to 105
    ''' LightGreen, 105 and above Green. For example, 99.7 gives LightYellow and 94.99 gives
    ''' OrangeRed. A NaN matches no branch, so the ByRef colours keep whatever the previous cell
    ''' left in them.
    ''' </summary>
    Private Function BgColor1M(ByVal MyValue As Single, ByRef ForeC As System.Drawing.Color, ByRef BackC As System.Drawing.Color)
        Try
            If MyValue < 95 Then
                BackC = Color.OrangeRed
                ForeC = Color.Black
            ElseIf MyValue >= 95 And MyValue < 99.5 Then
                BackC = Color.Yellow
                ForeC = Color.Black
            ElseIf MyValue >= 99.5 And MyValue < 100.5 Then
                BackC = Color.LightYellow
                ForeC = Color.Black
            ElseIf MyValue >= 100.5 And MyValue < 105 Then
                BackC = Color.LightGreen
                ForeC = Color.Black
            ElseIf MyValue >= 105 Then
                BackC = Color.Green
                ' Only the top band switches the text to white, for contrast on the dark green.
                ForeC = Color.White
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Same mapping as BgColor1M with bands about twice as wide: below 90 OrangeRed, 90 up to 99
    ''' Yellow, 99 up to 101 LightYellow, 101 up to 110 LightGreen, 110 and above Green. For
    ''' example, 95 is Yellow in both, and 104 is LightGreen here but would be LightGreen in
    ''' BgColor1M too, while 106 is LightGreen here and Green there.
    ''' </summary>
    Private Function BgColor2M(ByVal MyValue As Single, ByRef ForeC As System.Drawing.Color, ByRef BackC As System.Drawing.Color)
        Try
            If MyValue < 90 Then
                BackC = Color.OrangeRed
                ForeC = Color.Black
            ElseIf MyValue >= 90 And MyValue < 99 Then
                BackC = Color.Yellow
                ForeC = Color.Black
            ElseIf MyValue >= 99 And MyValue < 101 Then
                BackC = Color.LightYellow
                ForeC = Color.Black
            ElseIf MyValue >= 101 And MyValue < 110 Then
                BackC = Color.LightGreen
                ForeC = Color.Black
            ElseIf MyValue >= 110 Then
                BackC = Color.Green
                ForeC = Color.White
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Adds 22 heading labels, one per data column from horse number to final ability, each with
    ''' the same tooltip text as its data cells. They are placed in two staggered lines above the
    ''' thick rule.
    ''' </summary>
    Private Sub FieldNameM()
        Try
            Dim MyLabel As Label
            Dim colsCont As Integer      'コントロール文字列用列変数
            ' Heading spacing is 34.6 px per index, shifted 40 px left: i = 4 lands at 98.4 and i
            ' = 21 at 686.6. This roughly tracks the data cells, which are 34.4 px apart (column
            ' 12 at 107.2, column 80 at 692).
            Dim sx As Single = 34.6
            Dim sp As Single = 40
            ' Odd indices go at y = 64 and even ones at y = 83, so neighbouring headings alternate
            ' between two lines and their text may run wider than one cell.
            For i = 1 To 22
                MyLabel = New Label
                With MyLabel
                    .Font = New System.Drawing.Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, 128)
                    ' AutoSize is on, so each heading takes the size of its text. The full-width
                    ' spaces padding most captions are what widen those labels.
                    .AutoSize = True
                    .Size = New Size(20, 16)
                    .BackColor = Color.WhiteSmoke
                    .ForeColor = Color.Black
                    .TextAlign = ContentAlignment.TopLeft
                    .Name = "FieldLabel" & i.ToString
                    ' colsCont is local and starts at 0 on every call, so heading TabIndex values
                    ' run 0 to 21.
                    .TabIndex = colsCont
                    colsCont += 1
                End With

                Select Case i
                    ' The first three headings use fixed positions over the horse-number, count
                    ' and basic-ability cells. Those data cells start at x = 12.6, 38.4 and 72.8.
                    Case 1
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(14, 64)
                            .Text = "馬番"
                        End With

                        ToolTip1.SetToolTip(MyLabel, "馬番")
                        Me.Controls.Add(MyLabel)
                    Case 2
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(36, 83)
                            .Text = "データ数"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "芝・ダート別の過去のレース数")
                    Case 3
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(64, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　基本能力　"
                        End With

                        Me.Controls.Add(MyLabel)
                        ToolTip1.SetToolTip(MyLabel, "過去のレースから算出した基本能力。" & vbCrLf & "(当レース条件に対する適性算出前の能力)")

                    Case 4
                        With MyLabel
                            .Size = New Size(20, 11)
                            ' From here on, x follows i * 34.6 - 40. For i = 4 this is 98.4, just
                            ' left of the 勝負強さ cells at 107.2.
                            .Location = New Point((i * sx) - sp, 83)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　勝負強さ　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "過去のレースにおけるグレード、距離別の着順比と" & vbCrLf & "走破タイムから算出した勝負強さを表す数値")

                    Case 5
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　近走上昇　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "着順比、能力タイム、出走回数について全成績と最近２ヶ月間と" & vbCrLf & "を比較して算出した値。(馬齢考慮)")

                    Case 6
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 83)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　 良化度　 "
                        End With

                        Me.Controls.Add(MyLabel)
                        ToolTip1.SetToolTip(MyLabel, "休養後のたたき回数と能力の関係について、競走馬全体の" & vbCrLf & "傾向と各馬が持つ傾向の両者を考慮して算出した値。")
                    Case 7
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = " レース間隔 "
                        End With
                        Me.Controls.Add(MyLabel)
                        ToolTip1.SetToolTip(MyLabel, "レース間隔と能力の関係について、競走馬全体の" & vbCrLf & "傾向と各馬が持つ傾向の両者を考慮して算出した値。")
                    Case 8
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 83)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　　展開　　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "展開予想（ハイ・スロー等）に対する適性を各馬のラスト３" & vbCrLf & "F能力と関連づけて算出した当レースの展開に対する適性値。")
                    Case 9
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　距離経験　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "当レースの距離の区分と同じ区分での出走数" & vbCrLf & "から算出した値。")

                    Case 10
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 83)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　左右回り　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "右回り、左回りコースでの成績を比較して" & vbCrLf & "算出した回り方向に対する適性を表した値。")
                    Case 11
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　　距離　　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "過去のレースにおける距離と能力タイムの関係から" & vbCrLf & "求めた、当レース距離への適性を表した値。")
                    Case 12
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 83)
                            .Text = "　馬場状態　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "馬場状態を良馬場と良以外に分類し、それぞれにおける" & vbCrLf & "各馬の能力タイム、着順比から算出した馬場状態に対する適性を表した値。")
                    Case 13
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　　天候　　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "天候を晴・曇とそれ以外（雨・雪）に分類し、それぞれに" & vbCrLf & "おける各馬の能力タイム、着順比から算出した天候に対する適性を表した値。")
                    Case 14
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 83)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　負担重量　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "過去の全レースでの馬体重と負担重量の比と能力の関係から導いた" & vbCrLf & "当該負担重量の影響を示した値。")
                    Case 15
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            ' The caption reads 内外枠, but the column it heads shows the
                            ' horse-number aptitude value (馬番適性).
                            .Text = "　 内外枠　 "
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "当コースの過去のレース結果から判断した馬番" & vbCrLf & "と能力の関係を元に算出した当該馬番の影響を示した値。")
                    Case 16
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 83)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　最大能力　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "過去のレースにおいて最も能力を発揮したときの能力タイム")
                    Case 17
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　最小能力　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "過去のレースにおいて最も能力を発揮できなかったときの能力タイム")
                    Case 18
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 83)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　距離実績　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "当レースと同距離での成績と全成績とを" & vbCrLf & "比較して割り出した実績の値。")
                    Case 19
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "距離区分実績"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "当レースと同じ距離区分での成績と全成績とを" & vbCrLf & "比較して割り出した実績の値。")
                    Case 20
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 83)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　季節実績　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "当レースと同じ季節での成績と全成績とを" & vbCrLf & "比較して割り出した実績の値。")
                    Case 21
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point((i * sx) - sp, 64)
                            .TextAlign = ContentAlignment.MiddleCenter
                            .Text = "　場所実績　"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "当レースと同じ開催場所での成績と全成績とを" & vbCrLf & "比較して割り出した実績の値。")
                    ' The last heading is fixed at x = 723 and right-aligned, above the
                    ' final-ability cells at 726.4. It breaks the i * 34.6 - 40 pattern, which
                    ' would put it at 721.2.
                    Case 22
                        With MyLabel
                            .Size = New Size(20, 11)
                            .Location = New Point(723, 83)
                            .TextAlign = ContentAlignment.MiddleRight
                            .Text = "　最終能力"
                        End With

                        Me.Controls.Add(MyLabel)

                        ToolTip1.SetToolTip(MyLabel, "当レースの条件に対する全ての適性を加味した" & vbCrLf & "当レースでの予想能力を表した値")
                End Select
            Next

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the form disposes its dynamically added labels along with the designer controls.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens a browser through COM by ProgID, late-bound through an Object variable, then makes it
    ''' visible and navigates to a fixed manual page. The late-bound calls need Option Strict off.
    ''' If the ProgID cannot be created or navigation throws, the message is shown instead.
    ''' </summary>
    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click
        Try
            Dim MyD1 As Object
            MyD1 = CreateObject("InternetExplorer.application")
            MyD1.Visible = True
            MyD1.Navigate("http://www.vendor.example/manual/HTWindows/W12.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

End Class
