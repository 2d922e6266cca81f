Imports System.Data.OleDb
Partial Public Class InspectionGraphChoice
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the statistics step for the graph screen and its result depends on GraphOrItem. When it
    ''' is 2, it reads the chosen value kind, the horizontal-axis item and up to three filter
    ''' conditions from the form controls. It then queries the joined analysis tables in
    ''' HTStatistic.MDB and adds the rows into per-bin counters, split by the first character of
    ''' DGJ. It writes the totals into StatisticBase2 and shows the graph. When it is 1, it hides
    ''' the graph. The results go into members declared outside this method.
    ''' </summary>
    Private Sub ItemDrawM()
        ' All three buttons are disabled so the user cannot start a second run while this one
        ' works on the UI thread. The early exits below re-enable them by hand, and the Finally
        ' block re-enables them on every path out of the Try.
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        ' The status text is changed and then repainted at once. Because the whole method runs
        ' synchronously on the UI thread, the label would otherwise not redraw until the method
        ' returned.
        MyExplainText.Text = "Handling Statistic Data!"
        MyExplainText.Refresh()
        ' The connection is declared outside the Try and starts as Nothing. This lets the Catch
        ' block test it, since an exception can be raised before the connection object is created
        ' further down.
        Dim cn As OleDb.OleDbConnection = Nothing
        Try
            ' The wait cursor is put back to the default only on the normal path at the end of the
            ' Try. The Catch and Finally blocks do not touch the cursor.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' GraphOrItem picks the action. The value 2 builds and shows a graph, the value 1
            ' hides it, and any other value skips straight to the shared UI reset after the
            ' Select.
            Select Case GraphOrItem
                Case 2
                    ' ErrorFlag starts True and is cleared by whichever vertical-axis radio button
                    ' is checked. If it is still True after the chain, no value kind was chosen
                    ' and the method stops.
                    Dim ErrorFlag As Boolean = True
                    ' The ElseIf chain means only the first checked button in this order counts.
                    ' The numbers do not follow the control names: RadioButton4 gives 3 and
                    ' RadioButton3 gives 4. Later, ValueKind 1 or 3 reads HitWin/IncomeWin, and 2
                    ' or 4 reads HitPlace/IncomePlace.
                    If Me.RadioButton1.Checked Then
                        ValueKind = 1
                        ErrorFlag = False
                    ElseIf Me.RadioButton2.Checked Then
                        ValueKind = 2
                        ErrorFlag = False
                    ElseIf Me.RadioButton4.Checked Then
                        ValueKind = 3
                        ErrorFlag = False
                    ElseIf Me.RadioButton3.Checked Then
                        ValueKind = 4
                        ErrorFlag = False
                    End If
                    ' This is an early exit when no vertical-axis item is chosen. The buttons are
                    ' re-enabled here as well, and the Finally block still runs on Exit Sub and
                    ' resets the status text to "Ready!".
                    If ErrorFlag Then
                        MsgBox("縦軸の項目が選択されていません！")
                        Button1.Enabled = True
                        Button2.Enabled = True
                        Button3.Enabled = True
                        Exit Sub
                    End If
                    ' ErrorFlag is reused for the horizontal axis. Each branch below clears it, so
                    ' it stays True only if none of the listed radio buttons is checked.
                    ErrorFlag = True
                    ItemNo = 0
                    ' sc holds the SQL expression that the query selects AS SelectedItem. Each
                    ' branch sets it to the column that matches its axis. Numeric columns are
                    ' wrapped in the Access CStr function so the returned value is text, to match
                    ' the string entries in XValue.
                    Dim sc As String = ""
                    ' Each horizontal-axis branch sets the same group of members: sc, ItemNo, the
                    ' axis title xTitle, ItemCount, and the two arrays. XStr holds the label that
                    ' is written to StatisticBase2. XValue holds the value that is compared with
                    ' SelectedItem. In most branches the two are the same.
                    If Me.RadioButton5.Checked Then
                        ErrorFlag = False
                        sc = "CStr(ItemsAnalize2.Year)"
                        ItemNo = 1
                        xTitle = "年"

                        ' Only the first four characters of each date are used as a year. For
                        ' example, if StatisticDateMin starts with 2005 and StatisticDateMax with
                        ' 2008, the result is 2008 + 1 − 2005 = 4 bins, labelled "2005" through
                        ' "2008". Text that does not start with four digits makes CInt throw,
                        ' which sends control to the Catch block.
                        ItemCount = CInt(Mid(StatisticDateMax, 1, 4)) + 1 - CInt(Mid(StatisticDateMin, 1, 4))
                        ' In Visual Basic, ReDim takes the upper bound, so each array gets
                        ' ItemCount + 1 slots. Every loop in this method runs from 0 to ItemCount
                        ' − 1, so the last slot is never filled or read.
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        For i As Integer = 0 To ItemCount - 1
                            XStr(i) = CStr(CInt(Mid(StatisticDateMin, 1, 4)) + i)
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton6.Checked Then
                        ErrorFlag = False
                        sc = "CStr(ItemsAnalize2.Month)"
                        ItemNo = 2
                        xTitle = "月"

                        ' Months use fixed bins "1" through "12". These match
                        ' CStr(ItemsAnalize2.Month) only when the column holds plain integers,
                        ' with no leading zeros.
                        ItemCount = 12
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        For i As Integer = 0 To ItemCount - 1
                            XStr(i) = (i + 1).ToString
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton8.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize2.TRNAJ"
                        ItemNo = 3
                        xTitle = "場所"

                        ' There are eleven location bins. Their labels come from
                        ' DataCorrectClass.TRNARevsM, called with indexes 1 through 11. The same
                        ' text is used for matching against TRNAJ, so the labels must be exactly
                        ' what that column stores.
                        ItemCount = 11
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        For i As Integer = 0 To ItemCount - 1
                            XStr(i) = DataCorrectClass.TRNARevsM(i + 1)
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton12.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize2.GRADEJ"
                        ItemNo = 4
                        xTitle = "グレード"

                        ' The grade bins are literal strings, compared as text with
                        ' ItemsAnalize2.GRADEJ. Rows whose GRADEJ is not one of these six strings
                        ' are not counted in any bin.
                        ItemCount = 6
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "GⅠ"
                        XStr(1) = "GⅡ"
                        XStr(2) = "GⅢ"
                        XStr(3) = "重賞"
                        XStr(4) = "特別"
                        XStr(5) = "一般"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton7.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize2.SHUBETUJ"
                        ItemNo = 5
                        xTitle = "馬齢種別"

                        ' There are four age-class bins, matched literally against SHUBETUJ. Any
                        ' other value in that column is left out of the totals.
                        ItemCount = 4
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "サラ２歳"
                        XStr(1) = "サラ３歳"
                        XStr(2) = "サラ３歳以上"
                        XStr(3) = "サラ４歳以上"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton11.Checked Then
                        ErrorFlag = False
                        ' sc is still the empty string from its declaration at this point.
                        ' Appending to it therefore gives the same expression as a direct
                        ' assignment would.
                        sc &= "CStr(ItemsAnalize2.TOUSUU)"
                        ItemNo = 6
                        xTitle = "出走頭数"

                        ' There are fourteen bins for the field size, labelled 5 through 18 (i + 5
                        ' for i = 0..13). Rows with fewer than 5 or more than 18 runners match no
                        ' bin.
                        ItemCount = 14
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        For i As Integer = 0 To ItemCount - 1
                            XStr(i) = (i + 5).ToString
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton10.Checked Then
                        ErrorFlag = False
                        sc = "CStr(ItemsAnalize2.RaceNo)"
                        ItemNo = 7
                        xTitle = "レース番号"


                        ' Race numbers use bins "1" through "12", built the same way as the
                        ' months.
                        ItemCount = 12
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        For i As Integer = 0 To ItemCount - 1
                            XStr(i) = (i + 1).ToString
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton9.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize2.KyoriGroup"
                        ItemNo = 8
                        xTitle = "距離区分"

                        ' The distance bins are compared character for character with KyoriGroup,
                        ' including the padding spaces inside "    -1399" and "2300-    ". Any
                        ' change to these labels must be made in the stored data as well.
                        ItemCount = 5
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "    -1399"
                        XStr(1) = "1400-1599"
                        XStr(2) = "1600-1799"
                        XStr(3) = "1800-2299"
                        XStr(4) = "2300-    "
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton16.Checked Then
                        ErrorFlag = False
                        sc = "CStr(ItemsAnalize2.CondGrcd)"
                        ItemNo = 10
                        xTitle = "馬場状態"

                        ' This is the first branch where XValue differs from XStr. The bins are
                        ' matched on the codes "1" to "4" returned by CStr(CondGrcd), while the
                        ' readable labels go into StatisticBase2.
                        ItemCount = 4
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "良"
                        XStr(1) = "稍重"
                        XStr(2) = "重"
                        XStr(3) = "不良"
                        XValue(0) = "1"
                        XValue(1) = "2"
                        XValue(2) = "3"
                        XValue(3) = "4"
                    ElseIf Me.RadioButton15.Checked Then
                        ErrorFlag = False
                        sc = "CStr(ItemsAnalize2.GrcdGroup)"
                        ItemNo = 11
                        ReDim XStr(ItemCount)
                        xTitle = "馬場状態"

                        ' ItemCount is set to 2 here, and the ReDim calls that follow size the
                        ' arrays from it. The grouped ground condition is matched on the codes "1"
                        ' and "2".
                        ItemCount = 2
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "良"
                        XStr(1) = "良以外"
                        XValue(0) = "1"
                        XValue(1) = "2"
                    ElseIf Me.RadioButton14.Checked Then
                        ErrorFlag = False
                        sc = "CStr(ItemsAnalize2.CondWeather)"
                        ItemNo = 12
                        xTitle = "天候"

                        ' The six weather bins are matched on the codes "1" to "6" from
                        ' CStr(CondWeather), and written out with the readable labels in XStr.
                        ItemCount = 6
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "晴"
                        XStr(1) = "雲"
                        XStr(2) = "雨"
                        XStr(3) = "小雨"
                        XStr(4) = "雪"
                        XStr(5) = "小雪"
                        XValue(0) = "1"
                        XValue(1) = "2"
                        XValue(2) = "3"
                        XValue(3) = "4"
                        XValue(4) = "5"
                        XValue(5) = "6"
                    ElseIf Me.RadioButton13.Checked Then
                        ErrorFlag = False
                        sc = "CStr(ItemsAnalize2.WeatherGroup)"
                        ItemNo = 13
                        xTitle = "天候"

                        ' The grouped weather uses two bins, matched on the codes "1" and "2" from
                        ' CStr(WeatherGroup).
                        ItemCount = 2
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "晴・雲"
                        XStr(1) = "晴・雲以外"
                        XValue(0) = "1"
                        XValue(1) = "2"
                    ElseIf Me.RadioButton28.Checked Then
                        ErrorFlag = False
                        sc = "CStr(ItemsAnalize3.HNO)"
                        ItemNo = 14
                        xTitle = "馬番"

                        ' From here on, the axes read per-horse columns of ItemsAnalize3. The
                        ' joins below connect ItemsAnalize3 on BLN as well as RACE. Horse numbers
                        ' get bins "1" to "18".
                        ItemCount = 18
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        For i As Integer = 0 To ItemCount - 1
                            XStr(i) = (i + 1).ToString
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton27.Checked Then
                        ErrorFlag = False
                        ' MF is selected without CStr. Its returned value is compared directly
                        ' with the code strings "1" to "3" that the loop below puts in XValue.
                        sc = "ItemsAnalize3.MF"
                        ItemNo = 15
                        xTitle = "性別"

                        ItemCount = 3
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "牡馬"
                        XStr(1) = "牝馬"
                        XStr(2) = "せん馬"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = CStr(i + 1)
                        Next i
                    ElseIf Me.RadioButton26.Checked Then
                        ErrorFlag = False
                        sc = "CStr(ItemsAnalize3.HAGE)"
                        ItemNo = 16
                        xTitle = "馬齢"

                        ' There are twelve age bins, labelled 2 through 13 (i + 2 for i = 0..11).
                        ' Horses outside that range are not counted.
                        ItemCount = 12
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        For i As Integer = 0 To ItemCount - 1
                            XStr(i) = (i + 2).ToString
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton25.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize3.AblGroup"
                        ItemNo = 17
                        xTitle = "能力タイム"

                        ' There are nine ability-time group bins, matched as literal text against
                        ' AblGroup. The next branch uses the same nine labels for L3FAblGroup.
                        ItemCount = 9
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "-0.899"
                        XStr(1) = "0.900-0.939"
                        XStr(2) = "0.940-0.969"
                        XStr(3) = "0.970-0.989"
                        XStr(4) = "0.990-1.009"
                        XStr(5) = "1.010-1.029"
                        XStr(6) = "1.030-1.059"
                        XStr(7) = "1.060-1.099"
                        XStr(8) = "1.100-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton24.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize3.L3FAblGroup"
                        ItemNo = 18
                        xTitle = "ラスト３F能力"

                        ItemCount = 9
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "-0.899"
                        XStr(1) = "0.900-0.939"
                        XStr(2) = "0.940-0.969"
                        XStr(3) = "0.970-0.989"
                        XStr(4) = "0.990-1.009"
                        XStr(5) = "1.010-1.029"
                        XStr(6) = "1.030-1.059"
                        XStr(7) = "1.060-1.099"
                        XStr(8) = "1.100-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton23.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize3.OddsGroup"
                        ItemNo = 19
                        xTitle = "単勝オッズ"

                        ' There are ten odds bins, matched literally against OddsGroup. The
                        ' leading spaces are part of each label, so they must match the stored
                        ' text exactly.
                        ItemCount = 10
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "  0.0-  1.4"
                        XStr(1) = "  2.0-  3.9"
                        XStr(2) = "  4.0-  6.9"
                        XStr(3) = "  7.0-  9.9"
                        XStr(4) = " 10.0- 14.9"
                        XStr(5) = " 15.0- 29.9"
                        XStr(6) = " 30.0- 59.9"
                        XStr(7) = " 60.0- 99.9"
                        XStr(8) = "100.0-199.9"
                        XStr(9) = "200.0-     "
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton22.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize3.DataNumGroup"
                        ItemNo = 20
                        xTitle = "データ数"

                        ' The data-count group uses six literal bins. The first two, "0" and "1",
                        ' are single values and not ranges.
                        ItemCount = 6
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "0"
                        XStr(1) = "1"
                        XStr(2) = "2-4"
                        XStr(3) = "5-9"
                        XStr(4) = "10-19"
                        XStr(5) = "20-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton21.Checked Then
                        ErrorFlag = False
                        ' These two branches read ItemsAnalize1 columns, which are joined on both
                        ' BLN and RACE. ExpRank1 uses six bins and ExpRank2 uses eleven finer
                        ' ones. In both, the label text is the value that is matched.
                        sc = "ItemsAnalize1.ExpRank1"
                        ItemNo = 21
                        xTitle = "推定期待値"

                        ItemCount = 6
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "0.00-0.24"
                        XStr(1) = "0.25-0.49"
                        XStr(2) = "0.50-0.99"
                        XStr(3) = "1.00-1.99"
                        XStr(4) = "2.00-4.99"
                        XStr(5) = "5.00-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton20.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize1.ExpRank2"
                        ItemNo = 22
                        xTitle = "推定期待値"

                        ItemCount = 11
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "0.00-0.09"
                        XStr(1) = "0.10-0.24"
                        XStr(2) = "0.25-0.39"
                        XStr(3) = "0.40-0.54"
                        XStr(4) = "0.55-0.74"
                        XStr(5) = "0.75-0.99"
                        XStr(6) = "1.00-1.29"
                        XStr(7) = "1.30-1.69"
                        XStr(8) = "1.70-2.39"
                        XStr(9) = "2.40-3.99"
                        XStr(10) = "4.00-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton19.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize1.ProbRank1"
                        ItemNo = 23
                        xTitle = "推定勝率"

                        ' This is the coarse estimate-rank axis, with six literal bins compared
                        ' with ProbRank1. The next branch uses thirteen literal bins for
                        ' ProbRank2.
                        ItemCount = 6
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "0.00-0.09"
                        XStr(1) = "01.0-02.9"
                        XStr(2) = "03.0-05.9"
                        XStr(3) = "06.0-09.9"
                        XStr(4) = "10.0-19.9"
                        XStr(5) = "20.0-99.9"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton18.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize1.ProbRank2"
                        ItemNo = 24
                        xTitle = "推定勝率"

                        ItemCount = 13
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "00.0-00.1"
                        XStr(1) = "00.2-00.4"
                        XStr(2) = "00.5-00.9"
                        XStr(3) = "01.0-01.9"
                        XStr(4) = "02.0-02.9"
                        XStr(5) = "03.0-04.9"
                        XStr(6) = "05.0-07.9"
                        XStr(7) = "08.0-09.9"
                        XStr(8) = "10.0-11.9"
                        XStr(9) = "12.0-14.9"
                        XStr(10) = "15.0-19.9"
                        XStr(11) = "20.0-29.9"
                        XStr(12) = "30.0-99.9"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i

                    ElseIf Me.RadioButton17.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize4.IndexGroup"
                        ItemNo = 25
                        xTitle = "回収指数・複"

                        ' These three branches read the ItemsAnalize4 index groups. IndexGroup has
                        ' nine bins ending in "200-". IndexGroup2 and IndexGroup3 each have six
                        ' bins, with different upper ranges.
                        ItemCount = 9
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "000-059"
                        XStr(1) = "060-079"
                        XStr(2) = "080-099"
                        XStr(3) = "100-119"
                        XStr(4) = "120-139"
                        XStr(5) = "140-159"
                        XStr(6) = "160-179"
                        XStr(7) = "180-199"
                        XStr(8) = "200-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton33.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize4.IndexGroup2"
                        ItemNo = 26
                        xTitle = "回収指数・複"

                        ItemCount = 6
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "000-059"
                        XStr(1) = "060-079"
                        XStr(2) = "080-099"
                        XStr(3) = "100-119"
                        XStr(4) = "120-139"
                        XStr(5) = "140-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton32.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize4.IndexGroup3"
                        ItemNo = 27
                        xTitle = "回収指数・複"

                        ItemCount = 6
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "000-059"
                        XStr(1) = "060-079"
                        XStr(2) = "080-099"
                        XStr(3) = "100-119"
                        XStr(4) = "120-159"
                        XStr(5) = "160-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton31.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize5.IndexGroupWin"
                        ItemNo = 28
                        xTitle = "回収指数・単"

                        ' This branch and the two after it mirror the three before them, but read
                        ' the ItemsAnalize5 win-index groups. The bin counts and labels are the
                        ' same pattern as the matching ItemsAnalize4 branches.
                        ItemCount = 9
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "000-059"
                        XStr(1) = "060-079"
                        XStr(2) = "080-099"
                        XStr(3) = "100-119"
                        XStr(4) = "120-139"
                        XStr(5) = "140-159"
                        XStr(6) = "160-179"
                        XStr(7) = "180-199"
                        XStr(8) = "200-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton30.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize5.IndexGroupWin2"
                        ItemNo = 29
                        xTitle = "回収指数・単"

                        ItemCount = 6
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "000-059"
                        XStr(1) = "060-079"
                        XStr(2) = "080-099"
                        XStr(3) = "100-119"
                        XStr(4) = "120-139"
                        XStr(5) = "140-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    ElseIf Me.RadioButton29.Checked Then
                        ErrorFlag = False
                        sc = "ItemsAnalize5.IndexGroupWin3"
                        ItemNo = 30
                        xTitle = "回収指数・単"

                        ItemCount = 6
                        ReDim XStr(ItemCount)
                        ReDim XValue(ItemCount)
                        XStr(0) = "000-059"
                        XStr(1) = "060-079"
                        XStr(2) = "080-099"
                        XStr(3) = "100-119"
                        XStr(4) = "120-159"
                        XStr(5) = "160-"
                        For i As Integer = 0 To ItemCount - 1
                            XValue(i) = XStr(i)
                        Next i
                    End If
                    ' This exit is taken when no horizontal-axis button is checked. The
                    ' vertical-axis choice made above is kept in ValueKind, but nothing is queried
                    ' or written.
                    If ErrorFlag Then
                        MsgBox("横軸の項目が選択されていません！")
                        Button1.Enabled = True
                        Button2.Enabled = True
                        Button3.Enabled = True
                        MyExplainText.Text = "Ready!"
                        Exit Sub
                    End If
                    ' Next come the filter conditions. Each combo box that is not "-" claims the
                    ' next free slot, 1 to 3. JoukenSql gets the SQL expression, selected later as
                    ' AnalizeItemN. JoukenItem gets the value that each row must equal. The slots
                    ' fill in the order the If blocks are written, not in screen order.
                    Dim JoukenCount As Integer = 0
                    ' Both arrays have bounds 0 to 3. Slot 0 is never used, so the slot number is
                    ' the same as the N in the AnalizeItemN alias.
                    Dim JoukenItem(3) As String
                    Dim JoukenSql(3) As String
                    JoukenSql(1) = ""
                    JoukenSql(2) = ""
                    JoukenSql(3) = ""
                    ' JoukenStr collects a readable summary of the chosen conditions. Each one is
                    ' followed by a single space. The value is kept in a member outside this
                    ' method, for use after the run.
                    JoukenStr = "抽出条件："
                    If ComboBox1.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        ' A fourth active condition stops the method with a message. Nothing has
                        ' been written to the database at this point. The Finally block re-enables
                        ' the buttons, but the counters built so far are dropped.
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The SQL expression here matches the one the year axis uses for sc.
                        ' Filtering on a year therefore compares the same CStr(Year) text with the
                        ' combo box text.
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize2.Year)"
                        JoukenItem(JoukenCount) = ComboBox1.Text
                        JoukenStr = JoukenStr & ComboBox1.Text & "年" & Space(1)
                    End If

                    If ComboBox2.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize2.Month)"
                        JoukenItem(JoukenCount) = ComboBox2.Text
                        JoukenStr = JoukenStr & ComboBox2.Text & "月" & Space(1)
                    End If

                    If ComboBox4.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize2.TRNAJ"
                        JoukenItem(JoukenCount) = ComboBox4.Text
                        JoukenStr = JoukenStr & ComboBox4.Text & "競馬場" & Space(1)
                    End If

                    ' Grade and age-class filters are compared with the raw combo box text. The
                    ' JoukenStr label adds a suffix word for grade but nothing for age class.
                    If ComboBox8.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize2.GRADEJ"
                        JoukenItem(JoukenCount) = ComboBox8.Text
                        JoukenStr = JoukenStr & ComboBox8.Text & "競走" & Space(1)
                    End If
                    If ComboBox3.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize2.SHUBETUJ"
                        JoukenItem(JoukenCount) = ComboBox3.Text
                        JoukenStr = JoukenStr & ComboBox3.Text & Space(1)
                    End If
                    If ComboBox7.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize2.TOUSUU)"
                        JoukenItem(JoukenCount) = ComboBox7.Text
                        JoukenStr = JoukenStr & ComboBox7.Text & "頭立て" & Space(1)
                    End If

                    If ComboBox6.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize2.RaceNo)"
                        JoukenItem(JoukenCount) = ComboBox6.Text
                        JoukenStr = JoukenStr & ComboBox6.Text & "R" & Space(1)
                    End If

                    If ComboBox5.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize2.KyoriGroup"
                        JoukenItem(JoukenCount) = ComboBox5.Text
                        JoukenStr = JoukenStr & ComboBox5.Text & "m" & Space(1)
                    End If

                    If ComboBox12.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize2.CondGrcd)"
                        ' For ground condition, the displayed combo box text is passed through
                        ' DataCorrectClass.GRCDRevsM and turned into a string. The result, not the
                        ' displayed text, is compared with CStr(CondGrcd). The same conversion
                        ' pattern is used for the grouped ground, weather and sex filters below.
                        JoukenItem(JoukenCount) = CStr(DataCorrectClass.GRCDRevsM(ComboBox12.Text))
                        JoukenStr = JoukenStr & ComboBox12.Text & "馬場" & Space(1)
                    End If
                    If ComboBox11.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize2.GrcdGroup)"
                        JoukenItem(JoukenCount) = CStr(DataCorrectClass.GRCDRevs2M(ComboBox11.Text))
                        JoukenStr = JoukenStr & ComboBox11.Text & Space(1)
                    End If
                    If ComboBox10.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize2.CondWeather)"
                        JoukenItem(JoukenCount) = CStr(DataCorrectClass.WeatherChangeRevsM(ComboBox10.Text))
                        JoukenStr = JoukenStr & ComboBox10.Text & Space(1)
                    End If
                    If ComboBox9.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize2.WeatherGroup)"
                        JoukenItem(JoukenCount) = CStr(DataCorrectClass.WeatherChangeRevs2M(ComboBox9.Text))
                        JoukenStr = JoukenStr & ComboBox9.Text & Space(1)
                    End If
                    If ComboBox14.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The horse-number filter writes its label before the value in JoukenStr,
                        ' unlike the date filters, which add a suffix.
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize3.HNO)"
                        JoukenItem(JoukenCount) = ComboBox14.Text
                        JoukenStr = JoukenStr & "馬番" & ComboBox14.Text & Space(1)
                    End If
                    If ComboBox13.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize3.MF)"
                        ' Sex is compared through the value from DataCorrectClass.MFResvM. Here,
                        ' unlike the MF axis branch, the SQL side is wrapped in Cstr.
                        JoukenItem(JoukenCount) = CStr(DataCorrectClass.MFResvM(ComboBox13.Text))
                        JoukenStr = JoukenStr & ComboBox13.Text & Space(1)
                    End If
                    If ComboBox15.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "Cstr(ItemsAnalize3.HAGE)"
                        JoukenItem(JoukenCount) = ComboBox15.Text
                        JoukenStr = JoukenStr & ComboBox15.Text & "才" & Space(1)
                    End If
                    If ComboBox30.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize3.AblGroup"
                        JoukenItem(JoukenCount) = ComboBox30.Text
                        JoukenStr = JoukenStr & "能力タイム=" & ComboBox30.Text & Space(1)
                    End If

                    If ComboBox29.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize3.L3FAblGroup"
                        JoukenItem(JoukenCount) = ComboBox29.Text
                        JoukenStr = JoukenStr & "ラスト３F能力=" & ComboBox29.Text & Space(1)
                    End If

                    If ComboBox28.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize3.OddsGroup"
                        JoukenItem(JoukenCount) = ComboBox28.Text
                        JoukenStr = JoukenStr & "単勝オッズ=" & ComboBox28.Text & Space(1)
                    End If

                    If ComboBox27.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize3.DataNumGroup"
                        JoukenItem(JoukenCount) = ComboBox27.Text
                        JoukenStr = JoukenStr & "過去のデータ数=" & ComboBox27.Text & Space(1)
                    End If

                    If ComboBox16.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' This filter reads a column whose name is written directly in Japanese.
                        ' The name must match the ItemsAnalize3 column exactly, because it is sent
                        ' to Access as part of the SELECT list.
                        JoukenSql(JoukenCount) = "ItemsAnalize3.馬券ランク"
                        JoukenItem(JoukenCount) = ComboBox16.Text
                        JoukenStr = JoukenStr & "馬券ランク=" & ComboBox16.Text & Space(1)
                    End If

                    If ComboBox26.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize1.ExpRank1"
                        JoukenItem(JoukenCount) = ComboBox26.Text
                        JoukenStr = JoukenStr & "推定期待値=" & ComboBox26.Text & Space(1)
                    End If

                    If ComboBox25.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize1.ExpRank2"
                        JoukenItem(JoukenCount) = ComboBox25.Text
                        JoukenStr = JoukenStr & "推定期待値=" & ComboBox25.Text & Space(1)
                    End If

                    If ComboBox24.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize1.ProbRank1"
                        JoukenItem(JoukenCount) = ComboBox24.Text
                        JoukenStr = JoukenStr & "推定勝率=" & ComboBox24.Text & Space(1)
                    End If
                    If ComboBox23.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize1.ProbRank2"
                        JoukenItem(JoukenCount) = ComboBox23.Text
                        JoukenStr = JoukenStr & "推定勝率=" & ComboBox23.Text & Space(1)
                    End If
                    If ComboBox22.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize4.IndexGroup"
                        JoukenItem(JoukenCount) = ComboBox22.Text
                        JoukenStr = JoukenStr & "回収指数・複=" & ComboBox22.Text & Space(1)
                    End If
                    If ComboBox21.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize4.IndexGroup2"
                        JoukenItem(JoukenCount) = ComboBox21.Text
                        JoukenStr = JoukenStr & "回収指数・複=" & ComboBox21.Text & Space(1)
                    End If
                    If ComboBox20.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize4.IndexGroup3"
                        JoukenItem(JoukenCount) = ComboBox20.Text
                        JoukenStr = JoukenStr & "回収指数・複=" & ComboBox20.Text & Space(1)
                    End If
                    If ComboBox19.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize5.IndexGroupWin"
                        JoukenItem(JoukenCount) = ComboBox19.Text
                        JoukenStr = JoukenStr & "回収指数・単=" & ComboBox19.Text & Space(1)
                    End If
                    If ComboBox18.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize5.IndexGroupWin2"
                        JoukenItem(JoukenCount) = ComboBox18.Text
                        JoukenStr = JoukenStr & "回収指数・単=" & ComboBox18.Text & Space(1)
                    End If
                    If ComboBox17.Text <> "-" Then
                        ErrorFlag = False
                        JoukenCount = JoukenCount + 1
                        If JoukenCount > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        JoukenSql(JoukenCount) = "ItemsAnalize5.IndexGroupWin3"
                        JoukenItem(JoukenCount) = ComboBox17.Text
                        JoukenStr = JoukenStr & "回収指数・単=" & ComboBox17.Text & Space(1)
                    End If

                    ' The Jet 4.0 provider opens HTStatistic.MDB in the folder held by MyPath. The
                    ' same connection object is used for the read query and then, after it is
                    ' closed, for the inserts.
                    cn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTStatistic.MDB")
                    Dim MySqlStr As String

                    ' These are six per-bin accumulators. The arrays ending in G collect rows
                    ' whose DGJ starts with "芝", and the arrays ending in D collect rows starting
                    ' with "ダ". Each has a row count, a summed Hit and a summed Income. All used
                    ' slots are set to zero so a new run never adds onto an earlier one.
                    ReDim MainDNumG(ItemCount)
                    ReDim MainHitG(ItemCount)
                    ReDim MainIncomeG(ItemCount)
                    ReDim MainDNumD(ItemCount)
                    ReDim MainHitD(ItemCount)
                    ReDim MainIncomeD(ItemCount)
                    For i As Integer = 0 To ItemCount - 1
                        MainDNumG(i) = 0
                        MainHitG(i) = 0
                        MainIncomeG(i) = 0
                        MainDNumD(i) = 0
                        MainHitD(i) = 0
                        MainIncomeD(i) = 0
                    Next i

                    ' One query shape is built for each number of conditions, from 0 to 3. A
                    ' fourth condition exits earlier, so every possible count has a Case. The
                    ' filters are not put in the WHERE clause. They are only added as extra
                    ' selected columns and then checked row by row in the read loop.
                    Select Case JoukenCount
                        Case 0
                            ' ValueKind is always 1 to 4 at this point, because of the check at
                            ' the top. So one of these two branches always sets MySqlStr. They
                            ' differ only in which hit and income columns are aliased as Hit and
                            ' Income.
                            Select Case ValueKind
                                Case 1, 3
                                    MySqlStr = "SELECT ItemsAnalize2.DGJ, " _
                                    & sc & " As SelectedItem, "
                                    MySqlStr &= " [Hit&Income].HitWin AS Hit, [Hit&Income].IncomeWin AS Income"
                                    ' This is a five-way INNER JOIN, so only rows present in all
                                    ' five tables are returned. [Hit&Income], ItemsAnalize1, 3, 4
                                    ' and 5 are tied on both BLN and RACE. ItemsAnalize2 is tied
                                    ' on RACE only, since it holds race-level columns such as DGJ.
                                    MySqlStr &= " FROM (((([Hit&Income] INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) INNER JOIN ItemsAnalize2 ON (ItemsAnalize1.RACE = ItemsAnalize2.RACE) AND ([Hit&Income].RACE = ItemsAnalize2.RACE)) INNER JOIN ItemsAnalize3 ON (ItemsAnalize2.RACE = ItemsAnalize3.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize3.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize3.RACE) AND ([Hit&Income].BLN = ItemsAnalize3.BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) INNER JOIN ItemsAnalize4 ON (ItemsAnalize3.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) AND ([Hit&Income].RACE = ItemsAnalize4.RACE)) INNER JOIN ItemsAnalize5 ON (ItemsAnalize4.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize4.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize3.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize5.RACE) AND ([Hit&Income].BLN = ItemsAnalize5.BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)"
                                    ' This is the only filter the database applies. Rows with ACD
                                    ' equal to 1, 2 or 3 are left out, and rows with ACD 0 or 4
                                    ' and above are kept. The same clause ends every query in this
                                    ' method.
                                    MySqlStr &= " WHERE(((ItemsAnalize3.ACD) = 0 Or (ItemsAnalize3.ACD) >= 4));"
                                Case 2, 4
                                    MySqlStr = "SELECT ItemsAnalize2.DGJ, " _
                                    & sc & " As SelectedItem, "
                                    MySqlStr &= " [Hit&Income].HitPlace AS Hit, "
                                    MySqlStr &= " [Hit&Income].IncomePlace AS Income"
                                    MySqlStr &= " FROM (((([Hit&Income] INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) INNER JOIN ItemsAnalize2 ON (ItemsAnalize1.RACE = ItemsAnalize2.RACE) AND ([Hit&Income].RACE = ItemsAnalize2.RACE)) INNER JOIN ItemsAnalize3 ON (ItemsAnalize2.RACE = ItemsAnalize3.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize3.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize3.RACE) AND ([Hit&Income].BLN = ItemsAnalize3.BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) INNER JOIN ItemsAnalize4 ON (ItemsAnalize3.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) AND ([Hit&Income].RACE = ItemsAnalize4.RACE)) INNER JOIN ItemsAnalize5 ON (ItemsAnalize4.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize4.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize3.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize5.RACE) AND ([Hit&Income].BLN = ItemsAnalize5.BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)"
                                    MySqlStr &= " WHERE(((ItemsAnalize3.ACD) = 0 Or (ItemsAnalize3.ACD) >= 4));"
                            End Select
                            Dim cm As OleDbCommand
                            cm = cn.CreateCommand()
                            cm.CommandText = MySqlStr
                            cn.Open()
                            ' The whole joined result is streamed through the reader. Bin choice,
                            ' condition matching and the DGJ split all happen in the loop below,
                            ' not in SQL.
                            Dim dr As OleDbDataReader = cm.ExecuteReader()
                            Do While dr.Read
                                For i As Integer = 0 To ItemCount - 1
                                    ' Each row is tested against every bin, and the loop does not
                                    ' stop at the first match. So a row is added to each bin whose
                                    ' XValue equals its SelectedItem. The bins built above all
                                    ' have distinct values.
                                    If XValue(i) = dr("SelectedItem") Then
                                        ' The status line shows the running totals for the bin
                                        ' being updated, each padded to five characters. It is
                                        ' repainted for every matched row, so its cost grows with
                                        ' the number of rows.
                                        MyExplainText.Text = "Reading Statistic Data : " & MainDNumG(i).ToString.PadLeft(5, " ") & " - " & MainDNumD(i).ToString.PadLeft(5, " ")
                                        MyExplainText.Refresh()

                                        ' The first character of DGJ decides which set of arrays
                                        ' gets the row. A row that matches a bin but whose DGJ
                                        ' starts with anything else is not counted anywhere.
                                        If Mid(CType(dr("DGJ"), String), 1, 1) = "芝" Then
                                            MainDNumG(i) += 1
                                            ' Hit and Income are added as returned by the reader,
                                            ' with no conversion. A DBNull in either column would
                                            ' raise an exception and send control to the Catch
                                            ' block, and nothing would be written to
                                            ' StatisticBase2.
                                            MainHitG(i) += dr("Hit")
                                            MainIncomeG(i) += dr("Income")
                                        ElseIf Mid(CType(dr("DGJ"), String), 1, 1) = "ダ" Then
                                            MainDNumD(i) += 1
                                            MainHitD(i) += dr("Hit")
                                            MainIncomeD(i) += dr("Income")
                                        End If
                                    End If
                                Next i
                            Loop
                            ' The reader is closed before the connection so the connection can be
                            ' opened again later for the inserts.
                            dr.Close()
                            cn.Close()
                        ' This query has one condition. It is the same as the no-condition query
                        ' plus the JoukenSql(1) expression, selected as AnalizeItem1.
                        Case 1
                            Select Case ValueKind
                                Case 1, 3
                                    MySqlStr = "SELECT ItemsAnalize2.DGJ, " _
                                    & sc & " As SelectedItem, " _
                                    & JoukenSql(1) & " As AnalizeItem1, "
                                    MySqlStr &= " [Hit&Income].HitWin AS Hit, [Hit&Income].IncomeWin AS Income"
                                    MySqlStr &= " FROM (((([Hit&Income] INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) INNER JOIN ItemsAnalize2 ON (ItemsAnalize1.RACE = ItemsAnalize2.RACE) AND ([Hit&Income].RACE = ItemsAnalize2.RACE)) INNER JOIN ItemsAnalize3 ON (ItemsAnalize2.RACE = ItemsAnalize3.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize3.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize3.RACE) AND ([Hit&Income].BLN = ItemsAnalize3.BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) INNER JOIN ItemsAnalize4 ON (ItemsAnalize3.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) AND ([Hit&Income].RACE = ItemsAnalize4.RACE)) INNER JOIN ItemsAnalize5 ON (ItemsAnalize4.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize4.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize3.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize5.RACE) AND ([Hit&Income].BLN = ItemsAnalize5.BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)"
                                    MySqlStr &= " WHERE(((ItemsAnalize3.ACD) = 0 Or (ItemsAnalize3.ACD) >= 4));"
                                Case 2, 4
                                    MySqlStr = "SELECT ItemsAnalize2.DGJ, " _
                                    & sc & " As SelectedItem, " _
                                    & JoukenSql(1) & " As AnalizeItem1, "
                                    MySqlStr &= " [Hit&Income].HitPlace AS Hit, "
                                    MySqlStr &= " [Hit&Income].IncomePlace AS Income"
                                    MySqlStr &= " FROM (((([Hit&Income] INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) INNER JOIN ItemsAnalize2 ON (ItemsAnalize1.RACE = ItemsAnalize2.RACE) AND ([Hit&Income].RACE = ItemsAnalize2.RACE)) INNER JOIN ItemsAnalize3 ON (ItemsAnalize2.RACE = ItemsAnalize3.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize3.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize3.RACE) AND ([Hit&Income].BLN = ItemsAnalize3.BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) INNER JOIN ItemsAnalize4 ON (ItemsAnalize3.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) AND ([Hit&Income].RACE = ItemsAnalize4.RACE)) INNER JOIN ItemsAnalize5 ON (ItemsAnalize4.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize4.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize3.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize5.RACE) AND ([Hit&Income].BLN = ItemsAnalize5.BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)"
                                    MySqlStr &= " WHERE(((ItemsAnalize3.ACD) = 0 Or (ItemsAnalize3.ACD) >= 4));"
                            End Select
                            Dim cm As OleDbCommand
                            cm = cn.CreateCommand()
                            cm.CommandText = MySqlStr
                            cn.Open()
                            Dim dr As OleDbDataReader = cm.ExecuteReader()
                            Do While dr.Read
                                For i As Integer = 0 To ItemCount - 1
                                    ' Visual Basic And does not short-circuit, so both comparisons
                                    ' run for every bin of every row. A row is counted only when
                                    ' its axis value and its AnalizeItem1 both match.
                                    If XValue(i) = dr("SelectedItem") And JoukenItem(1) = dr("AnalizeItem1") Then
                                        MyExplainText.Text = "Reading Statistic Data : " & MainDNumG(i).ToString.PadLeft(5, " ") & " - " & MainDNumD(i).ToString.PadLeft(5, " ")
                                        MyExplainText.Refresh()

                                        If Mid(CType(dr("DGJ"), String), 1, 1) = "芝" Then
                                            MainDNumG(i) += 1
                                            MainHitG(i) += dr("Hit")
                                            MainIncomeG(i) += dr("Income")
                                        ElseIf Mid(CType(dr("DGJ"), String), 1, 1) = "ダ" Then
                                            MainDNumD(i) += 1
                                            MainHitD(i) += dr("Hit")
                                            MainIncomeD(i) += dr("Income")
                                        End If
                                    End If
                                Next i
                            Loop
                            dr.Close()
                            cn.Close()
                        Case 2
                            Select Case ValueKind
                                Case 1, 3
                                    ' This query has two conditions. The SELECT list adds
                                    ' AnalizeItem2 from JoukenSql(2). Otherwise it is the same as
                                    ' the one-condition query.
                                    MySqlStr = "SELECT ItemsAnalize2.DGJ, " _
                                    & sc & " As SelectedItem, " _
                                    & JoukenSql(1) & " As AnalizeItem1, " _
                                    & JoukenSql(2) & " As AnalizeItem2, "
                                    MySqlStr &= " [Hit&Income].HitWin AS Hit, [Hit&Income].IncomeWin AS Income"
                                    MySqlStr &= " FROM (((([Hit&Income] INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) INNER JOIN ItemsAnalize2 ON (ItemsAnalize1.RACE = ItemsAnalize2.RACE) AND ([Hit&Income].RACE = ItemsAnalize2.RACE)) INNER JOIN ItemsAnalize3 ON (ItemsAnalize2.RACE = ItemsAnalize3.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize3.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize3.RACE) AND ([Hit&Income].BLN = ItemsAnalize3.BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) INNER JOIN ItemsAnalize4 ON (ItemsAnalize3.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) AND ([Hit&Income].RACE = ItemsAnalize4.RACE)) INNER JOIN ItemsAnalize5 ON (ItemsAnalize4.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize4.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize3.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize5.RACE) AND ([Hit&Income].BLN = ItemsAnalize5.BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)"
                                    MySqlStr &= " WHERE(((ItemsAnalize3.ACD) = 0 Or (ItemsAnalize3.ACD) >= 4));"
                                Case 2, 4
                                    MySqlStr = "SELECT ItemsAnalize2.DGJ, " _
                                    & sc & " As SelectedItem, " _
                                    & JoukenSql(1) & " As AnalizeItem1, " _
                                    & JoukenSql(2) & " As AnalizeItem2, "
                                    MySqlStr &= " [Hit&Income].HitPlace AS Hit, "
                                    MySqlStr &= " [Hit&Income].IncomePlace AS Income"
                                    MySqlStr &= " FROM (((([Hit&Income] INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) INNER JOIN ItemsAnalize2 ON (ItemsAnalize1.RACE = ItemsAnalize2.RACE) AND ([Hit&Income].RACE = ItemsAnalize2.RACE)) INNER JOIN ItemsAnalize3 ON (ItemsAnalize2.RACE = ItemsAnalize3.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize3.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize3.RACE) AND ([Hit&Income].BLN = ItemsAnalize3.BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) INNER JOIN ItemsAnalize4 ON (ItemsAnalize3.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) AND ([Hit&Income].RACE = ItemsAnalize4.RACE)) INNER JOIN ItemsAnalize5 ON (ItemsAnalize4.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize4.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize3.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize5.RACE) AND ([Hit&Income].BLN = ItemsAnalize5.BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)"
                                    MySqlStr &= " WHERE(((ItemsAnalize3.ACD) = 0 Or (ItemsAnalize3.ACD) >= 4));"
                            End Select
                            Dim cm As OleDbCommand
                            cm = cn.CreateCommand()
                            cm.CommandText = MySqlStr
                            cn.Open()
                            Dim dr As OleDbDataReader = cm.ExecuteReader()
                            Do While dr.Read
                                For i As Integer = 0 To ItemCount - 1
                                    ' A row must match the bin and both condition values. The slot
                                    ' order from the If blocks above decides which combo box value
                                    ' is checked against which alias.
                                    If XValue(i) = dr("SelectedItem") And _
                                    JoukenItem(1) = dr("AnalizeItem1") And _
                                    JoukenItem(2) = dr("AnalizeItem2") Then
                                        MyExplainText.Text = "Reading Statistic Data : " & MainDNumG(i).ToString.PadLeft(5, " ") & " - " & MainDNumD(i).ToString.PadLeft(5, " ")
                                        MyExplainText.Refresh()

                                        If Mid(CType(dr("DGJ"), String), 1, 1) = "芝" Then
                                            MainDNumG(i) += 1
                                            MainHitG(i) += dr("Hit")
                                            MainIncomeG(i) += dr("Income")
                                        ElseIf Mid(CType(dr("DGJ"), String), 1, 1) = "ダ" Then
                                            MainDNumD(i) += 1
                                            MainHitD(i) += dr("Hit")
                                            MainIncomeD(i) += dr("Income")
                                        End If
                                    End If
                                Next i
                            Loop
                            dr.Close()
                            cn.Close()
                        Case 3
                            Select Case ValueKind
                                Case 1, 3
                                    ' This query has three conditions, the most allowed. It
                                    ' selects AnalizeItem1 to AnalizeItem3.
                                    MySqlStr = "SELECT ItemsAnalize2.DGJ, " _
                                    & sc & " As SelectedItem, " _
                                    & JoukenSql(1) & " As AnalizeItem1, " _
                                    & JoukenSql(2) & " As AnalizeItem2, " _
                                    & JoukenSql(3) & " As AnalizeItem3, "
                                    MySqlStr &= " [Hit&Income].HitWin AS Hit, [Hit&Income].IncomeWin AS Income"
                                    MySqlStr &= " FROM (((([Hit&Income] INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) INNER JOIN ItemsAnalize2 ON (ItemsAnalize1.RACE = ItemsAnalize2.RACE) AND ([Hit&Income].RACE = ItemsAnalize2.RACE)) INNER JOIN ItemsAnalize3 ON (ItemsAnalize2.RACE = ItemsAnalize3.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize3.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize3.RACE) AND ([Hit&Income].BLN = ItemsAnalize3.BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) INNER JOIN ItemsAnalize4 ON (ItemsAnalize3.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) AND ([Hit&Income].RACE = ItemsAnalize4.RACE)) INNER JOIN ItemsAnalize5 ON (ItemsAnalize4.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize4.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize3.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize5.RACE) AND ([Hit&Income].BLN = ItemsAnalize5.BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)"
                                    MySqlStr &= " WHERE(((ItemsAnalize3.ACD) = 0 Or (ItemsAnalize3.ACD) >= 4));"
                                Case 2, 4
                                    MySqlStr = "SELECT ItemsAnalize2.DGJ, " _
                                    & sc & " As SelectedItem, " _
                                    & JoukenSql(1) & " As AnalizeItem1, " _
                                    & JoukenSql(2) & " As AnalizeItem2, " _
                                    & JoukenSql(3) & " As AnalizeItem3, "
                                    MySqlStr &= " [Hit&Income].HitPlace AS Hit, "
                                    MySqlStr &= " [Hit&Income].IncomePlace AS Income"
                                    MySqlStr &= " FROM (((([Hit&Income] INNER JOIN ItemsAnalize1 ON ([Hit&Income].BLN = ItemsAnalize1.BLN) AND ([Hit&Income].RACE = ItemsAnalize1.RACE)) INNER JOIN ItemsAnalize2 ON (ItemsAnalize1.RACE = ItemsAnalize2.RACE) AND ([Hit&Income].RACE = ItemsAnalize2.RACE)) INNER JOIN ItemsAnalize3 ON (ItemsAnalize2.RACE = ItemsAnalize3.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize3.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize3.RACE) AND ([Hit&Income].BLN = ItemsAnalize3.BLN) AND ([Hit&Income].RACE = ItemsAnalize3.RACE)) INNER JOIN ItemsAnalize4 ON (ItemsAnalize3.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize4.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize4.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize4.RACE) AND ([Hit&Income].BLN = ItemsAnalize4.BLN) AND ([Hit&Income].RACE = ItemsAnalize4.RACE)) INNER JOIN ItemsAnalize5 ON (ItemsAnalize4.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize4.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize3.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize3.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize2.RACE = ItemsAnalize5.RACE) AND (ItemsAnalize1.BLN = ItemsAnalize5.BLN) AND (ItemsAnalize1.RACE = ItemsAnalize5.RACE) AND ([Hit&Income].BLN = ItemsAnalize5.BLN) AND ([Hit&Income].RACE = ItemsAnalize5.RACE)"
                                    MySqlStr &= " WHERE(((ItemsAnalize3.ACD) = 0 Or (ItemsAnalize3.ACD) >= 4));"
                            End Select
                            Dim cm As OleDbCommand
                            cm = cn.CreateCommand()
                            cm.CommandText = MySqlStr
                            cn.Open()
                            Dim dr As OleDbDataReader = cm.ExecuteReader()
                            Do While dr.Read
                                For i As Integer = 0 To ItemCount - 1
                                    ' All four tests are checked together. For example, with a
                                    ' month axis and filters on year and location, a row counts
                                    ' for bin "5" only if its month text is "5", its year text
                                    ' equals the year combo box, and its TRNAJ equals the location
                                    ' combo box.
                                    If XValue(i) = dr("SelectedItem") And _
                                    JoukenItem(1) = dr("AnalizeItem1") And _
                                    JoukenItem(2) = dr("AnalizeItem2") And _
                                    JoukenItem(3) = dr("AnalizeItem3") Then
                                        MyExplainText.Text = "Reading Statistic Data : " & MainDNumG(i).ToString.PadLeft(5, " ") & " - " & MainDNumD(i).ToString.PadLeft(5, " ")
                                        MyExplainText.Refresh()

                                        If Mid(CType(dr("DGJ"), String), 1, 1) = "芝" Then
                                            MainDNumG(i) += 1
                                            MainHitG(i) += dr("Hit")
                                            MainIncomeG(i) += dr("Income")
                                        ElseIf Mid(CType(dr("DGJ"), String), 1, 1) = "ダ" Then
                                            MainDNumD(i) += 1
                                            MainHitD(i) += dr("Hit")
                                            MainIncomeD(i) += dr("Income")
                                        End If
                                    End If
                                Next i
                            Loop
                            dr.Close()
                            cn.Close()
                    End Select

                    ' These arguments name the database file, the output table and its field for
                    ' the shared initialiser called next. It runs once before any new rows are
                    ' inserted.
                    Dim MyPath2, MyBase1, MyField1 As String
                    MyPath2 = "HTStatistic.MDB"
                    MyBase1 = "StatisticBase2"
                    MyField1 = "SelectedItem"
                    InitialTableM.CommonInitializeM3(MyPath2, MyBase1, MyField1)

                    Dim MyDGJ As String = "芝"
                    ' The connection closed after reading is opened again. All inserts then run on
                    ' this one open connection until it is closed below.
                    cn.Open()
                    For i As Integer = 0 To ItemCount - 1
                        ' Each bin becomes one row, with values built into the SQL text and every
                        ' value quoted as a string. XStr is written, not XValue, so coded axes
                        ' such as weather store their readable labels. A label containing a single
                        ' quote would break this statement.
                        MySqlStr = "INSERT INTO StatisticBase2(SelectedItem,DGJ,DNum,Hit,Income) VALUES ('" & XStr(i) & "','" & MyDGJ & "','" & MainDNumG(i) & "','" & MainHitG(i) & "','" & MainIncomeG(i) & "')"

                        Dim comm As New OleDbCommand(MySqlStr, cn)
                        comm.ExecuteNonQuery()
                    Next i

                    ' A second pass writes the "ダ" totals with the same labels. The table gets 2 ×
                    ' ItemCount rows, for example 24 for the month axis: twelve per DGJ value.
                    MyDGJ = "ダ"
                    For i As Integer = 0 To ItemCount - 1
                        MySqlStr = "INSERT INTO StatisticBase2(SelectedItem,DGJ,DNum,Hit,Income) VALUES ('" & XStr(i) & "','" & MyDGJ & "','" & MainDNumD(i) & "','" & MainHitD(i) & "','" & MainIncomeD(i) & "')"

                        Dim comm As New OleDbCommand(MySqlStr, cn)
                        comm.ExecuteNonQuery()
                    Next i
                    cn.Close()

                    ' The first button's caption is changed before the graph is shown. The Case 1
                    ' path below hides the graph.
                    Button1.Text = "戻る"
                    ' MyGraphShow runs only after both insert loops have finished and the
                    ' connection is closed.
                    MyGraphShow()
                    Me.Refresh()

                ' GraphOrItem 1 hides the graph and repaints the form without touching the
                ' database or the shared arrays.
                Case 1
                    MyGraphHide()
                    Me.Refresh()

            End Select

            ' This is the normal-path reset. It repeats what the Finally block does and also
            ' repaints the status label at once.
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()

            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' The connection may still be open here if the failure happened while reading or
            ' inserting. If it is Nothing, the failure came before it was created.
            If cn IsNot Nothing Then cn.Close()
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()
            ' The text of the last error recorded through Err is shown first, followed by a fixed
            ' message naming this form.
            MsgBox(Err.Description)
            MsgBox("InspectionGraphChoice error!")
        Finally
            ' Finally runs after normal completion, after the Catch, and after every Exit Sub
            ' inside the Try, so the buttons are never left disabled. The status label is set here
            ' but not refreshed, unlike the reset blocks above.
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            MyExplainText.Text = "Ready!"
        End Try

    End Sub

End Class
