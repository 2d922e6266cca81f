' Shows a chart of win odds per horse number for one race stored in the ResultMain table of the
' local HTExpectation database. Load reads every row once to fill the header labels and to find
' the horse count and the highest odds. Paint draws the axes from those two values and then calls
' GraphDraw, which reads the table again and plots one point per row. Load must run before
' painting, because Hnum and MaxOdds set the axis ranges. Paint errors are reported once per form
' through a shared flag, and Label6 opens a help page.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Partial Public Class Graph03

    ''' <summary>
    ''' Fixed form size in pixels. Load applies it with a fixed border, so the button and x-axis
    ''' label, which are placed from these values, stay near the lower right.
    ''' </summary>
    Private MyFormSizeX As Integer = 792
    Private MyFormSizeY As Integer = 566
    ''' <summary>
    ''' Horse count read from TOUSUU in Load. Paint uses it as the x-axis maximum.
    ''' </summary>
    Private Hnum As Integer
    ''' <summary>
    ''' Set on the first drawing error so that repeated Paint events don't each open a message box.
    ''' It is never reset, so later errors stay silent.
    ''' </summary>
    Private PaintErrorShown As Boolean
    ''' <summary>
    ''' Race key. The header shows its characters 11 to 12 as the race number.
    ''' </summary>
    Dim Race As String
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
    ''' Largest odds over all rows, found in Load. Paint adds 20 to it for the y-axis maximum.
    ''' </summary>
    Dim MaxOdds As Single

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Graph03_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            ' With the 792 x 566 size, the button sits at 692, 501.
            Button1.Location = New Point(MyFormSizeX - 100, MyFormSizeY - 65)
            Button1.Size = New System.Drawing.Size(80, 24)

            Dim Con1 As OleDbConnection
            Dim SQLstr As String
            Dim Cmd1 As OleDbCommand
            ' Starts as Nothing so the Finally block closes the reader only if ExecuteReader got
            ' as far as returning one.
            Dim Reader1 As OleDbDataReader = Nothing
            Con1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Dim Month As Integer
            Dim Day As Integer
            Dim Year As Long
            Dim TRNA As String
            Dim TRACK As String
            Dim Kyori As Integer
            Dim DG As String
            Dim SHUBETU As String
            Dim HONDAI As String
            Dim GRADE As String
            Dim GRCD As String
            Dim Weather As String
            Dim HnoText As String
            Dim TENKAI As String
            ' Reset before the scan. With no rows it stays 0, and the y-axis then runs to 20.
            MaxOdds = 0
            SQLstr = "SELECT * From ResultMain;"
            Cmd1 = Con1.CreateCommand
            Cmd1.CommandText = SQLstr
            Con1.Open()
            Try
            Reader1 = Cmd1.ExecuteReader
            ' Each row overwrites the header fields, so the labels show whatever the last row
            ' holds, while MaxOdds keeps the maximum across all rows.
            Do While Reader1.Read = True
                Race = Reader1("RACE")
                Year = Reader1("Year")
                Month = Reader1("Month")
                Day = Reader1("Day")
                TRNA = Reader1("TrnaJ")
                DG = Reader1("DGJ")
                Kyori = Reader1("Kyori")
                TRACK = Reader1("TRACKJ")
                SHUBETU = Reader1("SHUBETUJ")
                HONDAI = Reader1("HONDAI")
                GRADE = Reader1("GRADEJ")
                ' The condition codes pass through DataCorrectClass conversions before they are
                ' shown in Label3.
                GRCD = DataCorrectClass.GRCDM(Reader1("CondGrcd"))
                Weather = DataCorrectClass.WeatherChangeM(Reader1("CondWeather"))
                HnoText = DataCorrectClass.HnoChangeM(Reader1("CondHno"))
                Hnum = Reader1("TOUSUU")
                TENKAI = DataCorrectClass.TenkaiChangeM(Reader1("Tenkai"))
                Odds = Reader1("Odds")
                If MaxOdds < Odds Then MaxOdds = Odds
            Loop
            Finally
                ' Closing here releases the database even when a read or a type conversion inside
                ' the loop throws.
                If Reader1 IsNot Nothing Then Reader1.Close()
                Con1.Close()
            End Try
            Label1.AutoSize = True
            Label1.Size = New System.Drawing.Size(400, 16)
            Label1.Location = New System.Drawing.Point(10, 2)
            Label1.Font = New System.Drawing.Font("MS UI Gothic", 12, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            ' Mid is 1-based, so it takes the characters at positions 11 and 12 of Race and puts R
            ' after them.
            Label1.Text = "単勝オッズ" & "　" & Year & "-" & Month & "-" & Day & " " & TRNA & " " & Mid(Race, 11, 2) & "R " & HONDAI

            Label2.AutoSize = True
            Label2.Size = New System.Drawing.Size(400, 12)
            Label2.Location = New System.Drawing.Point(10, 20)
            Label2.Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label2.Text = DG & " " & Kyori & "m " & TRACK & " Grade:" & GRADE & " " & SHUBETU & " " & Hnum & "頭" & vbNewLine
            Label3.AutoSize = True
            Label3.Size = New System.Drawing.Size(300, 12)
            Label3.Location = New System.Drawing.Point(410, 24)
            Label3.Font = New System.Drawing.Font("MS UI Gothic", 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Label3.Text = "馬場状態:" & GRCD & _
                            "   " & "天候:" & Weather & _
                            "   " & "荒れ具合:" & HnoText & _
                            "   " & "展開予想:" & TENKAI

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Plots one point per ResultMain row, with x as the horse number minus xMin and y as the odds
    ''' minus yMin, labelled with the odds and the horse name. The table is reopened and read on
    ''' every paint.
    ''' </summary>
    Private Sub GraphDraw(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal xMin As Single, ByVal yMin As Single)
        Try
            Dim Con1 As OleDbConnection
            Dim SQLstr As String
            Dim Cmd1 As OleDbCommand
            Dim Reader1 As OleDbDataReader = Nothing
            Dim Koro As Single
            Dim OddsY As Single
            Dim Ninki As Integer
            Dim NinkiW As String
            Dim Title As String
            Con1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            SQLstr = "SELECT * From ResultMain;"
            Cmd1 = Con1.CreateCommand
            Cmd1.CommandText = SQLstr
            Con1.Open()
            Try
            Reader1 = Cmd1.ExecuteReader
            Do While Reader1.Read = True
                Hno = Reader1("HNO")
                Bno = Reader1("BNO")
                HName = Reader1("HNAME")
                NoDatFlgJ = Reader1("NoDatFlg")
                DataNum = Reader1("DataNum")
                Odds = Reader1("Odds")
                Koro = Hno - xMin
                OddsY = Odds - yMin
                ' Bno is what GraphDraw1M receives as its Ninki argument.
                Ninki = Bno
                ' One decimal place, so odds of 3.46 are shown as 3.5.
                NinkiW = Format(Odds, "0.0")
                Title = HName
                GraphPaint.GraphDraw1M(e, Koro, OddsY, NinkiW, Title, Ninki)
            Loop
            Finally
                If Reader1 IsNot Nothing Then Reader1.Close()
                Con1.Close()
            End Try
        Catch ex As Exception
            ' Only the first failure is shown, since Paint can fire many times while the form is
            ' open.
            If Not PaintErrorShown Then
                PaintErrorShown = True
                MsgBox(Err.Description)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every repaint. It draws the axes from the values Load stored, lays out the axis
    ''' labels and then plots the points.
    ''' </summary>
    Private Sub Graph03_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim X_Top As Integer
        Dim Y_Top As Integer
        Dim X_Max As Integer
        Dim Y_Max As Integer
        Dim X_Label As String
        Dim Y_Label As String
        Dim X_Min As Integer
        Dim X_Degree As Integer
        Dim Y_Min As Integer
        Dim Y_Degree As Integer
        Dim Pachi As Integer

        Try
            X_Max = Hnum

            ' CInt rounds to the nearest integer, so odds of 45.6 give 46 + 20 = 66, leaving
            ' headroom above the highest point.
            Y_Max = CInt(MaxOdds) + 20

            X_Top = 0
            Y_Top = 0

            X_Label = "馬番"
            Y_Label = "単勝オッズ"

            X_Min = 1
            X_Degree = 20
            Y_Min = 1
            Y_Degree = 20
            Pachi = 1

            GraphPaint.AxisDrawM(e, X_Max, Y_Max, _
                        X_Top, Y_Top, _
                        X_Min, X_Degree, Y_Min, Y_Degree, Pachi)

            Label4.AutoSize = False
            Label4.BackColor = System.Drawing.Color.WhiteSmoke
            Label4.Text = Y_Label
            ' The label is only 14 pixels wide and 100 tall, so the y-axis label runs down the
            ' left edge.
            Label4.Size = New System.Drawing.Size(14, 100)
            Label4.Location = New System.Drawing.Point(10, 64)
            Label5.AutoSize = False
            Label5.BackColor = System.Drawing.Color.WhiteSmoke
            Label5.TextAlign = ContentAlignment.BottomCenter
            Label5.Text = X_Label
            Label5.Size = New System.Drawing.Size(100, 14)
            ' With the fixed form size this puts the x-axis label at 672, 478, just above the
            ' close button.
            Label5.Location = New System.Drawing.Point(MyFormSizeX - 120, MyFormSizeY - 88)

            ' X_Top and Y_Top are both 0, so GraphDraw subtracts nothing from the horse numbers or
            ' the odds.
            GraphDraw(e, X_Top, Y_Top)
        Catch ex As Exception
            If Not PaintErrorShown Then
                PaintErrorShown = True
                MsgBox(Err.Description)
            End If
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub


    Private Sub Label6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.Click
        Try
            '新しいIEの起動//
            Dim IE
            ' Late-bound COM automation creates the object by its ProgID at run time and makes it
            ' visible before it navigates to the help page.
            IE = CreateObject("InternetExplorer.application")
            With IE
                .Visible = True
                .Navigate("http://www.help-site.example/manual/HTWindows/W18.html") 'ファイルを開く//
            End With
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
