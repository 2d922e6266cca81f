' Draws and switches a Windows Forms chart of betting statistics, with one pair of bars per X-axis
' item: a green bar for 芝 and a brown bar for ダ. MyGraphShow and MyGraphHide switch the form
' between the graph panel and the selection group boxes by setting GraphOrItem, which the Panel1
' paint handler reads. In graph mode the paint handler first computes the axis scale into the
' shared fields (yMax, xUnitPoint, yUnitPoint and others). Only then does it call DrawGraph2,
' which reads every StatisticBase2 row from an Access database over Jet OLE DB and draws one bar
' per row. MyInspectionKind (3 or 4) chooses the database, the notice text and the manual page.
Imports System.Data.OleDb

Partial Public Class InspectionGraphChoice
    Inherits System.Windows.Forms.Form

    '◆グラフパネルの大きさの定義
    Dim MyWidth As Integer = 776
    ''' <summary>
    ''' Every pixel position is derived from these two values: the graph frame spans x 60 to
    ''' MyWidth-10 (766) and y 5 to MyHeight-40 (375), and bars grow upward from y = MyHeight-40.
    ''' </summary>
    Dim MyHeight As Integer = 415

    '◆グラフの内容定義
    Dim ItemCount As Integer    'X軸のアイテム数
    ''' <summary>
    ''' ValueKind 1 and 2 plot return rate (win/place) and 3 and 4 plot hit rate (win/place); it
    ''' selects the Y scale in the paint handler and the formula and cap height in DrawGraph2.
    ''' </summary>
    Dim ValueKind As Integer    'Y軸に取り上げる値（的中率、回収率など）
    ''' <summary>
    ''' Pixels per axis unit; they are computed in the paint handler just before DrawGraph2 reads
    ''' them, so DrawGraph2 is only valid when called from there.
    ''' </summary>
    Dim xUnitPoint As Single    'X軸の単位長さ
    Dim yUnitPoint As Single    'Y軸の単位長さ
    ''' <summary>
    ''' The paint handler resets xMin and yMin to 0 and sets xMax to ItemCount on each graph paint.
    ''' </summary>
    Dim xMax As Integer         'X軸の最大値
    Dim yMax As Integer         'Y軸の最大値
    Dim xMin As Integer         'X軸の最小値
    Dim yMin As Integer         'Y軸の最小値
    Dim xTitle As String        'x軸のタイトル
    Dim yTitle As String        'y軸のタイトル
    Dim xUnitLen As Integer     'x軸のメモリ単位
    Dim yUnitLen As Integer     'y軸のメモリ単位
    Dim xLetterUnit As Integer  'x軸の文字単位
    Dim yLetterUnit As Integer  'y軸の文字単位
    ''' <summary>
    ''' Item i (1-based) is XStr(i - 1); it supplies the X-axis labels and is compared exactly with
    ''' each row's SelectedItem to place that row's bar.
    ''' </summary>
    Dim XStr() As String        'X軸アイテムの文字列配列
    Dim XValue() As String      'X軸アイテムとして照合する値の配列
    Dim ItemNo As Integer       'X軸アイテムの番号
    Dim MainDNumG() As Long, MainDNumD() As Long            '芝・ダ別の該当数
    Dim MainHitG() As Long, MainHitD() As Long              '芝・ダ別の的中数
    Dim MainIncomeG() As Double, MainIncomeD() As Double    '芝・ダ別の回収
    '
    'GraphOrItemの値によって、パネルに表示されるものが異なる
    '1→通常状態でグラフを表示
    '2→検証するX軸アイテム、Y軸的中率などを記入した状態で表示
    Dim JoukenStr As String     'Form表示時の注意文字列
    ''' <summary>
    ''' Created lazily on the first graph paint and then reused for both axis-title labels on every
    ''' repaint.
    ''' </summary>
    Dim LabelFont As Font       '軸タイトルラベル用フォント

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton24 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton25 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton26 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton27 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton28 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton29 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton30 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton31 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton32 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton33 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label

    ''' <summary>
    ''' The caption alternates between 戻る and 分析 through MyGraphShow and MyGraphHide, but this
    ''' handler only runs ItemDrawM or ItemDrawM2 by MyInspectionKind and then resets the status
    ''' text.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '「戻る」ボタンは「分析」ボタンとしても機能

        If MyInspectionKind = 3 Then
            Call ItemDrawM()
        ElseIf MyInspectionKind = 4 Then
            Call ItemDrawM2()
        End If
        MyExplainText.Text = "Ready!"
        MyExplainText.Refresh()

    End Sub

    '****************************************************************
    '      データベースの読み込みを行いグラフを書く(ダ、芝軸別)
    '****************************************************************
    Private Sub DrawGraph2(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal xMin As Single, ByVal yMin As Single)
        ' Reads every StatisticBase2 row and draws one bar per row onto the paint event's
        ' Graphics; the xMin and yMin parameters shadow the form fields of the same name, and the
        ' bar geometry relies on xUnitPoint, yUnitPoint, yMax and ValueKind already set by the
        ' paint handler.
        Dim XNum As Integer
        Dim YValueStr As String
        Dim YNumStr As String
        Dim X As Integer

        Dim MyConnection As OleDbConnection
        Dim MyCommandObj As OleDbCommand, dbsql As String, i As Integer
        Dim DGJ As String, DNum As Long, Hit As Long, Income As System.Single, SelectedItem As String
        Dim SwitchDGJInt As Integer
        Dim dbDataReader As OleDbDataReader, count As Long
        Dim SwitchDGJStr As String

        '◆グラフの値（初期設定）
        Dim xValue As Single  '決定されたXの位置（「ダ」といった種目別にX軸の位置がかわるための定義）
        Dim yValue As Single  'Y値
        Dim xValueInt As Integer
        Dim yValueInt As Integer
        Dim valuestr0 As String
        Dim Limit As Integer
        Dim MyFont As Font
        Dim yLetterFont As Font
        Dim DivideIntConvert As Integer
        Dim FontSize As Single


        ' The status label is refreshed after each row so progress stays visible while this long
        ' loop runs on the paint thread.
        Try
            MyExplainText.Text = "Handling Statistic Data!"
            MyExplainText.Refresh()

            ' Kind 3 reads HTStatistic.MDB and kind 4 reads HTInspection.MDB from MyPath; for any
            ' other kind MyConnection stays Nothing and CreateCommand throws into the outer
            ' handler.
            If MyInspectionKind = 3 Then
                MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + MyPath + "\HTStatistic.MDB")
            ElseIf MyInspectionKind = 4 Then
                MyConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + MyPath + "\HTInspection.MDB")
            End If
            dbsql = "Select * from StatisticBase2"
            MyCommandObj = MyConnection.CreateCommand
            MyCommandObj.CommandText = dbsql
            MyConnection.Open()
            dbDataReader = MyCommandObj.ExecuteReader()
            count = 0
            ' Each row becomes one bar, so an item with both a 芝 row and a ダ row gets two bars
            ' side by side.
            While (dbDataReader.Read() = True)

                count = count + 1
                MyExplainText.Text = "Reading Data : " + count.ToString
                MyExplainText.Refresh()

                '******データの読み込み******
                DGJ = dbDataReader("DGJ")        '検索キー（種目・芝ダ、距離、クラス（条件）の4つ をアンダーバーでつないだ文字列）
                DNum = dbDataReader("DNum")      '該当レースの数（= Hit + Miss ）
                Hit = dbDataReader("Hit")        '的中数（単勝、複勝を区別しない）
                Income = dbDataReader("Income")  '回収率
                SelectedItem = dbDataReader("SelectedItem")      '集計種目（勝馬タイムなど）

                '****該当レース数0のデータは例外的に処理する
                If DNum <> 0 Then

                    '****回収率と的中率の区分処理
                    Select Case ValueKind
                        Case 1, 2
                            '回収率の計算
                            yValue = 100 * Income / DNum - yMin
                            YValueStr = Math.Round(yValue).ToString + "%"
                            YNumStr = DNum.ToString + "-" + Hit.ToString
                        Case 3, 4
                            '的中率の計算
                            yValue = ((100 * Hit) / DNum) - yMin
                            YValueStr = Math.Round(yValue).ToString + "%"
                            YNumStr = DNum.ToString + "-" + Hit.ToString
                    End Select

                End If

                ' A zero-count row gets height -yMin (0 with the paint handler's yMin) and a count
                ' label of just "0".
                If DNum = 0 Then
                    yValue = 0 - yMin
                    YValueStr = "0" + "%"
                    YNumStr = DNum.ToString
                End If

                ' Every item is checked, so if XStr held a duplicate the last match would win;
                ' when nothing matches, XNum keeps its value from the previous row.
                For i = 1 To ItemCount
                    '該当するアイテムの検索
                    If XStr(i - 1) = SelectedItem Then
                        XNum = i
                    End If
                Next

                ' Item positions are 1-based, so item XNum occupies the cell from XNum-1 to XNum
                ' units from the left frame edge.
                xValue = XNum - xMin

                'レコードの種目を判別するルーチン
                If Mid(DGJ, 1, 1) = "ダ" Then
                    SwitchDGJInt = 2
                    SwitchDGJStr = "ダ"
                ElseIf Mid(DGJ, 1, 1) = "芝" Then
                    SwitchDGJInt = 1
                    SwitchDGJStr = "芝"
                End If

                Try
                    If Mid(DGJ, 1, 1) = "ダ" Then
                        ' Example with ItemCount 10 (xUnitPoint 70.6) and XNum 3: ダ gives 212 + 60
                        ' - 28.24, stored as 244, and 芝 gives 212 + 60 - 56.48, stored as 216; the
                        ' 芝 bar sits at 1/5 of the cell and the ダ bar at 3/5, each 1/5 of a cell
                        ' wide.
                        xValueInt = CInt(xUnitPoint * xValue) + 60 - xUnitPoint * 2 / 5
                    ElseIf Mid(DGJ, 1, 1) = "芝" Then
                        xValueInt = CInt(xUnitPoint * xValue) + 60 - xUnitPoint * 4 / 5
                    End If

                    FontSize = 11     '11は11ポイントの数字。
                    ' Sets how many ～ marks fit across a bar in 11-point units: with xUnitPoint
                    ' 70.6, Limit = 21 (from 21.12) and 21 / 11 rounds to 2 marks.
                    Limit = xUnitPoint * 1 / 5 + 7
                    DivideIntConvert = Limit / FontSize

                    valuestr0 = ""

                    ' Bars taller than the cap (yMax-20 for return rates, yMax-5 for win hit rate,
                    ' yMax-10 for place hit rate) are cut to the cap and marked with ～; the
                    ' percent label was built earlier, so it still shows the uncapped value.
                    Select Case ValueKind

                        Case 1, 2
                            If yMax - 20 < yValue Then
                                yValue = yMax - 20
                                For X = 1 To DivideIntConvert
                                    valuestr0 = valuestr0 + "～"
                                Next
                            Else
                                valuestr0 = ""
                            End If


                        Case 3
                            If yMax - 5 < yValue Then
                                yValue = yMax - 5
                                For X = 1 To DivideIntConvert
                                    valuestr0 = valuestr0 + "～"
                                Next
                            Else
                                valuestr0 = ""
                            End If

                        Case 4

                            If yMax - 10 < yValue Then
                                yValue = yMax - 10
                                For X = 1 To DivideIntConvert
                                    valuestr0 = valuestr0 + "～"
                                Next
                            Else
                                valuestr0 = ""
                            End If

                    End Select

                    ' Converts the height to the bar's top pixel: with ValueKind 1, yUnitPoint =
                    ' 370 / 220 ≈ 1.68, so yValue 150 gives 375 - 252 = 123.
                    yValueInt = MyHeight - 40 - CInt(yUnitPoint * yValue)
                    MyFont = New Font("MS UI Gothic", 9, FontStyle.Bold)
                    yLetterFont = New Font("MS UI Gothic", 8, FontStyle.Regular)
                    With e.Graphics
                        Select Case SwitchDGJInt
                            Case 1 '芝の時は緑表示
                                ' The fill is one pixel shorter than the outline so the black
                                ' border stays visible at the base.
                                .FillRectangle(Brushes.LightGreen, xValueInt, yValueInt, xUnitPoint / 5, yUnitPoint * yValue - 1)
                                .DrawRectangle(Pens.Black, xValueInt, yValueInt, xUnitPoint / 5, yUnitPoint * yValue)
                            Case 2 'ダの時は茶色表示
                                .FillRectangle(Brushes.SaddleBrown, xValueInt, yValueInt, xUnitPoint / 5, yUnitPoint * yValue - 1)
                                .DrawRectangle(Pens.Black, xValueInt, yValueInt, xUnitPoint / 5, yUnitPoint * yValue)
                        End Select

                        ' The percent text sits 24 px above the bar top and the counts 12 px above
                        ' it; both are shifted left by the length of the percent string so they
                        ' line up.
                        .DrawString(YValueStr, MyFont, Brushes.Black, xValueInt - Len(YValueStr) * 7.2 / 3, yValueInt - 24)
                        .DrawString(YNumStr, yLetterFont, Brushes.Black, xValueInt - Len(YValueStr) * 7.2 / 3, yValueInt - 12)
                        .DrawString(valuestr0, MyFont, Brushes.Black, xValueInt - 5, yValueInt + 8)
                        '
                        If yUnitPoint * yValue > 28 Then

                            .DrawString(SwitchDGJStr, yLetterFont, Brushes.Black, xValueInt + 3, yValueInt + 18)

                        End If
                    End With
                    MyFont.Dispose()
                    yLetterFont.Dispose()

                Catch ex As Exception
                    ' A drawing error on one row is reported and the loop moves on to the next row
                    ' instead of aborting the whole graph.
                    MsgBox(Err.Description)
                End Try

            End While

            ' These closes cover the normal path; the Finally block repeats them so that the
            ' connection is also released after an exception.
            dbDataReader.Close()
            MyConnection.Close()

            MyExplainText.Text = "Ready!"
            MyExplainText.Refresh()

        Catch ex As Exception
            MsgBox("DrawGraph2 Error!")
            MsgBox(Err.Description)
        Finally
            If dbDataReader IsNot Nothing Then dbDataReader.Close()
            If MyConnection IsNot Nothing Then MyConnection.Close()
        End Try

    End Sub

    '****************************************************************
    '      グラフ描画を行う
    '****************************************************************
    Private Sub InspectionGraphChoice_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

        ' Paints Panel1 on every repaint. In graph mode it rebuilds the scale, frame, ticks,
        ' labels and axis titles, then calls DrawGraph2 to draw the bars on top.
        Dim i As Single
        Dim ConvertInt As Integer
        Dim ConvertStr As String
        Dim ConvertStrLen As Integer
        Dim MyFont As Font
        Dim MyPen As Pen
        Dim MyPen2 As Pen
        Dim LeftMarginDot As Integer, RightMarginDot As Integer
        Dim UpMarginDot As Integer, BottomMarginDot As Integer
        Dim xAxisIndicate As Single
        Dim xAxisPoint As Integer
        Dim yAxisPoint As Integer

        Try
            MyPen = New Pen(Color.Black, 2)                 'ペンの設定（グラフ枠用）
            MyPen2 = New Pen(Color.Black, 1)                'ペンの設定（メモリ用）
            ' GraphOrItem is set only by MyGraphShow (1) and MyGraphHide (2) in this code.
            Select Case GraphOrItem

                '以下、グラフを描く場合の設定

                '⊂='''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Case 1      '（グラフを描く場合の設定）

                    ' Return-rate axes run 0 to 220 with ticks every 10 and numbers every 20; win
                    ' hit rate runs 0 to 40 and place hit rate 0 to 80, both with ticks every 5
                    ' and numbers every 10.
                    Select Case ValueKind
                        Case 1
                            yTitle = "単勝の回収率％"
                            yMax = 220                      'Y軸の最大値
                            yUnitLen = 10                  'Y軸の単位（メモリ単位）
                            yLetterUnit = 20               'Y軸の文字単位
                        Case 2
                            yTitle = "複勝の回収率％"
                            yMax = 220
                            yUnitLen = 10
                            yLetterUnit = 20
                        Case 3
                            yTitle = "単勝の的中率％"
                            yMax = 40
                            yUnitLen = 5
                            yLetterUnit = 10
                        Case 4
                            yTitle = "複勝の的中率％"
                            yMax = 80
                            yUnitLen = 5
                            yLetterUnit = 10
                    End Select

                    ' ItemCount must be at least 1, because xMax - xMin is the divisor for the
                    ' pixel width of one item.
                    xMax = ItemCount                 'X軸の最大値
                    xMin = 0                        '軸の最小値（x軸、y軸）
                    yMin = 0
                    xUnitLen = 1                    'メモリ単位（x軸、y軸）
                    xLetterUnit = 1                 '文字単位（x軸、y軸）

                    'グラフの枠の設置----------------------------------------------------
                    LeftMarginDot = 60              '60個目からグラフ枠とする（左側）
                    ' The frame's top-left corner is fixed at (60, 5); the right and bottom edges
                    ' follow from the panel size.
                    UpMarginDot = 5                 '5個目からグラフ枠とする（上側）
                    RightMarginDot = MyWidth - 10   '
                    BottomMarginDot = MyHeight - 40
                    ' Example: with ItemCount 10, xUnitPoint = (766 - 60) / 10 = 70.6 px per item,
                    ' and with ValueKind 3, yUnitPoint = (375 - 5) / 40 = 9.25 px per percent.
                    xUnitPoint = (RightMarginDot - LeftMarginDot) / (xMax - xMin)       '単位あたりの長さをセット--X
                    yUnitPoint = (BottomMarginDot - UpMarginDot) / (yMax - yMin)        '単位あたりの長さをセット--Y

                    MyFont = New Font("MS UI Gothic", 9, FontStyle.Regular)

                    ' The four edges are drawn with the 2 px pen; ticks use the 1 px pen.
                    With e.Graphics
                        '枠線の描画---------------------------------------------------------------
                        .DrawLine(MyPen, LeftMarginDot, UpMarginDot, RightMarginDot, UpMarginDot)
                        .DrawLine(MyPen, LeftMarginDot, UpMarginDot, LeftMarginDot, BottomMarginDot)
                        .DrawLine(MyPen, LeftMarginDot, BottomMarginDot, RightMarginDot, BottomMarginDot)
                        .DrawLine(MyPen, RightMarginDot, UpMarginDot, RightMarginDot, BottomMarginDot)
                    End With

                    '目盛りX軸方向の短い線を引く---------------------------------------------------
                    For i = xUnitLen To xMax - xUnitLen Step xUnitLen
                        ' Ticks are drawn only at interior cell boundaries (1 to xMax-1), because
                        ' the frame lines already mark the two ends; each tick is 10 px tall.
                        xAxisPoint = CInt(xUnitPoint * i) + LeftMarginDot
                        e.Graphics.DrawLine(MyPen2, xAxisPoint, BottomMarginDot, xAxisPoint, BottomMarginDot - 10)
                    Next
                    'Y軸の目盛り-----------------------------------------------------------------
                    For i = yUnitLen To yMax - yUnitLen Step yUnitLen
                        ' Y ticks also skip 0 and yMax, which lie on the frame, and extend 10 px
                        ' right from the left edge.
                        yAxisPoint = (MyHeight - 40) - CInt(yUnitPoint * i)
                        e.Graphics.DrawLine(MyPen2, LeftMarginDot, yAxisPoint, LeftMarginDot + 10, yAxisPoint)
                    Next

                    '文字列を表示---------------------------------------------------------------
                    '文字列の表示(X軸)----------------------------------------------------------
                    ConvertInt = xUnitPoint / 2
                    ' Each X label is centred in its cell: the cell's right edge, minus half a
                    ' cell (ConvertInt), minus about 3.5 px per character.
                    xAxisIndicate = xMin + xLetterUnit
                    For i = xAxisIndicate To xMax Step xLetterUnit
                        xAxisPoint = CInt(xUnitPoint * (i - xMin) + LeftMarginDot)
                        ConvertStr = XStr(i - 1)
                        ConvertStrLen = Len(ConvertStr)
                        ' With xUnitPoint 70.6, item 3 and a 4-character label: 212 + 60 = 272,
                        ' then 272 - 14 - 35 = 223.
                        xAxisPoint = xAxisPoint - ConvertStrLen * 7 / 2 - ConvertInt
                        e.Graphics.DrawString(ConvertStr, MyFont, Brushes.Black, xAxisPoint, BottomMarginDot + 5)
                    Next

                    '文字列の表示(Y軸)-----------------------------------------------------------
                    For i = yMin To yMax Step yLetterUnit
                        ' Y numbers run from yMin to yMax inclusive; each is right-aligned left of
                        ' the frame at about 6 px per digit and raised 5 px to centre it on its
                        ' level.
                        yAxisPoint = (MyHeight - 40) - CInt(yUnitPoint * (i - yMin))
                        ConvertStr = i.ToString
                        ConvertStrLen = Len(ConvertStr)
                        yAxisPoint = yAxisPoint - 5
                        e.Graphics.DrawString(ConvertStr, MyFont, Brushes.Black, LeftMarginDot - (ConvertStrLen * 6 + 5), yAxisPoint)
                    Next

                    ' These objects are disposed before DrawGraph2, which creates and disposes its
                    ' own fonts for each row.
                    MyPen.Dispose()
                    MyPen2.Dispose()
                    MyFont.Dispose()

                    'タイトルの表示(Y軸方向にタイトルを表示する場合）
                    Label33.Show()
                    ' Turning AutoSize off and using a 16 px wide box forces the Y title to wrap
                    ' into a vertical column at the panel's left edge.
                    Label33.AutoSize = False                        '「サイズ自動調整」をオフにし
                    Label33.Size = New Size(16, 120)               'ラベル１の大きさを設定する
                    Label33.Location() = New Point(3, 5)
                    ' LabelFont is created only when it is Nothing, so later repaints reuse the
                    ' same Font object for both titles.
                    If LabelFont Is Nothing Then LabelFont = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                    Label33.Font = LabelFont
                    Label33.Text() = yTitle

                    'タイトルの表示(x軸方向にタイトルを表示する場合）
                    Label34.Show()
                    Label34.AutoSize = True                         '「サイズ自動調整」をオンにし
                    Label34.Size = New Size(20, 16)
                    ' The X title's left edge is computed from about 16 px per character, so the
                    ' text ends near the frame's right edge; xTitle is not assigned in this
                    ' handler.
                    Label34.Location() = New Point(MyWidth - 10 - Len(xTitle) * 16, MyHeight - 15)    'ラベル２の位置(x座標、y座標)
                    Label34.Font = LabelFont
                    Label34.Text() = xTitle

                    ' This call must stay after the unit-point assignments above, because
                    ' DrawGraph2 positions every bar with them.
                    Call DrawGraph2(e, xMin, yMin)
                    Return
                    '⊂='''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


                    '以下、アイテムを選択する場合の設定
                    '⊂='''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Case 2          '（アイテムを選択する場合はグラフは書かない）

                    ' Selection mode draws nothing; MyGraphHide has already hidden Panel1 in this
                    ' state.
                    Exit Sub
                    '⊂='''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            End Select
        Catch ex As Exception
            ' Any error in the axis drawing skips the remaining steps, DrawGraph2 included, so no
            ' bars are drawn on that paint.
            MsgBox(Err.Description)
            MsgBox("AxisDrawM error!")
        End Try

    End Sub

    '****************************************************************
    '      グラフを表示できる状態に設定
    '****************************************************************
    Private Sub MyGraphShow()

        ' Switches to graph mode: it shows Panel1 at a fixed position and size and hides and
        ' disables the three selection group boxes. Setting GraphOrItem to 1 before Panel1 is
        ' shown means the next paint draws the graph.
        Try
            GraphOrItem = 1
            Panel1.Location() = New Point(5, 45)
            Panel1.Size() = New Size(MyWidth, MyHeight)
            Panel1.Show()
            GroupBox1.Hide()
            GroupBox1.Enabled = False
            GroupBox2.Hide()
            GroupBox2.Enabled = False
            GroupBox3.Hide()
            GroupBox3.Enabled = False
            Button1.Text = "戻る"
            Label2.Text = JoukenStr

            ' The year and month are cut from the first four and the next two characters of
            ' StatisticDateMin's text, so that text must start with yyyyMM digits.
            If MyInspectionKind = 3 Then
                '****Form表示時の注意文章-----
                Label35.Text = "※この検証分析は、" & Mid(StatisticDateMin.ToString, 1, 4) & "年" & Mid(StatisticDateMin.ToString, 5, 2) _
                                & "月以降の中央競馬主催レースについて現在と同様の方法で予想を行った場合の予想結果を元にして行います。"

            ElseIf MyInspectionKind = 4 Then
                '****Form表示時の注意文章-----
                Label35.Text = "※この検証分析は、過去の予想結果として保存してある情報に関しての検証結果を元にして行います。"

            End If

            ' Label36 and the two axis titles are shown only in graph mode and hidden again by
            ' MyGraphHide.
            Label36.Show()
            Label33.Show()
            Label34.Show()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    '****************************************************************
    '      アイテム選択状態に設定
    '****************************************************************
    Private Sub MyGraphHide()
        ' The mirror of MyGraphShow: it sets GraphOrItem to 2, hides the panel, enables the
        ' selection group boxes and puts the selection instructions into Label2.
        Try
            GraphOrItem = 2
            Panel1.Location() = New Point(5, 45)
            Panel1.Size() = New Size(MyWidth, MyHeight)
            Panel1.Hide()
            GroupBox1.Show()
            GroupBox1.Enabled = True
            GroupBox2.Show()
            GroupBox2.Enabled = True
            GroupBox3.Show()
            GroupBox3.Enabled = True
            ' The button caption becomes 分析 here and 戻る in MyGraphShow.
            Button1.Text = "分析"
            Label2.Text = "縦軸、横軸を選択し分析条件（3項目以内）を決めて分析ボタンをクリックしてください。" & vbCrLf & _
                        "分析終了後、グラフが表示されます。分析には時間がかかる場合があります。"

            If MyInspectionKind = 3 Then
                '****Form表示時の注意文章-----
                Label35.Text = "※この検証分析は、" & Mid(StatisticDateMin.ToString, 1, 4) & "年" & Mid(StatisticDateMin.ToString, 5, 2) _
                             & "月以降の中央競馬主催レースについて現在と同様の方法で予想を行った場合の予想結果を元にして行います。"

            ElseIf MyInspectionKind = 4 Then
                '****Form表示時の注意文章-----
                Label35.Text = "※この検証分析は、過去の予想結果として保存してある情報に関しての検証結果を元にして行います。"

            End If

            ' The axis-title labels live outside the panel's paint, so they have to be hidden
            ' explicitly along with Label36.
            Label36.Hide()
            Label33.Hide()
            Label34.Hide()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    '****************************************************************
    '      コマンドボタン（全てクリア）処理
    '****************************************************************
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Resets the selection inputs: it unchecks all 33 radio buttons and sets the listed combo
        ' boxes to "-".
        Try
            'ラジオボタンをクリア
            RadioButton1.Checked = False
            RadioButton2.Checked = False
            RadioButton3.Checked = False
            RadioButton4.Checked = False
            RadioButton5.Checked = False
            RadioButton6.Checked = False
            RadioButton7.Checked = False
            RadioButton8.Checked = False
            RadioButton9.Checked = False
            RadioButton10.Checked = False
            RadioButton11.Checked = False
            RadioButton12.Checked = False
            RadioButton13.Checked = False
            RadioButton14.Checked = False
            RadioButton15.Checked = False
            RadioButton16.Checked = False
            RadioButton17.Checked = False
            RadioButton18.Checked = False
            RadioButton19.Checked = False
            RadioButton20.Checked = False
            RadioButton21.Checked = False
            RadioButton22.Checked = False
            RadioButton23.Checked = False
            RadioButton24.Checked = False
            RadioButton25.Checked = False
            RadioButton26.Checked = False
            RadioButton27.Checked = False
            RadioButton28.Checked = False
            RadioButton29.Checked = False
            RadioButton30.Checked = False
            RadioButton31.Checked = False
            RadioButton32.Checked = False
            RadioButton33.Checked = False
            'コンボボックスをクリア
            ComboBox1.Text = "-"
            ComboBox2.Text = "-"
            ComboBox4.Text = "-"
            ComboBox3.Text = "-"
            ComboBox8.Text = "-"
            ComboBox7.Text = "-"
            ComboBox5.Text = "-"
            ComboBox12.Text = "-"
            ComboBox11.Text = "-"
            ComboBox10.Text = "-"
            ComboBox9.Text = "-"
            ComboBox14.Text = "-"
            ComboBox13.Text = "-"
            ComboBox15.Text = "-"
            ComboBox30.Text = "-"
            ComboBox29.Text = "-"
            ComboBox28.Text = "-"
            ComboBox27.Text = "-"
            ComboBox26.Text = "-"
            ComboBox25.Text = "-"
            ComboBox24.Text = "-"
            ComboBox23.Text = "-"
            ComboBox22.Text = "-"
            ComboBox21.Text = "-"
            ComboBox20.Text = "-"
            ComboBox19.Text = "-"
            ComboBox18.Text = "-"
            ComboBox17.Text = "-"

        Catch ex As Exception
            MsgBox(Err.Description)

        End Try
    End Sub

    '****************************************************************
    '      コマンドボタン（終了）処理
    '****************************************************************
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closing the form disposes it as usual for a form shown modelessly; no data is saved
        ' here.
        Me.Close()
    End Sub

    '****************************************************************
    '      マニュアルラベルクリック時の処理
    '****************************************************************
    Private Sub Label40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label40.Click

        ' Opens the manual page for the current MyInspectionKind in Internet Explorer through
        ' late-bound COM automation, so the object is typed only as Object.
        Dim objIE As Object

        Try

            ' If Internet Explorer cannot be created over COM, the exception is shown by the Catch
            ' below and nothing opens.
            objIE = CreateObject("InternetExplorer.application")
            objIE.Visible = True

            ' Kind 3 and kind 4 open different manual pages; for any other kind the browser window
            ' opens with no page loaded.
            If MyInspectionKind = 3 Then
                objIE.Navigate("http://www.manual.example/manual/HTWindows/W30.html")
            ElseIf MyInspectionKind = 4 Then
                objIE.Navigate("http://www.manual.example/manual/HTWindows/W26.html")
            End If

        Catch ex As Exception
            MsgBox(Err.Description)

        End Try
    End Sub
End Class
