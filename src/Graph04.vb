' Plots each runner's past relative ability values (能力２) over time for one race, read from the
' ResultPastData table in HTExpectation.MDB under MyPath. Load reads every row once through OleDb
' to fill the race header labels and to find the date and ability ranges. Paint turns those ranges
' into axes and then calls GraphDraw, which rereads the same table through ADODB and draws one
' line per horse number. The shared fields MaxHno and MinHno choose which block of horse numbers
' is drawn; the range buttons change them and force a repaint. Load must therefore have run before
' Paint, or the ranges and Hnum are unset.
Imports System
Imports ADODB
Imports System.Data.OleDb
Public Class Graph04
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        '            この呼び出しは、Windows フォーム デザイナで必要です。

        InitializeComponent()

        '            InitializeComponent() 呼び出しの後で初期化を追加します

    End Sub

#End Region
    ''' <summary>
    ''' Form size in pixels. Load places the bottom row of buttons from these two numbers, and Paint
    ''' places the x-axis title from them, so changing them moves those controls with the form.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566
    ''' <summary>
    ''' Set on the first drawing error so GraphDraw shows its message box only once; Paint runs
    ''' again on every repaint and would otherwise raise a box each time.
    ''' </summary>
    Dim PaintErrorShown As Boolean
    ''' <summary>
    ''' Runner count, taken from TOUSUU of the last row Load reads. It decides which range buttons
    ''' are shown and is the upper bound of the horse-number loop in GraphDraw.
    ''' </summary>
    Dim Hnum As Integer
    Dim Race As String
    Dim Hno As Integer
    Dim Bln As String
    Dim MF As Integer
    Dim Bno As Integer
    Dim PastRace As String
    Dim PastTrna As Integer
    Dim PastYear As Integer
    Dim PastMonthDay As String
    ''' <summary>
    ''' Race date as a day count. Paint and GraphDraw turn it into a fractional year by dividing by
    ''' 365.25 and adding 1990.
    ''' </summary>
    Dim PastKijitu As Single
    Dim PastDistance As Long
    Dim PastDistanceGroup As Integer
    Dim PastShubetu As Integer
    Dim PastTrack As Integer
    Dim PastDG As Integer
    Dim PastGrade As String
    Dim PastGrcd1 As Integer
    Dim PastGrcd2 As Integer
    Dim PastWeather As Integer
    Dim PastHnum As Integer
    Dim PastHno As Integer
    Dim PastHnoRate As Single
    Dim PastBno As Integer
    Dim PastOrder1 As Integer
    Dim PastOrder2 As Integer
    Dim PastOrderRate1 As Integer
    Dim PastOrderRate2 As Integer
    Dim PastAcd As Integer
    Dim PastDeff As String
    Dim PastTime As Single
    Dim PastJockeyWeight As Long
    Dim PastHorseWeight As Long
    Dim PastL3FTime As Single
    Dim PastFavor As Single
    Dim PastWinOdds As Single
    Dim PastAblTime As Single
    Dim PastAbl1 As Single
    Dim PastAbl2 As Single
    Dim PastL3FAbl As Single
    ''' <summary>
    ''' Ranges over every row read in Load; Paint turns the dates into the x-axis years and the
    ''' ability values into the y-axis limits.
    ''' </summary>
    Dim MaxDate As Single
    Dim MinDate As Single
    Dim MaxAbl As Single
    Dim MinAbl As Single
    ''' <summary>
    ''' Inclusive band of horse numbers that GraphDraw draws. Load starts it at 1 to 6, and each
    ''' range button replaces it.
    ''' </summary>
    Dim MaxHno As Integer
    Dim MinHno As Integer

    ''' <summary>
    ''' Sets up the layout, scans all past-race rows to fill the shared fields and ranges, writes
    ''' the header labels from the last row, and shows the range buttons that the runner count
    ''' needs.
    ''' </summary>
    Private Sub Graph04_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MyDay As Integer
        Dim cnDB As OleDbConnection
        Dim cmDB As OleDbCommand
        Dim drDB As OleDbDataReader
        Dim MySQL As String
        Dim MyYear As Long
        Dim MyMonth As Integer
        Dim MyTrna As String
        Dim MyDG As String
        Dim MyKyori As Integer
        Dim MyTrack As String
        Dim MyShubetu As String
        Dim MyHondai As String
        Dim MyGrade As String
        Dim MyGrcd As String
        Dim MyHno As String
        Dim MyWeather As String
        Dim MyTenkai As String
        Try

            'フォームの大きさを設定する
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            ' Buttons are placed from the form size: with 792 by 566, the close button sits at
            ' (692, 501) and the range buttons at y 506, 100 pixels apart.
            Me.Button1.Location = New System.Drawing.Point(MyFormSizeX - 100, MyFormSizeY - 65)
            Me.Button1.Size = New System.Drawing.Size(80, 24)
            Me.Button1.Text = "閉じる"
            Me.Button2.Location = New System.Drawing.Point(10, MyFormSizeY - 60)
            Me.Button2.Size = New System.Drawing.Size(80, 24)
            Me.Button2.Text = "馬番1～6"
            Me.Button3.Location = New System.Drawing.Point(110, MyFormSizeY - 60)
            Me.Button3.Size = New System.Drawing.Size(80, 24)
            Me.Button3.Text = "馬番7～12"
            Me.Button4.Location = New System.Drawing.Point(210, MyFormSizeY - 60)
            Me.Button4.Size = New System.Drawing.Size(80, 24)
            Me.Button4.Text = "馬番13～18"
            Me.Button5.Location = New System.Drawing.Point(310, MyFormSizeY - 60)
            Me.Button5.Size = New System.Drawing.Size(80, 24)
            Me.Button5.Text = "馬番19～24"
            Me.Button6.Location = New System.Drawing.Point(410, MyFormSizeY - 60)
            Me.Button6.Size = New System.Drawing.Size(80, 24)
            Me.Button6.Text = "馬番25～28"

            ' The connection opens only when the reader is needed; the Finally block closes it
            ' again if an exception skips the normal Close calls.
            cnDB = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            MaxHno = 6
            MinHno = 1
            ' These seeds are replaced by the first row: MinDate starts above any day count from
            ' 1990 (100000 days is the year 2263), so the earliest past race starts the axis.
            MaxDate = 0
            MinDate = 100000
            ' MaxAbl starts at 0, so any positive value replaces it. MinAbl starts at 1, so it can
            ' only fall, and the y-axis lower bound from Paint's rounding is therefore never above
            ' 0.9.
            MaxAbl = 0
            MinAbl = 1

            'レースデータのクエリを作成する（馬名の設定）
            MySQL = "SELECT ResultPastData.* From ResultPastData order by 馬番, 期日;"

            'レースデータのコマンドを作成する
            cmDB = cnDB.CreateCommand
            cmDB.CommandText = MySQL

            ' レースデータのデータリーダーをOpenする
            Call cnDB.Open()
            drDB = cmDB.ExecuteReader()
            ' レースデータの各レコードを成績順にセットする

            While drDB.Read

                ' Every column is copied into the shared fields on each row, so after the loop
                ' they hold the last row's values. Only the date and ability values feed the range
                ' checks below. A Null column cannot be converted to these types and lands in the
                ' Catch.
                Race = drDB("RACE")
                Hno = drDB("馬番")
                Bln = drDB("血統番号")
                MF = drDB("性別")
                PastRace = drDB("レース番号")
                PastTrna = drDB("場所")
                PastYear = drDB("年")
                PastMonthDay = drDB("月日")
                PastKijitu = drDB("期日")
                PastDistance = drDB("距離")
                PastDistanceGroup = drDB("距離区分")
                PastShubetu = drDB("種別")
                PastTrack = drDB("TRACK")
                PastDG = drDB("芝ダート")
                PastGrade = drDB("グレード")
                PastGrcd1 = drDB("馬状")
                PastGrcd2 = drDB("馬場状態")
                PastWeather = drDB("天候")
                PastHnum = drDB("頭数")
                PastHno = drDB("HNO")
                PastHnoRate = drDB("馬番比")
                PastBno = drDB("BNO")
                PastOrder1 = drDB("着順")
                PastOrder2 = drDB("着順2")
                PastOrderRate1 = drDB("着順比")
                PastOrderRate2 = drDB("着順比2")
                PastAcd = drDB("事故")
                PastDeff = drDB("着差")
                PastTime = drDB("タイム")
                PastJockeyWeight = drDB("斤量")
                PastHorseWeight = drDB("馬体重")
                PastL3FTime = drDB("L3FTime")
                PastFavor = drDB("人気")
                PastWinOdds = drDB("単勝")
                PastAblTime = drDB("能力タイム")
                PastAbl1 = drDB("能力１")
                PastAbl2 = drDB("能力２")
                PastL3FAbl = drDB("L3FAbl")

                'PelveBexデータ
                Race = drDB("RACE")
                MyYear = drDB("Year")
                MyMonth = drDB("Month")
                MyDay = drDB("Day")
                MyTrna = drDB("TrnaJ")
                MyDG = drDB("DGJ")
                MyKyori = drDB("Kyori")
                MyTrack = drDB("TRACKJ")
                MyShubetu = drDB("SHUBETUJ")
                MyHondai = drDB("HONDAI")
                MyGrade = drDB("GRADEJ")
                ' The going, weather, field-size and pace columns pass through DataCorrectClass
                ' methods to get display text for Label3.
                MyGrcd = DataCorrectClass.GRCDM(drDB("CondGrcd"))
                MyWeather = DataCorrectClass.WeatherChangeM(drDB("CondWeather"))
                MyHno = DataCorrectClass.HnoChangeM(drDB("CondHno"))
                Hnum = drDB("TOUSUU")
                MyTenkai = DataCorrectClass.TenkaiChangeM(drDB("Tenkai"))

                If MaxDate < PastKijitu Then
                    MaxDate = PastKijitu
                End If
                If MinDate > PastKijitu Then
                    MinDate = PastKijitu
                End If
                If MaxAbl < PastAbl2 Then
                    MaxAbl = PastAbl2
                End If
                ' Ability values of 0.8 or below are kept out of the minimum, so they do not pull
                ' the y-axis down.
                If MinAbl > PastAbl2 And PastAbl2 > 0.8 Then
                    MinAbl = PastAbl2
                End If
            End While
            drDB.Close()
            cnDB.Close()
            Label1.AutoSize = True
            Label1.Size = New System.Drawing.Size(400, 16)
            Label1.Location = New System.Drawing.Point(10, 2)
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            ' Characters 11 and 12 of the RACE key are shown as the race number in front of "R".
            Label1.Text = "過去の走破タイム（相対値）" & "　" & MyYear & "-" & MyMonth & "-" & MyDay & " " & MyTrna & " " & Mid(Race, 11, 2) & "R " & MyHondai
            Label2.AutoSize = True
            Label2.Size = New System.Drawing.Size(400, 12)
            Label2.Location = New System.Drawing.Point(10, 20)
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))

            Label2.Text = MyDG & " " & MyKyori & "m " & MyTrack & " Grade:" & MyGrade & " " & MyShubetu & " " & Hnum & "頭" & vbCrLf
            Label3.AutoSize = True
            Label3.Size = New System.Drawing.Size(300, 12)
            Label3.Location = New System.Drawing.Point(410, 24)
            Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))

            Label3.Text = "馬場状態:" & MyGrcd & "   天候:" & MyWeather & "   荒れ具合:" & MyHno & "   展開予想:" & MyTenkai

            ' Shows one range button for each block of six numbers that the runner count reaches;
            ' for example, 14 runners shows the 1-6, 7-12 and 13-18 buttons. A count above 28
            ' changes none of the buttons.
            If Hnum <= 6 Then
                Button2.Visible = True
                Button2.Enabled = True
                Button3.Visible = False
                Button3.Enabled = False
                Button4.Visible = False
                Button4.Enabled = False
                Button5.Visible = False
                Button5.Enabled = False
                Button6.Visible = False
                Button6.Enabled = False
            ElseIf Hnum >= 7 And Hnum <= 12 Then
                Button2.Visible = True
                Button2.Enabled = True
                Button3.Visible = True
                Button3.Enabled = True
                Button4.Visible = False
                Button4.Enabled = False
                Button5.Visible = False
                Button5.Enabled = False
                Button6.Visible = False
                Button6.Enabled = False
            ElseIf Hnum >= 13 And Hnum <= 18 Then
                Button2.Visible = True
                Button2.Enabled = True
                Button3.Visible = True
                Button3.Enabled = True
                Button4.Visible = True
                Button4.Enabled = True
                Button5.Visible = False
                Button5.Enabled = False
                Button6.Visible = False
                Button6.Enabled = False
            ElseIf Hnum >= 19 And Hnum <= 24 Then
                Button2.Visible = True
                Button2.Enabled = True
                Button3.Visible = True
                Button3.Enabled = True
                Button4.Visible = True
                Button4.Enabled = True
                Button5.Visible = True
                Button5.Enabled = True
                Button6.Visible = False
                Button6.Enabled = False
            ElseIf Hnum >= 25 And Hnum <= 28 Then
                Button2.Visible = True
                Button2.Enabled = True
                Button3.Visible = True
                Button3.Enabled = True
                Button4.Visible = True
                Button4.Enabled = True
                Button5.Visible = True
                Button5.Enabled = True
                Button6.Visible = True
                Button6.Enabled = True
            End If
        Catch ex As Exception
            ' Err.Description holds the message of the exception caught here.
            MsgBox(Err.Description)
        Finally
            If Not drDB Is Nothing Then drDB.Close()
            If Not cnDB Is Nothing Then cnDB.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Draws the lines for horse numbers from MinHno to MaxHno; these parameters hide the fields of
    ''' the same names. Coordinates are passed to GraphPaint as offsets from xMin and yMin, the axis
    ''' origin that Paint used.
    ''' </summary>
    Private Sub GraphDraw(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal xMin As Single, ByVal yMin As Single, ByVal MaxHno As Integer, ByVal MinHno As Integer)
        Dim MyAcd1 As Integer
        Dim MyxBefore As Single
        Dim MyyBefore As Single
        Dim cnDB As ADODB.Connection
        Dim rsDB As Recordset
        Dim MyMaxcount As Integer
        Dim MySQL As String
        Dim I As Integer
        Dim MyHno As Integer
        Dim MyHnoFirst As Boolean
        Dim MyAbl2 As String
        Dim MyKijitu As String
        Dim ZeroX As Single
        Dim ZeroY As Single
        Dim fnt As Font

        Try

            cnDB = New ADODB.Connection
            rsDB = New Recordset
            MyMaxcount = 0
            MyxBefore = 0
            MyyBefore = 0
            MyAcd1 = 0
            fnt = New Font("MS UI Gothic", 9, FontStyle.Regular)

            'コネクションの設定
            cnDB.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB"
            cnDB.Open()

            'レースデータのクエリを作成する（馬名の設定）
            MySQL = "SELECT ResultPastData.* From ResultPastData order by 馬番, 期日;"
            'レコードセットの設定
            rsDB.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rsDB.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' A dynamic cursor is used so that the loop can call MoveFirst for each horse number;
            ' a forward-only cursor would not allow that rewind.
            rsDB.Open(MySQL, cnDB)

            ' The whole recordset is scanned once per horse number, so the work grows with runner
            ' count times row count. A horse's rows arrive in date order, which makes consecutive
            ' matches consecutive points of one line.
            For I = 1 To Hnum
                rsDB.MoveFirst()
                MyHnoFirst = True
                'レースデータの各レコードを成績順にセットする
                With rsDB
                    Do Until rsDB.EOF
                        MyMaxcount = MyMaxcount + 1
                        If I = .Fields("馬番").Value Then
                            Hno = .Fields("馬番").Value
                            PastKijitu = .Fields("期日").Value
                            PastAbl2 = .Fields("能力２").Value
                            PastAcd = .Fields("事故").Value

                            ' Example: with xMin 2009, a day count of 7305 gives 7305 / 365.25 +
                            ' 1990 - 2009 = 1.0.
                            ZeroX = PastKijitu / 365.25 + 1990 - xMin
                            ZeroY = PastAbl2 - yMin
                            MyHno = Bno
                            MyAbl2 = Format(PastAbl2, "0.00")
                            MyKijitu = Hno.ToString
                            ' The horse number is drawn once, at that horse's first race, and only
                            ' when the number lies in the selected band.
                            If Hno <= MaxHno And Hno >= MinHno And MyHnoFirst Then
                                Call GraphPaint.HnoDrawM(e, Hno, ZeroX, ZeroY)
                                MyHnoFirst = False
                            End If
                            ' Previous coordinates of zero mark the horse's first race, so no
                            ' segment is drawn to it.
                            If MyxBefore <> 0 And MyyBefore <> 0 Then
                                ' A segment joins the previous race only when this race's ability
                                ' is positive and neither race has a nonzero 事故 value. Such a race
                                ' therefore leaves a gap on both of its sides.
                                If PastAbl2 > 0 And PastAcd = 0 And MyAcd1 = 0 Then
                                    If Hno <= MaxHno And Hno >= MinHno Then
                                        Call GraphPaint.GraphDraw2M(e, ZeroX, ZeroY, MyxBefore, MyyBefore, MyAbl2, MyKijitu, Hno)
                                    End If
                                End If
                            End If
                            ' The previous point is updated even when no segment was drawn, so the
                            ' next segment starts from this race.
                            MyxBefore = ZeroX
                            MyyBefore = ZeroY
                            MyAcd1 = PastAcd
                        End If
                        .MoveNext()
                    Loop
                End With
                ' Cleared so that the next horse's first point is not joined to this horse's last
                ' one.
                MyxBefore = 0
                MyyBefore = 0
                MyAcd1 = 0
            Next

            rsDB.Close()
            cnDB.Close()
        Catch ex As Exception
            If Not PaintErrorShown Then
                PaintErrorShown = True
                MsgBox(Err.Description)
            End If
        Finally
            ' Each object is closed only while it is still open, because ADODB raises an error
            ' when a closed object is closed again.
            If Not rsDB Is Nothing AndAlso rsDB.State <> ADODB.ObjectStateEnum.adStateClosed Then rsDB.Close()
            If Not cnDB Is Nothing AndAlso cnDB.State <> ADODB.ObjectStateEnum.adStateClosed Then cnDB.Close()
            If Not fnt Is Nothing Then fnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the axes from the ranges found in Load, places the axis titles, and then draws the
    ''' lines for the current horse-number band.
    ''' </summary>
    Private Sub Graph04_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim MyEndYear As Integer
        Dim MyEndMonth As Integer
        Dim MyStartYear As Integer
        Dim MyStartMonth As Integer
        Dim MyStartDate As Long
        Dim MyEndDate As Long
        Dim xMax As Single
        Dim xMin As Single
        Dim yMax As Single
        Dim yMin As Single
        Dim xTitle As String
        Dim yTitle As String
        Dim xInterval As Single
        Dim xMarkInterval As Single
        Dim yInterval As Single
        Dim yMarkInterval As Single
        Dim MarkDigit As Integer
        Try
            ' Start year and month are taken from MinDate. For example, 7305 days gives year 2010
            ' and month Int((7305 - 20 * 365.25) / 30.5) = 0, with months counted from zero.
            MyStartYear = CInt(Int(MinDate / 365.25) + 1990)
            MyStartMonth = CInt(Int((MinDate - (MyStartYear - 1990) * 365.25) / 30.5))
            If MyStartMonth < 10 Then
                MyStartDate = CLng(MyStartYear.ToString & "0" & MyStartMonth.ToString)
            ElseIf MyStartMonth >= 10 Then
                MyStartDate = CLng(MyStartYear.ToString & MyStartMonth.ToString)
            End If
            MyEndYear = CInt(Int(MaxDate / 365.25) + 1990)
            MyEndMonth = CInt(Int((MaxDate - (MyEndYear - 1990) * 365.25) / 30.5))
            If MyEndMonth < 10 Then
                MyEndDate = CLng(MyEndYear.ToString & "0" & MyEndMonth.ToString)
            ElseIf MyEndMonth >= 10 Then
                MyEndDate = CLng(MyEndYear.ToString & MyEndMonth.ToString)
            End If

            ' The x-axis runs from the year before the earliest race to the year after the latest;
            ' races from 2010 to 2012 give an axis from 2009 to 2013.
            xMax = MyEndYear + 1
            ' The maximum is cut down and the minimum raised to a tenth, and 0.1 is then added or
            ' subtracted. With MaxAbl 1.03 and MinAbl 0.92, the axis runs from 0.9 to 1.1.
            yMax = Int(MaxAbl * 10) / 10 + 0.1

            xMin = MyStartYear - 1
            yMin = Math.Ceiling(MinAbl * 10) / 10 - 0.1
            xTitle = "年月日"
            yTitle = "能力タイム"
            xInterval = 1
            xMarkInterval = 0.01
            yInterval = 1
            yMarkInterval = 0.05
            MarkDigit = 2
            ' Axes are drawn before the lines, so GraphDraw's strokes lie on top of them.
            Call GraphPaint.AxisDrawM(e, xMax, yMax, xMin, yMin, xInterval, xMarkInterval, yInterval, yMarkInterval, MarkDigit)
            Label4.AutoSize = False
            Label4.BackColor = Color.WhiteSmoke
            Label4.Text = yTitle
            Label4.Size = New System.Drawing.Size(14, 90)
            Label4.Location = New System.Drawing.Point(10, 64)
            Label5.AutoSize = False
            Label5.BackColor = Color.WhiteSmoke
            Label5.TextAlign = ContentAlignment.MiddleRight
            Label5.Text = xTitle
            Label5.Size = New System.Drawing.Size(100, 14)
            Label5.Location = New System.Drawing.Point(MyFormSizeX - 120, MyFormSizeY - 88)
            ' The same xMin and yMin used for the axes are passed on, because GraphDraw's
            ' coordinates are offsets from them.
            Call GraphDraw(e, xMin, yMin, MaxHno, MinHno)

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Refresh repaints at once, so Paint reruns GraphDraw with the new band of horse
            ' numbers.
            MaxHno = 6
            MinHno = 1
            Me.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            ' Selects horse numbers 7 to 12 and repaints.
            MaxHno = 12
            MinHno = 7
            Me.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            ' Selects horse numbers 13 to 18 and repaints.
            MaxHno = 18
            MinHno = 13
            Me.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            ' Selects horse numbers 19 to 24 and repaints.
            MaxHno = 24
            MinHno = 19
            Me.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            ' Selects horse numbers 25 to 28 and repaints.
            MaxHno = 28
            MinHno = 25
            Me.Refresh()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        Dim ObjBrows As Object
        Try
            ' Microsoft Internet Exporerコントロールの起動
            ObjBrows = CreateObject("InternetExplorer.application")
            ObjBrows.Visible = True
            ObjBrows.Navigate("http://www.help.example/manual/HTWindows/W119.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
