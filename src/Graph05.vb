Option Explicit On

Imports System.Data.OleDb
''' <summary>
''' The predicted running time of each runner (BaseAbl2Lst of ResultMain, the 能力TIME column of
''' ResultForm), one bar per horse number. Graph06 draws another column of ResultMain the same way:
''' it sets MyColumn and the titles.
''' </summary>
Public Class Graph05
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566
    Dim PaintErrorShown As Boolean
    Dim Hnum As Integer 'Number of Head
    Dim Race As String

    Dim Hno As Integer
    Dim Bno As Integer
    Dim HName As String
    Dim MyValue As Single
    ''' <summary>The ResultMain column drawn, the graph's title and the y axis title.</summary>
    Protected MyColumn As String = "BaseAbl2Lst"
    Protected MyTitle As String = "予測走破タイム"
    Protected MyAxisTitle As String = "能力タイム"
    ''' <summary>
    ''' The y axis: a tick every MyTick, a label every MyLabelStep, both ends on steps of 1 /
    ''' MyPerUnit. Graph06 sets steps for its last-3F times of some 31 to 39 seconds.
    ''' </summary>
    Protected MyTick As Single = 0.01
    Protected MyLabelStep As Single = 0.05
    Protected MyPerUnit As Single = 10
    ''' <summary>
    ''' The highest and lowest MyColumn in ResultMain, found in Load and used by Paint to size
    ''' the y axis. Both start at 1, so the axis always shows the 1.000 line.
    ''' </summary>
    Dim MaxAbl As Single
    Dim MinAbl As Single

    Private Sub Graph05_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim sql As String
        Dim DGJ, TrnaJ, TRACKJ, SHUBETUJ, HONDAI As String
        Dim KyoriJ As Integer
        Dim GrcdJ As String
        Dim Tenkai As String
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

            cn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Module2.MyPath & "\" & "HTExpectation.MDB")

            MaxAbl = 1
            MinAbl = 1
            sql = "SELECT * From ResultMain;"
            cm = cn.CreateCommand()
            cm.CommandText = sql
            cn.Open()
            dr = cm.ExecuteReader()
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
                GrcdJ = DataCorrectClass.GRCDM(dr("CondGrcd"))
                Windspeed = DataCorrectClass.WeatherChangeM(dr("CondWeather"))
                MaxWet = DataCorrectClass.HnoChangeM(dr("CondHno"))
                Hnum = dr("TOUSUU")
                Tenkai = DataCorrectClass.TenkaiChangeM(dr("Tenkai"))
                MyValue = dr(MyColumn)
                If MaxAbl < MyValue Then MaxAbl = MyValue
                If MinAbl > MyValue Then MinAbl = MyValue
            End While
            dr.Close()
            cn.Close()

            Label1.AutoSize = True
            Label1.Size = New Size(400, 16)
            Label1.Location = New System.Drawing.Point(10, 2)
            Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label1.Text = MyTitle & "　" & CStr(YearN) & "-" & CStr(MonthN) & "-" & CStr(DayN) _
                     & " " & TrnaJ & " " _
               & Mid(Race, 11, 2) & "R " & HONDAI

            Label2.AutoSize = True
            Label2.Size = New Size(400, 12)
            Label2.Location = New System.Drawing.Point(10, 20)
            Label2.Font = New Font("MS UI Gothic", 10, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label2.Text = DGJ & " " & CStr(KyoriJ) & "m " & TRACKJ + " Grade:" + GradeJ + " " + SHUBETUJ + " " + CStr(Hnum) + "頭" + Chr(13) + Chr(10)
            Label3.AutoSize = True
            Label3.Size = New Size(300, 12)
            Label3.Location = New System.Drawing.Point(410, 24)
            Label3.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = "馬場状態:" + GrcdJ + "   天候:" + Windspeed _
            + "   荒れ具合:" + MaxWet + "   展開予想:" + Tenkai

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub GraphDraw(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal xMin As Single, ByVal yMin As Single)
        Dim cn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Module2.MyPath & "\" & "HTExpectation.MDB")
        Dim dr As OleDbDataReader = Nothing
        Try
            Dim sql As String = "SELECT * From ResultMain;"
            Dim cm As OleDbCommand = cn.CreateCommand
            cm.CommandText = sql
            cn.Open()
            dr = cm.ExecuteReader()
            While dr.Read()
                Hno = dr("HNO")
                Bno = dr("BNO")
                HName = dr("HNAME")
                MyValue = dr(MyColumn)
                ' The bar rises from the bottom of the axis (yMin) to the runner's value.
                GraphPaint.GraphDraw1M(e, CSng(Hno) - xMin, MyValue - yMin, Format(MyValue, "0.000"), HName, CInt(Bno))
            End While
            dr.Close()
            cn.Close()
        Catch ex As Exception
            If Not PaintErrorShown Then
                PaintErrorShown = True
                MsgBox(Err.Description)
            End If
        Finally
            If dr IsNot Nothing Then dr.Close()
            cn.Close()
        End Try

    End Sub
    Private Sub Graph05_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim Xmax, Ymax, Xmin, Ymin As Single

        Try

            Xmax = Hnum
            Xmin = 0
            ' The y axis runs in steps of 1 / MyPerUnit (0.1) and leaves at least half a step below
            ' the lowest and above the highest value: 0.952 to 1.034 gives 0.9 to 1.1.
            Ymax = Int(MaxAbl * MyPerUnit + 0.5) / MyPerUnit + 1 / MyPerUnit
            Ymin = Int(MinAbl * MyPerUnit - 0.5) / MyPerUnit

            GraphPaint.AxisDrawM(e, Xmax, Ymax, Xmin, Ymin, 1, MyTick, 1, MyLabelStep, 1)

            Label4.AutoSize = False
            Label4.BackColor = Color.WhiteSmoke
            Label4.Text = MyAxisTitle
            Label4.Size = New Size(14, 100)
            Label4.Location = New System.Drawing.Point(10, 64)

            Label5.AutoSize = False
            Label5.BackColor = Color.WhiteSmoke
            Label5.TextAlign = ContentAlignment.MiddleRight
            Label5.Text = "馬番"
            Label5.Size = New Size(100, 14)
            Label5.Location = New System.Drawing.Point(MyFormSizeX - 120, MyFormSizeY - 88)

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
End Class
