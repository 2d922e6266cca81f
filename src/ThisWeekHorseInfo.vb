' Shows one horse's profile on a fixed-size form. On load, the form sizes and centres itself,
' builds a title from shared race globals, lays out Panel1 and the close button, then calls
' HorseDataDraw. HorseDataDraw scans the JVDUmaThisWeek table in HTSource2.MDB for the first row
' whose KettoNum equals ShussoubaBLN and turns that row into dozens of labels. CommonObj creates
' each label, and the caller places it on Panel1 at a hand-computed position. The Paint handler
' draws a framed three-generation pedigree tree whose bracket lines join the name labels, so its
' fixed coordinates must change together with the label positions. PanelSizeX and PanelSizeY are
' set in Load and read by Paint, so Load must run before the panel first paints.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports ADODB
Imports DAO
Imports MSHTML
Imports SHDocVw

Public Class ThisWeekHorseInfo
    ''' <summary>
    ''' Fixed outer size of the form in pixels. Load derives the centred position, the panel size
    ''' and the title width from this pair; for example, the title is 792 - 300 = 492 wide.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 585
    Dim MyHno As Integer
    Dim MyHname As String
    Dim MyBLN As Long
    Dim MyHNameBlood As String

    ''' <summary>
    ''' Panel1's top-left corner within the form, assigned once in Load before the panel is moved
    ''' there.
    ''' </summary>
    Dim PanelX As Integer
    Dim PanelY As Integer
    ''' <summary>
    ''' Copies of Panel1's size, written in Load and read by the Paint handler and the close-button
    ''' placement. With the constants above they hold 778 and 527, so the pedigree frame comes out
    ''' 778 - 306 = 472 wide.
    ''' </summary>
    Dim PanelSizeX As Integer
    Dim PanelSizeY As Integer

    ''' <summary>
    ''' Runs the designer-generated InitializeComponent, so Panel1, Label1 and Button1 exist before
    ''' the Load handler repositions and resizes them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Any exception while laying out the form is shown in a message box, and the remaining Load
    ''' steps are skipped. HorseDataDraw has its own Catch, so a failed database read still leaves
    ''' the form open with whatever labels were added before the failure.
    ''' </summary>
    Private Sub ThisWeekHorseInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Setting the wait cursor and then pumping pending messages with DoEvents lets the
            ' cursor change show before the blocking database read in HorseDataDraw starts.
            Cursor.Current = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' 表示位置
            PanelX = 4
            ' 22 keeps the panel below the title label, which sits at y 5 and is 17 high.
            PanelY = 22

            ' フォーム
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            ' Centres the form inside MyWindowWidth by MyWindowHeight, less a 3 and 2 pixel
            ' allowance. The / operator yields a Double, which is converted to Integer when the
            ' Point is built, rounding halves to even. For example, a width of 1024 gives (1024 -
            ' 792 - 3) / 2 = 114.5, which becomes 114.
            Me.Location = New System.Drawing.Point((MyWindowWidth - MyFormSizeX - 3) / 2, (MyWindowHeight - MyFormSizeY - 2) / 2)     '位置
            ' The size comes from the same 792 by 585 constants. The FixedSingle border set above
            ' stops the user from resizing the form, which all the fixed label and paint
            ' coordinates rely on.
            Me.Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)      ' サイズ

            ' タイトル
            Label1.Text = "競走馬情報   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai
            ' Label1's text joins the shared date, course and title globals, and takes characters
            ' 11 and 12 of NowRace as the race number before the R. With AutoSize off, that text
            ' is clipped to a fixed 492 by 17 box at (10, 5).
            Label1.AutoSize = False
            Label1.Size = New System.Drawing.Size(MyFormSizeX - 300, 17)
            Label1.Location = New System.Drawing.Point(10, 5)
            Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))

            ' ペイントパネル
            Panel1.Location = New Point(PanelX, PanelY)
            Panel1.BackColor = Color.WhiteSmoke
            ' 792 - 14 = 778 wide by 585 - 58 = 527 high. PanelSizeX and PanelSizeY below must
            ' equal this size, because the Paint frame width and the button position are
            ' computed from them.
            Panel1.Size = New System.Drawing.Size(MyFormSizeX - 14, MyFormSizeY - 58)
            PanelSizeX = MyFormSizeX - 14
            PanelSizeY = MyFormSizeY - 58

            ' Closeボタン
            Button1.Location = New Point(PanelSizeX - 90, PanelSizeY - 32)
            ' The button was just placed at (778 - 90, 527 - 32) = (688, 495). With the 80 by 24
            ' size set here, it spans x 688 to 768 and y 495 to 519, within the 778 by 527 panel
            ' area.
            Button1.BackColor = System.Drawing.SystemColors.Control
            Button1.Size = New System.Drawing.Size(80, 24)
            Button1.Refresh()

            ' Labels are built only after Panel1 has its final location, size and colour. The
            ' pedigree frame and brackets come separately from Panel1's Paint handler whenever the
            ' panel repaints.
            Call HorseDataDraw()

        Catch ex As Exception
            ' エラー
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the horse's row and builds its labels on Panel1. The three data objects are declared
    ''' before the Try so the Catch can close whichever ones were created. Only the first row whose
    ''' KettoNum equals ShussoubaBLN is drawn. If no row matches, the loop reads the whole table and
    ''' adds no labels, leaving only the painted frame and brackets.
    ''' </summary>
    Private Sub HorseDataDraw()
        ' 検索のみ
        Dim MyConnection As OleDb.OleDbConnection = Nothing
        Dim MyOleDbCommand As OleDb.OleDbCommand = Nothing
        Dim MyOleDbDataReader As OleDb.OleDbDataReader = Nothing
        Try
            Dim MySQL As String

            ' コネクション設定
            MyConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource2.MDB")        ' 出馬表テーブル

            ' 検索SQL生成

            ' 本日レース
            MySQL = "SELECT * FROM JVDUmaThisWeek"
            ' The connection string points the Jet 4.0 OLE DB provider at HTSource2.MDB in the
            ' folder held by MyPath. A missing or locked file makes Open throw, which the Catch at
            ' the end of this method reports.
            MyConnection.Open()

            ' コマンド設定
            MyOleDbCommand = New OleDb.OleDbCommand(MySQL, MyConnection)

            ' データーリーダー設定
            MyOleDbDataReader = MyOleDbCommand.ExecuteReader()

            ' レース項目インデックス
            Dim MyIdx As Integer = 1
            ' MyIdx starts at 1 and MyTabIndex at 0. Every CommonObj call stamps the new label
            ' with both values and then increments them, so labels are named FieldLabel1,
            ' FieldLabel2 and so on, with tab indexes 0, 1 and so on in creation order.
            Dim MyTabIndex As Integer
            ' Receives each new label from CommonObj through a ByRef Object parameter. VB copies
            ' the new reference back into this Label-typed variable after the call, so each With
            ' block below configures the label just created, never an earlier one.
            Dim MyLabel As System.Windows.Forms.Label

            ' レース項目を表示
            While MyOleDbDataReader.Read()
                ' Rows are read in table order until the first whose KettoNum equals the shared
                ' ShussoubaBLN. That row is drawn and Exit While ends the loop, so later rows with
                ' the same key are never shown.
                If ShussoubaBLN = MyOleDbDataReader("KettoNum") Then   '馬バルンがあったら
                    ' Horizontal unit for the statistics area. Box columns use sngSeisu * n - 6
                    ' with n = 1, 11, 21 … 71. After the Single result is rounded to Integer, this
                    ' gives x 4, 102, 200, 298, 396, 494, 592 and 690. Each box is 80 wide, so
                    ' columns sit 98 px apart with 18 px gaps, and the last ends at 770, inside
                    ' the 778 px panel.
                    Dim sngSeisu As Single = 9.8
                    ' Vertical step. The box rows use intKasanariY * r - c, giving y 156, 249,
                    ' 342 and 435. Each box is 91 high, so rows leave 2 px gaps and the last
                    ' row ends at 526, one pixel inside the 527 px panel.
                    Dim intKasanariY As Integer = 16
                    Dim intFirstLeft As Integer = 24
                    Dim intFirstTop As Integer = 100
                    Dim intDisX As Integer = 5 '左からOフセット
                    ' Vertical unit of the pedigree tree. Multiples of 9 set each name label's
                    ' top, and the bracket coordinates in the Paint handler are matched to those
                    ' tops.
                    Dim intDisY As Integer = 9
                    'レース項目
                    '馬名
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .Font = New Font("MS UI Gothic", 14, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                        .Size = New System.Drawing.Size(100, 40)
                        ' Top-left text stack. Its x is 9.8 - 6 = 3.8, rounded to 4. Its tops are
                        ' 16 * k minus a small offset: 2 for this name, then 34, 50, 65, 81, 113
                        ' and 128 for the lines that follow. This name alone uses 14 pt bold,
                        ' replacing CommonObj's 9 pt default.
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 1 - 14)
                        .Text = MyOleDbDataReader("Bamei")
                    End With
                    ' Each label is added to the panel right after it is configured. An exception
                    ' on a later field therefore stops the remaining labels, but the ones already
                    ' added stay on screen.
                    Panel1.Controls.Add(MyLabel)

                    ' 馬英名
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 3 - 14)
                        ' Only the first 36 characters of the English name are kept; Mid returns
                        ' the whole string when it is shorter.
                        .Text = Mid(MyOleDbDataReader("BameiEng"), 1, 36)
                    End With
                    Panel1.Controls.Add(MyLabel)

                    ' 生年月日
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 4 - 14)
                        ' BirthDate is cut by position into characters 1–4, 5–6 and 7–8, so a
                        ' value such as 20180415 becomes 2018/04/15 followed by 生れ. A shorter
                        ' value yields short or empty pieces rather than an error, because Mid
                        ' returns an empty string past the end. The three codes after the date go
                        ' to DataCorrectClass converters, and the results are joined with single
                        ' spaces.
                        .Text = Mid((MyOleDbDataReader("BirthDate")), 1, 4) & "/" & Mid((MyOleDbDataReader("BirthDate")), 5, 2) & "/" & Mid((MyOleDbDataReader("BirthDate")), 7, 2) & "生れ " & DataCorrectClass.MFM(CType(MyOleDbDataReader("SexCD"), Integer)) & " " & DataCorrectClass.UmaKigouM(CType(MyOleDbDataReader("UmaKigoCD"), String)) & " " & DataCorrectClass.KeiroM(CType(MyOleDbDataReader("KeiroCD"), String))
                    End With
                    Panel1.Controls.Add(MyLabel)

                    ' 所属
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 5 - 15)
                        ' TozaiCD is handed to DataCorrectClass.TozaiM unchanged, and
                        ' ChokyosiRyakusyo is appended as stored, before the 厩舎 suffix.
                        .Text = "所属: " & DataCorrectClass.TozaiM(MyOleDbDataReader("TozaiCD")) & " " & MyOleDbDataReader("ChokyosiRyakusyo") & " 厩舎"
                    End With
                    Panel1.Controls.Add(MyLabel)

                    ' 生産者
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        ' AutoSize is switched off so a long breeder name wraps inside a fixed 280
                        ' by 32 box of two text lines. The box spans y 81 to 113, ending exactly
                        ' where the 産地 line starts.
                        .Size = New System.Drawing.Size(280, 32)
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 6 - 15)
                        .Text = "生産者: " & MyOleDbDataReader("BreederName")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    ' 産地
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        ' The 産地 line sits at 16 * 8 - 15 = 113, skipping the second row reserved
                        ' for a wrapped breeder name.
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 8 - 15)
                        .Text = "産地: " & MyOleDbDataReader("SanchiName")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    ' 馬主
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        ' A fixed 200 by 26 box at y 128 ends at 154, two pixels above the prize
                        ' block that starts at y 156.
                        .Size = New System.Drawing.Size(200, 26)
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 9 - 16)
                        .Text = "馬主: " & MyOleDbDataReader("BanusiName")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '賞金情報
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(200, 78)
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 11 - 20)
                        ' FormatCurrency with -1 uses the regional default for decimals, and
                        ' the symbol also follows regional settings. PadLeft(14) right-aligns
                        ' each amount in the fixed-width font so the six totals line up. Six
                        ' lines of 13 px need 78, and the width of 200 from x 4
                        ' ends at 204, just left of the running-style box at 206.
                        .Text = "平地本賞金累計　:" & FormatCurrency(MyOleDbDataReader("RuikeiHonsyoHeiti"), -1).PadLeft(14, " ") & vbCrLf & "障害本賞金累計　:" & FormatCurrency(MyOleDbDataReader("RuikeiHonsyoSyogai"), -1).PadLeft(14, " ") & vbCrLf & "平地付加賞金累計:" & FormatCurrency(MyOleDbDataReader("RuikeiFukaHeichi"), -1).PadLeft(14, " ") & vbCrLf & "障害付加賞金累計:" & FormatCurrency(MyOleDbDataReader("RuikeiFukaSyogai"), -1).PadLeft(14, " ") & vbCrLf & "平地収得賞金累計:" & FormatCurrency(MyOleDbDataReader("RuikeiSyutokuHeichi"), -1).PadLeft(14, " ") & vbCrLf & "障害収得賞金累計:" & FormatCurrency(MyOleDbDataReader("RuikeiSyutokuSyogai"), -1).PadLeft(14, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '脚質傾向
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(70, 65)
                        ' 9.8 * 21 = 205.8 rounds to 206, and the top is shared with the prize
                        ' block at y 156. The 70 by 65 box holds the title plus four counts at 13
                        ' px per line and ends at x 276, clear of the first statistics box at 298.
                        .Location = New System.Drawing.Point(sngSeisu * 21, intKasanariY * 11 - 20)
                        ' Every count here and in the boxes below passes through CInt before
                        ' PadLeft. A null in any of these columns makes CInt throw, which jumps to
                        ' the Catch at the end of the method and stops every later label from
                        ' being built. Counts of 1000 or more are wider than the 3-character pad
                        ' and push the column out.
                        .Text = "[脚質傾向]" & vbCrLf & "逃げ: " & CStr(CInt(MyOleDbDataReader("Kyakusitu0"))).PadLeft(3, " ") & vbCrLf & "先行: " & CStr(CInt(MyOleDbDataReader("Kyakusitu1"))).PadLeft(3, " ") & vbCrLf & "差し: " & CStr(CInt(MyOleDbDataReader("Kyakusitu2"))).PadLeft(3, " ") & vbCrLf & "追込: " & CStr(CInt(MyOleDbDataReader("Kyakusitu3"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)


                    '総合成績
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        ' The first row of result boxes starts at the fourth column, x 298,
                        ' because the prize and running-style blocks fill the left side of that
                        ' row. 中央合計 follows at 396, and the three turf boxes at 494, 592 and 690.
                        .Location = New System.Drawing.Point(sngSeisu * 31 - 6, intKasanariY * 11 - 20)
                        ' Box colours group by kind throughout: LightSkyBlue for the overall and
                        ' central totals, LightGreen for turf, SaddleBrown with white text for
                        ' dirt, and LightGray for obstacle races.
                        .BackColor = Color.LightSkyBlue
                        ' Each box shows six lines from field suffixes 0 to 5: 1st to 5th
                        ' place, then 着外. With the title, seven lines of 13 px fill the 91 px height.
                        .Text = "[総合]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuSogokaisu0"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuSogokaisu1"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuSogokaisu2"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuSogokaisu3"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuSogokaisu4"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuSogokaisu5"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '中央成績
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 41 - 6, intKasanariY * 11 - 20)
                        .BackColor = Color.LightSkyBlue
                        .Text = "[中央合計]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuChuokaisu0"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuChuokaisu1"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuChuokaisu2"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuChuokaisu3"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuChuokaisu4"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuChuokaisu5"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)


                    '能力成績
                    '芝･直
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        ' ChakuKaisuBa fields use two digits. The first picks the track group in
                        ' the order of the box titles: turf straight, right, left (0–2), dirt
                        ' straight, right, left (3–5) and obstacle (6). The second is the finish
                        ' slot, so 芝･直線 1着 reads ChakuKaisuBa00.
                        .Location = New System.Drawing.Point(sngSeisu * 51 - 6, intKasanariY * 11 - 20)
                        .BackColor = Color.LightGreen
                        .Text = "[芝･直線]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa00"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa01"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa02"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa03"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa04"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa05"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '芝･右
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 61 - 6, intKasanariY * 11 - 20)
                        .BackColor = Color.LightGreen
                        .Text = "[芝･右]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa10"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa11"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa12"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa13"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa14"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa15"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '芝･左
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 71 - 6, intKasanariY * 11 - 20)
                        .BackColor = Color.LightGreen
                        .Text = "[芝･左]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa20"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa21"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa22"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa23"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa24"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa25"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ･直
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        ' The second row restarts at the left column with the three dirt boxes,
                        ' then the obstacle box at x 298 and the four turf going boxes from 396 to
                        ' 690, so all eight columns are used.
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 17 - 23)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ･直線]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa30"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa31"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa32"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa33"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa34"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa35"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ･右
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 11 - 6, intKasanariY * 17 - 23)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ･右]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa40"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa41"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa42"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa43"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa44"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa45"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ･左
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 21 - 6, intKasanariY * 17 - 23)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ･左]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa50"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa51"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa52"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa53"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa54"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa55"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '障害
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 31 - 6, intKasanariY * 17 - 23)
                        .BackColor = Color.LightGray
                        .Text = "[障害]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa60"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa61"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa62"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa63"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa64"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuBa65"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)


                    '状態成績
                    '芝･良
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 41 - 6, intKasanariY * 17 - 23)
                        .BackColor = Color.LightGreen
                        ' ChakuKaisuJyotai fields use a two-digit group, then the finish slot.
                        ' Groups 00–03 are turf by going in the order 良, 稍重, 重, 不良; 04–07 are
                        ' dirt; 08–11 are obstacle. So 芝・良 1着 is ChakuKaisuJyotai000 and 障害・不良 着外
                        ' is ChakuKaisuJyotai115.
                        .Text = "[芝・良]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai000"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai001"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai002"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai003"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai004"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai005"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '芝･稍重
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 51 - 6, intKasanariY * 17 - 23)
                        .BackColor = Color.LightGreen
                        .Text = "[芝・稍重]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai010"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai011"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai012"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai013"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai014"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai015"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '芝･重
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 61 - 6, intKasanariY * 17 - 23)
                        .BackColor = Color.LightGreen
                        .Text = "[芝・重]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai020"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai021"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai022"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai023"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai024"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai025"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '芝･不良
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 71 - 6, intKasanariY * 17 - 23)
                        .BackColor = Color.LightGreen
                        .Text = "[芝・不良]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai030"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai031"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai032"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai033"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai034"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai035"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ・良
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        ' The third row again fills all eight columns: the four dirt going boxes
                        ' take x 4 to 298, and the four obstacle going boxes take 396 to 690.
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 22 - 10)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ・良]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai040"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai041"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai042"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai043"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai044"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai045"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ・稍重
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 11 - 6, intKasanariY * 22 - 10)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ・稍重]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai050"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai051"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai052"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai053"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai054"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai055"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ・重
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 21 - 6, intKasanariY * 22 - 10)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ・重]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai060"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai061"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai062"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai063"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai064"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai065"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ・不良
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 31 - 6, intKasanariY * 22 - 10)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ・不良]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai070"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai071"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai072"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai073"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai074"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai075"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '障害・良
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 41 - 6, intKasanariY * 22 - 10)
                        .BackColor = Color.LightGray
                        .Text = "[障害・良]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai080"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai081"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai082"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai083"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai084"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai085"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '障害・稍重
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 51 - 6, intKasanariY * 22 - 10)
                        .BackColor = Color.LightGray
                        .Text = "[障害・稍重]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai090"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai091"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai092"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai093"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai094"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai095"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '障害・重
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 61 - 6, intKasanariY * 22 - 10)
                        .BackColor = Color.LightGray
                        .Text = "[障害・重]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai100"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai101"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai102"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai103"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai104"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai105"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '障害・不良
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 71 - 6, intKasanariY * 22 - 10)
                        .BackColor = Color.LightGray
                        .Text = "[障害・不良]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai110"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai111"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai112"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai113"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai114"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuJyotai115"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)


                    '距離成績
                    '芝1600下
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        ' The fourth row holds six distance boxes, three turf then three dirt, at
                        ' x 4 to 494, read from ChakuKaisuKyori groups 0–5 in the order of the box
                        ' titles. The columns at 592 and 690 stay free, and the race-count label
                        ' sits above that space at x 611.
                        .Location = New System.Drawing.Point(sngSeisu * 1 - 6, intKasanariY * 27 + 3)
                        .BackColor = Color.LightGreen
                        .Text = "[芝1600下]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori00"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori01"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori02"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori03"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori04"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori05"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '芝2200下
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 11 - 6, intKasanariY * 27 + 3)
                        .BackColor = Color.LightGreen
                        .Text = "[芝2200下]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori10"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori11"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori12"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori13"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori14"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori15"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    '芝2200超
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 21 - 6, intKasanariY * 27 + 3)
                        .BackColor = Color.LightGreen
                        .Text = "[芝2200超]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori20"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori21"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori22"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori23"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori24"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori25"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ1600下
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 31 - 6, intKasanariY * 27 + 3)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ1600下]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori30"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori31"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori32"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori33"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori34"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori35"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ2200下
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 41 - 6, intKasanariY * 27 + 3)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ2200下]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori40"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori41"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori42"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori43"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori44"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori45"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)

                    'ダ2200超
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(80, 91)
                        .Location = New System.Drawing.Point(sngSeisu * 51 - 6, intKasanariY * 27 + 3)
                        .BackColor = Color.SaddleBrown
                        .ForeColor = Color.White
                        .Text = "[ダ2200超]　" & vbCrLf & "１着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori50"))).PadLeft(3, " ") & vbCrLf & "２着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori51"))).PadLeft(3, " ") & vbCrLf & "３着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori52"))).PadLeft(3, " ") & vbCrLf & "４着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori53"))).PadLeft(3, " ") & vbCrLf & "５着: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori54"))).PadLeft(3, " ") & vbCrLf & "着外: " & CStr(CInt(MyOleDbDataReader("ChakuKaisuKyori55"))).PadLeft(3, " ")
                    End With
                    Panel1.Controls.Add(MyLabel)


                    ' 登録レース数
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        ' x = 9.8 * 63 - 6 = 611.4, rounded to 611; y = 16 * 31 - 66 = 430.
                        ' This puts the count right of the distance row and above the close
                        ' button at y 495.
                        .Location = New System.Drawing.Point(sngSeisu * 63 - 6, intKasanariY * 31 - 66)
                        ' RaceCount is converted to Integer before ToString; a null here throws
                        ' into the Catch like the counts above.
                        .Text = "JRA=VAN登録レース数: " & CType(MyOleDbDataReader("RaceCount"), Integer).ToString
                    End With
                    Panel1.Controls.Add(MyLabel)

                    ' The horizontal unit switches to 10 for the pedigree area. Columns fall at 10
                    ' * 30 + 16 = 316, 10 * 45 + 16 = 466 and 10 * 60 + 16 = 616, and each label
                    ' is 140 wide, so they end at 456, 606 and 756. The Paint brackets start at
                    ' 456 and 606 and end at 466 and 616, so these numbers must change together.
                    sngSeisu = 10
                    '血統図名前
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    With MyLabel
                        ' y = 9 - 10 = -1, so the caption starts one pixel above the panel top.
                        ' Its WhiteSmoke background covers that part of the frame's top edge,
                        ' which the Paint handler draws at y 4 to 6.
                        .Location = New System.Drawing.Point(sngSeisu * 30 + 16, intDisY * 1 - 10)
                        .Text = "血統図"
                    End With
                    Panel1.Controls.Add(MyLabel)

                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightSkyBlue
                        .Size = New System.Drawing.Size(140, 13)
                        ' First generation: Ketto3Name0 at y 36 and Ketto3Name1 at y 108, each cut
                        ' to 12 characters, against 20 in the later columns. Their vertical
                        ' centres, about 42 and 114, are where the Paint brackets start (43 and
                        ' 115 on the lowest line).
                        .Location = New System.Drawing.Point(sngSeisu * 30 + 16, intDisY * 4)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name0"), 1, 12)
                    End With
                    Panel1.Controls.Add(MyLabel)

                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightPink
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 30 + 16, intDisY * 12)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name1"), 1, 12)
                    End With
                    Panel1.Controls.Add(MyLabel)

                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightSkyBlue
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 45 + 16, intDisY * 2)
                        ' Second generation at x 466. The two children of field n are fields 2n +
                        ' 2 and 2n + 3. So Ketto3Name2 and 3, at y 18 and 54, straddle Name0 at
                        ' 36, and Name4 and 5, at 90 and 126, straddle Name1 at 108. Label colours
                        ' alternate: sky blue for even field numbers, pink for odd.
                        .Text = Mid(MyOleDbDataReader("Ketto3Name2"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)


                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightPink
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 45 + 16, intDisY * 6)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name3"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)


                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightSkyBlue
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 45 + 16, intDisY * 10)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name4"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)

                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightPink
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 45 + 16, intDisY * 14)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name5"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)

                    ' Third generation: eight labels 13 px high at an 18 px pitch (intDisY *
                    ' 2), from y 9 to 135. The last one ends at 148, inside the frame whose
                    ' bottom Paint draws at y 150 to 152.
                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightSkyBlue
                        .Size = New System.Drawing.Size(140, 13)
                        ' Under the same child rule, Name6 and Name7 at y 9 and 27 straddle Name2
                        ' at 18. The pairing continues down to Name12 and Name13 at 117 and 135,
                        ' under Name5 at 126.
                        .Location = New System.Drawing.Point(sngSeisu * 60 + 16, intDisY * 1)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name6"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)


                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightPink
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 60 + 16, intDisY * 3)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name7"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)


                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightSkyBlue
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 60 + 16, intDisY * 5)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name8"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)


                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightPink
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 60 + 16, intDisY * 7)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name9"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)


                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightSkyBlue
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 60 + 16, intDisY * 9)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name10"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)

                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightPink
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 60 + 16, intDisY * 11)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name11"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)

                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightSkyBlue
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 60 + 16, intDisY * 13)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name12"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)


                    Call CommonObj(MyLabel, MyTabIndex, MyIdx)
                    '血統図名前
                    With MyLabel
                        .AutoSize = False
                        .BackColor = Color.LightPink
                        .Size = New System.Drawing.Size(140, 13)
                        .Location = New System.Drawing.Point(sngSeisu * 60 + 16, intDisY * 15)
                        .Text = Mid(MyOleDbDataReader("Ketto3Name13"), 1, 20)
                    End With
                    Panel1.Controls.Add(MyLabel)

                    ' Leaves after the first matching row. The cleanup below closes the reader
                    ' without reading any remaining rows.
                    Exit While

                End If
            End While
            ' データーリーダー破棄
            If IsNothing(MyOleDbDataReader) = False Then
                ' On success, cleanup runs in the order reader, command, connection. An exception
                ' skips these lines, so the Catch repeats the reader and connection closes.
                If MyOleDbDataReader.IsClosed = False Then
                    MyOleDbDataReader.Close()
                End If
            End If
            MyOleDbCommand.Dispose()

            ' コネクション切断
            MyConnection.Close()

        Catch ex As Exception
            ' エラー
            MsgBox(Err.Description)
            ' The reader is still Nothing when the failure happened before ExecuteReader, and the
            ' connection only if its constructor failed, hence both checks. Labels already added
            ' to Panel1 stay visible after the message.
            If IsNothing(MyOleDbDataReader) = False Then MyOleDbDataReader.Close()
            If IsNothing(MyConnection) = False Then MyConnection.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Creates a Label with the shared default style, hands it back through objLabel and advances
    ''' both counters. With intTabIndex 5 and i 6 on entry, the label gets TabIndex 5 and Name
    ''' FieldLabel6, and the caller's variables leave as 6 and 7. Because objLabel is typed Object,
    ''' the With block's assignments are late bound. The label is not added to any container here;
    ''' each caller adds it after setting position and text.
    ''' </summary>
    Private Sub CommonObj(ByRef objLabel As Object, ByRef intTabIndex As Integer, ByRef i As Integer)
        Try
            ' Label作成
            objLabel = New System.Windows.Forms.Label
            With objLabel
                ' The default font for every label is 9 pt ＭＳ ゴシック. Blocks that need something
                ' else, such as the horse name, replace it after this call.
                .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .AutoSize = True
                ' With AutoSize on, a label resizes to its text and this 16 by 16 size is not
                ' kept. Callers that need a fixed or wrapping box turn AutoSize off and set their
                ' own Size.
                .Size = New System.Drawing.Size(16, 16)
                ' WhiteSmoke matches Panel1's background from Load, so plain text labels blend
                ' into the panel and only the coloured boxes stand out.
                .BackColor = Color.WhiteSmoke
                .ForeColor = Color.Black
                .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                .Name = "FieldLabel" & i.ToString
                .TabIndex = intTabIndex
                intTabIndex = intTabIndex + 1
                i += 1
            End With
        Catch ex As Exception
            ' エラー
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Handles Panel1.Paint, so all coordinates are in the panel's client space, the same space as
    ''' the label locations set in HorseDataDraw. The frame and brackets are redrawn on every
    ''' repaint from constants and PanelSizeX alone, so they appear even when no horse row was
    ''' found.
    ''' </summary>
    Private Sub ThisWeekHorseInfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Try
            ' ペインパネル
            Dim MyPen As New Pen(Color.DarkGreen, 1)
            Dim MyPen2 As New Pen(Color.Green, 2)
            Dim MyPen3 As New Pen(Color.LightGreen, 1)

            With e.Graphics
                ' Three rectangles, each moved one pixel up and left from the last, at (300, 6),
                ' (299, 5) and (298, 4). All are 778 - 300 - 6 = 472 wide and 146 high. These use
                ' the shared stock Pens, which are not disposed, unlike the three pens created
                ' above.
                .DrawRectangle(Pens.DarkGreen, 300, 6, PanelSizeX - 300 - 6, 146)
                .DrawRectangle(Pens.Green, 299, 5, PanelSizeX - 300 - 6, 146)
                .DrawRectangle(Pens.LightGreen, 298, 4, PanelSizeX - 300 - 6, 146)

            End With

            ' Bracket from Ketto3Name0 to its children. It starts at x 456, the right edge of the
            ' first-generation label (316 + 140), at y 43 near that label's centre. It fans out to
            ' x 466, the second column's left edge, at y 26 and 61, near the centres of
            ' Ketto3Name2 (18 + 6.5) and Ketto3Name3 (54 + 6.5).
            e.Graphics.DrawLine(MyPen, 456, 43, 466, 26)
            e.Graphics.DrawLine(MyPen, 456, 43, 466, 61)
            e.Graphics.DrawLine(MyPen2, 456, 41, 466, 24)
            e.Graphics.DrawLine(MyPen2, 456, 41, 466, 59)
            e.Graphics.DrawLine(MyPen3, 456, 39, 466, 22)
            e.Graphics.DrawLine(MyPen3, 456, 39, 466, 57)

            ' The same bracket for Ketto3Name1, shifted down 72 px with its labels. The apex is at
            ' 115, and the ends at 98 and 133 sit beside Ketto3Name4 and 5 at y 90 and 126.
            e.Graphics.DrawLine(MyPen, 456, 115, 466, 98)
            e.Graphics.DrawLine(MyPen, 456, 115, 466, 133)
            e.Graphics.DrawLine(MyPen2, 456, 113, 466, 96)
            e.Graphics.DrawLine(MyPen2, 456, 113, 466, 131)
            e.Graphics.DrawLine(MyPen3, 456, 111, 466, 94)
            e.Graphics.DrawLine(MyPen3, 456, 111, 466, 129)


            ' Second-to-third generation brackets run from x 606 (466 + 140) to 616, the third
            ' column's left edge. Their fan is only about 8 px each way because third-column
            ' labels are 18 px apart. This one joins Ketto3Name2 at y 18 to Name6 and Name7 at 9
            ' and 27.
            e.Graphics.DrawLine(MyPen, 606, 25, 616, 17)
            e.Graphics.DrawLine(MyPen, 606, 25, 616, 34)
            e.Graphics.DrawLine(MyPen2, 606, 23, 616, 15)
            e.Graphics.DrawLine(MyPen2, 606, 23, 616, 32)
            e.Graphics.DrawLine(MyPen3, 606, 21, 616, 13)
            e.Graphics.DrawLine(MyPen3, 606, 21, 616, 30)

            ' Joins Ketto3Name3 at y 54 to Name8 and Name9 at 45 and 63. Each of these four
            ' brackets sits 36 px below the previous one, matching the 36 px pitch of the second
            ' column.
            e.Graphics.DrawLine(MyPen, 606, 61, 616, 53)
            e.Graphics.DrawLine(MyPen, 606, 61, 616, 70)
            e.Graphics.DrawLine(MyPen2, 606, 59, 616, 51)
            e.Graphics.DrawLine(MyPen2, 606, 59, 616, 68)
            e.Graphics.DrawLine(MyPen3, 606, 57, 616, 49)
            e.Graphics.DrawLine(MyPen3, 606, 57, 616, 66)

            ' Joins Ketto3Name4 at y 90 to Name10 and Name11 at 81 and 99.
            e.Graphics.DrawLine(MyPen, 606, 97, 616, 89)
            e.Graphics.DrawLine(MyPen, 606, 97, 616, 106)
            e.Graphics.DrawLine(MyPen2, 606, 95, 616, 87)
            e.Graphics.DrawLine(MyPen2, 606, 95, 616, 104)
            e.Graphics.DrawLine(MyPen3, 606, 93, 616, 85)
            e.Graphics.DrawLine(MyPen3, 606, 93, 616, 102)

            ' Joins Ketto3Name5 at y 126 to Name12 and Name13 at 117 and 135. Its lowest end, at y
            ' 142, stays above the frame bottom at 150.
            e.Graphics.DrawLine(MyPen, 606, 133, 616, 125)
            e.Graphics.DrawLine(MyPen, 606, 133, 616, 142)
            e.Graphics.DrawLine(MyPen2, 606, 131, 616, 123)
            e.Graphics.DrawLine(MyPen2, 606, 131, 616, 140)
            e.Graphics.DrawLine(MyPen3, 606, 129, 616, 121)
            e.Graphics.DrawLine(MyPen3, 606, 129, 616, 138)


            ' These pens are created anew on every paint, so each call releases its own three here
            ' once all lines are drawn.
            MyPen.Dispose()
            MyPen2.Dispose()
            MyPen3.Dispose()

        Catch ex As Exception
            ' エラー
            MsgBox(Err.Description)
        End Try

    End Sub


    ''' <summary>
    ''' Closes the form from the button that Load placed at (688, 495) on the panel area.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
