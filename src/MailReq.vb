Imports System.Data.OleDb
''' <summary>
''' The form keeps no fields of its own; all state lives in the designer controls, so Load and
''' DataApply each open their own connection and share nothing but the control values.
''' </summary>
Public Class MailReq
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' InitializeComponent has to run before the Load handler, since that handler fills ComboBox1
    ''' and the check boxes it creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' An empty MailReqTab leaves every box at its designer default and ComboBox1 showing "-",
    ''' which DataApply and Button2 treat as no rank limit chosen.
    ''' </summary>
    Private Sub MailReq_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim OleDbComm As OleDbCommand  'OleDbComandオブジェクト
        Dim OleDbConn As OleDbConnection 'OleDbConnectionオブジェクト
        Dim dr As OleDbDataReader
        Dim sqltxt As String
        Try
            ' Offers rank limits 1 to 18 as strings; DataApply later converts the chosen text to
            ' an Integer for MaxOrder.
            ComboBox1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", _
                                                   "8", "9", "10", "11", "12", "13", "14", "15", _
                                                   "16", "17", "18"})
            '初期文字
            ComboBox1.Text = "-"

            'OleDbConnectionオブジェクトの作成
            OleDbConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            ' No ORDER BY is given, so when the table holds several rows the provider's return
            ' order decides which one ends up on screen.
            sqltxt = "SELECT * From MailReqTab;"

            OleDbComm = OleDbConn.CreateCommand
            OleDbComm.CommandText = sqltxt

            OleDbConn.Open()

            dr = OleDbComm.ExecuteReader()

            ' Each row overwrites the same controls, so only the last row read stays visible.
            While dr.Read
                TextBox1.Text = dr("SMTPAdd")
                TextBox2.Text = dr("FromAdd")
                TextBox3.Text = dr("ToAdd")
                ' The stored number becomes the combo text through late-bound conversion, so a
                ' stored 5 shows as "5" and replaces the "-" placeholder.
                ComboBox1.Text = dr("MaxOrder")

                'チェックボックスの読み込み
                If dr("ProbFlg") = 1 Then
                    CBoxProb.Checked = True
                Else
                    CBoxProb.Checked = False
                End If

                ' Like ProbFlg above, each flag column checks its box only when it equals exactly
                ' 1; 0 or any other number clears it, matching the 1/0 values DataApply writes.
                If dr("ExpFlg") = 1 Then
                    CBoxExp.Checked = True
                Else
                    CBoxExp.Checked = False
                End If

                If dr("ExpIndexFlgP") = 1 Then
                    CBoxExpIndexP.Checked = True
                Else
                    CBoxExpIndexP.Checked = False
                End If

                If dr("ExpIndexFlgW") = 1 Then
                    CBoxExpIndexW.Checked = True
                Else
                    CBoxExpIndexW.Checked = False
                End If

                If dr("HNeme") = 1 Then
                    CBoxHNeme.Checked = True
                Else
                    CBoxHNeme.Checked = False
                End If

                If dr("JockeyFlg") = 1 Then
                    CBoxJockey.Checked = True
                Else
                    CBoxJockey.Checked = False
                End If

                If dr("TranerFlg") = 1 Then
                    CBoxTraner.Checked = True
                Else
                    CBoxTraner.Checked = False
                End If

                If dr("OddsFlg") = 1 Then
                    CBoxOdds.Checked = True
                Else
                    CBoxOdds.Checked = False
                End If

                If dr("AblTimeFlg") = 1 Then
                    CBoxAblTime.Checked = True
                Else
                    CBoxAblTime.Checked = False
                End If

                If dr("L3FTimeFlg") = 1 Then
                    CBoxL3FAbl.Checked = True
                Else
                    CBoxL3FAbl.Checked = False
                End If


                If dr("TicketRankFlg") = 1 Then
                    CBoxTicketRank.Checked = True
                Else
                    CBoxTicketRank.Checked = False
                End If

                If dr("ProbOrderFlg") = 1 Then
                    CBoxProbOrder.Checked = True
                Else
                    CBoxProbOrder.Checked = False
                End If

                If dr("ExpOrderFlg") = 1 Then
                    CBoxExpOrder.Checked = True
                Else
                    CBoxExpOrder.Checked = False
                End If


                ' The five Tc columns map in order to CheckBox1 through CheckBox5, and DataApply
                ' writes them back in the same order.
                If dr("TcExpFlg") = 1 Then
                    CheckBox1.Checked = True
                Else
                    CheckBox1.Checked = False
                End If
                If dr("TcHitFlg") = 1 Then
                    CheckBox2.Checked = True
                Else
                    CheckBox2.Checked = False
                End If
                If dr("TcPopFlg") = 1 Then
                    CheckBox3.Checked = True
                Else
                    CheckBox3.Checked = False
                End If
                If dr("TcHotFlg") = 1 Then
                    CheckBox4.Checked = True
                Else
                    CheckBox4.Checked = False
                End If

                If dr("TcPelveBexFlg") = 1 Then
                    CheckBox5.Checked = True
                Else
                    CheckBox5.Checked = False
                End If

            End While

            ' The reader is closed before the connection; when an exception skips this line,
            ' Finally closes only the connection.
            dr.Close()

            OleDbConn.Close()

        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        Finally
            ' Runs even after the Catch's Exit Sub. OleDbConn is still Nothing if the failure came
            ' before the connection was built, hence the check. Closing an already closed
            ' connection has no effect.
            If Not OleDbConn Is Nothing Then OleDbConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Any exception, including a failed conversion or insert, is shown in a message box and
    ''' swallowed here, so callers never receive one and cannot tell a refused or failed save from a
    ''' successful one.
    ''' </summary>
    Private Sub DataApply()
        Dim OleDbComm As OleDbCommand  'OleDbComandオブジェクト
        Dim OleDbConn As OleDbConnection 'OleDbConnectionオブジェクト
        Dim max_odds As Integer
        Dim max_exp As Integer
        Dim max_exp_indexp As Integer
        Dim max_exp_indexw As Integer
        Dim max_Prob As Integer
        Dim max_ablt As Integer
        Dim max_fablt As Integer
        Dim max_raning As Integer
        Dim max_order As Integer
        Dim max_fastlevel As Integer
        Dim max_mony As Integer
        Dim max_height As Integer
        Dim max_hname As Integer
        Dim max_jockey As Integer
        Dim max_traner As Integer
        Dim max_probOrder As Integer
        Dim max_expOrder As Integer

        Dim max_tcexp As Integer
        Dim max_tchit As Integer
        Dim max_tcpop As Integer
        Dim max_tchot As Integer
        Dim max_tcpelvebex As Integer

        Dim sqlstr As String
        Dim max_smtp As String
        Dim max_from As String
        Dim max_to As String

        Try
            ' At least one of the four prediction barometer boxes (Prob, Exp, ExpIndexP,
            ' ExpIndexW) must be checked; the other boxes are optional. When this check fails,
            ' nothing reaches the database.
            If CBoxProb.Checked = False And CBoxExp.Checked = False And CBoxExpIndexP.Checked = False And CBoxExpIndexW.Checked = False Then
                MsgBox("予想バロメータが選択されていません。1つ以上の予想バロメータをチェックしてください。")
                Exit Sub
            End If
            ' The "-" text set in Load means no rank limit was picked.
            If ComboBox1.Text = "-" Then
                MsgBox("上位何頭までのデータを送信するかを入力してください。")
                Exit Sub
            End If


            ' Called only after both checks pass and before the connection is built or the insert
            ' runs.
            CommonInitializeM2("MailReqTab", "ProbFlg")
            'OleDbConnectionオブジェクトの作成
            OleDbConn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            max_smtp = TextBox1.Text
            max_from = TextBox2.Text
            max_to = TextBox3.Text

            ' Implicit String-to-Integer conversion: "7" gives 7, while text that is not a number
            ' throws into the Catch before the insert runs.
            max_order = ComboBox1.Text '上位何頭まで

            If CBoxProb.Checked = True Then    '予想バロメータ
                max_Prob = 1
            Else
                max_Prob = 0
            End If
            If CBoxExp.Checked = True Then
                max_exp = 1
            Else
                max_exp = 0
            End If
            If CBoxExpIndexP.Checked = True Then
                max_exp_indexp = 1
            Else
                max_exp_indexp = 0
            End If
            If CBoxExpIndexW.Checked = True Then
                max_exp_indexw = 1
            Else
                max_exp_indexw = 0
            End If
            If CBoxHNeme.Checked = True Then
                max_hname = 1
            Else
                max_hname = 0
            End If

            ' No control feeds these two or max_mony below; they are always written as 0 to
            ' HeightFlg, FavFlg and ConditionFlg.
            max_height = 0 '体重
            max_fastlevel = 0 '調子

            If CBoxJockey.Checked = True Then  '騎手
                max_jockey = 1
            Else
                max_jockey = 0
            End If
            If CBoxTraner.Checked = True Then
                max_traner = 1
            Else
                max_traner = 0
            End If


            If CBoxOdds.Checked = True Then
                max_odds = 1
            Else
                max_odds = 0
            End If
            If CBoxAblTime.Checked = True Then
                max_ablt = 1
            Else
                max_ablt = 0
            End If
            If CBoxL3FAbl.Checked = True Then
                max_fablt = 1
            Else
                max_fablt = 0
            End If

            If CBoxTicketRank.Checked = True Then
                max_raning = 1
            Else
                max_raning = 0
            End If

            If CBoxProbOrder.Checked = True Then
                max_probOrder = 1
            Else
                max_probOrder = 0
            End If

            If CBoxExpOrder.Checked = True Then
                max_expOrder = 1
            Else
                max_expOrder = 0
            End If

            max_mony = 0

            If CheckBox1.Checked = True Then
                max_tcexp = 1
            Else
                max_tcexp = 0
            End If
            If CheckBox2.Checked = True Then
                max_tchit = 1
            Else
                max_tchit = 0
            End If
            If CheckBox3.Checked = True Then
                max_tcpop = 1
            Else
                max_tcpop = 0
            End If
            If CheckBox4.Checked = True Then
                max_tchot = 1
            Else
                max_tchot = 0
            End If
            If CheckBox5.Checked = True Then
                max_tcpelvebex = 1
            Else
                max_tcpelvebex = 0
            End If

            ' Lists 25 columns, and this order must match both the 25 placeholders in VALUES and
            ' the order in which parameters are added below.
            sqlstr = "INSERT INTO MailReqTab" & _
                     "(SMTPAdd,FromAdd,ToAdd,ProbFlg,ExpFlg,ExpIndexFlgP,ExpIndexFlgW,MaxOrder," & _
                     "HNeme,FavFlg,HeightFlg,JockeyFlg,TranerFlg," & _
                     "OddsFlg,AblTimeFlg,L3FTimeFlg,TicketRankFlg,ProbOrderFlg,ExpOrderFlg," & _
                     "ConditionFlg,TcExpFlg , TcHitFlg , TcPopFlg , TcHotFlg , TcPelveBexFlg)"

            sqlstr = sqlstr & " VALUES (?,?,?,?,?,?,?,?," & _
                    "?,?,?,?,?," & _
                    "?,?,?,?,?,?," & _
                    "?,?,?,?,?,?)"

            ' OLE DB binds ? placeholders by position, not by the @ names, so the AddWithValue
            ' lines must stay in column order; moving one line shifts every later value into the
            ' wrong column.
            OleDbComm = New OleDbCommand(sqlstr, OleDbConn)
            OleDbComm.Parameters.AddWithValue("@SMTPAdd", max_smtp)
            OleDbComm.Parameters.AddWithValue("@FromAdd", max_from)
            OleDbComm.Parameters.AddWithValue("@ToAdd", max_to)
            OleDbComm.Parameters.AddWithValue("@ProbFlg", max_Prob)
            OleDbComm.Parameters.AddWithValue("@ExpFlg", max_exp)
            OleDbComm.Parameters.AddWithValue("@ExpIndexFlgP", max_exp_indexp)
            OleDbComm.Parameters.AddWithValue("@ExpIndexFlgW", max_exp_indexw)
            OleDbComm.Parameters.AddWithValue("@MaxOrder", max_order)
            OleDbComm.Parameters.AddWithValue("@HNeme", max_hname)
            ' The variable names do not match the column names here: FavFlg receives max_fastlevel
            ' and ConditionFlg receives max_mony, both always 0.
            OleDbComm.Parameters.AddWithValue("@FavFlg", max_fastlevel)
            OleDbComm.Parameters.AddWithValue("@HeightFlg", max_height)
            OleDbComm.Parameters.AddWithValue("@JockeyFlg", max_jockey)
            OleDbComm.Parameters.AddWithValue("@TranerFlg", max_traner)
            OleDbComm.Parameters.AddWithValue("@OddsFlg", max_odds)
            OleDbComm.Parameters.AddWithValue("@AblTimeFlg", max_ablt)
            OleDbComm.Parameters.AddWithValue("@L3FTimeFlg", max_fablt)
            OleDbComm.Parameters.AddWithValue("@TicketRankFlg", max_raning)
            OleDbComm.Parameters.AddWithValue("@ProbOrderFlg", max_probOrder)
            OleDbComm.Parameters.AddWithValue("@ExpOrderFlg", max_expOrder)
            OleDbComm.Parameters.AddWithValue("@ConditionFlg", max_mony)
            OleDbComm.Parameters.AddWithValue("@TcExpFlg", max_tcexp)
            OleDbComm.Parameters.AddWithValue("@TcHitFlg", max_tchit)
            OleDbComm.Parameters.AddWithValue("@TcPopFlg", max_tcpop)
            OleDbComm.Parameters.AddWithValue("@TcHotFlg", max_tchot)
            OleDbComm.Parameters.AddWithValue("@TcPelveBexFlg", max_tcpelvebex)

            ' The connection is opened only after every value is collected, so it is held just for
            ' the single insert.
            OleDbConn.Open()
            OleDbComm.ExecuteNonQuery()
            OleDbConn.Close()


        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        Finally
            If Not OleDbConn Is Nothing Then
                OleDbConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves and leaves the form open. DataApply already reports its own errors and refused checks,
    ''' so after a failed save the user simply stays on the form.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Try
            DataApply()
        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' When either of DataApply's checks would fail, the form closes without saving and without its
    ''' warning messages. Otherwise it saves and then closes, and it also closes when DataApply has
    ''' reported a database error, because that error is not passed back here.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try
            If CBoxProb.Checked = False And CBoxExp.Checked = False And CBoxExpIndexP.Checked = False And CBoxExpIndexW.Checked = False Then
                Me.Close()
                Exit Sub
            End If
            If ComboBox1.Text = "-" Then
                Me.Close()
                Exit Sub
            End If
            DataApply()
            Me.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Creates a browser COM object by ProgID through late binding, makes it visible and navigates
    ''' to this screen's manual page. A failure to create it is shown in a message box.
    ''' </summary>
    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click
        Dim objWB As Object
        Try
            objWB = CreateObject("InternetExplorer.application")
            objWB.Visible = True
            objWB.Navigate("http://www.vendor.example/manual/HTWindows/W33.html")
        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try
    End Sub

End Class
