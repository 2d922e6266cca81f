Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' 産駒成績: the runners of the current race grouped by one line of their pedigree, and the
''' record of each line's runners on turf and dirt by distance band. BloodKind picks the line as
''' BloodForm's buttons set it: 1 father, 2 father's father, 3 mother's father. The pedigree comes
''' from NowBloodTable, which BloodForm writes; the records from the runners' past races in
''' ResultPastData. Each record reads 1着-2着-3着-着外.
''' </summary>
Public Class BloodForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The form size that the button, label widths and background are derived from, e.g. Button1
    ''' goes to (692, 501).
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566

    ''' <summary>One entry per line (ancestor) of this race, in the order of the runners' numbers.</summary>
    Dim LineNum As Integer
    ''' <summary>
    ''' Slots 0 to 28. Entries 0 to LineNum - 1 are used, and the same index selects a line in
    ''' LineName, LineHorse and the first dimension of LineRecord.
    ''' </summary>
    Dim LineNo(28) As Long
    Dim LineName(28) As String
    Dim LineHorse(28) As String
    ''' <summary>Places per line, turf (1) or dirt (2), distance band 1-5 (KYORIM) and place 1-4 (4 着外).</summary>
    Dim LineRecord(28, 2, 5, 4) As Integer
    ''' <summary>Each runner's KettoNum and the line it belongs to.</summary>
    Dim HorseNum As Integer
    ''' <summary>
    ''' HorseBln(k) is the KettoNum of runner k and HorseLine(k) is the index of its line in the
    ''' Line arrays.
    ''' </summary>
    Dim HorseBln(28) As Long
    Dim HorseLine(28) As Integer

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Load runs four steps in a fixed order. MyLineM fills the line and runner arrays. MyRecordM
    ''' needs HorseBln and HorseLine from it. FieldNameM adds the headers. MyValueDrawM adds one row
    ''' per line from LineRecord. Paint later sizes its background from LineNum.
    ''' </summary>
    Private Sub BloodForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MyKindName As String

        Try
            ' A wait cursor while the database reads and label building run.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Size = New Size(MyFormSizeX, MyFormSizeY)
            Button1.Location = New Point(MyFormSizeX - 100, MyFormSizeY - 65)
            Button1.Size = New Size(80, 24)

            ' Any BloodKind other than 2 or 3, including 1, is shown as the father line.
            Select Case BloodKind
                Case 2
                    MyKindName = "父の父"
                Case 3
                    MyKindName = "母の父"
                Case Else
                    MyKindName = "父"
            End Select

            Label1.AutoSize = False
            Label1.Size = New System.Drawing.Size(MyFormSizeX - 100, 20)
            Label1.Location = New Point(10, 5)
            Label1.Font = New Font("MS UI Gothic", 12, FontStyle.Regular, GraphicsUnit.Point, 128)
            ' Mid(NowRace, 11, 2) takes the two characters from position 11, which are shown
            ' before "R".
            Label1.Text = "産駒成績・" & MyKindName & "   " & NowYear & "-" & NowMonth & "-" & NowDay & " " & NowTrnaJ & " " & Mid(NowRace, 11, 2) & "R " & NowHonDai

            MyLineM()
            MyRecordM()
            FieldNameM(MyKindName)
            MyValueDrawM()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Reads NowBloodTable and gathers the runners under their ancestor of the chosen line
    ''' (Ketto3No0 father, Ketto3No2 father's father, Ketto3No4 mother's father).
    ''' </summary>
    Private Sub MyLineM()
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim MyField As Integer
        Dim MyNo As Long
        Dim i As Integer

        Try
            ' MyField is the column suffix, so BloodKind 3 reads Ketto3No4 and Ketto3Name4.
            Select Case BloodKind
                Case 2
                    MyField = 2
                Case 3
                    MyField = 4
                Case Else
                    MyField = 0
            End Select

            ' The counters start at 0 before the arrays are filled from NowBloodTable.
            LineNum = 0
            HorseNum = 0
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            ' With ORDER BY HNO, lines appear in the order of their lowest-numbered runner, and
            ' each line's runners are listed by horse number.
            cm = New OleDbCommand("SELECT * From NowBloodTable ORDER BY HNO;", cn)
            cn.Open()
            dr = cm.ExecuteReader()
            While dr.Read()
                MyNo = dr("Ketto3No" & MyField)
                ' When no entry matches, the For loop ends with i = LineNum, so the new line takes
                ' the next slot. With LineNum = 0 the loop body never runs and i stays 0.
                For i = 0 To LineNum - 1
                    If LineNo(i) = MyNo Then Exit For
                Next
                If i = LineNum Then
                    LineNo(i) = MyNo
                    LineName(i) = dr("Ketto3Name" & MyField)
                    LineHorse(i) = ""
                    LineNum = LineNum + 1
                End If
                ' Appends "HNO HName" plus two spaces for this runner, so a line with two runners
                ' reads "3 name  8 name  ".
                LineHorse(i) = LineHorse(i) & dr("HNO") & " " & dr("HName") & "  "
                ' Every runner is recorded, whether its line is new or not, so MyRecordM can map a
                ' past race back to a line.
                HorseBln(HorseNum) = dr("KettoNum")
                HorseLine(HorseNum) = i
                HorseNum = HorseNum + 1
            End While
            dr.Close()
            cn.Close()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the places of every past race in ResultPastData whose runner (血統番号) belongs to a
    ''' line, by 芝ダート and by the distance band of 距離.
    ''' </summary>
    Private Sub MyRecordM()
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim Bln As Long
        Dim DG As Integer
        Dim Band As Integer
        Dim Order As Integer
        Dim i As Integer

        Try
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            cm = New OleDbCommand("SELECT * From ResultPastData;", cn)
            cn.Open()
            dr = cm.ExecuteReader()
            While dr.Read()
                Bln = dr("血統番号")
                DG = dr("芝ダート")
                ' KYORIM turns the distance into a band. Only bands of 1 or more are counted
                ' below.
                Band = DataCorrectClass.KYORIM(dr("距離"))
                Order = dr("着順")

                ' Same search idiom as MyLineM: i = HorseNum means the past race's horse is not
                ' one of this race's runners.
                For i = 0 To HorseNum - 1
                    If HorseBln(i) = Bln Then Exit For
                Next
                ' Rows are skipped unless the horse is a runner, 芝ダート is 1 or 2, and both band and
                ' placing are at least 1.
                If i < HorseNum And (DG = 1 Or DG = 2) And Band >= 1 And Order >= 1 Then
                    ' Placings from 4th down are pooled as 着外, so 7th counts in slot 4.
                    If Order > 3 Then Order = 4
                    LineRecord(HorseLine(i), DG, Band, Order) = LineRecord(HorseLine(i), DG, Band, Order) + 1
                End If
            End While
            dr.Close()
            cn.Close()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' One row per line from y = 104, 40 px apart: the ancestor, then its runners under it, then
    ''' ten records (turf bands 1-5, dirt bands 1-5) from x = 264, 50 px apart. The runners' line
    ''' lies below the records and runs under them to their right edge at 762.
    ''' </summary>
    Private Sub MyValueDrawM()
        Dim NewLb1 As Label
        Dim i As Integer
        Dim DG As Integer
        Dim Band As Integer
        Dim j As Integer

        Try
            For i = 0 To LineNum - 1
                NewLb1 = New Label
                With NewLb1
                    .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                    .Location = New System.Drawing.Point(24, 104 + 40 * i)
                    .Size = New System.Drawing.Size(230, 16)
                    .BackColor = Color.LightBlue
                    .Text = LineName(i)
                    .Name = "MyLabel" & i.ToString & "00"
                    ' j starts at 0 and rises by one per label, giving 12 TabIndex values per
                    ' line.
                    .TabIndex = j
                    j = j + 1
                End With
                Me.Controls.Add(NewLb1)

                NewLb1 = New Label
                With NewLb1
                    .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                    .Location = New System.Drawing.Point(24, 122 + 40 * i)
                    ' 738 px wide from x = 24, so it ends at 762.
                    .Size = New System.Drawing.Size(MyFormSizeX - 54, 16)
                    .BackColor = Color.WhiteSmoke
                    .Text = LineHorse(i)
                    .Name = "MyLabel" & i.ToString & "01"
                    .TabIndex = j
                    j = j + 1
                End With
                Me.Controls.Add(NewLb1)

                For DG = 1 To 2
                    For Band = 1 To 5
                        NewLb1 = New Label
                        With NewLb1
                            .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                            ' Column = 5 * (DG - 1) + Band - 1. Dirt band 1 is column 5 at x =
                            ' 514, and dirt band 5 is at x = 714, ending at 762.
                            .Location = New System.Drawing.Point(264 + 50 * (5 * (DG - 1) + Band - 1), 104 + 40 * i)
                            .Size = New System.Drawing.Size(48, 16)
                            .BackColor = Color.WhiteSmoke
                            .TextAlign = ContentAlignment.TopCenter
                            ' Shown as 1着-2着-3着-着外, e.g. "2-0-1-5".
                            .Text = LineRecord(i, DG, Band, 1) & "-" & LineRecord(i, DG, Band, 2) & "-" & LineRecord(i, DG, Band, 3) & "-" & LineRecord(i, DG, Band, 4)
                            .Name = "MyLabel" & i.ToString & DG.ToString & Band.ToString
                            .TabIndex = j
                            j = j + 1
                        End With
                        Me.Controls.Add(NewLb1)
                    Next
                Next
            Next

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the heading row at y = 83 and the 芝 and ダート titles at y = 64 above the record columns
    ''' that MyValueDrawM draws.
    ''' </summary>
    Private Sub FieldNameM(ByVal MyKindName As String)
        Dim NewLb2 As Label
        Dim DG As Integer
        Dim Band As Integer

        Try
            NewLb2 = New Label
            With NewLb2
                .Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, 128)
                .Location = New System.Drawing.Point(24, 83)
                .Size = New System.Drawing.Size(230, 16)
                .Text = MyKindName & " / 出走馬"
            End With
            Me.Controls.Add(NewLb2)

            For DG = 1 To 2
                NewLb2 = New Label
                With NewLb2
                    .Font = New Font("MS UI Gothic", 9, FontStyle.Bold, GraphicsUnit.Point, 128)
                    ' Each title is 248 px wide and spans its five 50 px columns. ダート starts at x
                    ' = 514.
                    .Location = New System.Drawing.Point(264 + 250 * (DG - 1), 64)
                    .Size = New System.Drawing.Size(248, 16)
                    .TextAlign = ContentAlignment.TopCenter
                    .Text = IIf(DG = 1, "芝", "ダート")
                End With
                Me.Controls.Add(NewLb2)

                For Band = 1 To 5
                    NewLb2 = New Label
                    With NewLb2
                        .Font = New Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, 128)
                        ' Uses the same x formula as MyValueDrawM, so each band heading sits over
                        ' its record column.
                        .Location = New System.Drawing.Point(264 + 50 * (5 * (DG - 1) + Band - 1), 83)
                        .Size = New System.Drawing.Size(48, 16)
                        .TextAlign = ContentAlignment.TopCenter
                        ' The bands of KYORIM: -1399, 1400-, 1600-, 1800-, 2300-.
                        .Text = Trim(DataCorrectClass.KYORISM(Choose(Band, 1000, 1400, 1600, 1800, 2300)))
                    End With
                    Me.Controls.Add(NewLb2)
                Next
            Next

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every redraw and draws behind the label controls.
    ''' </summary>
    Private Sub BloodForm2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim myPen1 As New Pen(Color.Black, 2)

        Try
            ' The background starts at y = 60 and is 44 + 40 * LineNum high, so three lines fill
            ' down to y = 224. It is 762 px wide from x = 10.
            e.Graphics.FillRectangle(Brushes.WhiteSmoke, 10, 60, MyFormSizeX - 30, 44 + 40 * LineNum)
            ' A 2 px rule at y = 100 separates the headings from the first row at y = 104.
            e.Graphics.DrawLine(myPen1, 14, 100, MyFormSizeX - 24, 100)
            ' The pen is created on each paint and disposed here.
            myPen1.Dispose()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
