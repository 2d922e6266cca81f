' Charts each horse's estimated win probability, read from the ResultMain table of
' HTExpectation.MDB in the folder Module2.MyPath. Load reads every row once to fill the header
' labels with race details, and it keeps the largest Probability it sees. Paint uses Hnum and
' MaxProbability from Load to size the axes through GraphPaint.AxisDrawM. GraphDraw then reopens
' the database and plots one point per row through GraphPaint.GraphDraw1M.
Option Explicit On 

Imports System.Drawing.Graphics
Imports System.Data.OleDb
Imports System.Math
Public Class Graph01
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566
    ''' <summary>
    ''' GraphDraw sets this on its first failure, so repeated Paint events show the error message
    ''' once instead of on every repaint.
    ''' </summary>
    Dim PaintErrorShown As Boolean
    ''' <summary>
    ''' Takes TOUSUU from the last row Load reads and becomes Xmax of the chart.
    ''' </summary>
    Dim Hnum As Integer 'Number of Head
    Dim Race As String

    ''' <summary>
    ''' GraphDraw overwrites these fields row by row, so between calls they hold only the last row
    ''' plotted.
    ''' </summary>
    Dim Hno As Integer
    Dim Bno As Integer
    Dim HName As String
    Dim TCKRank As String
    Dim ProbRank As String
    Dim NoDatFlgJ As Integer
    Dim DataNum As Integer
    Dim MFKanji As String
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
    ''' The highest Probability over all rows in Load. Paint rounds it up to get Ymax.
    ''' </summary>
    Dim MaxProbability As Single

    Private Sub Graph01_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As OleDbConnection = Nothing
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader = Nothing
        Dim sql As String
        Dim DGJ, TrnaJ, TRACKJ, SHUBETUJ, HONDAI As String
        Dim KyoriJ As Integer
        Dim GrcdJ As String
        Dim Tenkai As String
        Dim CondWeather, CondGrcd, CondHno, CondTenkai As Integer
        Dim GradeJ As String
        Dim Windspeed As String
        Dim MaxWet As String
        Dim MonthN As Integer
        Dim DayN As Integer
        Dim YearN As Long

        Try

            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)
            Button1.Location = New System.Drawing.Point(MyFormSizeX - 100, MyFormSizeY - 65)
            Button1.Size = New Size(80, 24)

            ' GraphDraw builds the same connection string, so a change to the file name or
            ' provider must be made in both places.
            cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Module2.MyPath & "\" & "HTExpectation.MDB")

            ' Resetting to zero lets the loop keep a running maximum. If every Probability is zero
            ' or negative, it stays 0.
            MaxProbability = 0
            sql = "SELECT * From ResultMain;"
            cm = cn.CreateCommand()
            cm.CommandText = sql
            cn.Open()
            dr = cm.ExecuteReader()
            ' Each column is overwritten on every row, so the labels below show the values of the
            ' last row read.
            While dr.Read()
                Race = dr("RACE")
                YearN = dr("Year")
                MonthN = dr("Month")
                DayN = dr("Day")
                TrnaJ = dr("TrnaJ")
                DGJ = dr("DGJ")
                KyoriJ = dr("Kyori")
                TRACKJ = dr("TRACKJ")
                SHUBETUJ = dr("SHUBETUJ")
                HONDAI = dr("HONDAI")
                GradeJ = dr("GRADEJ")
                CondGrcd = dr("CondGrcd")
                ' Numeric condition codes are converted by DataCorrectClass helpers, and the
                ' returned strings feed Label3.
                GrcdJ = DataCorrectClass.GRCDM(CondGrcd)
                CondWeather = dr("CondWeather")
                Windspeed = DataCorrectClass.WeatherChangeM(CondWeather)
                CondHno = dr("CondHno")
                MaxWet = DataCorrectClass.HnoChangeM(CondHno)
                Hnum = dr("TOUSUU")
                CondTenkai = dr("Tenkai")
                Tenkai = DataCorrectClass.TenkaiChangeM(CondTenkai)
                Probability = dr("Probability")
                If MaxProbability < Probability Then
                    MaxProbability = Probability
                End If
            End While
            dr.Close()
            cn.Close()

            Label1.AutoSize = True
            Label1.Size = New Size(400, 16)
            Label1.Location = New System.Drawing.Point(10, 2)
            Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' Mid takes two characters of Race starting at position 11 as the race number. If Race
            ' is shorter than 11 characters, Mid returns an empty string and only "R" is shown.
            Label1.Text = "推定勝率" & "　" & CStr(YearN) & "-" & CStr(MonthN) & "-" & CStr(DayN) _
                     & " " & TrnaJ & " " _
               & Mid(Race, 11, 2) & "R " & HONDAI

            Label2.AutoSize = True
            Label2.Size = New Size(400, 12)
            Label2.Location = New System.Drawing.Point(10, 20)
            Label2.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' The numbers are converted with CStr first, so the mix of & and + all concatenates
            ' strings.
            Label2.Text = DGJ & " " & CStr(KyoriJ) & "m " & TRACKJ + " Grade:" + GradeJ + " " + SHUBETUJ + " " + CStr(Hnum) + "頭" + Chr(13) + Chr(10)
            Label3.AutoSize = True
            Label3.Size = New Size(300, 12)
            Label3.Location = New System.Drawing.Point(410, 24)
            Label3.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = "馬場状態:" + GrcdJ + "   天候:" + Windspeed _
            + "   荒れ具合:" + MaxWet + "   展開予想:" + Tenkai

        Catch ex As Exception
            ' Inside the Catch, Err.Description holds the message of the caught exception.
            MsgBox(Err.Description)
        Finally
            ' The Finally block also runs after the explicit closes in the Try block; closing an
            ' already closed connection is allowed.
            If dr IsNot Nothing Then dr.Close()
            If cn IsNot Nothing Then cn.Close()
        End Try
    End Sub

    Private Sub GraphDraw(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal xMin As Single, ByVal yMin As Single)
        '推定勝率　1着どり確率
        Dim x As Single
        Dim y As Single
        Dim BnoNum As Integer
        Dim strProb As String
        Dim strHName As String
        Dim cn As OleDbConnection = Nothing
        Dim dr As OleDbDataReader = Nothing

        Try
            cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Module2.MyPath & "\" & "HTExpectation.MDB")
            Dim sql As String = "SELECT * From ResultMain;"
            Dim cm As OleDbCommand = cn.CreateCommand
            cm.CommandText = sql
            cn.Open()
            dr = cm.ExecuteReader()
            While dr.Read()
                Hno = dr("HNO")
                Bno = dr("BNO")
                HName = dr("HNAME")
                NoDatFlgJ = dr("NoDatFlg")
                DataNum = dr("DataNum")
                Probability = dr("Probability")
                ' With xMin and yMin at 0, a row with HNO 5 and Probability 12.34 is drawn at x=5,
                ' y=12.34 and labelled "12.3%".
                x = CSng(Hno) - xMin
                y = CSng(Probability) - yMin
                BnoNum = CInt(Bno)
                strProb = Format(Probability, "0.0") + "%"
                strHName = HName
                GraphPaint.GraphDraw1M(e, x, y, strProb, strHName, BnoNum)
            End While
            dr.Close()
            cn.Close()
        Catch ex As Exception
            ' Paint calls this on every repaint, so without the flag a persistent database error
            ' would pop up a message box repeatedly.
            If Not PaintErrorShown Then
                PaintErrorShown = True
                MsgBox(Err.Description)
            End If
        Finally
            If dr IsNot Nothing Then dr.Close()
            If cn IsNot Nothing Then cn.Close()
        End Try

    End Sub
    Private Sub Graph01_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim Xmax, Ymax, Xmin, Ymin As Integer
        Dim Xct, Yct As Integer
        Dim Xstr As String
        Dim Ystr As String

        Try

            '推定勝率グラフのX軸は馬ナンバー

            Xmax = Hnum
            ' CInt rounds half to even. MaxProbability 34 gives 3.4→3→50, 35 gives 3.5→4→60, and
            ' 25 gives 2.5→2→40, so Ymax sits at least 15 above the maximum.
            Ymax = CInt(10 * CInt(MaxProbability / 10) + 20)
            Xmin = 0
            Ymin = 0
            Xstr = "馬番"
            Ystr = "推定勝率％"

            Xct = 1
            Yct = 10
            ' The axes are drawn on the same Graphics before GraphDraw, so the plotted points
            ' appear on top of them.
            GraphPaint.AxisDrawM(e, Xmax, Ymax, Xmin, Ymin, Xct, Yct, 1, 10, 1)

            ' The axis captions are reset on every Paint rather than once in Load.
            Label4.AutoSize = False
            Label4.BackColor = Color.WhiteSmoke
            Label4.Text = Ystr
            Label4.Size = New Size(14, 100)
            Label4.Location = New System.Drawing.Point(10, 64)

            Label5.AutoSize = False
            Label5.BackColor = Color.WhiteSmoke
            Label5.TextAlign = ContentAlignment.MiddleRight
            Label5.Text = Xstr
            Label5.Size = New Size(100, 14)
            ' Like Button1, this is placed relative to MyFormSizeX and MyFormSizeY, so resizing
            ' the form through those fields keeps the controls aligned.
            Label5.Location = New System.Drawing.Point(MyFormSizeX - 120, MyFormSizeY - 88)

            ' The database is queried again on every repaint, because GraphDraw keeps no cached
            ' rows.
            GraphDraw(e, Xmin, Ymin)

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
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        Dim ie As Object

        Try
            ' The object is late-bound through COM. If the browser object cannot be created, the
            ' error goes to the Catch below.
            ie = CreateObject("InternetExplorer.application")
            ie.Visible = True
            ie.Navigate("http://www.manual-site.example/manual/HTWindows/W16.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
