''' <summary>
''' Lets the user pick up to five grouping criteria from checkboxes and shows, for each group, the
''' ticket count and the place and win hit counts, income and rates read from a Jet database. At
''' load it sets the layout, titles, notes and tooltips from the inspection kind, and for kinds 1
''' and 3 it may download and unpack the statistics archive. Button2 runs the header pass for kind 1
''' or kind 2. That pass walks the checkboxes in a fixed order and builds three things: the header
''' text, the comma-terminated field list in SQLParts and the column offsets in ItemLength.
''' DataDrawM then rebuilds a grouped result table with SELECT ... INTO, reads it back, and walks
''' the same checkboxes in the same order to place each row's labels at those offsets, with ItemNum
''' as the column counter the two passes share. Paired CheckedChanged handlers keep related criteria
''' from being checked together.
''' </summary>
Public Class MultiInspection
    ''' <summary>
    ''' The outer form size. Button1, the notes and the panel widths are all placed from it.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    ''' <summary>
    ''' Label2 to Label4 and Button1 are placed by subtracting from this value, so changing it moves
    ''' all four together.
    ''' </summary>
    Dim MyFormSizeY As Integer = 566
    ''' <summary>
    ''' XUnit converts a count of half-width cells to pixels for the 9-point fixed-pitch font. YUnit
    ''' is the row height in pixels.
    ''' </summary>
    Dim XUnit As Single
    Dim YUnit As Integer
    Dim MyYear As Integer
    Dim MyMonth As Integer
    Dim MyTrnaJ As String
    Dim MyGradeJ As String
    Dim MyDGJ As String
    Dim MySHUBETUJ As String
    Dim MyTOUSUU As Integer
    Dim MyRaceNo As Integer
    Dim MyKyori As Integer
    Dim MyKyorikubun As String
    Dim MyGrcd As Integer
    Dim MyGrcdGroup As Integer
    Dim MyWeather As Integer
    Dim MyWeatherGroup As Integer
    Dim MyHno As Integer
    Dim MyMF As Integer
    Dim MyHAge As Integer
    Dim MyJno As Long
    Dim MyTrNo As Long
    Dim MyAblGroup As String
    Dim MyL3FGroup As String
    Dim MyOddsGroup As String
    Dim MyDataNumGroup As String
    Dim MyExpGroup1 As String
    Dim MyExpGroup2 As String
    Dim MyProbGroup1 As String
    Dim MyProbGroup2 As String
    Dim MyExpIndex1 As String
    Dim MyExpIndex2 As String
    Dim MyExpIndex3 As String
    Dim MyExpIndex1Win As String
    Dim MyExpIndex2Win As String
    Dim MyExpIndex3Win As String
    ''' <summary>
    ''' Comma-terminated field list, for example " ItemsAnalize2.YEAR, ItemsAnalize2.TRNAJ," when
    ''' Year and Place are checked. The header pass builds it and DataDrawM splices it into the
    ''' SELECT just before the aggregates.
    ''' </summary>
    Dim SQLParts As String
    ''' <summary>
    ''' SQLParts without its final comma, used after GROUP BY so the grouped fields are exactly the
    ''' selected ones. For the example above it ends in TRNAJ.
    ''' </summary>
    Dim SQLParts2 As String
    ''' <summary>
    ''' ItemLength(n) is the cell offset of column n, and index 1 is always 0. At most 8 of the 51
    ''' entries are used.
    ''' </summary>
    Dim ItemLength(50) As Integer
    ''' <summary>
    ''' Column counter shared by the header pass, DataDrawM and CommonObjLabel2. After a header pass
    ''' with k criteria it equals k + 3. DataDrawM resets it to 0 for each row and counts back up to
    ''' the same k + 3, so each row cell uses the offset its header column got.
    ''' </summary>
    Dim ItemNum As Integer
    ''' <summary>
    ''' Read by Button2_Click, DataDrawM, the title code and Label6_Click to choose between the two
    ''' modes. It is not refreshed after load.
    ''' </summary>
    Dim MyInspectionKind As Integer
    ''' <summary>
    ''' Runs once when the form opens. It sets the cell and row units, copies the kind, fills the
    ''' tooltips and layout, and for kinds 1 and 3 may refresh the statistics data before showing
    ''' Ready!. An exception jumps to the Catch, which skips the final status text and cursor reset.
    ''' </summary>
    Private Sub MultiInspection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Starts False, so only a Yes answer or a StatisticDateMin of 0 leads to the download
            ' below.
            Dim DownLoadFlg As Boolean
            ' CommonObjLabel2 places rows YUnit apart, so with 16 px the tenth row sits 144 px
            ' below the first.
            YUnit = 16
            ' At 6.56 px per cell a 5-cell column such as the year is about 33 px wide. An offset
            ' of 46 cells becomes CInt(46 * 6.56 + 6) = 308 px once the 6 px margin is added.
            XUnit = 6.56
            ' MyInspectionKind must be set before MyFormStyleM, which chooses the title and notes
            ' from it. Kind 1 analyses HTStatistic.MDB and kind 2 analyses HTInspection.MDB.
            MyInspectionKind = InspectionKind
            MyToolTipsText()
            MyFormStyleM()
            ' StaDownLoadFlg is set before the question, so the question is asked at most once
            ' while that flag stays True, whatever the answer. When StatisticDateMin is 0, no
            ' question is asked and the download below runs anyway for kinds 1 and 3.
            If StaDownLoadFlg = False And (MyInspectionKind = 1 Or MyInspectionKind = 3) And StatisticDateMin <> 0 Then
                StaDownLoadFlg = True
                Select Case MessageBox.Show("最新の統計データをダウンロードしますか？" & vbCrLf & _
                                            "統計データは1週間に1度（通常は金曜日に）更新されます。", "Statistic-Data Confirm", _
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case DialogResult.Yes
                        ' Set only in the Yes branch. The default cursor comes back at the end of
                        ' this method.
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        DownLoadFlg = True
                        ' Pumps pending window messages so the dismissed message box is painted
                        ' away and the wait cursor appears before the blocking download starts.
                        For loopcnt As Long = 1 To 1000 Step 1
                            Application.DoEvents()
                        Next
                    Case DialogResult.No
                        DownLoadFlg = False
                    ' Yes and No are the only buttons, so any other result leaves DownLoadFlg at
                    ' its initial False.
                    Case Else
                End Select
            Else
                ' Kind 2 and repeated opens land here with no download requested.
                DownLoadFlg = False
            End If
            ' The archive is unpacked into MyPath before StaisticDate.statisticDateM reads the
            ' date range from it, and the label is rebuilt after that call, so it reads
            ' StatisticDateMin as that call leaves it. The archive is deleted last.
            If (DownLoadFlg = True Or StatisticDateMin = 0) And (MyInspectionKind = 1 Or MyInspectionKind = 3) Then
                DownLoadM.DownLoadHTStatisticM()
                Dim Lhazip As String = MyPath & "\HTStatistic.lzh"
                ' The destination is MyPath with a trailing backslash, which marks it as a folder
                ' rather than a file name.
                Dim Lhaunzip As String = MyPath & "\"
                UnLha32Class.LzhThawM(Lhazip, Lhaunzip)
                StaisticDate.statisticDateM()
                ' Characters 1-4 of StatisticDateMin are shown as the year and characters 5-6 as
                ' the month, so 20040105 reads 2004年01月.
                Label2.Text = "※このデータは、" & Mid(StatisticDateMin.ToString, 1, 4) & "年" & Mid(StatisticDateMin.ToString, 5, 2) _
                & "月以降の中央競馬主催レースについて、現在と同様の方法で予想を行った場合の検証結果です。"
                ' Kill raises an error if the archive is missing. That error goes to the Catch, so
                ' Ready! is not shown for that open.
                Kill(Lhazip)
            End If
            ' DataDrawM also ends on Ready!, so this text marks the form as idle.
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()
            ' Returns the cursor from the wait state set in the Yes branch.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' Err.Description holds the message of the caught exception, so the user sees the
            ' exception text.
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Fixes the border and size, then lays out the title, the notes and the two panels. Panel1 (y
    ''' 160, height 40) holds the header and Panel2 (y 200, height 280) holds the rows, scrolling
    ''' past 280 px.
    ''' </summary>
    Private Sub MyFormStyleM()
        Try
            ' A fixed border stops the user resizing the form, so the pixel positions computed
            ' from MyFormSizeX and MyFormSizeY stay valid.
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.Size = New Size(Me.MyFormSizeX, Me.MyFormSizeY)
            ' Manual start position places the form at its Location property instead of letting
            ' Windows choose.
            Me.StartPosition = FormStartPosition.Manual
            With Label1
                .AutoSize = True
                ' With AutoSize on, this size is only a starting value, and the label grows to fit
                ' the title.
                .Size = New Size(100, 16)
                .Location = New Point(10, 6)
                ' Charset 128 is the GDI Shift-JIS charset, which the Japanese text needs.
                .Font = New System.Drawing.Font("MS UI Gothic", 14, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                ' For kind 3 the title keeps whatever text it already had.
                If MyInspectionKind = 1 Then
                    .Text = "マルチ検証"
                ElseIf MyInspectionKind = 2 Then
                    .Text = "過去の予想結果検証"
                End If
                .Refresh()
            End With
            With Label5
                .AutoSize = False
                ' AutoSize is off so the two-line instruction stays inside a fixed 500 x 28 box at
                ' x 200.
                .Size = New Size(500, 28)
                .Location = New Point(200, 2)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Text = "検証の分類項目（５項目以内）を選択して「分析」ボタンをクリックしてください。" & vbCrLf & _
                "選択項目によっては時間がかかる場合がありますのでご注意ください。 "
            End With
            With Button1
                ' Placed from the bottom-right corner: 792 - 93 = 699 and 566 - 52 = 514.
                .Location = New Point(MyFormSizeX - 93, MyFormSizeY - 52)
                .Size = New Size(80, 24)
                .Text = "閉じる"
                .Refresh()
            End With
            With Panel1
                .Location = New Point(7, 160)
                .BackColor = Color.WhiteSmoke
                ' Width 792 - 20 = 772. The rule drawn by Panel1_Paint ends at 792 - 24 = 768,
                ' inside this width.
                .Size = New Size(MyFormSizeX - 20, 40)
            End With
            With Panel2
                .Location = New Point(7, 200)
                .BackColor = Color.WhiteSmoke
                ' Same x and width as Panel1, so header cells and row cells share one origin. Both
                ' header and row labels then add the same 6 px margin.
                .Size = New Size(MyFormSizeX - 20, 280)
            End With
            With Label2
                .AutoSize = True
                .Size = New Size(50, 16)
                ' Label2, Label3 and Label4 are stacked one 16 px row apart, at 482, 498 and 514.
                .Location = New Point(12, MyFormSizeY - 84)
                .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                ' With StatisticDateMin at 0, Mid gives "0" for the year and an empty month, so
                ' the note reads 0年月 until load rebuilds it after the download.
                .Text = "※このデータは、" & Mid(StatisticDateMin.ToString, 1, 4) & "年" & Mid(StatisticDateMin.ToString, 5, 2) _
                & "月以降の中央競馬主催レースについて、現在と同様の方法で予想を行った場合の検証結果です。"
                ' Kind 3 keeps the text just set above. Kind 2 replaces it with a note that needs
                ' no date.
                If MyInspectionKind = 1 Then
                    Label2.Text = "※このデータは、" & Mid(StatisticDateMin.ToString, 1, 4) & "年" & Mid(StatisticDateMin.ToString, 5, 2) _
                    & "月以降の中央競馬主催レースについて、現在と同様の方法で予想を行った場合の検証結果です。"
                ElseIf MyInspectionKind = 2 Then
                    Label2.Text = "※このデータは、過去の予想結果として保存してある情報に関しての検証結果です。"
                End If
            End With
            ' Reads the global InspectionKind, which equals MyInspectionKind at load. Kind 2 hides
            ' both notes.
            If InspectionKind = 1 Then
                ' Label3 sits one row below Label2, at 566 - 68 = 498.
                With Label3
                    .AutoSize = True
                    .Size = New Size(50, 16)
                    .Location = New Point(12, MyFormSizeY - 68)
                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Text = "　回収指数の計算方法およびこの検証の元になるデータは、過去のデータによって決定されるため、成績データ追加ごとに毎週更新されます。"
                End With
            ElseIf InspectionKind = 2 Then
                Label3.Hide()
            End If
            If InspectionKind = 1 Then
                ' Label4 is one more row down, at 566 - 52 = 514, level with Button1.
                With Label4
                    .AutoSize = True
                    .Size = New Size(50, 16)
                    .Location = New Point(12, MyFormSizeY - 52)
                    .Font = New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Text = "　この検証の対象レースは、過去のデータがない出走馬がいない「平地競走」に限定されています。"
                End With
            ElseIf InspectionKind = 2 Then
                Label4.Hide()
            End If
            With Button2
                ' Button2 sits at the right edge, x 792 - 49 = 743. It spans y 108 to 152, ending
                ' just above Panel1 at 160.
                .Location = New Point(MyFormSizeX - 49, 108)
                .Size = New Size(40, 44)
                .Text = "分析"
                .Refresh()
            End With
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every repaint of Panel1, so the rule is redrawn each time rather than drawn once.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Try
            Dim iX As Integer = 0
            Dim myPen4 As Pen = New System.Drawing.Pen(Color.Black, 3)
            Dim myPen5 As Pen = New System.Drawing.Pen(Color.Black, 2)
            Dim myPen6 As Pen = New System.Drawing.Pen(Color.Black, 1)
            ' Draws a 3 px rule at y 38, just inside Panel1's 40 px height, between the header and
            ' the rows.
            e.Graphics.DrawLine(myPen4, 2, 38, MyFormSizeX - 24, 38)
            ' Pens wrap GDI objects, so disposing them inside each paint stops repeated repaints
            ' from holding handles.
            myPen4.Dispose()
            myPen5.Dispose()
            myPen6.Dispose()
        Catch ex As Exception
            ' The first box names the handler and the second shows the exception text.
            MsgBox("MultiInspectionPanel1_Paint Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the column header and the field list for mode 1, then runs DataDrawM. The order of
    ''' the checkbox tests fixes the column order, and DataDrawM must test them in the same order.
    ''' </summary>
    Private Sub ItemDrawM()
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Removes the previous run's header labels, so the two labels added below are the only
            ' ones in Panel1.
            Panel1.Controls.Clear()
            ' Cleared so fields from an earlier click are not appended a second time.
            SQLParts = ""
            Dim MyLabelStr As String = ""
            Dim MyLabel As New Label
            Dim MyLabelName As String
            ' Starts at 0 on each call. CommonObjLabel advances it, so the two header labels get
            ' tab indexes 0 and 1.
            Dim MyTabIndex As Integer
            ItemNum = 1
            ' Column 1 begins at cell 0, and each checked box then writes the start of the next
            ' column.
            ItemLength(1) = 0
            If CheckBoxYear.Checked = True Then
                ' Each ItemLength step is the header text's width in half-width cells plus its
                ' leading space. For the year: 1 + " 年 " (1 + 2 + 1) = 5. A year row, one space
                ' plus four digits, fills the same 5 cells.
                MyLabelStr = Space(1) & " 年 "
                SQLParts = SQLParts & " ItemsAnalize2.YEAR,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            ' Month adds 3 cells, one space plus the two-cell 月. A row shows one space and a month
            ' padded to two digits, also 3 cells.
            If CheckBoxMonth.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "月"
                SQLParts = SQLParts & " ItemsAnalize2.Month,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 3
            End If
            ' Place adds 5: one space and two full-width characters.
            If CheckBoxTrna.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "場所"
                SQLParts = SQLParts & " ItemsAnalize2.TRNAJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            ' Grade adds 9: one space plus four full-width characters.
            If CheckBoxGrade.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "グレード"
                SQLParts = SQLParts & " ItemsAnalize2.GRADEJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            ' The condition header is 1 + 4 spaces + two full-width glyphs (4 cells) + 4 spaces =
            ' 13. That matches a row of one space and six full-width characters.
            If CheckBoxAgeJouken.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "    条件    "
                SQLParts = SQLParts & " ItemsAnalize2.SHUBETUJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 13
            End If
            ' Runners adds 5. A row has two spaces, a count padded to two digits and a trailing
            ' space.
            If CheckBoxHnum.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "頭数"
                SQLParts = SQLParts & " ItemsAnalize2.TOUSUU,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            ' Turf/dirt adds 6: 1 + 芝 (2) + / (1) + ダ (2).
            If CheckBoxDG.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "芝/ダ"
                SQLParts = SQLParts & " ItemsAnalize2.DGJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 6
            End If
            ' Distance adds 5, matching a row of one space and a four-digit distance such as 1600.
            If CheckBoxKyori.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "距離"
                SQLParts = SQLParts & " ItemsAnalize2.KYORI,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxKyorikubun.Checked = True Then
                ' This header has two leading spaces, so its width is 2 + "距離区分" at 8 cells = 10.
                MyLabelStr = MyLabelStr & Space(2) & "距離区分"
                SQLParts = SQLParts & " ItemsAnalize2.KyoriGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 10
            End If
            ' Race number adds 7: one space plus six half-width letters.
            If CheckBoxRaceNo.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "ReceNo"
                SQLParts = SQLParts & " ItemsAnalize2.RaceNo,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 7
            End If
            ' Both track-condition boxes add 9. Their handlers clear each other, so at most one of
            ' the two columns appears.
            If CheckBoxGracd4D.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "馬場状態"
                SQLParts = SQLParts & " ItemsAnalize2.CondGrcd,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxGracd2D.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "馬場状態"
                SQLParts = SQLParts & " ItemsAnalize2.GrcdGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            ' Six-value weather adds 5. The two-value version below pads its header to 9 cells to
            ' fit the four-character 晴曇以外 text.
            If CheckBoxWeather6D.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "天候"
                SQLParts = SQLParts & " ItemsAnalize2.CondWeather,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxWeather2D.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & Space(2) & "天候" & Space(2)
                SQLParts = SQLParts & " ItemsAnalize2.WeatherGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            ' The table prefix changes here from ItemsAnalize2 to ItemsAnalize3. Each prefix must
            ' name a table that the mode 1 query joins, or the SELECT fails.
            If CheckBoxHno.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "馬番"
                SQLParts = SQLParts & " ItemsAnalize3.HNO,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxMF.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "性別"
                SQLParts = SQLParts & " ItemsAnalize3.MF,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxHAge.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "馬齢"
                SQLParts = SQLParts & " ItemsAnalize3.HAGE,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            ' Jockey adds 9: the leading space, two spaces, the four-cell 騎手 and two spaces. Rows
            ' show at most four name characters.
            If CheckBoxJno.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "  騎手  "
                SQLParts = SQLParts & " ItemsAnalize3.KISKANJI,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            ' Trainer also adds 9, since rows cut the name to four characters in the same way.
            If CheckBoxTrNo.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & " 調教師 "
                SQLParts = SQLParts & " ItemsAnalize3.CHOKANJI,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            ' The three band columns from here add 12 each, matching a row value padded to 11 plus
            ' its leading space.
            If CheckBoxAbl.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "  タイム   "
                SQLParts = SQLParts & " ItemsAnalize3.AblGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 12
            End If
            If CheckBoxL3F.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & " ラスト3F  "
                SQLParts = SQLParts & " ItemsAnalize3.L3FAblGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 12
            End If
            If CheckBoxOdds.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & " 単オッズ  "
                SQLParts = SQLParts & " ItemsAnalize3.OddsGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 12
            End If
            ' Data count adds 9, matching a row value padded to 8 plus one space.
            If CheckBoxDataNum.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "データ数"
                SQLParts = SQLParts & " ItemsAnalize3.DataNumGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            ' Expected-value bands add 11, matching a row value padded to 10 plus one space. The
            ' two boxes clear each other, so only one appears.
            If CheckBoxExp1.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "推定期待値"
                SQLParts = SQLParts & " ItemsAnalize1.ExpRank1,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 11
            End If
            If CheckBoxExp2.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "推定期待値"
                SQLParts = SQLParts & " ItemsAnalize1.ExpRank2,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 11
            End If
            ' The first probability band adds 10: one space and "推定勝率 " at 9 cells, matching a row
            ' padded to 9 plus one space.
            If CheckBoxProb1.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "推定勝率 "
                SQLParts = SQLParts & " ItemsAnalize1.ProbRank1,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 10
            End If
            If CheckBoxProb2.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & " 推定勝率 "
                SQLParts = SQLParts & " ItemsAnalize1.ProbRank2,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 10
            End If
            ' Each index band adds 9, matching a row padded to 8 plus a space. The place set comes
            ' from ItemsAnalize4 and the win set from ItemsAnalize5, and each set of three allows
            ' one checked box.
            If CheckBoxIndex1.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・複"
                SQLParts = SQLParts & " ItemsAnalize4.IndexGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex2.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・複"
                SQLParts = SQLParts & " ItemsAnalize4.IndexGroup2,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex3.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・複"
                SQLParts = SQLParts & " ItemsAnalize4.IndexGroup3,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex1Win.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・単"
                SQLParts = SQLParts & " ItemsAnalize5.IndexGroupWin,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex2Win.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・単"
                SQLParts = SQLParts & " ItemsAnalize5.IndexGroupWin2,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex3Win.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・単"
                SQLParts = SQLParts & " ItemsAnalize5.IndexGroupWin3,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            ' ItemNum starts at 1 and rises by one per checked criterion. So 1 means nothing is
            ' checked, and 7 or more means six or more are checked, against a limit of five. Both
            ' exits leave Panel1 cleared and the wait cursor showing until Button2_Click resets
            ' it.
            If ItemNum = 1 Then
                MsgBox("1つ以上の条件を選択してください！")
                Exit Sub
            ElseIf ItemNum >= 7 Then
                MsgBox("選択条件は５項目以内にしてください！")
                Exit Sub
            Else
                ' After the criteria, the header pass adds two more ItemLength entries. The count
                ' column starts at the criteria total, and the place block starts 9 cells later.
                ' The win block starts 29 cells after that. DataDrawM reuses these offsets for
                ' every row, so header and rows line up only while both walk the checkboxes in
                ' this same order.
                MyLabelStr = MyLabelStr & Space(1) & "  該当数"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
                ' The place titles read 的中数, 回収数, 的中率, 回収率, the same order in which DataDrawM
                ' writes hits, income, hit rate and return rate.
                MyLabelStr = MyLabelStr & Space(1) & " 的中数"
                MyLabelStr = MyLabelStr & Space(1) & "回収数"
                MyLabelStr = MyLabelStr & Space(1) & " 的中率"
                MyLabelStr = MyLabelStr & Space(1) & " 回収率"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 29
                ' The win block repeats the four titles. No offset is added after it because
                ' nothing follows the win block.
                MyLabelStr = MyLabelStr & Space(1) & " 的中数"
                MyLabelStr = MyLabelStr & Space(1) & "回収数"
                MyLabelStr = MyLabelStr & Space(1) & " 的中率"
                MyLabelStr = MyLabelStr & Space(1) & " 回収率"
                ' CommonObjLabel adds the prefix, so this label is named MyLabelItems.
                MyLabelName = "Items"
                ' CommonObjLabel puts a new Label into MyLabel, so reusing the variable for Items2
                ' leaves the label added here in place.
                CommonObjLabel(MyLabel, MyTabIndex, MyLabelName)
                With MyLabel
                    ' Column titles go on the lower line at y 20, under the block titles at y 4,
                    ' and both lines sit above the rule at y 38.
                    .Location = New Point(6, 20)
                    .Text = MyLabelStr
                    Panel1.Controls.Add(MyLabel)
                End With
                MyLabelName = "Items2"
                CommonObjLabel(MyLabel, MyTabIndex, MyLabelName)
                With MyLabel
                    ' ItemLength(ItemNum - 1) is the start of the place block here. Example with
                    ' Year and Place checked: the criteria total 10 cells, so the count column is
                    ' at cell 10 and the place block at 19. This header therefore goes to CInt(19
                    ' * 6.56 + 6) = 131 px.
                    .Location = New Point(CInt(ItemLength(ItemNum - 1) * XUnit + 6), 4)
                    ' Within this label, 複  勝 starts 11 cells in and 単  勝 starts at cell 11 + 6 +
                    ' 25 = 42.
                    .Text = Space(11) & "複  勝" & Space(25) & "単  勝"
                    Panel1.Controls.Add(MyLabel)
                End With
                ' DataDrawM reads the SQLParts and ItemLength just built, so it must run after
                ' both are complete.
                Call DataDrawM()
            End If
            ' Restores the cursor after a completed draw. DataDrawM also resets it on both of its
            ' exits.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            MsgBox("Statistic ItemDraw Error!")
            MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Same as ItemDrawM for mode 2. Every field comes from ItemsAnalizeKeep, and jockey and
    ''' trainer use JNOJ and TRNOJ.
    ''' </summary>
    Private Sub ItemDrawM2()
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Panel1.Controls.Clear()
            SQLParts = ""
            Dim MyLabelStr As String = ""
            Dim MyLabel As New Label
            Dim MyLabelName As String
            Dim MyTabIndex As Integer

            ' Same starting state as mode 1: column 1 at cell 0 and one more offset per checked
            ' box.
            ItemNum = 1
            ItemLength(1) = 0
            ' The checkbox order and the cell widths here must match ItemDrawM, because DataDrawM
            ' walks the boxes in one fixed order for both modes.
            If CheckBoxYear.Checked = True Then
                MyLabelStr = Space(1) & " 年 "
                SQLParts = SQLParts & " ItemsAnalizeKeep.YEAR,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxMonth.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "月"
                SQLParts = SQLParts & " ItemsAnalizeKeep.Month,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 3
            End If
            If CheckBoxTrna.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "場所"
                SQLParts = SQLParts & " ItemsAnalizeKeep.TRNAJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxGrade.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "グレード"
                SQLParts = SQLParts & " ItemsAnalizeKeep.GRADEJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxAgeJouken.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "    条件    "
                SQLParts = SQLParts & " ItemsAnalizeKeep.SHUBETUJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 13
            End If
            If CheckBoxHnum.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "頭数"
                SQLParts = SQLParts & " ItemsAnalizeKeep.TOUSUU,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxDG.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "芝/ダ"
                SQLParts = SQLParts & " ItemsAnalizeKeep.DGJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 6
            End If
            If CheckBoxKyori.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "距離"
                SQLParts = SQLParts & " ItemsAnalizeKeep.KYORI,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxKyorikubun.Checked = True Then
                MyLabelStr = MyLabelStr & Space(2) & "距離区分"
                SQLParts = SQLParts & " ItemsAnalizeKeep.KyoriGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 10
            End If
            If CheckBoxRaceNo.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "ReceNo"
                SQLParts = SQLParts & " ItemsAnalizeKeep.RaceNo,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 7
            End If
            If CheckBoxGracd4D.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "馬場状態"
                SQLParts = SQLParts & " ItemsAnalizeKeep.CondGrcd,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxGracd2D.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "馬場状態"
                SQLParts = SQLParts & " ItemsAnalizeKeep.GrcdGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxWeather6D.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "天候"
                SQLParts = SQLParts & " ItemsAnalizeKeep.CondWeather,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxWeather2D.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & Space(2) & "天候" & Space(2)
                SQLParts = SQLParts & " ItemsAnalizeKeep.WeatherGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxHno.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "馬番"
                SQLParts = SQLParts & " ItemsAnalizeKeep.HNO,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxMF.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "性別"
                SQLParts = SQLParts & " ItemsAnalizeKeep.MF,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            If CheckBoxHAge.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "馬齢"
                SQLParts = SQLParts & " ItemsAnalizeKeep.HAGE,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 5
            End If
            ' The jockey header text differs from mode 1 but still spans 9 cells: 1 + 1 + 4 + 3.
            If CheckBoxJno.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & " 騎手   "
                ' DataDrawM reads this column as JnoJ. The reader's name lookup falls back to a
                ' case-insensitive match, so the difference in letter case still finds the column.
                SQLParts = SQLParts & " ItemsAnalizeKeep.JNOJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxTrNo.Checked = True Then
                ' The trainer header, 調教師 plus two spaces, is 1 + 6 + 2 = 9 cells.
                MyLabelStr = MyLabelStr & Space(1) & "調教師  "
                SQLParts = SQLParts & " ItemsAnalizeKeep.TRNOJ,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxAbl.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "  タイム   "
                SQLParts = SQLParts & " ItemsAnalizeKeep.AblGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 12
            End If
            If CheckBoxL3F.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & " ラスト3F  "
                SQLParts = SQLParts & " ItemsAnalizeKeep.L3FAblGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 12
            End If
            If CheckBoxOdds.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & " 単オッズ  "
                SQLParts = SQLParts & " ItemsAnalizeKeep.OddsGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 12
            End If
            If CheckBoxDataNum.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "データ数"
                SQLParts = SQLParts & " ItemsAnalizeKeep.DataNumGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxExp1.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "推定期待値"
                SQLParts = SQLParts & " ItemsAnalizeKeep.ExpRank1,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 11
            End If
            If CheckBoxExp2.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "推定期待値"
                SQLParts = SQLParts & " ItemsAnalizeKeep.ExpRank2,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 11
            End If
            If CheckBoxProb1.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "推定勝率 "
                SQLParts = SQLParts & " ItemsAnalizeKeep.ProbRank1,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 10
            End If
            If CheckBoxProb2.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & " 推定勝率 "
                SQLParts = SQLParts & " ItemsAnalizeKeep.ProbRank2,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 10
            End If
            If CheckBoxIndex1.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・複"
                SQLParts = SQLParts & " ItemsAnalizeKeep.IndexGroup,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex2.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・複"
                SQLParts = SQLParts & " ItemsAnalizeKeep.IndexGroup2,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex3.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・複"
                SQLParts = SQLParts & " ItemsAnalizeKeep.IndexGroup3,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex1Win.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・単"
                SQLParts = SQLParts & " ItemsAnalizeKeep.IndexGroupWin,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex2Win.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・単"
                SQLParts = SQLParts & " ItemsAnalizeKeep.IndexGroupWin2,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            If CheckBoxIndex3Win.Checked = True Then
                MyLabelStr = MyLabelStr & Space(1) & "回収・単"
                SQLParts = SQLParts & " ItemsAnalizeKeep.IndexGroupWin3,"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
            End If
            ' Same limits as mode 1: at least one criterion and at most five.
            If ItemNum = 1 Then
                MsgBox("1つ以上の条件を選択してください！")
                Exit Sub
            ElseIf ItemNum >= 7 Then
                MsgBox("選択条件は５項目以内にしてください！")
                Exit Sub
            Else
                MyLabelStr = MyLabelStr & Space(1) & "  該当数"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 9
                MyLabelStr = MyLabelStr & Space(1) & " 的中数"
                MyLabelStr = MyLabelStr & Space(1) & "回収数"
                MyLabelStr = MyLabelStr & Space(1) & " 的中率"
                MyLabelStr = MyLabelStr & Space(1) & " 回収率"
                ItemNum = ItemNum + 1
                ItemLength(ItemNum) = ItemLength(ItemNum - 1) + 29
                MyLabelStr = MyLabelStr & Space(1) & " 的中数"
                MyLabelStr = MyLabelStr & Space(1) & "回収数"
                MyLabelStr = MyLabelStr & Space(1) & " 的中率"
                MyLabelStr = MyLabelStr & Space(1) & " 回収率"
                MyLabelName = "Items"
                CommonObjLabel(MyLabel, MyTabIndex, MyLabelName)
                With MyLabel
                    .Location = New Point(6, 20)
                    .Text = MyLabelStr
                    Panel1.Controls.Add(MyLabel)
                End With
                MyLabelName = "Items2"
                CommonObjLabel(MyLabel, MyTabIndex, MyLabelName)
                With MyLabel
                    .Location = New Point(CInt(ItemLength(ItemNum - 1) * XUnit + 6), 4)
                    .Text = Space(11) & "複  勝" & Space(25) & "単  勝"
                    Panel1.Controls.Add(MyLabel)
                End With
                ' Mode 2 uses the same DataDrawM, which chooses HTInspection.MDB from
                ' MyInspectionKind.
                Call DataDrawM()
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            MsgBox("Statistic ItemDraw Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the result table from the chosen fields, then reads it back and adds one row of
    ''' labels per group. Each row holds the criteria cells, the count, the place block and the win
    ''' block.
    ''' </summary>
    Private Sub DataDrawM()
        ' Assigned in the kind 1 or kind 2 branch. DataDrawM is reached only from the two header
        ' passes, and Button2_Click runs those only for kinds 1 and 2.
        Dim MyConnection As System.Data.OleDb.OleDbConnection
        ' Left at 0, so the overlay label takes tab index 0.
        Dim ExpTabIndex As Integer
        Dim MyTabIndex As Integer
        Dim MySQLStr As String
        ' Any failure from here on jumps to ExitSub. That path restores Button1, the overlay, the
        ' status text and the cursor.
        On Error GoTo ExitSub
        Dim MyCommand As System.Data.OleDb.OleDbCommand
        ' Adds NowHnum once per row and feeds the running total to the status text.
        Dim MyRecCount As Long
        Dim myYIndex As Integer
        MyRecCount = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        With Panel2
            ' Disposing a child also removes it from Panel2.Controls, so the loop walks backwards
            ' to keep the remaining indexes valid. The previous run's hidden overlay is disposed
            ' here too.
            For i As Integer = .Controls.Count - 1 To 0 Step -1
                .Controls(i).Dispose()
            Next
            ' Clear then empties the collection of anything that is left.
            .Controls.Clear()
        End With
        Dim ExpObjLabel As New Label
        With ExpObjLabel
            .AutoSize = True
            .Name = "ExpObjLabel"
            .BackColor = Color.WhiteSmoke
            .Size = New Size(50, 16)
            .TabIndex = ExpTabIndex
            ' Location is computed before Text is set, so Len(.Text) is 0. That gives x = 792 / 2
            ' - 0 - 150 = 246 and y = 566 / 2 - 200 = 83.
            .Location = New Point(CInt(MyFormSizeX / 2 - Len(.Text) * 60 / 2 - 150), CInt(MyFormSizeY / 2 - 200))
            .Font = New System.Drawing.Font("MS UI Gothic", 30, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
            .Text = "データ集計中！"
            Panel2.Controls.Add(ExpObjLabel)
            ' Refresh paints the overlay now, because the queries below block the UI thread until
            ' they finish.
            .Show()
            .Refresh()
        End With
        ' The form has no control box, so disabling Button1 leaves no way to close it while the
        ' query runs. Both the normal exit and ExitSub enable it again.
        Button1.Enabled = False
        ' Refreshed for the same reason, so the status changes before the long query starts.
        MyExplainText.Text = "Calculating Data!"
        MyExplainText.Refresh()
        If MyInspectionKind = 1 Then
            ' SQLParts ends with a comma so the SELECT can append the aggregates straight after
            ' it. GROUP BY needs the same list without that comma, so the last character is cut.
            ' The selection check in ItemDrawM guarantees at least one field, so the string is
            ' never empty here.
            SQLParts2 = Mid(SQLParts, 1, Len(SQLParts) - 1)
            ' The Jet OLE DB provider opens HTStatistic.MDB in MyPath, and the connection is
            ' opened and closed around each statement.
            MyConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTStatistic.MDB")
            ' SELECT ... INTO cannot create a table that already exists, so the previous result
            ' table is dropped first. On a first run the table is missing and the drop fails; the
            ' error is then skipped and execution continues just past the drop. The line after the
            ' label restores the general handler.
            MySQLStr = "Drop table StatisticBase"
            MyCommand = New System.Data.OleDb.OleDbCommand(MySQLStr, MyConnection)
            MyConnection.Open()
            On Error Resume Next
            MyCommand.ExecuteNonQuery()
TableNotExsit:
            On Error GoTo ExitSub
            ' Closed before the make-table query so each statement runs on its own open and close.
            MyConnection.Close()
            ' Each [Hit&Income] row counts as one ticket. ItemsAnalize2 joins on RACE alone and
            ' the other four join on RACE and BLN. Inner joins drop any ticket that is missing
            ' from one of the five tables. Rows whose ACD is neither 0 nor 4 or more are left out
            ' of every group. The aliases, including the ToatalHit spelling, are read by name
            ' further down and must stay in step with those reads.
            MySQLStr = "SELECT " & SQLParts & _
            "Count([Hit&InCome]!RACE) AS TicketNum, Sum([Hit&Income].HitWin) AS ToatalHitWin, Sum([Hit&Income].IncomeWin) AS TotalIncomeWin, " & _
            "Sum([Hit&Income].HitPlace) AS ToatalHitPlace, Sum([Hit&Income].IncomePlace) AS TotalIncomePlace INTO StatisticBase " & _
            "FROM (((([Hit&Income] INNER JOIN ItemsAnalize2 ON [Hit&Income].RACE = ItemsAnalize2.RACE) " & _
            "INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) " & _
            "INNER JOIN ItemsAnalize3 ON (ItemsAnalize3.BLN = [Hit&Income].BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) " & _
            "INNER JOIN ItemsAnalize5 ON (ItemsAnalize5.BLN = [Hit&Income].BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)) " & _
            "INNER JOIN ItemsAnalize4 ON ([Hit&Income].RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) " & _
            "WHERE (((ItemsAnalize3.ACD)=0 Or (ItemsAnalize3.ACD)>=4)) " & _
            "GROUP BY " & SQLParts2 & ";"
            ' ExecuteNonQuery runs the SELECT ... INTO, which writes the grouped rows into
            ' StatisticBase instead of returning them.
            MyCommand = New System.Data.OleDb.OleDbCommand(MySQLStr, MyConnection)
            MyConnection.Open()
            MyCommand.ExecuteNonQuery()
            ' Closing here lets the read below open a separate connection to the same file.
            MyConnection.Close()
            ' A fresh connection object for the reader. It is opened below once the command text
            ' is set.
            MyConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTStatistic.MDB")
            ' SELECT * returns the grouping fields under their own column names plus the five
            ' aliases, and the drawing loop reads all of them by name.
            MySQLStr = "SELECT * from StatisticBase"
        ElseIf MyInspectionKind = 2 Then
            ' Mode 2 cuts the trailing comma for GROUP BY in the same way.
            SQLParts2 = Mid(SQLParts, 1, Len(SQLParts) - 1)
            MyConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTInspection.MDB")
            ' The mode 2 result table is dropped and rebuilt in HTInspection.MDB, with the same
            ' error skip when it does not exist yet.
            MySQLStr = "Drop table StatisticBaseIns"
            MyCommand = New System.Data.OleDb.OleDbCommand(MySQLStr, MyConnection)
            MyConnection.Open()
            On Error Resume Next
            MyCommand.ExecuteNonQuery()
TableNotExsit2:
            On Error GoTo ExitSub
            MyConnection.Close()
            ' Same build for mode 2. One table, ItemsAnalizeKeep, holds all the grouping fields,
            ' and the result goes to StatisticBaseIns in HTInspection.MDB. The ACD filter and the
            ' alias names match mode 1, so the drawing loop below serves both modes.
            MySQLStr = "SELECT " & SQLParts & _
                     "Count([HitIncomeKeep]!RACE) AS TicketNum, Sum([HitIncomeKeep].HitWin) AS ToatalHitWin, Sum([HitIncomeKeep].IncomeWin) AS TotalIncomeWin, " & _
                     "Sum([HitIncomeKeep].HitPlace) AS ToatalHitPlace, Sum([HitIncomeKeep].IncomePlace) AS TotalIncomePlace INTO StatisticBaseIns " & _
                     "FROM HitIncomeKeep INNER JOIN ItemsAnalizeKeep ON " & _
                          "(HitIncomeKeep.BLN = ItemsAnalizeKeep.BLN)  AND " & _
                          "(HitIncomeKeep.RACE = ItemsAnalizeKeep.RACE) " & _
                     "WHERE (((ItemsAnalizeKeep.ACD)=0 Or (ItemsAnalizeKeep.ACD)>=4)) " & _
                     "GROUP BY " & SQLParts2 & ";"
            ' Runs the mode 2 make-table query into StatisticBaseIns.
            MyCommand = New System.Data.OleDb.OleDbCommand(MySQLStr, MyConnection)
            MyConnection.Open()
            MyCommand.ExecuteNonQuery()
            MyConnection.Close()
            ' As in mode 1, a new connection object serves the reader.
            MyConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTInspection.MDB")
            MySQLStr = "SELECT * from StatisticBaseIns"
        End If
        MyExplainText.Text = "Reading Data! : "
        MyExplainText.Refresh()
        ' Rows are numbered from 1, so the first row lands at y 4.
        myYIndex = 1
        ' CreateCommand ties the command to whichever connection the branch above created.
        MyCommand = MyConnection.CreateCommand()
        MyCommand.CommandText = MySQLStr

        MyConnection.Open()
        Dim dr As System.Data.OleDb.OleDbDataReader
        ' The reader holds the connection open for the whole loop. Both are closed after the last
        ' row or in ExitSub.
        dr = MyCommand.ExecuteReader()
        ' One pass per grouped row, so the number of rows drawn equals the number of groups in the
        ' result table.
        While dr.Read()
            ' The column counter restarts for each row. Every branch increments it before calling
            ' CommonObjLabel2, which reads ItemLength(ItemNum). So column 1 sits at ItemLength(1)
            ' = 0, and column n sits at the offset the header pass wrote for it.
            ItemNum = 0
            MyExplainText.Text = "Reading Data! : " & MyRecCount.ToString
            MyExplainText.Refresh()
            ' The status shows the running total before this row adds NowHnum.
            MyRecCount = MyRecCount + NowHnum
            ' CommonObjLabel2 puts a new Label in ObjLabel in each block, so every Controls.Add
            ' adds a separate control.
            Dim ObjLabel As Label
            Dim ObjStr As String
            Dim ItemLabelName As String
            ObjStr = ""
            ' Each criterion block repeats five steps: pad the text, advance ItemNum, form the
            ' name, create and place the label through CommonObjLabel2, and add it to Panel2.
            If CheckBoxYear.Checked = True Then
                ' The year is right-aligned to four digits, so 2004 gives " 2004", five cells.
                ObjStr = Space(1) & dr.Item("YEAR").ToString.PadLeft(4, " ")
                ItemNum = ItemNum + 1
                ' Label names join the row number and the column number. With at most eight
                ' columns the column part is always one digit, so no two labels share a name.
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxMonth.Checked = True Then
                ' Month 1 becomes "  1", three cells, so one-digit months line up with two-digit
                ' ones.
                ObjStr = Space(1) & dr.Item("Month").ToString.PadLeft(2, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxTrna.Checked = True Then
                ' Fields read without ToString are late-bound calls on the raw value. A DBNull
                ' there fails and jumps to ExitSub, and the rows already drawn stay in Panel2.
                ' Fields read through ToString show DBNull as blank instead.
                ObjStr = Space(1) & dr.Item("TRNAJ").PadRight(2, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxGrade.Checked = True Then
                ' A grade beginning with a half-width "G" gets three leading spaces; any other
                ' grade gets two. Both end with two spaces.
                If Mid(dr.Item("GRADEJ"), 1, 1) = "G" Then
                    ObjStr = Space(1) & Space(3) & dr.Item("GRADEJ").PadRight(2, " ") & Space(2)
                Else
                    ObjStr = Space(1) & Space(2) & dr.Item("GRADEJ").PadRight(2, " ") & Space(2)
                End If
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxAgeJouken.Checked = True Then
                ' Japanese text columns are padded with the full-width space so the fixed-pitch
                ' font keeps them aligned. A full-width glyph takes two half-width cells.
                ObjStr = Space(1) & dr.Item("SHUBETUJ").PadRight(6, "　")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxHnum.Checked = True Then
                ' A count of 8 becomes "   8 ", five cells: two spaces, the padded " 8" and a
                ' trailing space.
                ObjStr = Space(1) & Space(1) & dr.Item("TOUSUU").ToString.PadLeft(2, " ") & Space(1)
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxDG.Checked = True Then
                ' The turf/dirt text is used as read, between two leading spaces and two trailing
                ' spaces.
                ObjStr = Space(1) & Space(1) & dr.Item("DGJ") & Space(2)
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxKyori.Checked = True Then
                ' Distance 1600 gives " 1600", and a three-digit value is padded to four.
                ObjStr = Space(1) & dr.Item("KYORI").ToString.PadLeft(4, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxKyorikubun.Checked = True Then
                ' The band text is right-aligned to 9 characters, giving 10 cells with the leading
                ' space.
                ObjStr = Space(1) & dr.Item("KyoriGroup").PadLeft(9, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxRaceNo.Checked = True Then
                ' Race 5 becomes three spaces, " 5" and three spaces. Race 11 fills the padded
                ' pair as "11".
                ObjStr = Space(1) & Space(2) & dr.Item("RaceNo").ToString.PadLeft(2, " ") & Space(3)
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxGracd4D.Checked = True Then
                ' DataCorrectClass.GRCDM turns the stored code into text. That text is padded with
                ' full-width spaces to two characters, with three spaces before it and two after.
                ObjStr = Space(1) & Space(2) & DataCorrectClass.GRCDM(dr.Item("CondGrcd")).PadRight(2, "　") & Space(2)
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxGracd2D.Checked = True Then
                ' GrcdGroup 1 gives 良 plus two full-width spaces, 6 cells, so the cell is 1 + 1 +
                ' 6 + 1 = 9, the header width.
                ObjStr = Space(1) & Space(1) & GrcdChangeTo2DInt(dr.Item("GrcdGroup")).PadRight(3, "　") & Space(1)
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxWeather6D.Checked = True Then
                ' DataCorrectClass.WeatherM converts the code, and the result is padded with
                ' full-width spaces to two characters: 4 cells plus the leading space.
                ObjStr = Space(1) & DataCorrectClass.WeatherM(dr.Item("CondWeather")).PadRight(2, "　")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxWeather2D.Checked = True Then
                ' WeatherGroup 1 gives 晴曇 padded to four full-width characters, so 1 + 8 = 9
                ' cells. Any other value gives 晴曇以外, already four characters.
                ObjStr = Space(1) & WeatherChangeTo2DInt(dr.Item("WeatherGroup")).PadRight(4, "　")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxHno.Checked = True Then
                ' The post position is right-aligned to four, so 3 becomes "    3".
                ObjStr = Space(1) & dr.Item("Hno").ToString.PadLeft(4, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxMF.Checked = True Then
                ' DataCorrectClass.MFM converts the stored value, and the result is padded to
                ' three characters with half-width spaces.
                ObjStr = Space(1) & DataCorrectClass.MFM(dr.Item("MF")).PadRight(3, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxHAge.Checked = True Then
                ' Horse age is right-aligned to four, like the post position.
                ObjStr = Space(1) & dr.Item("HAge").ToString.PadLeft(4, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxJno.Checked = True Then
                ' The column is chosen by the global InspectionKind, while the query was built
                ' from MyInspectionKind, which was copied from it at load. The two must agree, or
                ' the named column will not exist in the result set. Mode 1 groups on
                ' KISKANJI/CHOKANJI and mode 2 on JNOJ/TRNOJ.
                If InspectionKind = 1 Then
                    ' Mid keeps the first four characters, so a five-character name shows only
                    ' four. Shorter names are padded to four with half-width spaces.
                    ObjStr = Space(1) & Mid(dr.Item("KISKANJI").ToString, 1, 4).PadRight(4, " ")
                ElseIf InspectionKind = 2 Then
                    ' Mode 2 right-aligns the value instead of left-aligning it.
                    ObjStr = Space(1) & Mid(dr.Item("JnoJ").ToString, 1, 4).PadLeft(4, " ")
                End If
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxTrNo.Checked = True Then
                If InspectionKind = 1 Then
                    ' Trainer names follow the jockey rule: the first four characters,
                    ' left-aligned in mode 1 and right-aligned in mode 2.
                    ObjStr = Space(1) & Mid(dr.Item("CHOKANJI").ToString, 1, 4).PadRight(4, " ")
                ElseIf InspectionKind = 2 Then
                    ObjStr = Space(1) & Mid(dr.Item("TrNoJ").ToString, 1, 4).PadLeft(4, " ")
                End If
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxAbl.Checked = True Then
                ' Band text is right-aligned to 11, so 12 cells with the space, the header width
                ' for this column.
                ObjStr = Space(1) & dr.Item("AblGroup").PadLeft(11, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxL3F.Checked = True Then
                ObjStr = Space(1) & dr.Item("L3FAblGroup").PadLeft(11, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxOdds.Checked = True Then
                ' Odds bands use the same 11-character right alignment.
                ObjStr = Space(1) & dr.Item("OddsGroup").PadLeft(11, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxDataNum.Checked = True Then
                ' Data-count bands are right-aligned to 8, giving the 9 cells of the header.
                ObjStr = Space(1) & dr.Item("DataNumGroup").PadLeft(8, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxExp1.Checked = True Then
                ' Expected-value bands are left-aligned, padded on the right to 10.
                ObjStr = Space(1) & dr.Item("ExpRank1").Padright(10, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxExp2.Checked = True Then
                ObjStr = Space(1) & dr.Item("ExpRank2").PadRight(10, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxProb1.Checked = True Then
                ' Probability bands are right-aligned to 9.
                ObjStr = Space(1) & dr.Item("ProbRank1").PadLeft(9, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxProb2.Checked = True Then
                ObjStr = Space(1) & dr.Item("ProbRank2").PadLeft(9, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxIndex1.Checked = True Then
                ' Index bands are right-aligned to 8, which gives 9 cells with the space. The
                ' other place bands and the three win bands below use the same width.
                ObjStr = Space(1) & dr.Item("IndexGroup").PadLeft(8, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxIndex2.Checked = True Then
                ObjStr = Space(1) & dr.Item("IndexGroup2").PadLeft(8, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxIndex3.Checked = True Then
                ObjStr = Space(1) & dr.Item("IndexGroup3").PadLeft(8, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxIndex1Win.Checked = True Then
                ObjStr = Space(1) & dr.Item("IndexGroupWin").PadLeft(8, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxIndex2Win.Checked = True Then
                ObjStr = Space(1) & dr.Item("IndexGroupWin2").PadLeft(8, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            If CheckBoxIndex3Win.Checked = True Then
                ObjStr = Space(1) & dr.Item("IndexGroupWin3").PadLeft(8, " ")
                ItemNum = ItemNum + 1
                ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
                CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
                ObjLabel.Text = ObjStr
                Panel2.Controls.Add(ObjLabel)
            End If
            ' Count, place and win cells get separate colours, and their order matches the 複勝 then
            ' 単勝 header placed by the header pass.
            ObjStr = Space(1) & dr.Item("TicketNum").ToString.PadLeft(7, " ") & Space(1)
            ' With k criteria this is index k + 1, which holds the criteria total where the
            ' header's 該当数 starts.
            ItemNum = ItemNum + 1
            ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
            CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
            ' Salmon marks the ticket count.
            ObjLabel.BackColor = Color.LightSalmon
            ObjLabel.Text = ObjStr
            Panel2.Controls.Add(ObjLabel)
            ObjStr = ""
            ' The hit count is right-aligned to six. ToString shows a DBNull sum as blank.
            ObjStr = ObjStr & dr.Item("ToatalHitPlace").ToString.PadLeft(6, " ")
            ' "####0" rounds the income to a whole number with no separators. PadLeft(7) keeps the
            ' block aligned for up to seven digits.
            ObjStr = ObjStr & Space(1) & Format(dr.Item("TotalIncomePlace"), "####0").PadLeft(7, " ")
            ' Rates divide by TicketNum, which Count makes at least 1 for every grouped row.
            ' Example: 12 hits and an income of 120 over 150 tickets show 8.0% and 80.0%. "##0.0"
            ' with PadLeft keeps the rate cells five and six wide before the percent sign.
            ObjStr = ObjStr & Space(1) & Format(100 * dr.Item("ToatalHitPlace") / dr.Item("TicketNum"), "##0.0").PadLeft(5, " ") & "%"
            ' Return rate is income over tickets times 100, so an income total of 15 over 10
            ' tickets reads 150.0%.
            ObjStr = ObjStr & Space(1) & Format(100 * dr.Item("TotalIncomePlace") / dr.Item("TicketNum"), "##0.0").PadLeft(6, " ") & "%" & Space(1)
            ' The place block takes index k + 2, the offset the header pass gave the place titles.
            ItemNum = ItemNum + 1
            ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
            CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
            ' Green marks the place block. Sky blue marks the win block below.
            ObjLabel.BackColor = Color.LightGreen
            ObjLabel.Text = ObjStr
            Panel2.Controls.Add(ObjLabel)
            ObjStr = ""
            ' The win block repeats the place layout, using the win hit and income sums.
            ObjStr = ObjStr & dr.Item("ToatalHitWin").ToString.PadLeft(6, " ")
            ObjStr = ObjStr & Space(1) & Format(dr.Item("TotalIncomeWin"), "####0").PadLeft(7, " ")
            ObjStr = ObjStr & Space(1) & Format(100 * dr.Item("ToatalHitWin") / dr.Item("TicketNum"), "##0.0").PadLeft(5, " ") & "%"
            ObjStr = ObjStr & Space(1) & Format(100 * dr.Item("TotalIncomeWin") / dr.Item("TicketNum"), "##0.0").PadLeft(6, " ") & "%" & Space(1)
            ' The win block takes index k + 3, 29 cells after the place block.
            ItemNum = ItemNum + 1
            ItemLabelName = "Vlaue" & myYIndex.ToString & ItemNum.ToString
            CommonObjLabel2(ObjLabel, MyTabIndex, ItemLabelName, myYIndex)
            ObjLabel.BackColor = Color.LightSkyBlue
            ObjLabel.Text = ObjStr
            Panel2.Controls.Add(ObjLabel)
            ' The next row goes 16 px lower.
            myYIndex = myYIndex + 1
        End While
        ' The reader is closed before its connection.
        dr.Close()
        MyConnection.Close()
        ' Repaints the whole form so the new rows in Panel2 appear before the overlay is hidden.
        Me.Refresh()
        MyExplainText.Text = "Ready!"
        MyExplainText.Refresh()
        ' The overlay stays in Panel2, hidden, until the disposal loop at the start of the next
        ' run removes it.
        ExpObjLabel.Hide()
        ' Closing is allowed again now that the read is done.
        Button1.Enabled = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Skips the cleanup block, which only the error path should reach.
        Exit Sub
ExitSub:
        ' dr is Nothing when the failure came before ExecuteReader, so it is tested first.
        If Not dr Is Nothing Then dr.Close()
        ' Closing a connection that is already closed has no effect, so this also works after a
        ' failure outside the open sections.
        If Not MyConnection Is Nothing Then MyConnection.Close()
        Button1.Enabled = True
        ' Rows drawn before the error stay on screen, and only the overlay is hidden.
        ExpObjLabel.Hide()
        MyExplainText.Text = "Ready!"
        MyExplainText.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Only 1 maps to 良; every other value, including 0, maps to 良以外.
    ''' </summary>
    Private Function GrcdChangeTo2DInt(ByVal Grcd As Integer) As String
        Try
            GrcdChangeTo2DInt = ""
            If Grcd = 1 Then
                GrcdChangeTo2DInt = "良"
            Else
                GrcdChangeTo2DInt = "良以外"
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Only 1 maps to 晴曇; every other value, including 0, maps to 晴曇以外.
    ''' </summary>
    Private Function WeatherChangeTo2DInt(ByVal Weather As Integer) As String
        Try
            WeatherChangeTo2DInt = ""
            If Weather = 1 Then
                WeatherChangeTo2DInt = "晴曇"
            Else
                WeatherChangeTo2DInt = "晴曇以外"
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' This button is the only way to close the form, because ControlBox is False.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Kinds other than 1 and 2 run no analysis.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Each header pass calls DataDrawM itself, so this dispatch starts the whole analysis.
            If MyInspectionKind = 1 Then
                Call ItemDrawM()
            ElseIf MyInspectionKind = 2 Then
                Call ItemDrawM2()
            End If
            ' Resets the cursor even when the header pass exited on a selection message.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            MsgBox("Statistic Data Cal Error!")
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Distance and distance band exclude each other. Clearing the other box fires its handler,
    ''' which acts only when its own box is checked, so the pair never loops. The pairs and triples
    ''' below follow the same rule.
    ''' </summary>
    Private Sub CheckBoxKyori_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxKyori.CheckedChanged
        Try
            If CheckBoxKyori.Checked = True Then CheckBoxKyorikubun.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Checking the distance band clears plain distance. Unchecking it changes nothing.
    ''' </summary>
    Private Sub CheckBoxKyorikubun_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxKyorikubun.CheckedChanged
        Try
            If CheckBoxKyorikubun.Checked = True Then CheckBoxKyori.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The four-way and two-way track condition boxes exclude each other, so the query never groups
    ''' on both CondGrcd and GrcdGroup.
    ''' </summary>
    Private Sub CheckBoxGracd4D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGracd4D.CheckedChanged
        Try
            If CheckBoxGracd4D.Checked = True Then CheckBoxGracd2D.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxGracd2D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGracd2D.CheckedChanged
        Try
            If CheckBoxGracd2D.Checked = True Then CheckBoxGracd4D.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Six-way and two-way weather exclude each other, so CondWeather and WeatherGroup are never
    ''' grouped together.
    ''' </summary>
    Private Sub CheckBoxWeather6D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxWeather6D.CheckedChanged
        Try
            If CheckBoxWeather6D.Checked = True Then CheckBoxWeather2D.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxWeather2D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxWeather2D.CheckedChanged
        Try
            If CheckBoxWeather2D.Checked = True Then CheckBoxWeather6D.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The two expected-value band sets exclude each other, so at most one ExpRank column is
    ''' grouped.
    ''' </summary>
    Private Sub CheckBoxExp1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxExp1.CheckedChanged
        Try
            If CheckBoxExp1.Checked = True Then CheckBoxExp2.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxExp2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxExp2.CheckedChanged
        Try
            If CheckBoxExp2.Checked = True Then CheckBoxExp1.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The two probability band sets exclude each other, so at most one ProbRank column is grouped.
    ''' </summary>
    Private Sub CheckBoxProb1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxProb1.CheckedChanged
        Try
            If CheckBoxProb1.Checked = True Then CheckBoxProb2.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxProb2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxProb2.CheckedChanged
        Try
            If CheckBoxProb2.Checked = True Then CheckBoxProb1.Checked = False
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only one of the three place index bands can be checked at a time.
    ''' </summary>
    Private Sub CheckBoxIndex1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex1.CheckedChanged
        Try
            If CheckBoxIndex1.Checked = True Then
                ' Setting the other two to False fires their handlers, which return at once
                ' because their own boxes are now unchecked.
                CheckBoxIndex2.Checked = False
                CheckBoxIndex3.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxIndex2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex2.CheckedChanged
        Try
            If CheckBoxIndex2.Checked = True Then
                CheckBoxIndex1.Checked = False
                CheckBoxIndex3.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxIndex3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex3.CheckedChanged
        Try
            If CheckBoxIndex3.Checked = True Then
                CheckBoxIndex1.Checked = False
                CheckBoxIndex2.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new Label in objLabel and advances the caller's tab index. The return value is
    ''' never assigned, and callers ignore it.
    ''' </summary>
    Private Function CommonObjLabel(ByRef objLabel As Label, ByRef intTabIndex As Integer, ByVal LabelName As String) As Object
        Try
            ' Any Label the caller passed in is replaced, not reused.
            objLabel = New Label()
            With objLabel
                .AutoSize = True
                ' The fixed-pitch font is what makes XUnit hold for every half-width cell. A
                ' proportional font would break the column alignment.
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Size = New Size(100, 16)
                .BackColor = Color.WhiteSmoke
                .ForeColor = Color.Black
                .TextAlign = ContentAlignment.MiddleLeft
                ' The two header labels come out as MyLabelItems and MyLabelItems2.
                .Name = "MyLabel" & LabelName
                ' The current value is used, and then the caller's counter is advanced through
                ' ByRef.
                .TabIndex = intTabIndex
                intTabIndex = intTabIndex + 1
            End With
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Like CommonObjLabel, but also places the label at the current column and at row YUmaNo.
    ''' </summary>
    Private Function CommonObjLabel2(ByRef objLabel As Label, ByRef intTabIndex As Integer, ByVal LabelName As String, ByVal YUmaNo As Integer) As Object
        Try
            ' Each row cell gets its own new Label.
            objLabel = New Label()
            With objLabel
                .AutoSize = True
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .Size = New Size(100, 16)
                ' x comes from the ItemLength and ItemNum fields as they stand at the call, so
                ' callers must advance ItemNum first. y is YUnit per row minus 12: row 1 is at 4
                ' px, row 2 at 20 and row 10 at 148.
                .Location = New Point(CInt(ItemLength(ItemNum) * XUnit + 6), YUmaNo * YUnit - 12)
                .BackColor = Color.WhiteSmoke
                .ForeColor = Color.Black
                .TextAlign = ContentAlignment.MiddleLeft
                ' Row 3, column 2 is named MyLabelVlaue32.
                .Name = "MyLabel" & LabelName
                .TabIndex = intTabIndex
                intTabIndex = intTabIndex + 1
            End With
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Only one of the three win index bands can be checked at a time.
    ''' </summary>
    Private Sub CheckBoxIndex1Win_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex1Win.CheckedChanged
        Try
            ' Same three-way rule as the place index handlers, applied to the win index boxes.
            If CheckBoxIndex1Win.Checked = True Then
                CheckBoxIndex2Win.Checked = False
                CheckBoxIndex3Win.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxIndex2Win_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex2Win.CheckedChanged
        Try
            If CheckBoxIndex2Win.Checked = True Then
                CheckBoxIndex1Win.Checked = False
                CheckBoxIndex3Win.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub CheckBoxIndex3Win_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxIndex3Win.CheckedChanged
        Try
            If CheckBoxIndex3Win.Checked = True Then
                CheckBoxIndex1Win.Checked = False
                CheckBoxIndex2Win.Checked = False
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the Shift-JIS (code page 932) byte count, which equals the width in half-width
    ''' cells. "良以外" gives 6, "ab" gives 2 and an empty string gives 0. On failure it shows the
    ''' message and returns 0.
    ''' </summary>
    Private Function LetterByteLength(ByVal Text As String) As Long
        Try
            ' The UTF-16 bytes are the source for the conversion below.
            Dim utf16Buff As Byte() = System.Text.Encoding.Unicode.GetBytes(Text)
            'sjis へ変換する
            Dim sjisEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            ' In code page 932 an ASCII character takes one byte and a full-width character two,
            ' so the converted length counts cells.
            Dim sjisBuff As Byte() = System.Text.Encoding.Convert( _
                System.Text.Encoding.Unicode, sjisEncoding, utf16Buff)
            LetterByteLength = sjisBuff.Length
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Attaches hover text to each criterion box and both buttons. Each band tooltip lists one
    ''' range per line, joined with vbCrLf.
    ''' </summary>
    Private Sub MyToolTipsText()
        Try
            ' The three win index boxes list different band sets. Index1Win has nine ranges, while
            ' Index2Win and Index3Win have six each and differ only in their top two bands.
            ToolTip1.SetToolTip(Me.CheckBoxIndex3Win, "以下の回収指数単の分類" & vbCrLf & _
                                                      "000-059" & vbCrLf & _
                                                      "060-079" & vbCrLf & _
                                                      "080-099" & vbCrLf & _
                                                      "100-119" & vbCrLf & _
                                                      "120-159" & vbCrLf & _
                                                      "160-")
            ToolTip1.SetToolTip(Me.CheckBoxIndex2Win, "以下の回収指数単の分類" & vbCrLf & _
                                                      "000-059" & vbCrLf & _
                                                      "060-079" & vbCrLf & _
                                                      "080-099" & vbCrLf & _
                                                      "100-119" & vbCrLf & _
                                                      "120-139" & vbCrLf & _
                                                      "140-")
            ToolTip1.SetToolTip(Me.CheckBoxIndex1Win, "以下の回収指数単の分類" & vbCrLf & _
                                                      "000-059" & vbCrLf & _
                                                      "060-079" & vbCrLf & _
                                                      "080-099" & vbCrLf & _
                                                      "100-119" & vbCrLf & _
                                                      "120-139" & vbCrLf & _
                                                      "140-159" & vbCrLf & _
                                                      "160-179" & vbCrLf & _
                                                      "180-199" & vbCrLf & _
                                                      "200-")
            ToolTip1.SetToolTip(Me.CheckBoxL3F, "以下のラスト３ハロン能力タイムの分類" & vbCrLf & _
                                                "-0.899" & vbCrLf & _
                                                "0.900-0.939" & vbCrLf & _
                                                "0.940-0.969" & vbCrLf & _
                                                "0.970-0.989" & vbCrLf & _
                                                "0.990-1.009" & vbCrLf & _
                                                "1.010-1.029" & vbCrLf & _
                                                "1.030-1.059" & vbCrLf & _
                                                "1.060-1.099" & vbCrLf & _
                                                "1.010-")
            ' The later SetToolTip call on Button2 replaces this text.
            ToolTip1.SetToolTip(Me.Button2, "分析計算を開始します。")
            ' The odds ranges are right-aligned inside the text so the eleven lines line up in the
            ' tooltip.
            ToolTip1.SetToolTip(Me.CheckBoxOdds, "以下の単勝オッズの分類" & vbCrLf & _
                                                     "  0.0-  1.4" & vbCrLf & _
                                                     "  1.5-  1.9" & vbCrLf & _
                                                     "  2.0-  3.9" & vbCrLf & _
                                                     "  4.0-  6.9" & vbCrLf & _
                                                     "  7.0-  9.9" & vbCrLf & _
                                                     " 10.0- 14.9" & vbCrLf & _
                                                     " 15.0- 29.9" & vbCrLf & _
                                                     " 30.0- 59.9" & vbCrLf & _
                                                     " 60.0- 99.9" & vbCrLf & _
                                                     "100.0-199.9" & vbCrLf & _
                                                     "200.0-     ")
            ToolTip1.SetToolTip(Me.CheckBoxHAge, "馬齢による分類")
            ToolTip1.SetToolTip(Me.CheckBoxAbl, "以下の相対的走破タイム（能力タイム）の分類" & vbCrLf & _
                                                "-0.899" & vbCrLf & _
                                                "0.900-0.939" & vbCrLf & _
                                                "0.940-0.969" & vbCrLf & _
                                                "0.970-0.989" & vbCrLf & _
                                                "0.990-1.009" & vbCrLf & _
                                                "1.010-1.029" & vbCrLf & _
                                                "1.030-1.059" & vbCrLf & _
                                                "1.060-1.099" & vbCrLf & _
                                                "1.010-")
            ToolTip1.SetToolTip(Me.CheckBoxMF, "性別（牡、牝、せん馬）による分類")
            ToolTip1.SetToolTip(Me.CheckBoxHno, "馬番による分類")
            ToolTip1.SetToolTip(Me.CheckBoxDataNum, "以下の「過去のデータ数」の分類" & vbCrLf & _
                                                    "1" & vbCrLf & _
                                                    "2-4" & vbCrLf & _
                                                    "5-9" & vbCrLf & _
                                                    "10-19" & vbCrLf & _
                                                    "20-")
            ' The place index tooltips use the same band limits as the matching win ones.
            ToolTip1.SetToolTip(Me.CheckBoxIndex3, "以下の回収指数複の分類" & vbCrLf & _
                                                   "000-059" & vbCrLf & _
                                                   "060-079" & vbCrLf & _
                                                   "080-099" & vbCrLf & _
                                                   "100-119" & vbCrLf & _
                                                   "120-159" & vbCrLf & _
                                                   "160-")
            ToolTip1.SetToolTip(Me.CheckBoxIndex2, "以下の回収指数複の分類" & vbCrLf & _
                                                   "000-059" & vbCrLf & _
                                                   "060-079" & vbCrLf & _
                                                   "080-099" & vbCrLf & _
                                                   "100-119" & vbCrLf & _
                                                   "120-139" & vbCrLf & _
                                                   "140-")
            ToolTip1.SetToolTip(Me.CheckBoxIndex1, "以下の回収指数複の分類" & vbCrLf & _
                                                    "000-059" & vbCrLf & _
                                                    "060-079" & vbCrLf & _
                                                    "080-099" & vbCrLf & _
                                                    "100-119" & vbCrLf & _
                                                    "120-139" & vbCrLf & _
                                                    "140-159" & vbCrLf & _
                                                    "160-179" & vbCrLf & _
                                                    "180-199" & vbCrLf & _
                                                    "200-")
            ' The second probability set lists thirteen narrow bands, and the first lists six
            ' wider ones.
            ToolTip1.SetToolTip(Me.CheckBoxProb2, "以下の推定勝率の分類" & vbCrLf & _
                                                  "00.0-00.1" & vbCrLf & _
                                                  "00.2-00.4" & vbCrLf & _
                                                  "00.5-00.9" & vbCrLf & _
                                                  "01.0-01.9" & vbCrLf & _
                                                  "02.0-02.9" & vbCrLf & _
                                                  "03.0-04.9" & vbCrLf & _
                                                  "05.0-07.9" & vbCrLf & _
                                                  "08.0-09.9" & vbCrLf & _
                                                  "10.0-11.9" & vbCrLf & _
                                                  "12.0-14.9" & vbCrLf & _
                                                  "15.0-19.9" & vbCrLf & _
                                                  "20.0-29.9" & vbCrLf & _
                                                  "30.0-99.9")
            ToolTip1.SetToolTip(Me.CheckBoxProb1, "以下の推定勝率の分類" & vbCrLf & _
                                                  "00.0-00.9" & vbCrLf & _
                                                  "01.0-02.9" & vbCrLf & _
                                                  "03.0-05.9" & vbCrLf & _
                                                  "06.0-09.9" & vbCrLf & _
                                                  "10.0-19.9" & vbCrLf & _
                                                  "20.0-99.9")
            ' The second expected-value set lists eleven bands, and the first lists six.
            ToolTip1.SetToolTip(Me.CheckBoxExp2, "以下の推定期待値の分類" & vbCrLf & _
                                                 "0.00-0.09" & vbCrLf & _
                                                 "0.10-0.24" & vbCrLf & _
                                                 "0.25-0.39" & vbCrLf & _
                                                 "0.40-0.54" & vbCrLf & _
                                                 "0.55-0.74" & vbCrLf & _
                                                 "0.75-0.99" & vbCrLf & _
                                                 "1.00-1.29" & vbCrLf & _
                                                 "1.30-1.69" & vbCrLf & _
                                                 "1.70-2.39" & vbCrLf & _
                                                 "2.40-3.99" & vbCrLf & _
                                                 "4.00-")
            ToolTip1.SetToolTip(Me.CheckBoxExp1, "以下の推定期待値の分類" & vbCrLf & _
                                                  "0.00-0.24" & vbCrLf & _
                                                  "0.25-0.49" & vbCrLf & _
                                                 "0.50-0.99" & vbCrLf & _
                                                 "1.00-1.99" & vbCrLf & _
                                                 "2.00-4.99" & vbCrLf & _
                                                 "5.00-")
            ToolTip1.SetToolTip(Me.CheckBoxRaceNo, "レース番号による分類")
            ToolTip1.SetToolTip(Me.CheckBoxWeather2D, "以下の天候の分類" & vbCrLf & _
                                                        "晴・曇" & vbCrLf & _
                                                        "晴・曇以外")
            ToolTip1.SetToolTip(Me.CheckBoxWeather6D, "以下の天候の分類" & vbCrLf & _
                                                        "晴れ" & vbCrLf & _
                                                        "曇り" & vbCrLf & _
                                                        "雨　" & vbCrLf & _
                                                        "小雨" & vbCrLf & _
                                                        "雪　" & vbCrLf & _
                                                        "小雪")
            ToolTip1.SetToolTip(Me.CheckBoxGracd2D, "以下の馬場状態の分類" & vbCrLf & _
                                                    "良" & vbCrLf & _
                                                    "良以外")
            ToolTip1.SetToolTip(Me.CheckBoxGracd4D, "以下の馬場状態の分類" & vbCrLf & _
                                                    "良" & vbCrLf & _
                                                    "稍重" & vbCrLf & _
                                                    "重" & vbCrLf & _
                                                    "不良")
            ToolTip1.SetToolTip(Me.CheckBoxHnum, "出走頭数による分類")
            ToolTip1.SetToolTip(Me.CheckBoxAgeJouken, "以下のレース馬齢条件の分類" & vbCrLf & _
                                                      "サラ２歳" & vbCrLf & _
                                                      "サラ３歳" & vbCrLf & _
                                                      "サラ３歳以上" & vbCrLf & _
                                                      "サラ４歳以上")
            ToolTip1.SetToolTip(Me.CheckBoxGrade, "以下のレースグレードの分類" & vbCrLf & _
                                                  "ＧⅠ" & vbCrLf & _
                                                  "ＧⅡ" & vbCrLf & _
                                                  "ＧⅢ" & vbCrLf & _
                                                  "重賞" & vbCrLf & _
                                                  "特別" & vbCrLf & _
                                                  "一般")
            ToolTip1.SetToolTip(Me.CheckBoxKyorikubun, "以下の距離の分類" & vbCrLf & _
                                                       "    -1399" & vbCrLf & _
                                                       "1400-1599" & vbCrLf & _
                                                       "1600-1799" & vbCrLf & _
                                                       "1800-2299" & vbCrLf & _
                                                       "2300-    ")
            ToolTip1.SetToolTip(Me.CheckBoxKyori, "距離による分類")
            ToolTip1.SetToolTip(Me.CheckBoxTrna, "開催場所による分類")
            ToolTip1.SetToolTip(Me.CheckBoxYear, "年による分類")
            ToolTip1.SetToolTip(Me.CheckBoxJno, "騎手名による分類")
            ToolTip1.SetToolTip(Me.CheckBoxTrNo, "調教師名による分類")
            ToolTip1.SetToolTip(Me.Button1, "フォームを閉じます。")
            ToolTip1.SetToolTip(Me.Button2, "選択された分析条件にしたがって分析を行います。")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the manual in Internet Explorer through COM. For kinds other than 1 and 2 the window
    ''' opens with no page loaded.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.Click
        Try
            ' Declared as Object so the COM calls below bind late, at run time.
            Dim objIE As Object
            objIE = CreateObject("InternetExplorer.application")
            ' The window is made visible before navigating, so it shows even for kinds that load
            ' no page.
            objIE.Visible = True
            If MyInspectionKind = 1 Then
                objIE.Navigate("http://www.help-site.example/manual/HTWindows/W29.html")
            ElseIf MyInspectionKind = 2 Then
                objIE.Navigate("http://www.help-site.example/manual/HTWindows/W25.html")
            End If
        Catch ex As Exception
            ' A failure to create the COM object or to navigate shows the error text.
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
