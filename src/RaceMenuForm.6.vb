' Race-menu form code that maintains the expectation tables in HTExpectation.MDB under MyPath.
' DelLastTableStockM removes one race's rows from LastTableStock and then ExpIndexStock through
' ADODB recordsets. ExpIndexPrivateM reads each LastTable row, converts its fields and passes them
' to ExpIndexSub. ExpIndexSub finds the race's AvgDataNum row, gets two index values from
' ExpIndexMojule and inserts one ExpIndex row for that horse. MyToolTipsText attaches Japanese
' help text to the form's labels and buttons. Errors are shown in message boxes and not rethrown,
' so callers carry on after a failure.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math

Partial Public Class RaceMenuForm
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "


#End Region


    ''' <summary>
    ''' Deletes, in two passes, every LastTableStock row and then every ExpIndexStock row whose RACE
    ''' text equals DelRace exactly. An unknown race deletes nothing. The same Connection and
    ''' Recordset objects serve both passes.
    ''' </summary>
    Public Sub DelLastTableStockM(ByVal DelRace As String)
        Dim Conn As ADODB.Connection
        Dim Rs As ADODB.Recordset
        Dim TableDel As String
        Dim RaceSeq As String

        Try

            Conn = New ADODB.Connection
            Rs = New ADODB.Recordset

            ' MyPath must name the folder holding HTExpectation.MDB, or Open throws and the catch
            ' shows the message.
            Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB"
            Conn.Open()


            'LastTableStockをオープン
            TableDel = "Select * From LastTableStock"
            With Rs
                ' A dynamic cursor with optimistic locking gives an updatable recordset, which
                ' Delete needs; the default forward-only, read-only recordset would not allow
                ' deletes.
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(TableDel, Conn)
            End With

            ' On an empty table EOF is already true, so MoveFirst is skipped and the loop body
            ' never runs.
            If Not Rs.EOF Then Rs.MoveFirst()
            Do Until Rs.EOF
                With Rs
                    'レースを比較
                    RaceSeq = .Fields("RACE").Value
                    If DelRace = RaceSeq Then
                        '同じレースはすべて削除
                        .Delete(AffectEnum.adAffectCurrent)
                    End If
                    ' After Delete the deleted record stays current, so MoveNext is what advances
                    ' the loop; it runs for kept and deleted rows alike.
                    .MoveNext()
                End With
            Loop
            Rs.Close()
            Conn.Close()

            ' The connection is reopened for the second table, and the recordset closed above can
            ' be reopened on it with its properties set again.
            Conn.Open()

            'ExpIndexStockをオープン
            TableDel = "Select * From ExpIndexStock"
            With Rs
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(TableDel, Conn)
            End With

            If Not Rs.EOF Then Rs.MoveFirst()
            Do Until Rs.EOF
                With Rs
                    'レースを比較
                    RaceSeq = .Fields("RACE").Value
                    If DelRace = RaceSeq Then
                        '同じレースはすべて削除
                        .Delete(AffectEnum.adAffectCurrent)
                    End If
                    .MoveNext()
                End With
            Loop
            Rs.Close()
            Conn.Close()

        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            ' State is a bit mask, so only the adStateOpen bit is tested; objects left open by an
            ' exception in either pass get closed, and ones already closed are skipped.
            If Not Rs Is Nothing AndAlso (Rs.State And ObjectStateEnum.adStateOpen) <> 0 Then Rs.Close()
            If Not Conn Is Nothing AndAlso (Conn.State And ObjectStateEnum.adStateOpen) <> 0 Then Conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' This reader's connection stays open for the whole loop, while ExpIndexSub opens its own
    ''' connections for each row.
    ''' </summary>
    Private Sub ExpIndexPrivateM()

        Dim System_odbcConnection_get As OleDbConnection

        Dim System_odbcDataReader_set As OleDbDataReader
        Dim System_odbcCommand_set As OleDbCommand


        Dim N As Long
        N = 0

        Try

            MyExplainText.Text = "Calculating Expectation Index!"
            MyExplainText.Refresh()

            'データベース取得
            System_odbcConnection_get = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            '各レースの参考データDBオープン
            System_odbcConnection_get.Open()

            'データ読込み

            System_odbcCommand_set = New OleDbCommand("SELECT * FROM LastTable", System_odbcConnection_get)


            Try

                System_odbcDataReader_set = System_odbcCommand_set.ExecuteReader()
                Do While System_odbcDataReader_set.Read

                    'データを待避

                    MyExplainText.Text = "Calculating Expectation Index : " & N.ToString()
                    N = N + 1
                    ' Refresh repaints the label at once because this loop holds the UI thread
                    ' until every row is done.
                    MyExplainText.Refresh()

                    Dim MyHno As Integer
                    Dim MyBLN As Long
                    Dim MyExpectation As Single
                    Dim MyProbability As Single
                    Dim MyDGJ As String
                    Dim MyTRNA As Integer
                    Dim MyGRCD As Integer
                    Dim MyWeather As Integer
                    Dim MyKyori As Long
                    Dim MyRace As String
                    Dim MyTOUSUU As Integer
                    Dim MyL3FAbl As Single
                    Dim MyNoData As Integer

                    'レース条件データ
                    MyRace = CStr(System_odbcDataReader_set("RACE"))

                    '各馬実力評価データ
                    MyBLN = CLng(System_odbcDataReader_set("BLN"))
                    MyHno = CInt(System_odbcDataReader_set("HNO"))
                    MyExpectation = CSng(System_odbcDataReader_set("Expectation"))
                    ' Probability is stored as a percentage and scaled to a fraction here, e.g. 25
                    ' becomes 0.25.
                    MyProbability = CSng(System_odbcDataReader_set("Probability") / 100)
                    MyDGJ = CStr(System_odbcDataReader_set("DGJ"))
                    MyTRNA = CInt(System_odbcDataReader_set("TRNA"))

                    'レース条件データ
                    MyGRCD = DataCorrectClass.GRCD2(CInt(System_odbcDataReader_set("CondGrcd")))
                    MyWeather = DataCorrectClass.Weather2(CInt(System_odbcDataReader_set("CondWeather")))
                    MyKyori = DataCorrectClass.KYORIM2(CLng(System_odbcDataReader_set("KYORI")))

                    MyTOUSUU = CInt(System_odbcDataReader_set("TOUSUU"))
                    MyL3FAbl = CSng(System_odbcDataReader_set("AvgL3FAblLst"))
                    MyNoData = CInt(System_odbcDataReader_set("NoDatFlg"))

                    '期待値計算サブ

                    Call ExpIndexSub(MyRace, MyHno, MyBLN, MyExpectation, MyProbability, MyDGJ, MyTRNA, MyGRCD, MyWeather, _
                                     MyKyori, MyTOUSUU, MyNoData, MyL3FAbl)

                Loop


                System_odbcDataReader_set.Close()
                System_odbcConnection_get.Close()

            Catch exg As Exception

                ' A read or conversion error here ends the loop; ExpIndex rows inserted for
                ' earlier rows remain.
                MsgBox("ExpIndexPrivateM Error0")
                MsgBox(Err.Description)

            Finally

                If IsNothing(System_odbcDataReader_set) = False Then
                    If System_odbcDataReader_set.IsClosed = False Then
                        System_odbcDataReader_set.Close()
                    End If
                End If
                ' Closing an OleDbConnection that is already closed does nothing, so this also
                ' runs after the normal close above.
                System_odbcConnection_get.Close()

            End Try

        Catch exe As Exception
            MsgBox(Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Computes and stores both indexes for one horse. Every parameter is Object, so the comparison
    ''' and conversions below are late-bound.
    ''' </summary>
    Private Sub ExpIndexSub(ByVal MyRace As Object, ByVal MyHno As Object, ByVal MyBLN As Object, ByVal MyExpectation As Object, _
                          ByVal MyProbability As Object, ByVal MyDGJ As Object, ByVal MyTRNA As Object, _
                          ByVal MyGRCD As Object, ByVal MyWeather As Object, ByVal MyKyori As Object, _
                          ByVal MyTOUSUU As Object, ByVal MyNoData As Object, ByVal MyL3FAbl As Object)

        Dim System_odbcConnection_set As OleDbConnection
        Dim System_odbcConnection_set2 As OleDbConnection

        Dim System_odbcCommand_set As OleDbCommand
        Dim System_odbcCommand_get As OleDbCommand

        Dim System_odbcDataReader_get As OleDbDataReader

        Dim ExpIndex As Integer
        Dim ExpIndexWin As Integer

        Try

            ' Two connections to the same file: set2 holds the open AvgDataNum reader while set
            ' carries the INSERT, so the insert never shares the reader's connection.
            System_odbcConnection_set = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            System_odbcConnection_set2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")

            '各レースの参考データDBオープン

            System_odbcConnection_set2.Open()

            'データ読込み

            System_odbcCommand_get = New OleDbCommand("SELECT * FROM AvgDataNum", System_odbcConnection_set2)

            Try
                Dim VarAbl As Single
                Dim AvgDataNum As Single
                System_odbcDataReader_get = System_odbcCommand_get.ExecuteReader()

                System_odbcConnection_set.Open()

                Do While System_odbcDataReader_get.Read
                    ' Linear scan for the first AvgDataNum row of this race; only that row is
                    ' used, and if no row matches nothing is inserted for this horse.
                    If MyRace = System_odbcDataReader_get("RACE") Then
                        AvgDataNum = System_odbcDataReader_get("AvgDataNum")
                        VarAbl = System_odbcDataReader_get("VarAbl")

                        ' Declared without initializers, these locals are zero here because at
                        ' most one iteration reaches this block before Exit Do; they go to
                        ' OddsBalanceM before feeding both index functions.
                        Dim MyGrcd0 As Integer
                        Dim MyKyori0 As Integer
                        Dim MyWeather0 As Integer
                        Dim MyTRNA0 As Integer
                        Dim MyL3FAblYes As Integer
                        Dim MyJyogai As Integer
                        Dim MyOddsNo As Integer
                        Dim MyTOUSUU0 As Integer
                        Dim MyOddsWin0 As Integer

                        ExpIndexMojule.OddsBalanceM(MyRace, MyGrcd0, MyKyori0, MyWeather0, MyTRNA0, MyL3FAblYes, MyJyogai, MyOddsNo, MyTOUSUU0, MyOddsWin0)

                        ' ExpIndexM and ExpIndexWinM receive the same argument list; only the
                        ' function called differs.
                        ExpIndex = ExpIndexMojule.ExpIndexM(MyExpectation, MyProbability, MyDGJ, MyTRNA, MyGRCD, MyWeather, MyKyori, _
                                             AvgDataNum, MyTOUSUU, VarAbl, MyGrcd0, MyKyori0, MyWeather0, MyTRNA0, MyL3FAblYes, MyJyogai, MyOddsNo, _
                             MyTOUSUU0, MyOddsWin0, MyNoData, MyL3FAbl)

                        ExpIndexWin = ExpIndexMojule.ExpIndexWinM(MyExpectation, MyProbability, MyDGJ, MyTRNA, MyGRCD, MyWeather, MyKyori, _
                                                   AvgDataNum, MyTOUSUU, VarAbl, MyGrcd0, MyKyori0, MyWeather0, MyTRNA0, MyL3FAblYes, MyJyogai, MyOddsNo, _
                                                   MyTOUSUU0, MyOddsWin0, MyNoData, MyL3FAbl)

                        ' OleDb binds ? placeholders by position, not by the @ names, so the
                        ' AddWithValue calls must keep the order RACE, HNO, BLN, ExpIndex,
                        ' ExpIndexWin. Every value is sent as a string.
                        System_odbcCommand_set = New OleDbCommand("INSERT INTO ExpIndex(RACE,HNO,BLN,ExpIndex,ExpIndexWin) VALUES (?,?,?,?,?)", System_odbcConnection_set)
                        System_odbcCommand_set.Parameters.AddWithValue("@RACE", CStr(MyRace))
                        System_odbcCommand_set.Parameters.AddWithValue("@HNO", CStr(MyHno))
                        System_odbcCommand_set.Parameters.AddWithValue("@BLN", CStr(MyBLN))
                        System_odbcCommand_set.Parameters.AddWithValue("@ExpIndex", CStr(ExpIndex))
                        System_odbcCommand_set.Parameters.AddWithValue("@ExpIndexWin", CStr(ExpIndexWin))

                        System_odbcCommand_set.ExecuteNonQuery()

                        ' Leaving after the first match means each call inserts at most one row,
                        ' even if AvgDataNum holds the race twice.
                        Exit Do
                    End If
                Loop

                System_odbcConnection_set.Close()
                System_odbcDataReader_get.Close()

                System_odbcConnection_set2.Close()


            Catch exr As OleDbException

                ' Database errors and other errors get separate titles; neither is rethrown, so
                ' ExpIndexPrivateM continues with its next row.
                MessageBox.Show(exr.Message, "ExpIndexSub's Data Error")

            Catch ex As Exception

                MessageBox.Show(ex.Message, "ExpIndexSub Other Error")

            Finally

                If IsNothing(System_odbcDataReader_get) = False Then
                    If System_odbcDataReader_get.IsClosed = False Then
                        System_odbcDataReader_get.Close()
                    End If
                End If

                System_odbcConnection_set.Close()
                System_odbcConnection_set2.Close()

            End Try

        Catch exe As Exception
            MsgBox("Error5")
            MsgBox(Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Sets hover help: Label1 says races are chosen here and the prediction uses current odds when
    ''' published, predicted odds otherwise; Button7 and Button6 quick-select races with at most
    ''' three, or no, runners lacking data. ToolTip1 and the controls must already exist.
    ''' </summary>
    Private Sub MyToolTipsText()

        Try

            Me.ToolTip1.SetToolTip(Me.Label1, "このフォームではレースを選択し、予想計算を行います。" + ControlChars.CrLf & _
                                   "オッズが発表されているときは現在のオッズを使って予想を行い、オッズが発表されていないときは、" & _
                                   ControlChars.CrLf & "予想オッズを使って予想を行います。")
            Me.ToolTip1.SetToolTip(Me.Label2, "レースID番号")
            Me.ToolTip1.SetToolTip(Me.Label3, "レース発走日の年月日")
            Me.ToolTip1.SetToolTip(Me.Label4, "開催場所")
            Me.ToolTip1.SetToolTip(Me.Label5, "レース番号")
            Me.ToolTip1.SetToolTip(Me.Label6, "コース距離（ｍ）")
            Me.ToolTip1.SetToolTip(Me.Button1, "現在のオッズで予想計算を開始します。" & ControlChars.CrLf & _
                                             "オッズデータがないときは予想オッズによる計算を行います。")
            Me.ToolTip1.SetToolTip(Me.Button2, "フォームを閉じます。")
            Me.ToolTip1.SetToolTip(Me.Label10, "出走予定頭数")
            Me.ToolTip1.SetToolTip(Me.Label11, "Ctrl　Key　または　SiftKeyを押しながら" + ControlChars.CrLf & _
                                             "レースを選択すると複数レースを選択できます。")
            Me.ToolTip1.SetToolTip(Me.Button7, "「データがない出走馬」が３頭以下の条件でレースを選択します。")
            Me.ToolTip1.SetToolTip(Me.Button6, "「データがない出走馬」がいない条件でレースを選択します。")
            Me.ToolTip1.SetToolTip(Me.Button5, "現在のチェック状態を適用します。")
            Me.ToolTip1.SetToolTip(Me.Button4, "クイックチョイスのチェック状態を初期状態にします。")
            Me.ToolTip1.SetToolTip(Me.Button8, "予想計算の方法を設定します。")
            Me.ToolTip1.SetToolTip(Me.Button3, "天候・馬場状態の設定を行います。")

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub
End Class
