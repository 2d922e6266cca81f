' Displays a chart of each runner's estimated expected value for one race, read from the
' ResultMain table of an Access database in MyPath. On Load the form sizes itself, reads every
' ResultMain row to keep the race header fields and the highest Expectation, and fills three
' header labels. Each Paint draws the axes through GraphPaint.AxisDrawM, using Hnum and
' MaxExpectation from Load to set the scale. It then places the axis titles and calls GraphDraw,
' which queries the table again and plots one point per row. Load has to run first, or both scale
' values stay zero.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb


Public Class Graph02
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form size in pixels; the close button and the X-axis title label are positioned from these
    ''' values, so changing them moves those controls as well.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566


    ''' <summary>
    ''' Runner count from the TOUSUU column of the last row read in Load; Paint passes it to the
    ''' axis drawing as the X page size.
    ''' </summary>
    Dim Hnum As Integer
    Dim Race As String 'レース設定
    Dim Hno As Integer    '馬番
    Dim Bno As Integer    '枠番
    Dim HName As String    '馬名
    Dim TCKRank As String
    Dim ProbRank As String
    Dim NoDatFlgJ As Integer
    Dim DataNum As Integer
    Dim MFKanji As String '前走騎手
    Dim HAGE As Integer
    Dim JockeyWeight As Integer
    Dim KISKANJI As String
    Dim CHOKANJI As String
    Dim RunChar2 As String
    Dim BaseAbl2Lst As Single
    Dim AvgL3FAblLst As Single
    Dim Probability As Single
    Dim ProbOrder As Integer
    Dim Expectation As Single
    Dim ExpectOrder As Integer
    Dim AvgOrderRateLst As Single
    Dim Odds As Single
    ''' <summary>
    ''' Highest Expectation over all ResultMain rows, found in Load; Paint derives the upper axis
    ''' limit from it.
    ''' </summary>
    Dim MaxExpectation As Single
    ''' <summary>
    ''' Set on the first GraphDraw failure so that repeated repaints do not show the message box
    ''' again; it is not reset while the form is open.
    ''' </summary>
    Dim PaintErrorShown As Boolean


    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Graph02_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        '============2004年4月20日================================
        'グラフ表示を行う
        '==============================================================
        Dim cmd1 As OleDbCommand
        Dim cn As OleDbConnection
        Dim Hn As String
        Dim dbDay As Integer
        Dim DGJ As String
        Dim dataReader1 As OleDbDataReader
        Dim baba As String
        Dim GRADEJ As String
        Dim HONDAI As String
        Dim Kyori As Integer
        Dim dbMonth As Integer
        Dim SHUBETUJ As String
        Dim sSQLCTY As String
        Dim Ten As String
        Dim TRACKJ As String
        Dim TrnaJ As String
        Dim tenki As String
        Dim dbYear As Long


        Try

            ' フォームのスタイルを指定する。
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            ' X Y 座標をスクリーンの中央に配置する
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            'フォームのサイズ
            Me.Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            '終了ボタンのサイズ
            Me.Button1.Location = New System.Drawing.Point(MyFormSizeX - 100, MyFormSizeY - 65)
            Me.Button1.Size = New System.Drawing.Size(80, 24)

            'データベースからデータ取り出しますレコードセットを作成
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                        & "Data Source=" & MyPath & "\HTExpectation.MDB")

            ' Cleared before the scan so the maximum comes only from the rows read here.
            MaxExpectation = 0


            sSQLCTY = "SELECT * From ResultMain;"

            cmd1 = cn.CreateCommand
            cmd1.CommandText = sSQLCTY

            cn.Open()
            dataReader1 = cmd1.ExecuteReader

            With dataReader1
                ' Every race field is overwritten on each row, so after the loop the labels show
                ' the last row's values; only Expectation is compared across all rows.
                Do Until .Read() = False
                    Race = dataReader1.Item("RACE")
                    dbYear = dataReader1.Item("Year")
                    dbMonth = dataReader1.Item("Month")
                    dbDay = dataReader1.Item("Day")
                    TrnaJ = dataReader1.Item("TrnaJ")
                    DGJ = dataReader1.Item("DGJ")
                    Kyori = dataReader1.Item("Kyori")
                    TRACKJ = dataReader1.Item("TRACKJ")
                    SHUBETUJ = dataReader1.Item("SHUBETUJ")
                    HONDAI = dataReader1.Item("HONDAI")
                    GRADEJ = dataReader1.Item("GRADEJ")
                    ' The DataCorrectClass helpers turn the stored condition, weather, upset and
                    ' pace codes into display text.
                    baba = DataCorrectClass.GRCDM(dataReader1.Item("CondGrcd"))
                    tenki = DataCorrectClass.WeatherChangeM(dataReader1.Item("CondWeather"))
                    Hn = DataCorrectClass.HnoChangeM(dataReader1.Item("CondHno"))
                    Hnum = dataReader1.Item("TOUSUU")
                    Ten = DataCorrectClass.TenkaiChangeM(dataReader1.Item("Tenkai"))
                    Expectation = dataReader1.Item("Expectation")


                    If MaxExpectation < Expectation Then
                        MaxExpectation = Expectation
                    End If
                Loop
            End With

            dataReader1.Close()
            cn.Close()

            '表示部
            Label1.AutoSize = True
            Label1.Size = New System.Drawing.Size(400, 16)
            Label1.Location = New System.Drawing.Point(10, 2)
            Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, 128)
            ' Characters 11 and 12 of the RACE key are shown as the race number; a key with "11"
            ' in those positions gives "11R".
            Label1.Text = "推定期待値　" & CStr(dbYear) & "-" & CStr(dbMonth) & "-" & CStr(dbDay) & " " & TrnaJ & " " & VB.Mid(Race, 11, 2) & "R " & HONDAI

            Label2.AutoSize = True
            Label2.Size = New System.Drawing.Size(400, 12)
            Label2.Location = New System.Drawing.Point(10, 20)
            Label2.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label2.Text = DGJ & " " & CStr(Kyori) & "m " & TRACKJ & " Grade:" & GRADEJ & " " & SHUBETUJ & " " & CStr(Hnum) & "頭" & vbCrLf


            Label3.AutoSize = True
            Label3.Size = New System.Drawing.Size(300, 12)
            ' At x 410 this label sits to the right of Label1 and Label2, which start at x 10.
            Label3.Location = New System.Drawing.Point(410, 24)
            Label3.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
            Label3.Text = "馬場状態:" & baba & "   天候:" & tenki & "   荒れ具合:" & Hn & "   展開予想:" & Ten

        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            ' These run on success and on failure; the Nothing checks cover an exception thrown
            ' before the connection or reader was created.
            If Not dataReader1 Is Nothing Then dataReader1.Close()
            If Not cn Is Nothing Then cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Plots one point per ResultMain row, offset from the axis origin by xMin and yMin. With both
    ''' at 0, a row with HNO 7 and Expectation 1.236 is drawn at (7, 1.236) and labelled "1.24" with
    ''' its horse name and gate number. The query runs again on every repaint.
    ''' </summary>
    Private Sub GraphDraw(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal xMin As Single, ByVal yMin As Single)
        '============2004/4/20================
        'グラフポイント表示を行う
        '=====================================
        Dim cn As OleDbConnection = Nothing
        Dim dataReader3 As OleDbDataReader = Nothing
        Try
            Dim cmd1 As OleDbCommand
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
                        & "Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim sSQLCTY As String = "SELECT * From ResultMain;"

            cmd1 = cn.CreateCommand
            cmd1.CommandText = sSQLCTY

            cn.Open()
            dataReader3 = cmd1.ExecuteReader

            With dataReader3
                Do Until .Read() = False
                    Hno = dataReader3.Item("HNO")
                    Bno = dataReader3.Item("BNO")
                    HName = dataReader3.Item("HNAME")
                    NoDatFlgJ = dataReader3.Item("NoDatFlg")
                    DataNum = dataReader3.Item("DataNum")
                    Expectation = dataReader3.Item("Expectation")

                    ' The "0.00" format rounds the point label to two decimals.
                    GraphPaint.GraphDraw1M(e, CSng(Hno - xMin), CSng(Expectation - yMin), Format(Expectation, "0.00"), HName, Bno)
                Loop
            End With

            dataReader3.Close()

            '=============================================

            cn.Close()

        Catch ex As Exception
            ' Without this guard, a failing query would raise a new message box on every repaint.
            If Not PaintErrorShown Then
                PaintErrorShown = True
                MsgBox(Err.Description)
            End If
        Finally
            If Not dataReader3 Is Nothing Then dataReader3.Close()
            If Not cn Is Nothing Then cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every repaint. It sets the axis parameters, draws the axes, places the axis titles
    ''' and then plots the points. The points are drawn last so they appear over the grid.
    ''' </summary>
    Private Sub Graph02_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        '============2004/4/20=================================================
        'X軸、Y軸を作成し、目盛、名称を付ける。グラフタイトル、グラフエリアの
        '色指定、名称、色、オリジンカラー等がわかってしまう。
        '=====================================================================

        Dim NoGridX As Integer
        Dim dbYTickInterval As Integer
        Dim dXPageSize As Integer
        Dim dXAxisMin As Integer
        Dim XTitle As String
        Dim dbXTickInterval As Integer
        Dim dbYPageSize As Integer
        Dim dXAxisMax As Integer
        Dim dYAxisMin As Integer
        Dim YTitle As String
        Dim dbXPageSize As Integer


        Try

            'X軸座標を作成
            '項目個別設定要
            dXPageSize = Hnum
            ' CInt rounds to even before adding 2 units of headroom: 3.6 gives 4 and then 6, while
            ' 2.5 gives 2 and then 4.
            dXAxisMax = CInt(MaxExpectation) + 2
            dXAxisMin = 0
            dYAxisMin = 0
            XTitle = "馬番"
            YTitle = "推定期待値"
            ' Ticks and spacing of 1 unit on both axes give one X tick per horse number.
            dbXTickInterval = 1 '目盛の数指定 plotinterval
            dbXPageSize = 1 '一目盛の間隔
            dbYTickInterval = 1 '目盛の数指定 plotinterval
            dbYPageSize = 1 '一目盛の間隔
            NoGridX = 1

            '軸座標情報
            Call GraphPaint.AxisDrawM(e, dXPageSize, dXAxisMax, dXAxisMin, dYAxisMin, _
                dbXTickInterval, dbXPageSize, dbYTickInterval, dbYPageSize, NoGridX)


            'Y軸項目名称

            Label4.AutoSize = False
            Label4.BackColor = Color.WhiteSmoke
            Label4.Text = YTitle '項目により変更要
            Label4.Size = New System.Drawing.Size(14, 100) '項目により変更要
            Label4.Location = New Point(10, 64) '項目により変更要

            '座標軸名称貼り付け
            'X軸項目名称
            Label5.AutoSize = False
            Label5.BackColor = Color.WhiteSmoke
            Label5.TextAlign = ContentAlignment.MiddleRight
            Label5.Text = XTitle '項目により変更要
            Label5.Size = New System.Drawing.Size(100, 14) '項目により変更要
            ' For the 792x566 form this sets the X title label at (672, 478), just above the close
            ' button.
            Label5.Location = New Point(CInt(MyFormSizeX - 120), CInt(MyFormSizeY - 88)) '項目により変更要

            ' The Integer axis minimums widen to Single for GraphDraw, which subtracts them from
            ' each point's coordinates.
            Call GraphDraw(e, dXAxisMin, dYAxisMin)

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    Private Sub Button1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Button1.Click
        Try
            ' Closing the form ends the display; the database connections are already closed after
            ' each read.
            Me.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page in a new browser window through COM late binding on an Object variable,
    ''' which Option Strict Off permits.
    ''' </summary>
    Private Sub Label6_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Label6.Click
        '=============================================
        'ヘルプ表示
        '=============================================
        Dim IEApp As Object


        Try

            'Internet Explorerの起動
            IEApp = VB.CreateObject("InternetExplorer.application")

            'Web表示を可能にする
            IEApp.Visible = True

            'Webページを開く
            IEApp.Navigate("http://www.supplier.example/manual/HTWindows/W17.html")

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

End Class
