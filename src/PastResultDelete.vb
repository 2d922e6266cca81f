' Lets the user pick past races from a list and erase every row for those races from the two Jet
' databases under MyPath. On load, DataDraw reads LastTableKeep, groups it by race details and
' shows one tab-separated line per group, each starting with "No." and the RACE value. The delete
' handler cuts a 12-character race key back out of each selected line. It then opens seven tables
' in turn, walks every row and deletes those whose RACE field equals the key. After all selected
' races are processed it rebuilds the list with DataDraw and calls MenuDataDrawM2.
Option Strict Off
Option Explicit On
Imports ADODB
Public Class PastResultDelete
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fixes the client size and border so the form cannot be resized, then fills the list; any
    ''' failure is shown in a message box and the form still opens.
    ''' </summary>
    Private Sub PastResultDelete_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
            Me.ClientSize = New System.Drawing.Size(448, 388)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            DataDraw()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion runs once per selected list line and is permanent. No transaction wraps the loop,
    ''' so each row is removed as soon as Delete runs, and an error part way leaves earlier
    ''' deletions in place.
    ''' </summary>
    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
        ' Declared outside the Try so the Catch block can close whichever of them is still open.
        Dim ExpMaster, InsMaster As ADODB.Connection
        Dim rse, rsi As ADODB.Recordset
        Try
            Dim SelectedItem As Object
            Dim strSakujyo As String
            Dim strRACEID As String
            Dim strsql1, strsql2 As String

            ExpMaster = New ADODB.Connection
            rse = New ADODB.Recordset
            InsMaster = New ADODB.Connection
            rsi = New ADODB.Recordset


            Cursor.Current = Cursors.WaitCursor
            ' Button1 closes the form, so it stays disabled while rows are deleted and is
            ' re-enabled on each exit path.
            Button1.Enabled = False
            ' With nothing selected, warn, restore the close button and stop before any database
            ' is opened.
            If ListBox1.SelectedItems.Count = 0 Then
                MsgBox("レースが選択されていません。1レース以上選択してから削除してください。")
                Button1.Enabled = True
                Exit Sub
            End If
            '削除するレース選択（クリック）して削除ボタンをクリックしてください。一度削除すると復元できません
            For Each SelectedItem In ListBox1.SelectedItems
                ' DataDraw builds each line as "No." followed by RACE and a tab, so characters 4
                ' to 15 give the race key; for a line "No.ABCDEFGHIJKL<tab>..." the key is
                ' "ABCDEFGHIJKL". Keys only match when RACE is 12 characters long.
                strSakujyo = Mid(CType(SelectedItem, String), 4, 12)
                ' The connection strings are assigned inside the loop, which ADO allows only on a
                ' closed connection; every iteration ends with both connections closed.
                ExpMaster.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTExpectation.MDB"
                InsMaster.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & MyPath & "\HTInspection.MDB"
                ExpMaster.Open()
                strsql1 = "Select * From LastTableKeep"
                With rse
                    .LockType = LockTypeEnum.adLockOptimistic
                    .Open(strsql1, ExpMaster)
                End With
                ' No WHERE clause is used: every row is fetched and its RACE value is compared
                ' with the key, so each table is scanned once per selected race.
                If Not rse.EOF Then rse.MoveFirst()
                Do Until rse.EOF
                    With rse
                        ' CStr on a Null RACE value raises an error, which lands in the Catch
                        ' block.
                        strRACEID = CStr(.Fields("RACE").Value)
                        If strSakujyo = strRACEID Then
                            ' The comparison is exact and case-sensitive; adAffectCurrent removes
                            ' only the row under the cursor, and MoveNext then steps past it.
                            .Delete(AffectEnum.adAffectCurrent)
                        End If
                        .MoveNext()
                    End With
                Loop
                rse.Close()
                ' Closing and reopening the connection gives the reused recordset object a fresh
                ' connection for ExpIndexKeep.
                ExpMaster.Close()
                ExpMaster.Open()
                strsql1 = "Select * From ExpIndexKeep"
                With rse
                    .LockType = LockTypeEnum.adLockOptimistic
                    .Open(strsql1, ExpMaster)
                End With
                If Not rse.EOF Then rse.MoveFirst()
                Do Until rse.EOF
                    With rse
                        strRACEID = CStr(.Fields("RACE").Value)
                        If strSakujyo = strRACEID Then
                            .Delete(AffectEnum.adAffectCurrent)
                        End If
                        .MoveNext()
                    End With
                Loop
                rse.Close()
                ExpMaster.Close()
                ' The remaining five tables live in HTInspection.MDB and are purged the same way
                ' through InsMaster and rsi.
                InsMaster.Open()
                strsql2 = "Select * From JVDSeiRa"
                With rsi
                    .LockType = LockTypeEnum.adLockOptimistic
                    .Open(strsql2, InsMaster)
                End With
                If Not rsi.EOF Then rsi.MoveFirst()
                Do Until rsi.EOF
                    With rsi
                        strRACEID = CStr(.Fields("RACE").Value)
                        If strSakujyo = strRACEID Then
                            .Delete(AffectEnum.adAffectCurrent)
                        End If
                        .MoveNext()
                    End With
                Loop
                rsi.Close()
                InsMaster.Close()
                InsMaster.Open()
                strsql2 = "Select * From JVDSeiSe"
                With rsi
                    .LockType = LockTypeEnum.adLockOptimistic
                    .Open(strsql2, InsMaster)
                End With
                If Not rsi.EOF Then rsi.MoveFirst()
                Do Until rsi.EOF
                    With rsi
                        strRACEID = CStr(.Fields("Race").Value)
                        If strSakujyo = strRACEID Then
                            .Delete(AffectEnum.adAffectCurrent)
                        End If
                        .MoveNext()
                    End With
                Loop
                rsi.Close()
                InsMaster.Close()
                InsMaster.Open()
                strsql2 = "Select * From JVDSeiHr"
                With rsi
                    .LockType = LockTypeEnum.adLockOptimistic
                    .Open(strsql2, InsMaster)
                End With
                If Not rsi.EOF Then rsi.MoveFirst()
                Do Until rsi.EOF
                    With rsi
                        strRACEID = CStr(.Fields("Race").Value)
                        If strSakujyo = strRACEID Then
                            .Delete(AffectEnum.adAffectCurrent)
                        End If
                        .MoveNext()
                    End With
                Loop
                rsi.Close()
                InsMaster.Close()
                InsMaster.Open()
                strsql2 = "Select * From ItemsAnalizeKeep"
                With rsi
                    .LockType = LockTypeEnum.adLockOptimistic
                    .Open(strsql2, InsMaster)
                End With
                If Not rsi.EOF Then rsi.MoveFirst()
                Do Until rsi.EOF
                    With rsi
                        strRACEID = CStr(.Fields("RACE").Value)
                        If strSakujyo = strRACEID Then
                            .Delete(AffectEnum.adAffectCurrent)
                        End If
                        .MoveNext()
                    End With
                Loop
                rsi.Close()
                InsMaster.Close()
                InsMaster.Open()
                strsql2 = "Select * From HitIncomeKeep"
                With rsi
                    .LockType = LockTypeEnum.adLockOptimistic
                    .Open(strsql2, InsMaster)
                End With
                If Not rsi.EOF Then rsi.MoveFirst()
                Do Until rsi.EOF
                    With rsi
                        strRACEID = CStr(.Fields("RACE").Value)
                        If strSakujyo = strRACEID Then
                            .Delete(AffectEnum.adAffectCurrent)
                        End If
                        .MoveNext()
                    End With
                Loop
                rsi.Close()
                InsMaster.Close()
            Next
            ' The list is rebuilt from LastTableKeep only after every selected race has been
            ' purged, so deleted races drop out of it; MenuDataDrawM2 is then called.
            DataDraw()
            Call MenuDataDrawM2()
            Button1.Enabled = True
        Catch ex As Exception
            MsgBox(Err.Description)
            ' Each object is closed only if it exists and is still open, because Close on a closed
            ' ADO object raises another error.
            If Not rse Is Nothing AndAlso rse.State <> ObjectStateEnum.adStateClosed Then rse.Close()
            If Not rsi Is Nothing AndAlso rsi.State <> ObjectStateEnum.adStateClosed Then rsi.Close()
            If Not ExpMaster Is Nothing AndAlso ExpMaster.State <> ObjectStateEnum.adStateClosed Then ExpMaster.Close()
            If Not InsMaster Is Nothing AndAlso InsMaster.State <> ObjectStateEnum.adStateClosed Then InsMaster.Close()
            Button1.Enabled = True
            Exit Sub
        End Try
    End Sub

    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds ListBox1 from LastTableKeep with one line per distinct combination of the grouped
    ''' columns. Button2_Click depends on this line layout when it cuts the race key back out.
    ''' </summary>
    Private Sub DataDraw()
        Dim Connect As System.Data.OleDb.OleDbConnection
        Dim Command As System.Data.OleDb.OleDbCommand
        Dim sqlText As String
        Dim rc As System.Data.OleDb.OleDbDataReader
        Try
            Connect = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            Connect.Open()
            sqlText = "SELECT LastTableKeep.RACE, LastTableKeep.YEAR, LastTableKeep.Month, LastTableKeep.Day, LastTableKeep.TRNAJ,"
            sqlText &= " LastTableKeep.RaceNo, LastTableKeep.DGJ, LastTableKeep.KYORI, LastTableKeep.TOUSUU,"
            ' TotalNoDatFlg adds up NoDatFlg over the rows of one group; three rows with equal
            ' grouped values and NoDatFlg 0, 1 and 1 give one line ending in 2.
            sqlText &= " Sum(LastTableKeep.NoDatFlg) AS TotalNoDatFlg"
            sqlText &= " FROM LastTableKeep "
            sqlText &= " GROUP BY LastTableKeep.RACE, LastTableKeep.YEAR, LastTableKeep.Month, LastTableKeep.Day,"
            sqlText &= " LastTableKeep.TRNAJ, LastTableKeep.RaceNo, LastTableKeep.DGJ, LastTableKeep.KYORI,"
            sqlText &= " LastTableKeep.TOUSUU;"
            Command = New System.Data.OleDb.OleDbCommand(sqlText, Connect)
            ' Cleared before reading so that a redraw after deletion keeps no stale lines.
            ListBox1.Items.Clear()
            Try
                rc = Command.ExecuteReader
                Do While rc.Read
                    Dim strTemp As String
                    ' Fields are joined with tabs, and the line must start with "No." directly
                    ' followed by RACE for the key extraction in Button2_Click to work.
                    strTemp = "No." & rc("RACE").ToString() & vbTab & rc("YEAR").ToString() & "年" & rc("Month").ToString() & "月" & rc("Day").ToString() & "日　" & rc("TRNAJ").ToString() & " " & rc("RaceNo").ToString()
                    strTemp &= "R " & vbTab & rc("DGJ").ToString() & " " & rc("KYORI").ToString() & "m" & vbTab & rc("TOUSUU") & "頭" & vbTab & rc("TotalNoDatFlg")
                    ListBox1.Items.AddRange(New Object() {strTemp})
                Loop
            Catch ex As System.Data.OleDb.OleDbException
                ' Query errors are reported here, and the outer Finally still closes the
                ' connection.
                Call MessageBox.Show(ex.Message, "ResultMenu's error")
            Catch ex As Exception
                Call MessageBox.Show(ex.Message, "Other Error")
            Finally
                ' The reader stays Nothing if ExecuteReader failed, so it is checked before
                ' closing.
                If Not IsNothing(rc) Then
                    If Not rc.IsClosed Then
                        rc.Close()
                    End If
                End If
                Command.Dispose()
            End Try
        Catch e As System.Data.OleDb.OleDbException
            Call MessageBox.Show(e.Message, "データベースのResultTable接続エラー")
            Exit Sub
        Catch exp As Exception
            Call MessageBox.Show(exp.Message, "ResultTable Error")
            Exit Sub
        Finally
            If Connect.State <> System.Data.ConnectionState.Closed Then
                Connect.Close()
                Connect.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page for this screen in Internet Explorer.
    ''' </summary>
    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click
        Try
            Dim gobjIE As Object
            ' Late binding through CreateObject depends on Option Strict Off for the Visible and
            ' Navigate calls; if Internet Explorer cannot be created, the error is shown in a
            ' message box.
            gobjIE = CreateObject("InternetExplorer.application")
            gobjIE.Visible = True
            gobjIE.Navigate("http://manual.example/manual/HTWindows/W28.html")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
End Class
