' Shows a form where the user picks the condition combo boxes for an inspection graph analysis. On
' load it may ask whether to refresh statistic data, or skip the question and refresh anyway. Then
' it places the labels and buttons relative to the fixed form size and fills every combo box
' through MyComboSet. It reads values held outside the class (InspectionKind, StaDownLoadFlg,
' StatisticDateMin, StatisticDateMax, MyPath). The download step must finish before the layout,
' because the date shown in Label35 comes from StatisticDateMin. Option Strict Off permits the
' late-bound string and number mixing that MyComboSet relies on when building the year list.
Option Strict Off
Option Explicit On

Partial Public Class InspectionGraphChoice
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox18 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox19 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox20 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox21 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox22 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox23 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox24 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox25 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox26 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox27 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox28 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox29 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox30 As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Fixed client size that also anchors the footer controls: with 792 by 566, Label8, Label35
    ''' and Label36 sit at Y 466, 481 and 496, and the buttons sit at Y 501.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566
    ''' <summary>
    ''' Set to 2 during load just before MyGraphHide is called.
    ''' </summary>
    Dim GraphOrItem As Integer
    ''' <summary>
    ''' Copy of InspectionKind taken at load. Kinds 1 and 3 take part in the statistic download, and
    ''' kinds 3 and 4 choose the texts of Label1 and Label35. Any other kind leaves those labels
    ''' with their designer text.
    ''' </summary>
    Dim MyInspectionKind As Integer

    Private Sub InspectionGraphChoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Cflg As Boolean
        Dim i As Long
        Dim lzhFullPath, strBasePath As String

        ' Any exception inside this block ends the rest of the load. The form then appears without
        ' the layout or combo items that follow the failing step, and only Err.Description is
        ' shown.
        Try
            MyInspectionKind = InspectionKind

            ' The question is asked at most once while StaDownLoadFlg stays True, because the flag
            ' is set before the dialog opens, whichever answer is given. When StatisticDateMin is
            ' 0 the question is skipped and Cflg becomes False, but the fetch below still runs.
            If StaDownLoadFlg = False And (MyInspectionKind = 1 Or MyInspectionKind = 3) And StatisticDateMin <> 0 Then
                StaDownLoadFlg = True
                Select Case MessageBox.Show("最新の統計データをダウンロードしますか？" & Chr(13) & Chr(10) _
                    & "統計データは1週間に1度（通常は金曜日に）更新されます。", "Statistic-Data Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case DialogResult.Yes
                        Cursor.Current = Cursors.WaitCursor
                        Cflg = True
                        ' Pumps pending window messages 1000 times so the closed dialog and the
                        ' wait cursor can be painted before the long calls below block the UI
                        ' thread.
                        For i = 1 To 1000
                            Application.DoEvents()
                        Next i
                    Case DialogResult.No
                        Cflg = False
                    Case Else
                        'nop
                End Select
            Else
                Cflg = False
            End If


            ' When StatisticDateMin is 0, the archive is fetched without asking, because kinds 1
            ' and 3 need statistics. The order is fetch, unpack into MyPath, update the date from
            ' the unpacked data, then delete the archive.
            If (Cflg = True Or StatisticDateMin = 0) And (MyInspectionKind = 1 Or MyInspectionKind = 3) Then
                DownLoadM.DownLoadHTStatisticM()
                ' The archive path and the extraction folder are both built from MyPath, so the
                ' unpacked files land next to the archive.
                lzhFullPath = MyPath & "\HTStatistic.lzh"
                strBasePath = MyPath & "\"
                UnLha32Class.LzhThawM(lzhFullPath, strBasePath)
                StaisticDate.statisticDateM()
                ' Kill runs only after unpacking and the date update succeed. If either throws,
                ' the archive stays on disk and the Catch below skips the whole layout.
                Kill(lzhFullPath)
            End If

            ' FixedSingle stops resizing, which keeps the absolute positions computed from
            ' MyFormSizeX and MyFormSizeY valid.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            GraphOrItem = 2
            Call MyGraphHide()

            Me.Refresh()
            '項目名表示
            Label1.AutoSize = True
            Label1.Size = New System.Drawing.Size(100, 16)
            Label1.Location = New System.Drawing.Point(10, 3)
            ' Charset 128 is the GDI Shift-JIS character set, so the Japanese captions render in
            ' the named font.
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 14, System.Drawing.FontStyle.Bold, _
                System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            If MyInspectionKind = 3 Then
                Label1.Text = "マルチ検証(グラフ)"
            ElseIf MyInspectionKind = 4 Then
                Label1.Text = "過去の予想結果検証(グラフ)"
            End If

            'グラフ出力フォームCAPTION表示
            Label8.AutoSize = True
            Label8.Size = New System.Drawing.Size(200, 14)
            ' Footer labels are stacked upward from the bottom edge, 15 pixels apart: 100, 85 and
            ' 70 above the form height.
            Label8.Location = New System.Drawing.Point(20, MyFormSizeY - 100)
            Label8.Font = New System.Drawing.Font("MS UI Gothic", 9, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label8.Text = "※分析条件の「-」は、指定条件がないことを表します。"

            Label2.AutoSize = False
            ' AutoSize is off here so the two-line instruction text wraps inside the fixed 500 by
            ' 36 box instead of growing sideways.
            Label2.Size = New System.Drawing.Size(500, 36)
            Label2.Location = New System.Drawing.Point(320, 3)
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 9, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label2.Text = "縦軸、横軸を選択し分析条件（3項目以内）を決めて分析ボタンをクリックしてください。" _
                & Chr(13) & Chr(10) & _
                "分析終了後、グラフが表示されます。分析には時間がかかる場合があります。"

            Label35.AutoSize = True
            Label35.Size = New System.Drawing.Size(100, 16)
            Label35.Location = New System.Drawing.Point(20, MyFormSizeY - 85)
            Label35.Font = New System.Drawing.Font("MS UI Gothic", 9, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            If MyInspectionKind = 3 Then
                ' Reads StatisticDateMin as digits, taking characters 1–4 as the year and 5–6 as
                ' the month. A value shorter than six digits would leave the month part short or
                ' empty.
                Label35.Text = "※この検証分析は、" & Mid(StatisticDateMin.ToString, 1, 4) & "年" & Mid(StatisticDateMin.ToString, 5, 2) & _
                "月以降の中央競馬主催レースについて現在と同様の方法で予想を行った場合の予想結果を元にして行います。"
            ElseIf MyInspectionKind = 4 Then
                Label35.Text = "※この検証分析は、過去の予想結果として保存してある情報に関しての検証結果を元にして行います。"
            End If


            Label36.AutoSize = True
            Label36.Size = New System.Drawing.Size(50, 16)
            Label36.Location = New System.Drawing.Point(20, MyFormSizeY - 70)
            Label36.Font = New System.Drawing.Font("MS UI Gothic", 9, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label36.Text = "※グラフの太字数字は回収率または的中率を、その下の数値は該当データ数と的中数を表します。"

            ' The buttons are 60 wide with their left edges 70 apart (X 717, 647, 577 for a
            ' 792-wide form), leaving a 10-pixel gap between them.
            Button2.Location = New System.Drawing.Point(MyFormSizeX - 75, MyFormSizeY - 65)
            Button2.Size = New System.Drawing.Size(60, 24)
            Button2.Text = "閉じる"
            Button2.Refresh()
            Button1.Location = New System.Drawing.Point(MyFormSizeX - 145, MyFormSizeY - 65)
            Button1.Size = New System.Drawing.Size(60, 24)
            Button1.Text = "分析"
            Button1.Refresh()
            Button3.Location = New System.Drawing.Point(MyFormSizeX - 215, MyFormSizeY - 65)
            Button3.Size = New System.Drawing.Size(60, 24)
            Button3.Text = "初期化"
            Button3.Refresh()

            Call MyComboSet()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Refills every condition combo box with a leading "-" item, which Label8 explains as "no
    ''' condition", and then selects it. Each list is cleared first, so calling this again resets
    ''' the choices without duplicating items.
    ''' </summary>
    Private Sub MyComboSet()
        Dim dblVal As String
        Dim strStaDate As String
        Dim strStoDate As String

        Try
            ' Mid converts the stored statistic dates to text implicitly and takes their first
            ' four characters as the first and last year.
            strStaDate = Mid(StatisticDateMin, 1, 4)
            strStoDate = Mid(StatisticDateMax, 1, 4)
            ComboBox1.Items.Clear()
            ComboBox1.Items.Add("-")
            dblVal = strStaDate
            ComboBox1.Items.Add(dblVal)
            ' dblVal is a String. The comparison and the + 1 are evaluated numerically and the sum
            ' is turned back into text. With first year Y and last year Y+3, the items Y, Y+1, Y+2
            ' and Y+3 are added, and the loop stops once dblVal equals Y+3. If the last year is
            ' earlier than the first, only the first year is listed.
            Do While dblVal <= CDbl(strStoDate) - 1
                dblVal = dblVal + 1
                ComboBox1.Items.Add(dblVal)
            Loop
            ComboBox1.Text = "-"

            ComboBox2.Items.Clear()
            ' Month choices: twelve values after "-".
            ComboBox2.Items.AddRange(New Object() {"-", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
            ComboBox2.Text = "-"


            ComboBox4.Items.Clear()
            ComboBox4.Items.AddRange(New Object() {"-", "札幌", "函館", "福島", "新潟", "東京", "中山", "中京", "京都", "阪神", "小倉", "その他"})
            ComboBox4.Text = "-"

            ComboBox3.Items.Clear()
            ComboBox3.Items.AddRange(New Object() {"-", "サラ２歳", "サラ３歳", "サラ３歳以上", "サラ４歳以上"})
            ComboBox3.Text = "-"

            ComboBox8.Items.Clear()
            ComboBox8.Items.AddRange(New Object() {"-", "GⅠ", "GⅡ", "GⅢ", "重賞", "特別", "一般"})
            ComboBox8.Text = "-"

            ComboBox7.Items.Clear()
            ' Numeric choices from 5 to 18; the index of an item is not its value, because "-"
            ' takes index 0.
            ComboBox7.Items.AddRange(New Object() {"-", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18"})
            ComboBox7.Text = "-"

            ComboBox6.Items.Clear()
            ComboBox6.Items.AddRange(New Object() {"-", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
            ComboBox6.Text = "-"

            ComboBox5.Items.Clear()
            ' Distance bands are displayed as text. The space padding keeps open-ended bands the
            ' same width as closed ones, so any code that reads these strings must trim or compare
            ' them exactly as written.
            ComboBox5.Items.AddRange(New Object() {"-", "    -1399", "1400-1599", "1600-1799", "1800-2299", "2300-    "})
            ComboBox5.Text = "-"

            ComboBox12.Items.Clear()
            ComboBox12.Items.AddRange(New Object() {"-", "良", "稍重", "重", "不良"})
            ComboBox12.Text = "-"

            ComboBox11.Items.Clear()
            ComboBox11.Items.AddRange(New Object() {"-", "良", "良以外"})
            ComboBox11.Text = "-"

            ComboBox10.Items.Clear()
            ComboBox10.Items.AddRange(New Object() {"-", "晴", "雲", "雨", "小雨", "雪", "小雪"})
            ComboBox10.Text = "-"

            ComboBox9.Items.Clear()
            ComboBox9.Items.AddRange(New Object() {"-", "晴・曇", "晴・曇以外"})
            ComboBox9.Text = "-"

            ComboBox14.Items.Clear()
            ComboBox14.Items.AddRange(New Object() {"-", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", _
                "11", "12", "13", "14", "15", "16", "17", "18"})
            ComboBox14.Text = "-"

            ComboBox13.Items.Clear()
            ComboBox13.Items.AddRange(New Object() {"-", "牡馬", "牝馬", "せん馬"})
            ComboBox13.Text = "-"

            ComboBox15.Items.Clear()
            ComboBox15.Items.AddRange(New Object() {"-", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13"})
            ComboBox15.Text = "-"

            ComboBox30.Items.Clear()
            ' ComboBox30 and ComboBox29 get identical band lists, so a change to one list would
            ' normally be mirrored in the other.
            ComboBox30.Items.AddRange(New Object() {"-", "-0.899", "0.900-0.939", "0.940-0.969", "0.970-0.989", "0.990-1.009", "1.010-1.029", "1.030-1.059", "1.060-1.099", "1.100-"})
            ComboBox30.Text = "-"

            ComboBox29.Items.Clear()
            ComboBox29.Items.AddRange(New Object() {"-", "-0.899", "0.900-0.939", "0.940-0.969", "0.970-0.989", "0.990-1.009", "1.010-1.029", "1.030-1.059", "1.060-1.099", "1.100-"})
            ComboBox29.Text = "-"

            ComboBox28.Items.Clear()
            ' Odds-style bands padded to a common width. The last band, "200.0-", has no upper
            ' bound.
            ComboBox28.Items.AddRange(New Object() {"-", "  0.0-  1.4", "  1.5-  1.9", "  2.0-  3.9", "  4.0-  6.9", "  7.0-  9.9", " 10.0- 14.9", " 15.0- 29.9", " 30.0- 59.9", " 60.0- 99.9", "100.0-199.9", "200.0-     "})
            ComboBox28.Text = "-"

            ComboBox27.Items.Clear()
            ComboBox27.Items.AddRange(New Object() {"-", "1", "2-4", "5-9", "10-19", "20-"})
            ComboBox27.Text = "-"


            ComboBox28.Text = "-"

            ComboBox16.Items.Clear()
            ' 36 codes after "-": letters A to F, each paired with the suffixes 1, 2, 3, 4, X and
            ' XX, grouped by suffix.
            ComboBox16.Items.AddRange(New Object() {"-", "A1", "B1", "C1", "D1", "E1", "F1", "A2", "B2", "C2", _
            "D2", "E2", "F2", "A3", "B3", "C3", "D3", "E3", "F3", "A4", "B4", "C4", "D4", "E4", "F4", "AX", "BX", "CX", "DX", "EX", "FX", "AXX", "BXX", "CXX", "DXX", "EXX", "FXX"})
            ComboBox16.Text = "-"

            ComboBox26.Items.Clear()
            ComboBox26.Items.AddRange(New Object() {"-", "0.00-0.24", "0.25-0.49", "0.50-0.99", _
                "1.00-1.99", "2.00-4.99", "5.00-"})
            ComboBox26.Text = "-"

            ComboBox25.Items.Clear()
            ComboBox25.Items.AddRange(New Object() {"-", "0.00-0.09", "0.10-0.24", "0.25-0.39", "0.40-0.54", "0.55-0.74", _
                "0.75-0.99", "1.00-1.29", "1.30-1.69", "1.70-2.39", "2.40-3.99", "4.00-"})
            ComboBox25.Text = "-"

            ComboBox24.Items.Clear()
            ComboBox24.Items.AddRange(New Object() {"-", "00.0-00.9", "01.0-02.9", "03.0-05.9", "06.0-09.9", "10.0-19.9", "20.0-99.9"})
            ComboBox24.Text = "-"

            ComboBox23.Items.Clear()
            ComboBox23.Items.AddRange(New Object() {"-", "00.0-00.1", "00.2-00.4", "00.5-00.9", "01.0-01.9", "02.0-02.9", "03.0-04.9", "05.0-07.9", "08.0-09.9", "10.0-11.9", "12.0-14.9", "15.0-19.9", _
            "20.0-29.9", "30.0-99.9"})
            ComboBox23.Text = "-"

            ComboBox22.Items.Clear()
            ' ComboBox22 and ComboBox19 share the finer band list up to "200-". ComboBox21 and
            ' ComboBox18 stop at "140-", and ComboBox20 and ComboBox17 stop at "160-".
            ComboBox22.Items.AddRange(New Object() {"-", "000-059", "060-079", "080-099", _
                "100-119", "120-139", "140-159", "160-179", "180-199", "200-"})
            ComboBox22.Text = "-"

            ComboBox21.Items.Clear()
            ComboBox21.Items.AddRange(New Object() {"-", "000-059", "060-079", "080-099", _
                "100-119", "120-139", "140-"})
            ComboBox21.Text = "-"

            ComboBox20.Items.Clear()
            ComboBox20.Items.AddRange(New Object() {"-", "000-059", "060-079", "080-099", _
                "100-119", "120-159", "160-"})
            ComboBox20.Text = "-"

            ComboBox19.Items.Clear()
            ComboBox19.Items.AddRange(New Object() {"-", "000-059", "060-079", "080-099", _
                "100-119", "120-139", "140-159", "160-179", "180-199", "200-"})
            ComboBox19.Text = "-"

            ComboBox18.Items.Clear()
            ComboBox18.Items.AddRange(New Object() {"-", "000-059", "060-079", "080-099", _
                "100-119", "120-139", "140-"})
            ComboBox18.Text = "-"

            ComboBox17.Items.Clear()
            ComboBox17.Items.AddRange(New Object() {"-", "000-059", "060-079", "080-099", _
                "100-119", "120-159", "160-"})
            ComboBox17.Text = "-"

        Catch ex As Exception
            ' A failure partway leaves the combo boxes filled before it with their new items, and
            ' the later ones with whatever they held before.
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
