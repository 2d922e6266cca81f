Imports ADODB
Imports System.Data.OleDb
Partial Public Class InspectionGraphChoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GraphOrItem 2 reads the hit and payout rows, groups them by the chosen horizontal-axis item
    ''' under up to three filters, splits turf from dirt, writes StatisticBase2 and shows the graph.
    ''' GraphOrItem 1 only hides the graph.
    ''' </summary>
    Private Sub ItemDrawM2()
        ' The buttons are disabled while statistics are built so the run cannot be started again.
        ' They are re-enabled on the normal path, in the Catch block, on the early exits for a
        ' missing axis, and in the Finally block on any exit.
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False

        ' The status label is this routine's only progress feedback. It is set to "Ready!" again
        ' on every way out: the normal path, the horizontal-axis exit, the Catch block, and
        ' Finally for the other exits. So this message never stays behind once the routine
        ' returns.
        MyExplainText.Text = "Handling Statistic Data!"
        ' Refresh forces the message to paint before the long work blocks the UI thread.
        MyExplainText.Refresh()
        ' Both objects are declared outside the Try so that Finally can close them wherever a run
        ' fails. They stay Nothing on the Case 1 path and on any exit taken before the first query
        ' runs.
        Dim DataCon As OleDbConnection = Nothing
        Dim MyReader As OleDbDataReader = Nothing
        Try
            ' The wait cursor goes back to the default on the normal path and again in Finally. An
            ' exception or an early Exit Sub therefore never leaves it showing.
            Cursor.Current = Cursors.WaitCursor
            ' MyNum is the one loop counter for every phase: building buckets, clearing filter
            ' slots, zeroing totals, matching rows and writing inserts. AccessX serves two
            ' separate missing-axis checks in turn. SQLItem holds the column expression that every
            ' query aliases as SelectedItem.
            Dim MyNum As Integer, AccessX As Boolean, SQLItem As String

            ' GraphOrItem is only read here. Any value other than 1 or 2 skips both cases, so the
            ' run does nothing except reset the buttons, status text and cursor further down.
            Select Case GraphOrItem
                Case 2
                    ' AccessX stays True only if no vertical-axis button is checked. That case
                    ' shows a message, re-enables the buttons and leaves the sub.
                    AccessX = True
                    ' The buttons are tested in a fixed order, so if more than one is checked the
                    ' first in this chain decides ValueKind.
                    If RadioButton1.Checked = True Then
                        ' ValueKind 1 and 3 read the win columns, and 2 and 4 read the place
                        ' columns. RadioButton4 maps to 3 and RadioButton3 maps to 4, so the
                        ' button numbers do not follow the value order.
                        ValueKind = 1
                        AccessX = False
                    ElseIf RadioButton2.Checked = True Then
                        ValueKind = 2
                        AccessX = False
                    ElseIf RadioButton4.Checked = True Then
                        ValueKind = 3
                        AccessX = False
                    ElseIf RadioButton3.Checked = True Then
                        ValueKind = 4
                        AccessX = False
                    End If
                    ' With no vertical-axis button checked, ValueKind keeps whatever value it
                    ' already had. The Exit Sub below stops the run before any query reads it.
                    If AccessX = True Then
                        MsgBox("縦軸の項目が選択されていません！")
                        Button1.Enabled = True
                        Button2.Enabled = True
                        Button3.Enabled = True
                        ' An Exit Sub inside the Try still runs the Finally block. That block sets
                        ' the status text back to "Ready!" and restores the cursor, which this
                        ' branch does not do itself.
                        Exit Sub
                    End If
                    ' AccessX is reused to flag a missing horizontal-axis choice. Every branch
                    ' below clears it, so only the final Else can see it still True.
                    AccessX = True
                    ' ItemNo and SQLItem are cleared before the axis branches so that a run with
                    ' no axis choice carries nothing over from an earlier run. The branches below
                    ' give ItemNo the values 1 to 8 and 10 to 30, and none of them sets 9.
                    ItemNo = 0
                    ' SQLItem is spliced into every SELECT as "… As SelectedItem", so whatever
                    ' text it holds becomes a column expression in the query.
                    SQLItem = ""
                    ' Each branch sets the same five things: the SelectedItem expression, ItemNo,
                    ' the axis title in xTitle, ItemCount, and the XStr/XValue pair sized by
                    ' ItemCount. When more than one button is checked, the first one met in this
                    ' ElseIf chain wins.
                    If RadioButton5.Checked = True Then
                        AccessX = False
                        ' Year is converted with CStr inside the query, so SelectedItem arrives as
                        ' text. It can then be compared directly with the year strings built
                        ' below.
                        SQLItem = "CStr(ItemsAnalizeKeep.Year)"
                        ' ItemNo and xTitle are only assigned here. Nothing later in this routine
                        ' reads them.
                        ItemNo = 1
                        ' The year bucket count depends on StatisticDateMin and StatisticDateMax.
                        ' Those must already hold strings whose first four characters are the
                        ' year.
                        xTitle = "年"
                        ' The first four characters of both bounds must parse as integers, or CInt
                        ' throws and the Catch block reports the error. The count includes both
                        ' ends, so a span from Y to Y+3 gives four buckets.
                        ItemCount = CInt(Mid(StatisticDateMax, 1, 4)) + 1 - CInt(Mid(StatisticDateMin, 1, 4))
                        ' ReDim(n) gives indices 0 to n, so each array has one more slot than
                        ' ItemCount. Only 0 to ItemCount - 1 are filled and read, and the last
                        ' slot stays Nothing.
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' The loop fills exactly ItemCount consecutive years, so each year between
                        ' the two bounds gets a bucket even when it has no rows.
                        For MyNum = 0 To ItemCount - 1
                            ' Example: if the year part of the minimum is Y, MyNum 0 gives the
                            ' text of Y and MyNum 3 gives the text of Y+3. The labels rise one
                            ' year at a time from the minimum.
                            XStr(MyNum) = CStr(CInt(Mid(StatisticDateMin, 1, 4)) + MyNum)
                            ' XValue is the text compared with the query's SelectedItem, and XStr
                            ' is the label written to StatisticBase2. For this item they are the
                            ' same text.
                            XValue(MyNum) = XStr(MyNum)
                        Next

                    ElseIf RadioButton6.Checked = True Then
                        AccessX = False
                        ' Month is turned into text in the query. A stored month 3 therefore
                        ' arrives as "3" and matches XValue(2), since the labels below are
                        ' unpadded.
                        SQLItem = "CStr(ItemsAnalizeKeep.Month)"
                        ' ItemNo 2 identifies the month axis. Like ItemNo 1 it is written here and
                        ' not read again in this routine.
                        ItemNo = 2
                        xTitle = "月"
                        ' The twelve month buckets are fixed, whatever span the statistic date
                        ' bounds cover.
                        ItemCount = 12
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' Example: MyNum 0 gives the label "1" and MyNum 11 gives "12", one bucket
                        ' per calendar month.
                        For MyNum = 0 To ItemCount - 1
                            ' Months run from 1 to 12 as unpadded text.
                            XStr(MyNum) = (MyNum + 1).ToString
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton8.Checked = True Then
                        AccessX = False
                        ' TRNAJ is selected without CStr, so the venue column's own text is
                        ' compared with the labels taken from DataCorrectClass.
                        SQLItem = "ItemsAnalizeKeep.TRNAJ"
                        ItemNo = 3
                        xTitle = "場所"
                        ' There are eleven venue buckets. The loop reads TRNARevsM from index 1 up
                        ' to 11, so entry 0 of that table is not used here.
                        ItemCount = 11
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' Example: MyNum 0 takes TRNARevsM(1) and MyNum 10 takes TRNARevsM(11).
                        ' The bar order follows that table's order.
                        For MyNum = 0 To ItemCount - 1
                            ' Venue labels come from DataCorrectClass.TRNARevsM for indices 1 to
                            ' 11. They must equal the TRNAJ text values for rows to be counted.
                            XStr(MyNum) = DataCorrectClass.TRNARevsM(MyNum + 1)
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton12.Checked = True Then
                        AccessX = False
                        ' GRADEJ is compared as stored text. The six labels below, full-width
                        ' Roman numerals included, must equal the column values character for
                        ' character.
                        SQLItem = "ItemsAnalizeKeep.GRADEJ"
                        ItemNo = 4
                        xTitle = "グレード"
                        ' Six grade buckets. A row with any other GRADEJ text matches none of them
                        ' and is left out of both the turf and dirt totals.
                        ItemCount = 6
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' Index order sets the bar order, from GⅠ first to 一般 last. StatisticBase2
                        ' receives the rows in this same order.
                        XStr(0) = "GⅠ"
                        XStr(1) = "GⅡ"
                        XStr(2) = "GⅢ"
                        XStr(3) = "重賞"
                        XStr(4) = "特別"
                        XStr(5) = "一般"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton7.Checked = True Then
                        AccessX = False
                        ' SHUBETUJ is used as stored text. The full-width digits in the labels
                        ' below must match the column exactly.
                        SQLItem = "ItemsAnalizeKeep.SHUBETUJ"
                        ItemNo = 5
                        xTitle = "馬齢種別"
                        ' Four race-class buckets. A class text outside these four strings is
                        ' counted nowhere.
                        ItemCount = 4
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "サラ２歳"
                        XStr(1) = "サラ３歳"
                        XStr(2) = "サラ３歳以上"
                        XStr(3) = "サラ４歳以上"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton11.Checked = True Then
                        AccessX = False
                        ' SQLItem was set to "" just above, so this concatenation yields the
                        ' column expression alone.
                        SQLItem = SQLItem & "CStr(ItemsAnalizeKeep.TOUSUU)"
                        ' Field size is numeric in the table, so CStr is needed for it to compare
                        ' with the text labels "5" to "18".
                        ItemNo = 6
                        xTitle = "出走頭数"
                        ' Example: MyNum 0 gives "5" and MyNum 13 gives "18". A race with 4 or 19
                        ' runners matches no bucket and is left out.
                        ItemCount = 14
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        For MyNum = 0 To ItemCount - 1
                            ' Field sizes run from 5 to 18 runners, 14 buckets.
                            XStr(MyNum) = (MyNum + 5).ToString
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton10.Checked = True Then
                        AccessX = False
                        ' RaceNo is converted to text, so race 7 arrives as "7" and matches
                        ' XValue(6).
                        SQLItem = "CStr(ItemsAnalizeKeep.RaceNo)"
                        ItemNo = 7
                        xTitle = "レース番号"
                        ' Twelve race-number buckets. A race number outside 1 to 12 matches no
                        ' bucket.
                        ItemCount = 12
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        For MyNum = 0 To ItemCount - 1
                            ' Race numbers run from 1 to 12.
                            XStr(MyNum) = (MyNum + 1).ToString
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton9.Checked = True Then
                        AccessX = False
                        ' KyoriGroup is compared without conversion, so the stored grouping text
                        ' decides which of the five distance buckets a row falls into.
                        SQLItem = "ItemsAnalizeKeep.KyoriGroup"
                        ItemNo = 8
                        xTitle = "距離区分"
                        ' Five distance buckets, open-ended at both ends as the labels below show.
                        ItemCount = 5
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' These labels are matched as text against KyoriGroup. The leading and
                        ' trailing blanks are part of the value.
                        XStr(0) = "    -1399" : XStr(1) = "1400-1599" : XStr(2) = "1600-1799" : XStr(3) = "1800-2299" : XStr(4) = "2300-    "
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton16.Checked = True Then
                        AccessX = False
                        ' CondGrcd is converted to text so it can compare with the code strings
                        ' "1" to "4" rather than with the display labels.
                        SQLItem = "CStr(ItemsAnalizeKeep.CondGrcd)"
                        ItemNo = 10
                        xTitle = "馬場状態"
                        ' Here XStr holds the display label and XValue holds the stored code, 1 to
                        ' 4. Rows are matched on the code, but StatisticBase2 stores the label.
                        ItemCount = 4 : ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' XStr supplies the text written to StatisticBase2. The stored table
                        ' therefore shows 良 to 不良 rather than the codes the rows were matched on.
                        XStr(0) = "良" : XStr(1) = "稍重" : XStr(2) = "重" : XStr(3) = "不良"
                        ' Ground-condition codes 1 to 4 pair with the labels above by index.
                        XValue(0) = "1" : XValue(1) = "2" : XValue(2) = "3" : XValue(3) = "4"
                    ElseIf RadioButton15.Checked = True Then
                        AccessX = False
                        ' GrcdGroup is converted to text and matched on the codes "1" and "2"
                        ' only.
                        SQLItem = "CStr(ItemsAnalizeKeep.GrcdGroup)"
                        ItemNo = 11
                        ReDim XStr(ItemCount)
                        xTitle = "馬場状態"

                        ItemCount = 2 : ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' Two display labels, one per ground group. XValue below holds the codes
                        ' the rows are actually compared with.
                        XStr(0) = "良" : XStr(1) = "良以外"
                        ' Code 1 is the first ground group and code 2 covers all the others.
                        XValue(0) = "1" : XValue(1) = "2"
                    ElseIf RadioButton14.Checked = True Then
                        AccessX = False
                        ' CondWeather is converted to text so it compares with the code strings
                        ' "1" to "6".
                        SQLItem = "CStr(ItemsAnalizeKeep.CondWeather)"
                        ItemNo = 12
                        xTitle = "天候"
                        ' Example: a row whose CondWeather is 3 matches XValue(2) and is written
                        ' to StatisticBase2 under the label 雨.
                        ItemCount = 6 : ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "晴" : XStr(1) = "雲" : XStr(2) = "雨" : XStr(3) = "小雨" : XStr(4) = "雪" : XStr(5) = "小雪"
                        ' Weather codes 1 to 6 pair with the labels above by index.
                        XValue(0) = "1" : XValue(1) = "2" : XValue(2) = "3" : XValue(3) = "4" : XValue(4) = "5" : XValue(5) = "6"
                    ElseIf RadioButton13.Checked = True Then
                        AccessX = False
                        ' WeatherGroup is converted to text and matched on the two group codes "1"
                        ' and "2".
                        SQLItem = "CStr(ItemsAnalizeKeep.WeatherGroup)"
                        ItemNo = 13
                        xTitle = "天候"
                        ItemCount = 2 : ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' Two display labels pair by index with the codes below, so code 1 is
                        ' stored as 晴・雲.
                        XStr(0) = "晴・雲" : XStr(1) = "晴・雲以外"
                        ' Code 1 is the first weather group and code 2 covers all the others.
                        XValue(0) = "1" : XValue(1) = "2"
                    ElseIf RadioButton28.Checked = True Then
                        AccessX = False
                        ' HNO is converted to text so horse number 9 arrives as "9" and compares
                        ' with the labels built in the loop.
                        SQLItem = "CStr(ItemsAnalizeKeep.HNO)"
                        ItemNo = 14
                        xTitle = "馬番"
                        ' Eighteen horse-number buckets. Horse number 18 lands in XValue(17), and
                        ' any higher number is left out.
                        ItemCount = 18
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        For MyNum = 0 To ItemCount - 1
                            ' Horse numbers run from 1 to 18.
                            XStr(MyNum) = (MyNum + 1).ToString
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton27.Checked = True Then
                        AccessX = False
                        ' MF is selected without CStr on the axis, unlike the MF filter further
                        ' down, which wraps it in Cstr.
                        SQLItem = "ItemsAnalizeKeep.MF"
                        ItemNo = 15
                        xTitle = "性別"
                        ' Example: a row whose MF compares equal to "3" matches XValue(2) and is
                        ' written to StatisticBase2 under せん馬.
                        ItemCount = 3 : ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "牡馬" : XStr(1) = "牝馬" : XStr(2) = "せん馬"
                        For MyNum = 0 To ItemCount - 1
                            ' Sex is matched on the codes 1 to 3, while XStr keeps the display
                            ' labels for the stored table.
                            XValue(MyNum) = CStr(MyNum + 1)
                        Next
                    ElseIf RadioButton26.Checked = True Then
                        AccessX = False
                        ' HAGE is converted to text so an age of 5 arrives as "5".
                        SQLItem = "CStr(ItemsAnalizeKeep.HAGE)"
                        ItemNo = 16
                        xTitle = "馬齢"
                        ' Example: MyNum 0 gives "2" and MyNum 11 gives "13". Ages above 13 or
                        ' below 2 fall outside every bucket.
                        ItemCount = 12
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        For MyNum = 0 To ItemCount - 1
                            ' Horse ages run from 2 to 13, 12 buckets.
                            XStr(MyNum) = (MyNum + 2).ToString
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton25.Checked = True Then
                        AccessX = False
                        ' AblGroup is compared as stored text against the nine range labels below.
                        SQLItem = "ItemsAnalizeKeep.AblGroup"
                        ItemNo = 17
                        xTitle = "能力タイム"
                        ' Nine ability-time buckets. Their labels run from the open-ended lowest
                        ' range to the open-ended highest.
                        ItemCount = 9
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' These group labels must equal the stored AblGroup text exactly. The same
                        ' list is used for L3FAblGroup below.
                        XStr(0) = "-0.899" : XStr(1) = "0.900-0.939" : XStr(2) = "0.940-0.969" : XStr(3) = "0.970-0.989"
                        XStr(4) = "0.990-1.009" : XStr(5) = "1.010-1.029" : XStr(6) = "1.030-1.059" : XStr(7) = "1.060-1.099"
                        XStr(8) = "1.100-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton24.Checked = True Then
                        AccessX = False
                        ' L3FAblGroup uses the same nine labels as AblGroup. Only the column
                        ' differs, so both axes need their stored groupings in that same text
                        ' form.
                        SQLItem = "ItemsAnalizeKeep.L3FAblGroup"
                        ItemNo = 18
                        xTitle = "ラスト３F能力"
                        ItemCount = 9
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "-0.899" : XStr(1) = "0.900-0.939" : XStr(2) = "0.940-0.969" : XStr(3) = "0.970-0.989"
                        XStr(4) = "0.990-1.009" : XStr(5) = "1.010-1.029" : XStr(6) = "1.030-1.059" : XStr(7) = "1.060-1.099"
                        XStr(8) = "1.100-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton23.Checked = True Then
                        AccessX = False
                        ' OddsGroup is compared as stored text, so the right-aligned padding
                        ' inside each label must match the column.
                        SQLItem = "ItemsAnalizeKeep.OddsGroup"
                        ItemNo = 19
                        xTitle = "単勝オッズ"
                        ' Ten odds buckets, the last open-ended. A row whose OddsGroup text
                        ' differs from all ten is not counted.
                        ItemCount = 10
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' These labels are compared with OddsGroup text, and the padding spaces
                        ' count.
                        XStr(0) = "  0.0-  1.4" : XStr(1) = "  2.0-  3.9" : XStr(2) = "  4.0-  6.9" : XStr(3) = "  7.0-  9.9" : XStr(4) = " 10.0- 14.9"
                        XStr(5) = " 15.0- 29.9" : XStr(6) = " 30.0- 59.9" : XStr(7) = " 60.0- 99.9" : XStr(8) = "100.0-199.9" : XStr(9) = "200.0-     "
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton22.Checked = True Then
                        AccessX = False
                        ' DataNumGroup is compared as stored text against the six labels below.
                        SQLItem = "ItemsAnalizeKeep.DataNumGroup"
                        ItemNo = 20
                        xTitle = "データ数"
                        ItemCount = 6
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' "0" and "1" are single values and the rest are ranges, all matched as
                        ' text. The stored value must read exactly "2-4", "5-9" and so on.
                        XStr(0) = "0" : XStr(1) = "1" : XStr(2) = "2-4" : XStr(3) = "5-9" : XStr(4) = "10-19" : XStr(5) = "20-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next

                    ElseIf RadioButton21.Checked = True Then
                        AccessX = False
                        ' ExpRank1 is compared as stored text against six range labels.
                        SQLItem = "ItemsAnalizeKeep.ExpRank1"
                        ItemNo = 21
                        xTitle = "推定期待値"
                        ItemCount = 6
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "0.00-0.24" : XStr(1) = "0.25-0.49" : XStr(2) = "0.50-0.99" : XStr(3) = "1.00-1.99"
                        XStr(4) = "2.00-4.99" : XStr(5) = "5.00-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton20.Checked = True Then
                        AccessX = False
                        ' ExpRank2 shares its axis title with ExpRank1. The two axes differ only
                        ' in the column and in having eleven narrower buckets.
                        SQLItem = "ItemsAnalizeKeep.ExpRank2"
                        ItemNo = 22
                        xTitle = "推定期待値"
                        ItemCount = 11
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        ' The eleven ExpRank2 labels are listed here in ascending order. That
                        ' index order is the order of the bars and of the stored rows.
                        XStr(0) = "0.00-0.09" : XStr(1) = "0.10-0.24" : XStr(2) = "0.25-0.39" : XStr(3) = "0.40-0.54"
                        XStr(4) = "0.55-0.74" : XStr(5) = "0.75-0.99" : XStr(6) = "1.00-1.29" : XStr(7) = "1.30-1.69"
                        XStr(8) = "1.70-2.39" : XStr(9) = "2.40-3.99" : XStr(10) = "4.00-"

                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton19.Checked = True Then
                        AccessX = False
                        ' ProbRank1 is compared as stored text against six labels. The text of
                        ' each label must match the column exactly.
                        SQLItem = "ItemsAnalizeKeep.ProbRank1"
                        ItemNo = 23
                        xTitle = "推定勝率"
                        ItemCount = 6
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "0.00-0.09" : XStr(1) = "01.0-02.9" : XStr(2) = "03.0-05.9" : XStr(3) = "06.0-09.9"
                        XStr(4) = "10.0-19.9" : XStr(5) = "20.0-99.9"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton18.Checked = True Then
                        AccessX = False
                        ' ProbRank2 shares its title with ProbRank1 but uses thirteen buckets,
                        ' matched as text.
                        SQLItem = "ItemsAnalizeKeep.ProbRank2"
                        ItemNo = 24
                        xTitle = "推定勝率"
                        ItemCount = 13
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "00.0-00.1" : XStr(1) = "00.2-00.4" : XStr(2) = "00.5-00.9" : XStr(3) = "01.0-01.9"
                        XStr(4) = "02.0-02.9" : XStr(5) = "03.0-04.9" : XStr(6) = "05.0-07.9" : XStr(7) = "08.0-09.9"
                        XStr(8) = "10.0-11.9" : XStr(9) = "12.0-14.9" : XStr(10) = "15.0-19.9" : XStr(11) = "20.0-29.9"
                        XStr(12) = "30.0-99.9"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton17.Checked = True Then
                        AccessX = False
                        ' IndexGroup has nine buckets of width twenty, with "200-" open at the
                        ' top.
                        SQLItem = "ItemsAnalizeKeep.IndexGroup"
                        ItemNo = 25
                        xTitle = "回収指数・複"
                        ItemCount = 9
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "000-059" : XStr(1) = "060-079" : XStr(2) = "080-099" : XStr(3) = "100-119"
                        XStr(4) = "120-139" : XStr(5) = "140-159" : XStr(6) = "160-179" : XStr(7) = "180-199"
                        XStr(8) = "200-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)

                        Next
                    ElseIf RadioButton33.Checked = True Then
                        AccessX = False
                        ' IndexGroup2 keeps the first five ranges of IndexGroup and closes with
                        ' "140-", giving six buckets.
                        SQLItem = "ItemsAnalizeKeep.IndexGroup2"
                        ItemNo = 26
                        xTitle = "回収指数・複"
                        ItemCount = 6
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "000-059" : XStr(1) = "060-079" : XStr(2) = "080-099" : XStr(3) = "100-119"
                        XStr(4) = "120-139" : XStr(5) = "140-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton32.Checked = True Then
                        AccessX = False
                        ' IndexGroup3 has six buckets. Its fifth range spans "120-159", and "160-"
                        ' is open at the top.
                        SQLItem = "ItemsAnalizeKeep.IndexGroup3"
                        ItemNo = 27
                        xTitle = "回収指数・複"
                        ItemCount = 6
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "000-059" : XStr(1) = "060-079" : XStr(2) = "080-099" : XStr(3) = "100-119"
                        XStr(4) = "120-159" : XStr(5) = "160-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton31.Checked = True Then
                        AccessX = False
                        ' IndexGroupWin uses the same nine labels as IndexGroup, but on the
                        ' win-side column and under a different axis title.
                        SQLItem = "ItemsAnalizeKeep.IndexGroupWin"
                        ItemNo = 28
                        xTitle = "回収指数・単"
                        ItemCount = 9
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "000-059" : XStr(1) = "060-079" : XStr(2) = "080-099" : XStr(3) = "100-119"
                        XStr(4) = "120-139" : XStr(5) = "140-159" : XStr(6) = "160-179" : XStr(7) = "180-199"
                        XStr(8) = "200-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton30.Checked = True Then
                        AccessX = False
                        ' IndexGroupWin2 uses the same six labels as IndexGroup2, on the win-side
                        ' column.
                        SQLItem = "ItemsAnalizeKeep.IndexGroupWin2"
                        ItemNo = 29
                        xTitle = "回収指数・単"
                        ItemCount = 6
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "000-059" : XStr(1) = "060-079" : XStr(2) = "080-099" : XStr(3) = "100-119"
                        XStr(4) = "120-139" : XStr(5) = "140-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next
                    ElseIf RadioButton29.Checked = True Then
                        AccessX = False
                        ' IndexGroupWin3 uses the same six labels as IndexGroup3, on the win-side
                        ' column.
                        SQLItem = "ItemsAnalizeKeep.IndexGroupWin3"
                        ItemNo = 30
                        xTitle = "回収指数・単"
                        ItemCount = 6
                        ReDim XStr(ItemCount) : ReDim XValue(ItemCount)
                        XStr(0) = "000-059" : XStr(1) = "060-079" : XStr(2) = "080-099" : XStr(3) = "100-119"
                        XStr(4) = "120-159" : XStr(5) = "160-"
                        For MyNum = 0 To ItemCount - 1
                            XValue(MyNum) = XStr(MyNum)
                        Next

                    Else
                        ' This Else is reached only when no horizontal-axis button matched.
                        ' AccessX is then still True from the reset above, so this inner test
                        ' always passes here.
                        If AccessX = True Then
                            ' Unlike the vertical-axis exit, this one sets "Ready!" itself before
                            ' leaving. Finally then runs as well.
                            MsgBox("横軸の項目が選択されていません！")
                            Button1.Enabled = True
                            Button2.Enabled = True
                            Button3.Enabled = True
                            MyExplainText.Text = "Ready!"
                            Exit Sub
                        End If
                    End If

                    '項目の選択状態をチェック
                    Dim Joukensu As Integer = 0        '抽出条件数
                    ' AnalizeItem holds each filter's column expression and AnalizeItemValue the
                    ' text that column must equal. Slot n of both arrays is always filled
                    ' together.
                    Dim AnalizeItem() As String, AnalizeItemValue() As String
                    ' Slots 1 to 3 hold the filters, and index 0 is never used. Unused value slots
                    ' stay Nothing, but only the first Joukensu slots are ever compared.
                    ReDim AnalizeItem(3) : ReDim AnalizeItemValue(3)
                    ' Slots 1 to 3 are cleared to empty strings. The query cases read only the
                    ' first Joukensu slots, so a cleared slot never reaches the SQL.
                    For MyNum = 1 To 3
                        AnalizeItem(MyNum) = ""
                    Next
                    ' A readable summary of the active filters is appended here, one item per
                    ' filter, each followed by a space.
                    JoukenStr = "抽出条件："
                    ' "-" means no filter. Filters fill slots 1 to 3 in the order of these checks,
                    ' not in the order the user picked them. A fourth active filter stops the run
                    ' with a message before any query runs.
                    If ComboBox1.Text <> "-" Then        '年

                        AccessX = False
                        ' Example: with the year and distance boxes both set, year takes slot 1
                        ' here and distance takes slot 2 further down. This holds whichever one
                        ' the user picked first.
                        Joukensu = Joukensu + 1
                        ' The count is checked before the slot is written, so a fourth filter
                        ' never indexes past AnalizeItem(3). JoukenStr is left holding only the
                        ' filters counted so far.
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' Cstr makes the year filter compare as text. The box must show the exact
                        ' string that CStr produces for the stored year.
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.Year)"
                        ' Any box text other than exactly "-" counts as an active filter, an empty
                        ' box included. Its text is used as the required value without change.
                        AnalizeItemValue(Joukensu) = ComboBox1.Text
                        ' The year suffix goes only into the readable summary. AnalizeItemValue
                        ' keeps the bare combo text used for matching.
                        JoukenStr = JoukenStr & ComboBox1.Text & "年" & Space(1)
                    End If
                    If ComboBox2.Text <> "-" Then        '月

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.Month)"
                        AnalizeItemValue(Joukensu) = ComboBox2.Text
                        JoukenStr = JoukenStr & ComboBox2.Text & "月" & Space(1)
                    End If
                    If ComboBox4.Text <> "-" Then        'Ｒ

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The venue filter uses TRNAJ as stored text, the same column the venue
                        ' axis groups on.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.TRNAJ"
                        ' The combo text must equal a stored TRNAJ value exactly for a row to
                        ' pass. The "競馬場" suffix is added only to the summary.
                        AnalizeItemValue(Joukensu) = ComboBox4.Text
                        JoukenStr = JoukenStr & ComboBox4.Text & "競馬場" & Space(1)
                    End If
                    If ComboBox8.Text <> "-" Then        'クラス

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The grade filter compares GRADEJ text directly. The combo entries must
                        ' match stored values such as GⅠ exactly.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.GRADEJ"
                        AnalizeItemValue(Joukensu) = ComboBox8.Text
                        JoukenStr = JoukenStr & ComboBox8.Text & "競走" & Space(1)
                    End If
                    If ComboBox3.Text <> "-" Then       '種別・齢

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The class filter compares SHUBETUJ text as it stands, and adds nothing
                        ' to the summary beyond the text itself.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.SHUBETUJ"
                        AnalizeItemValue(Joukensu) = ComboBox3.Text
                        JoukenStr = JoukenStr & ComboBox3.Text & Space(1)
                    End If
                    If ComboBox7.Text <> "-" Then       ' 頭数

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' Field size is converted to text, so the box must hold an unpadded number
                        ' such as "12".
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.TOUSUU)"
                        AnalizeItemValue(Joukensu) = ComboBox7.Text
                        JoukenStr = JoukenStr & ComboBox7.Text & "頭立て" & Space(1)
                    End If
                    If ComboBox6.Text <> "-" Then        'レース番号

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The race-number filter compares the CStr form of RaceNo with the box
                        ' text.
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.RaceNo)"
                        AnalizeItemValue(Joukensu) = ComboBox6.Text
                        JoukenStr = JoukenStr & ComboBox6.Text & "R" & Space(1)
                    End If
                    If ComboBox5.Text <> "-" Then        '距離

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The distance filter compares KyoriGroup text. The combo text must carry
                        ' the same padding as the stored group labels.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.KyoriGroup"
                        AnalizeItemValue(Joukensu) = ComboBox5.Text
                        ' The "m" suffix appears only in the summary, not in the value compared
                        ' with the rows.
                        JoukenStr = JoukenStr & ComboBox5.Text & "m" & Space(1)
                    End If
                    If ComboBox12.Text <> "-" Then        '馬場状態

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' Ground condition is matched on its code. The display text in the box is
                        ' converted first and then compared as text.
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.CondGrcd)"
                        ' The combo text is first converted to the stored code by the
                        ' DataCorrectClass helper. It is then compared as text with the CStr'd
                        ' column in the query.
                        AnalizeItemValue(Joukensu) = CStr(DataCorrectClass.GRCDRevsM(ComboBox12.Text))
                        ' The summary keeps the box's display text, not the converted code the
                        ' rows are matched on.
                        JoukenStr = JoukenStr & ComboBox12.Text & "馬場" & Space(1)
                    End If
                    If ComboBox11.Text <> "-" Then        '馬場状態・

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.GrcdGroup)"
                        ' The ground-group box is converted through a second DataCorrectClass
                        ' helper before being compared as text with GrcdGroup.
                        AnalizeItemValue(Joukensu) = CStr(DataCorrectClass.GRCDRevs2M(ComboBox11.Text))
                        JoukenStr = JoukenStr & ComboBox11.Text & Space(1)

                    End If
                    If ComboBox10.Text <> "-" Then        '天候

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' Weather is filtered on the CStr form of CondWeather, compared with the
                        ' code that the helper gives for the box text.
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.CondWeather)"
                        ' Only the converted code is stored for matching. The summary below uses
                        ' the original box text.
                        AnalizeItemValue(Joukensu) = CStr(DataCorrectClass.WeatherChangeRevsM(ComboBox10.Text))
                        JoukenStr = JoukenStr & ComboBox10.Text & Space(1)
                    End If
                    If ComboBox9.Text <> "-" Then        '天候・

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.WeatherGroup)"
                        AnalizeItemValue(Joukensu) = CStr(DataCorrectClass.WeatherChangeRevs2M(ComboBox9.Text))
                        JoukenStr = JoukenStr & ComboBox9.Text & Space(1)

                    End If
                    If ComboBox14.Text <> "-" Then        '馬番　正逆

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' Horse number is converted to text, so the box must hold an unpadded
                        ' number such as "3".
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.HNO)"
                        ' The summary puts the "馬番" prefix before the number, unlike most filters,
                        ' which append a suffix.
                        AnalizeItemValue(Joukensu) = ComboBox14.Text
                        JoukenStr = JoukenStr & "馬番" & ComboBox14.Text & Space(1)

                    End If
                    If ComboBox13.Text <> "-" Then        '性別　正逆

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The MF filter wraps the column in Cstr, while the MF axis above uses the
                        ' column as it stands.
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.MF)"
                        ' The sex label in the box is turned into its code by MFResvM, then into
                        ' text for the comparison.
                        AnalizeItemValue(Joukensu) = CStr(DataCorrectClass.MFResvM(ComboBox13.Text))
                        JoukenStr = JoukenStr & ComboBox13.Text & Space(1)

                    End If
                    If ComboBox15.Text <> "-" Then        '馬齢　

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' Age is converted to text, so the box must hold an unpadded number.
                        AnalizeItem(Joukensu) = "Cstr(ItemsAnalizeKeep.HAGE)"
                        ' The "才" suffix is for the summary only.
                        AnalizeItemValue(Joukensu) = ComboBox15.Text
                        JoukenStr = JoukenStr & ComboBox15.Text & "才" & Space(1)

                    End If
                    If ComboBox30.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The ability-time filter compares AblGroup text, so the box must use the
                        ' same labels as the AblGroup axis.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.AblGroup"
                        AnalizeItemValue(Joukensu) = ComboBox30.Text
                        ' From here on, most filters write their own name and "=" before the value
                        ' in the summary, rather than a suffix.
                        JoukenStr = JoukenStr & "能力タイム" & "=" & ComboBox30.Text & Space(1)

                    End If

                    If ComboBox29.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The last-3F filter compares L3FAblGroup text against the box text.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.L3FAblGroup"
                        AnalizeItemValue(Joukensu) = ComboBox29.Text
                        JoukenStr = JoukenStr & "ラスト３F能力" & "=" & ComboBox29.Text & Space(1)

                    End If

                    If ComboBox28.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The odds filter compares OddsGroup text, padding included.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.OddsGroup"
                        AnalizeItemValue(Joukensu) = ComboBox28.Text
                        JoukenStr = JoukenStr & "単勝オッズ=" & ComboBox28.Text & Space(1)

                    End If

                    If ComboBox27.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The data-count filter compares DataNumGroup text.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.DataNumGroup"
                        AnalizeItemValue(Joukensu) = ComboBox27.Text
                        ' The summary uses a longer label here than the axis title for the same
                        ' column.
                        JoukenStr = JoukenStr & "過去のデータ数=" & ComboBox27.Text & Space(1)

                    End If
                    If ComboBox16.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' This column name is Japanese and is selected as it stands.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.馬券ランク"
                        ' The rank filter compares the box text directly with the Japanese-named
                        ' rank column. No axis button in this routine groups on that column.
                        AnalizeItemValue(Joukensu) = ComboBox16.Text
                        ' Like the other filters, the rank filter appends a trailing space, so
                        ' JoukenStr always ends with one when any filter is active.
                        JoukenStr = JoukenStr & "馬券ランク" & "=" & ComboBox16.Text & Space(1)

                    End If
                    If ComboBox26.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.ExpRank1"
                        ' ExpRank1 and ExpRank2 write the same 推定期待値 prefix into JoukenStr. The
                        ' summary alone does not show which grouping was used.
                        AnalizeItemValue(Joukensu) = ComboBox26.Text
                        ' The value appended to the summary is the raw range label from the box.
                        JoukenStr = JoukenStr & "推定期待値" & "=" & ComboBox26.Text & Space(1)

                    End If
                    If ComboBox25.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.ExpRank2"
                        AnalizeItemValue(Joukensu) = ComboBox25.Text
                        ' Same summary prefix as the ExpRank1 filter above. Only the matched
                        ' column differs.
                        JoukenStr = JoukenStr & "推定期待値" & "=" & ComboBox25.Text & Space(1)

                    End If

                    If ComboBox24.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' ProbRank1 and ProbRank2 also share one summary prefix.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.ProbRank1"
                        AnalizeItemValue(Joukensu) = ComboBox24.Text
                        JoukenStr = JoukenStr & "推定勝率" & "=" & ComboBox24.Text & Space(1)

                    End If

                    If ComboBox23.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' ProbRank2 is compared as stored text, so the box must hold one of its
                        ' thirteen labels exactly.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.ProbRank2"
                        AnalizeItemValue(Joukensu) = ComboBox23.Text
                        JoukenStr = JoukenStr & "推定勝率" & "=" & ComboBox23.Text & Space(1)

                    End If

                    If ComboBox22.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The three place-index filters all write 回収指数・複 to the summary. They
                        ' differ only in the grouping column.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.IndexGroup"
                        AnalizeItemValue(Joukensu) = ComboBox22.Text
                        JoukenStr = JoukenStr & "回収指数・複" & "=" & ComboBox22.Text & Space(1)

                    End If

                    If ComboBox21.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' IndexGroup2 filter, compared as stored text.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.IndexGroup2"
                        AnalizeItemValue(Joukensu) = ComboBox21.Text
                        JoukenStr = JoukenStr & "回収指数・複" & "=" & ComboBox21.Text & Space(1)

                    End If

                    If ComboBox20.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' IndexGroup3 filter, compared as stored text.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.IndexGroup3"
                        AnalizeItemValue(Joukensu) = ComboBox20.Text
                        JoukenStr = JoukenStr & "回収指数・複" & "=" & ComboBox20.Text & Space(1)

                    End If

                    If ComboBox19.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' The three win-index filters all write 回収指数・単 to the summary.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.IndexGroupWin"
                        AnalizeItemValue(Joukensu) = ComboBox19.Text
                        JoukenStr = JoukenStr & "回収指数・単" & "=" & ComboBox19.Text & Space(1)

                    End If

                    If ComboBox18.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' IndexGroupWin2 filter, compared as stored text.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.IndexGroupWin2"
                        AnalizeItemValue(Joukensu) = ComboBox18.Text
                        JoukenStr = JoukenStr & "回収指数・単" & "=" & ComboBox18.Text & Space(1)

                    End If

                    If ComboBox17.Text <> "-" Then

                        AccessX = False
                        Joukensu = Joukensu + 1
                        If Joukensu > 3 Then
                            MsgBox("分析条件は３項目以内に制限されています！")
                            Exit Sub
                        End If
                        ' IndexGroupWin3 filter, compared as stored text.
                        AnalizeItem(Joukensu) = "ItemsAnalizeKeep.IndexGroupWin3"
                        AnalizeItemValue(Joukensu) = ComboBox17.Text
                        JoukenStr = JoukenStr & "回収指数・単" & "=" & ComboBox17.Text & Space(1)

                    End If


                    ' One command variable serves the select and then every insert. It is rebound
                    ' each time rather than reused with new text.
                    Dim DataCmd2 As OleDbCommand
                    ' MySQL is assigned in every ValueKind branch. ValueKind is always 1 to 4 by
                    ' this point, so one of the two branches always runs.
                    Dim MySQL As String

                    ' The Jet 4.0 OLE DB provider runs only in a 32-bit process. The database file
                    ' is expected directly under MyPath.
                    DataCon = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTInspection.MDB")

                    ' Six accumulators are used: the G arrays for turf and the D arrays for dirt.
                    ' They are sized like XStr and zeroed before the read loop.
                    ReDim MainDNumG(ItemCount)
                    ' The arrays are sized like XStr, which leaves a slot at index ItemCount that
                    ' the loops never touch.
                    ReDim MainHitG(ItemCount)
                    ReDim MainIncomeG(ItemCount)
                    ReDim MainDNumD(ItemCount)
                    ReDim MainHitD(ItemCount)
                    ReDim MainIncomeD(ItemCount)

                    ' Any bucket with no matching rows keeps its zero and is still written to
                    ' StatisticBase2 as a zero row.
                    For MyNum = 0 To ItemCount - 1
                        MainDNumG(MyNum) = 0
                        MainHitG(MyNum) = 0
                        MainIncomeG(MyNum) = 0
                        MainDNumD(MyNum) = 0
                        MainHitD(MyNum) = 0
                        MainIncomeD(MyNum) = 0
                    Next
                    ' Filtering is not done in SQL. Each case only adds the filter columns to the
                    ' SELECT, and the loop below compares them with AnalizeItemValue. The case
                    ' number must equal the number of filled filter slots.
                    Select Case Joukensu
                        ' With no filters the SELECT returns only DGJ, SelectedItem, Hit and
                        ' Income, and every row passing the ACD test is tested against the
                        ' buckets.
                        Case 0
                            ' The four ValueKind values fold into two queries. Within this
                            ' routine, 1 and 3 read the same columns, and so do 2 and 4.
                            Select Case ValueKind
                                ' The win-side columns are renamed Hit and Income, so the read
                                ' loop reads the same names for either kind.
                                Case 1, 3
                                    ' The square brackets around HitIncomeKeep are only identifier
                                    ' quoting in Jet SQL. The bracketed and plain forms used
                                    ' across the cases name the same table.
                                    MySQL = "SELECT ItemsAnalizeKeep.DGJ, " & SQLItem & " As SelectedItem, "
                                    MySQL = MySQL & " [HitIncomeKeep].HitWin AS Hit, [HitIncomeKeep].IncomeWin AS Income"
                                    ' The inner join matches rows on both BLN and RACE. A pair
                                    ' present in only one of the tables produces no row and so no
                                    ' count.
                                    MySQL = MySQL & " FROM HitIncomeKeep INNER JOIN ItemsAnalizeKeep ON (HitIncomeKeep.BLN = ItemsAnalizeKeep.BLN) "
                                    MySQL = MySQL & " AND (HitIncomeKeep.RACE = ItemsAnalizeKeep.RACE)"
                                    ' Rows with ACD 1, 2 or 3 are never read into any total. This
                                    ' WHERE clause is repeated in all eight queries and must stay
                                    ' the same in each.
                                    MySQL = MySQL & " WHERE (((ItemsAnalizeKeep.ACD)=0 Or (ItemsAnalizeKeep.ACD)>=4));"
                                ' The place-side columns get the same Hit and Income aliases, so
                                ' the counting loop needs no change between the two kinds.
                                Case 2, 4
                                    MySQL = "SELECT ItemsAnalizeKeep.DGJ, " & SQLItem & " As SelectedItem, "
                                    ' HitPlace and IncomePlace replace HitWin and IncomeWin. The
                                    ' FROM and WHERE parts are the same as the win query.
                                    MySQL = MySQL & " [HitIncomeKeep].HitPlace AS Hit, "
                                    MySQL = MySQL & " [HitIncomeKeep].IncomePlace AS Income"
                                    MySQL = MySQL & " FROM HitIncomeKeep INNER JOIN ItemsAnalizeKeep ON (HitIncomeKeep.BLN = ItemsAnalizeKeep.BLN) "
                                    MySQL = MySQL & " AND (HitIncomeKeep.RACE = ItemsAnalizeKeep.RACE)"
                                    MySQL = MySQL & " WHERE (((ItemsAnalizeKeep.ACD)=0 Or (ItemsAnalizeKeep.ACD)>=4));"
                            End Select
                            ' CreateCommand binds the command to DataCon. The later inserts build
                            ' new commands on the same connection instead of reusing this one.
                            DataCmd2 = DataCon.CreateCommand()
                            ' The SQL has no parameters. Every filter value is compared in the
                            ' loop, not in the query text.
                            DataCmd2.CommandText = MySQL
                            ' The connection is opened only for the read and closed right after.
                            ' The same connection object is then reopened for each insert.
                            DataCon.Open()
                            ' The reader is forward-only, so each row is seen once and counted
                            ' into the buckets it matches as it passes.
                            MyReader = DataCmd2.ExecuteReader()

                            'Kyoriのカウント
                            While MyReader.Read()
                                ' Every row is compared with every bucket, so the work grows as
                                ' rows times ItemCount. The loop does not stop at the first match,
                                ' but with distinct XValue entries a row still adds to at most one
                                ' bucket.
                                For MyNum = 0 To ItemCount - 1
                                    ' Each row is tested against every bucket, matching on text. A
                                    ' row whose SelectedItem equals no XValue entry is left out of
                                    ' all totals, so bucket values must match the stored column
                                    ' text exactly, including padding.
                                    If XValue(MyNum) = MyReader("SelectedItem") Then
                                        ' The status text is redrawn on every matched row, because
                                        ' the loop runs on the UI thread and nothing else would
                                        ' repaint the label.
                                        MyExplainText.Text = "Reading Statistic Data : " & MainDNumG(MyNum).ToString.PadLeft(5, " "c) & " - " & MainDNumD(MyNum).ToString.PadLeft(5, " "c)
                                        ' Refresh repaints the label at once. Because it runs for
                                        ' every matched row, the display cost grows with the
                                        ' number of matches.
                                        MyExplainText.Refresh()
                                        ' Only the first character of DGJ sorts a row: "芝" goes to
                                        ' the G (turf) totals and "ダ" to the D (dirt) totals. A
                                        ' matched row starting with any other character adds to
                                        ' neither.
                                        If Mid(MyReader("DGJ"), 1, 1) = "芝" Then
                                            ' Example: three matched 芝 rows with Hit 1, 0, 1 and
                                            ' Income 350, 0, 120 leave this bucket at DNum 3, Hit
                                            ' 2 and Income 470.
                                            MainDNumG(MyNum) = MainDNumG(MyNum) + 1
                                            ' Each matched row adds 1 to the race count and its
                                            ' own Hit and Income values to the totals.
                                            MainHitG(MyNum) = MainHitG(MyNum) + MyReader("Hit")
                                            ' Hit and Income are added as the reader returns them,
                                            ' so their column types decide the arithmetic.
                                            MainIncomeG(MyNum) = MainIncomeG(MyNum) + MyReader("Income")
                                        ElseIf Mid(MyReader("DGJ"), 1, 1) = "ダ" Then
                                            ' The dirt totals follow the same rule in separate
                                            ' arrays. A bucket can have turf rows, dirt rows, both
                                            ' or neither.
                                            MainDNumD(MyNum) = MainDNumD(MyNum) + 1
                                            MainHitD(MyNum) = MainHitD(MyNum) + MyReader("Hit")
                                            MainIncomeD(MyNum) = MainIncomeD(MyNum) + MyReader("Income")
                                        End If
                                    End If
                                Next
                            End While
                            ' The reader is closed before its connection.
                            MyReader.Close()
                            ' The connection is closed once the read ends. It is reopened for each
                            ' insert, so no connection stays open between phases.
                            DataCon.Close()
                            '終了
                        Case 1
                            ' With one filter the query adds one column, aliased AnalizeItem1. The
                            ' hit and payout columns are chosen by ValueKind exactly as in the
                            ' unfiltered case.
                            Select Case ValueKind
                                Case 1, 3
                                    ' AnalizeItem(1) is spliced into the select list as a column
                                    ' expression. Its alias lets the loop read it by a fixed name
                                    ' whichever filter fills slot 1.
                                    MySQL = "SELECT ItemsAnalizeKeep.DGJ, " & SQLItem & " As SelectedItem, " & AnalizeItem(1) & " As AnalizeItem1, "
                                    MySQL = MySQL & " HitIncomeKeep.HitWin AS Hit, HitIncomeKeep.IncomeWin AS Income"
                                    MySQL = MySQL & " FROM HitIncomeKeep INNER JOIN ItemsAnalizeKeep ON (HitIncomeKeep.BLN = ItemsAnalizeKeep.BLN) "
                                    MySQL = MySQL & " AND (HitIncomeKeep.RACE = ItemsAnalizeKeep.RACE)"
                                    MySQL = MySQL & " WHERE (((ItemsAnalizeKeep.ACD)=0 Or (ItemsAnalizeKeep.ACD)>=4));"
                                Case 2, 4
                                    ' The place-side query carries the same extra filter column in
                                    ' the same position.
                                    MySQL = "SELECT ItemsAnalizeKeep.DGJ, " & SQLItem & " As SelectedItem, " & AnalizeItem(1) & " As AnalizeItem1, "
                                    MySQL = MySQL & " [HitIncomeKeep].HitPlace AS Hit, "
                                    MySQL = MySQL & " [HitIncomeKeep].IncomePlace AS Income"
                                    MySQL = MySQL & " FROM HitIncomeKeep INNER JOIN ItemsAnalizeKeep ON (HitIncomeKeep.BLN = ItemsAnalizeKeep.BLN) "
                                    MySQL = MySQL & " AND (HitIncomeKeep.RACE = ItemsAnalizeKeep.RACE)"
                                    MySQL = MySQL & " WHERE (((ItemsAnalizeKeep.ACD)=0 Or (ItemsAnalizeKeep.ACD)>=4));"
                            End Select
                            ' Each case builds and runs its own command and reader. Only the case
                            ' matching Joukensu runs.
                            DataCmd2 = DataCon.CreateCommand()
                            DataCmd2.CommandText = MySQL
                            ' The connection is opened here for this case's read and closed again
                            ' once the read ends.
                            DataCon.Open()
                            ' MyReader is reassigned here, so Finally closes whichever reader this
                            ' case opened.
                            MyReader = DataCmd2.ExecuteReader()

                            'Kyoriのカウント
                            While MyReader.Read()
                                ' A row is counted only where its SelectedItem matches a bucket
                                ' and its first filter column equals the stored value. Both
                                ' comparisons are on text.
                                For MyNum = 0 To ItemCount - 1
                                    ' VB's And does not short-circuit, so every column comparison
                                    ' is evaluated for each bucket, even after an earlier one
                                    ' fails.
                                    If XValue(MyNum) = MyReader("SelectedItem") And _
                                    AnalizeItemValue(1) = MyReader("AnalizeItem1") Then
                                        ' The progress text works as in the unfiltered case and
                                        ' shows the counts only for the bucket just matched.
                                        MyExplainText.Text = "Reading Statistic Data : " & MainDNumG(MyNum).ToString.PadLeft(5, " "c) & " - " & MainDNumD(MyNum).ToString.PadLeft(5, " "c)
                                        MyExplainText.Refresh()
                                        If Mid(MyReader("DGJ"), 1, 1) = "芝" Then
                                            MainDNumG(MyNum) = MainDNumG(MyNum) + 1
                                            MainHitG(MyNum) = MainHitG(MyNum) + MyReader("Hit")
                                            MainIncomeG(MyNum) = MainIncomeG(MyNum) + MyReader("Income")
                                        ElseIf Mid(MyReader("DGJ"), 1, 1) = "ダ" Then
                                            MainDNumD(MyNum) = MainDNumD(MyNum) + 1
                                            MainHitD(MyNum) = MainHitD(MyNum) + MyReader("Hit")
                                            MainIncomeD(MyNum) = MainIncomeD(MyNum) + MyReader("Income")

                                        End If
                                    End If
                                Next
                            End While
                            ' The reader is closed before the connection, the same order as in the
                            ' other cases.
                            MyReader.Close()
                            DataCon.Close()
                            '終了
                        Case 2
                            ' With two filters, the query carries AnalizeItem1 and AnalizeItem2
                            ' along with DGJ, SelectedItem, Hit and Income.
                            Select Case ValueKind
                                Case 1, 3
                                    ' The first filter column is appended right after
                                    ' SelectedItem, with its alias.
                                    MySQL = "SELECT ItemsAnalizeKeep.DGJ, " & SQLItem & " As SelectedItem, " & AnalizeItem(1) & " As AnalizeItem1, "
                                    ' The second filter column follows with its own alias. The
                                    ' order of the aliases does not affect matching, because the
                                    ' loop reads columns by name.
                                    MySQL = MySQL & AnalizeItem(2) & " As AnalizeItem2, "
                                    MySQL = MySQL & " [HitIncomeKeep].HitWin AS Hit, [HitIncomeKeep].IncomeWin AS Income"
                                    MySQL = MySQL & " FROM HitIncomeKeep INNER JOIN ItemsAnalizeKeep ON (HitIncomeKeep.BLN = ItemsAnalizeKeep.BLN) "
                                    MySQL = MySQL & " AND (HitIncomeKeep.RACE = ItemsAnalizeKeep.RACE)"
                                    MySQL = MySQL & " WHERE (((ItemsAnalizeKeep.ACD)=0 Or (ItemsAnalizeKeep.ACD)>=4));"
                                Case 2, 4
                                    MySQL = "SELECT ItemsAnalizeKeep.DGJ, " & SQLItem & " As SelectedItem, " & AnalizeItem(1) & " As AnalizeItem1, "
                                    MySQL = MySQL & AnalizeItem(2) & " As AnalizeItem2, "
                                    MySQL = MySQL & " [HitIncomeKeep].HitPlace AS Hit, "
                                    MySQL = MySQL & " [HitIncomeKeep].IncomePlace AS Income"
                                    MySQL = MySQL & " FROM HitIncomeKeep INNER JOIN ItemsAnalizeKeep ON (HitIncomeKeep.BLN = ItemsAnalizeKeep.BLN) "
                                    MySQL = MySQL & " AND (HitIncomeKeep.RACE = ItemsAnalizeKeep.RACE)"
                                    MySQL = MySQL & " WHERE (((ItemsAnalizeKeep.ACD)=0 Or (ItemsAnalizeKeep.ACD)>=4));"
                            End Select
                            ' The command and reader are set up the same way as for one filter.
                            ' Only the SQL text differs.
                            DataCmd2 = DataCon.CreateCommand()
                            DataCmd2.CommandText = MySQL
                            DataCon.Open()
                            MyReader = DataCmd2.ExecuteReader()


                            'Kyoriのカウント
                            While MyReader.Read()
                                ' Each row is again compared with every bucket, now against three
                                ' values per bucket.
                                For MyNum = 0 To ItemCount - 1
                                    ' A row counts only when the bucket value and both filter
                                    ' values all match as text. If any one differs, it adds
                                    ' nothing to either surface.
                                    If XValue(MyNum) = MyReader("SelectedItem") And _
                                    AnalizeItemValue(1) = MyReader("AnalizeItem1") And AnalizeItemValue(2) = MyReader("AnalizeItem2") Then
                                        MyExplainText.Text = "Reading Statistic Data : " & MainDNumG(MyNum).ToString.PadLeft(5, " "c) & " - " & MainDNumD(MyNum).ToString.PadLeft(5, " "c)
                                        MyExplainText.Refresh()
                                        If Mid(MyReader("DGJ"), 1, 1) = "芝" Then
                                            MainDNumG(MyNum) = MainDNumG(MyNum) + 1
                                            MainHitG(MyNum) = MainHitG(MyNum) + MyReader("Hit")
                                            MainIncomeG(MyNum) = MainIncomeG(MyNum) + MyReader("Income")
                                        ElseIf Mid(MyReader("DGJ"), 1, 1) = "ダ" Then
                                            MainDNumD(MyNum) = MainDNumD(MyNum) + 1
                                            MainHitD(MyNum) = MainHitD(MyNum) + MyReader("Hit")
                                            MainIncomeD(MyNum) = MainIncomeD(MyNum) + MyReader("Income")
                                        End If
                                    End If
                                Next
                            End While
                            ' Reader first, then connection, so the connection is never closed
                            ' under an open reader here.
                            MyReader.Close()
                            DataCon.Close()
                            '終了
                        Case 3
                            Select Case ValueKind
                                Case 1, 3
                                    ' With three filters, all three filled slots are selected
                                    ' under the aliases AnalizeItem1 to AnalizeItem3.
                                    MySQL = "SELECT ItemsAnalizeKeep.DGJ, " & SQLItem & " As SelectedItem, " & AnalizeItem(1) & " As AnalizeItem1, "
                                    ' The second and third filter columns are added on one line.
                                    ' Slot 3 is filled only when exactly three filters were
                                    ' counted.
                                    MySQL = MySQL & AnalizeItem(2) & " As AnalizeItem2, " & AnalizeItem(3) & " As AnalizeItem3, "
                                    MySQL = MySQL & " [HitIncomeKeep].HitWin AS Hit, [HitIncomeKeep].IncomeWin AS Income"
                                    MySQL = MySQL & " FROM HitIncomeKeep INNER JOIN ItemsAnalizeKeep ON (HitIncomeKeep.BLN = ItemsAnalizeKeep.BLN) "
                                    MySQL = MySQL & " AND (HitIncomeKeep.RACE = ItemsAnalizeKeep.RACE)"
                                    MySQL = MySQL & " WHERE (((ItemsAnalizeKeep.ACD)=0 Or (ItemsAnalizeKeep.ACD)>=4));"
                                Case 2, 4
                                    MySQL = "SELECT ItemsAnalizeKeep.DGJ, " & SQLItem & " As SelectedItem, " & AnalizeItem(1) & " As AnalizeItem1, "
                                    MySQL = MySQL & AnalizeItem(2) & " As AnalizeItem2, " & AnalizeItem(3) & " As AnalizeItem3, "
                                    MySQL = MySQL & " [HitIncomeKeep].HitPlace AS Hit, "
                                    MySQL = MySQL & " [HitIncomeKeep].IncomePlace AS Income"
                                    MySQL = MySQL & " FROM HitIncomeKeep INNER JOIN ItemsAnalizeKeep ON (HitIncomeKeep.BLN = ItemsAnalizeKeep.BLN) "
                                    MySQL = MySQL & " AND (HitIncomeKeep.RACE = ItemsAnalizeKeep.RACE)"
                                    MySQL = MySQL & " WHERE (((ItemsAnalizeKeep.ACD)=0 Or (ItemsAnalizeKeep.ACD)>=4));"

                            End Select
                            DataCmd2 = DataCon.CreateCommand()
                            DataCmd2.CommandText = MySQL
                            DataCon.Open()
                            MyReader = DataCmd2.ExecuteReader()


                            'Kyoriのカウント
                            While MyReader.Read()
                                For MyNum = 0 To ItemCount - 1
                                    ' A row counts only when all four comparisons succeed, so
                                    ' adding a filter can only shrink the totals for each bucket.
                                    If XValue(MyNum) = MyReader("SelectedItem") And _
                                    AnalizeItemValue(1) = MyReader("AnalizeItem1") And AnalizeItemValue(2) = MyReader("AnalizeItem2") And _
                                    AnalizeItemValue(3) = MyReader("AnalizeItem3") Then
                                        MyExplainText.Text = "Reading Statistic Data : " & MainDNumG(MyNum).ToString.PadLeft(5, " "c) & " - " & MainDNumD(MyNum).ToString.PadLeft(5, " "c)
                                        MyExplainText.Refresh()
                                        If Mid(MyReader("DGJ"), 1, 1) = "芝" Then
                                            MainDNumG(MyNum) = MainDNumG(MyNum) + 1
                                            MainHitG(MyNum) = MainHitG(MyNum) + MyReader("Hit")
                                            MainIncomeG(MyNum) = MainIncomeG(MyNum) + MyReader("Income")
                                        ElseIf Mid(MyReader("DGJ"), 1, 1) = "ダ" Then
                                            MainDNumD(MyNum) = MainDNumD(MyNum) + 1
                                            MainHitD(MyNum) = MainHitD(MyNum) + MyReader("Hit")
                                            MainIncomeD(MyNum) = MainIncomeD(MyNum) + MyReader("Income")
                                        End If
                                    End If
                                Next
                            End While
                            ' After this close, every case has left the reader and the connection
                            ' closed before the inserts begin.
                            MyReader.Close()
                            DataCon.Close()
                            '終了

                    End Select
                    'StatisticBase2へ格納
                    Dim TableName As String = "HTInspection.MDB", BaseTable As String = "StatisticBase2", KeyItem As String = "SelectedItem"

                    ' This runs before any insert. It is given the database file, target table and
                    ' key column names.
                    InitialTableM.CommonInitializeM3(TableName, BaseTable, KeyItem)
                    ' StatisticBase2 marks the surface by these same characters used to split the
                    ' rows.
                    Dim DGJ As String = "芝"
                    ' The turf rows for all buckets are written first, in XStr index order, so the
                    ' stored order matches the bar order.
                    For MyNum = 0 To ItemCount - 1
                        ' One row is written per bucket and surface, turf first and then dirt, so
                        ' 2 × ItemCount rows in all. For months that is 24 rows. Every value,
                        ' numbers included, goes in as a quoted literal.
                        MySQL = "INSERT INTO StatisticBase2(SelectedItem,DGJ,DNum,Hit,Income) VALUES ('" & _
                        XStr(MyNum) & "','" & DGJ & "','" & MainDNumG(MyNum) & "','" & MainHitG(MyNum) & "','" & MainIncomeG(MyNum) & "')"
                        ' A new command is built for every row on the shared connection. Each
                        ' insert opens and closes DataCon, giving 2 × ItemCount open-and-close
                        ' cycles in all.
                        DataCmd2 = New OleDbCommand(MySQL, DataCon)
                        ' The connection must be open before ExecuteNonQuery. It is closed
                        ' straight after each row, so a failure in the middle leaves it open only
                        ' until Finally runs.
                        DataCon.Open()
                        ' Example: a month bucket with 10 turf rows, Hit 3 and Income 450 gives
                        ' the values '1','芝','10','3','450'. The numbers become text when they are
                        ' concatenated.
                        DataCmd2.ExecuteNonQuery()

                        DataCon.Close()
                    Next
                    ' The marker is switched only after every turf row is written, so the dirt
                    ' rows reuse the same XStr labels in the same order.
                    DGJ = "ダ"
                    ' This pass writes the dirt totals from the D arrays, one row per bucket, so
                    ' each label appears twice in StatisticBase2.
                    For MyNum = 0 To ItemCount - 1
                        MySQL = "INSERT INTO StatisticBase2(SelectedItem,DGJ,DNum,Hit,Income) VALUES ('" & _
                        XStr(MyNum) & "','" & DGJ & "','" & MainDNumD(MyNum) & "','" & MainHitD(MyNum) & "','" & MainIncomeD(MyNum) & "')"
                        ' Same open, execute and close pattern as the turf loop, on the same
                        ' connection object.
                        DataCmd2 = New OleDbCommand(MySQL, DataCon)
                        DataCon.Open()
                        DataCmd2.ExecuteNonQuery()

                        DataCon.Close()
                    Next

                    ' The button label is changed only on this successful Case 2 path. Nothing in
                    ' this routine sets it back.
                    Button1.Text = "戻る"
                    ' The graph is shown only after every insert has run, so StatisticBase2
                    ' already holds all 2 × ItemCount rows from this run when it is called.
                    MyGraphShow()
                    ' Refreshing the whole form repaints the graph area at once, before the status
                    ' text is reset below.
                    Me.Refresh()

                ' This path hides the graph without touching the database.
                Case 1
                    ' Case 1 leaves StatisticBase2 and the accumulator arrays exactly as the
                    ' previous run left them.
                    MyGraphHide()
                    ' The repaint makes the hidden graph disappear before the routine returns.
                    Me.Refresh()
            End Select

            ' These resets cover the normal path for both cases and for any other GraphOrItem
            ' value. Finally repeats them anyway.
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()
            ' The cursor is reset here on success and again in Finally.
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Any exception from the year parse, the query, the reader or the inserts lands here.
            ' At that point the accumulators and StatisticBase2 may hold only part of the run.
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()
            ' Inside a Catch block, Err carries the same exception, so this shows its message
            ' before the generic error text.
            MsgBox(Err.Description)
            ' The generic message follows the exception text, so the user sees two message boxes
            ' in turn.
            MsgBox("InspectionGraphChoice error!")
        Finally
            ' On the normal path both objects are already closed. Here they matter when an
            ' exception left the reader or the connection open in the middle of a read or an
            ' insert.
            If MyReader IsNot Nothing Then MyReader.Close()
            ' The connection is closed after the reader, the same order used on the normal path.
            If DataCon IsNot Nothing Then DataCon.Close()
            ' The button resets run on every exit, including the filter-limit exits, which do not
            ' reset anything themselves.
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            ' The test only skips a redundant assignment. Either way the label ends as "Ready!".
            If MyExplainText.Text <> "Ready!" Then MyExplainText.Text = "Ready!"
            ' The cursor is restored here even when an exception or an early exit skipped the
            ' normal-path reset.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

End Class
