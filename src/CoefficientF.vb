''' <summary>
''' Lets the user set, for each of 22 analysis items, a weight from 0 to 10. The weight is stored in
''' columns CoEf01 to CoEf22 of the row with ID 1 in CoEfTable inside HTExpectation.MDB. Load fixes
''' the form, labels the radio buttons and places them in a four-column grid. Checking an item calls
''' TrackBarMoveM, which reads that item's column into the track bar. Moving the track bar calls
''' CoefficientWriteM, which writes the value into the column of whichever radio button is checked.
''' Every read and write opens and closes its own connection, so nothing is cached on the form
''' beyond what the track bar and TextBox1 show.
''' </summary>
Public Class CoefficientF

    ''' <summary>
    ''' Fixes the window geometry and ranges, names the 22 items, then places each radio button
    ''' through CheckBoxLocate; any exception is shown in two message boxes and the rest of the
    ''' setup is skipped.
    ''' </summary>
    Private Sub CoefficientF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' With a fixed border and a fixed size, a user resize never disturbs the absolute
            ' coordinates assigned below.
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Size = New Size(450, 416)

            ToolTip1.SetToolTip(Me, "このフォームは、各分析項目について予想計算に対する影響度を設定するフォームです。" & vbCrLf & _
                                    "項目を選択して各影響度をトラックバーで設定すると、その影響度が予想計算に反映されます。" & vbCrLf & _
                                    "各項目は予想結果の適性指数に対応しています。" & vbCrLf & _
                                    "特に根拠がない場合は標準値（初期値）に設定することをお勧めします。")
            ToolTip1.SetToolTip(Button1, "全ての項目の値を「５」（標準値）に戻します。")
            ToolTip1.SetToolTip(Button2, "このフォームを閉じます。")

            GroupBox1.Location = New Point(16, 48)
            GroupBox1.Size = New Size(408, 220)
            TrackBar1.Location = New Point(16, 296)
            TrackBar1.Size = New Size(408, 45)

            ' The range is 0 to 10, and arrow keys and page clicks both move by 1; 5 is the
            ' standard value that Button1 restores. A stored value outside 0 to 10 would make the
            ' assignment in TrackBarMoveM throw.
            TrackBar1.LargeChange = 1
            TrackBar1.Maximum = 10
            TrackBar1.Minimum = 0
            TrackBar1.Value = 5

            RadioButton1.Text = "同一距離の実績"
            RadioButton2.Text = "同一季節の実績"
            RadioButton3.Text = "同一場所の実績"
            RadioButton4.Text = "同一距離区分の実績"
            RadioButton5.Text = "近走の走破タイム"
            RadioButton6.Text = "近走の着順"
            RadioButton7.Text = "近走の出走回数"
            RadioButton8.Text = "たたき良化性の影響"
            RadioButton9.Text = "レース間隔の影響"
            RadioButton10.Text = "展開の適性"
            RadioButton11.Text = "距離経験の影響"
            RadioButton12.Text = "右回り左回りの適性"
            RadioButton13.Text = "距離の適性"
            RadioButton14.Text = "負担重量の影響"
            RadioButton15.Text = "騎手の能力"
            RadioButton16.Text = "調教師の能力"
            RadioButton17.Text = "休養明けの適性"
            RadioButton18.Text = "レース間隔の適性"
            RadioButton19.Text = "たたき回数の適性"
            RadioButton20.Text = "馬場状態の適性"
            RadioButton21.Text = "天候の適性"
            RadioButton22.Text = "馬番の影響"

            ' TempCntrl only carries each button into CheckBoxLocate; the RadioButton created here
            ' is replaced by the first assignment.
            Dim TempCntrl As Control = New RadioButton

            ' i is the column index from 0 to 3, ii is the row index, and ItemLength is the column
            ' pitch in pixels.
            Dim i As Integer = 0
            Dim ii As Integer = 0
            Dim ItemLength As Integer = 96

            ' i advances after each button and is reset to 0, with ii incremented, after every
            ' fourth one. That gives five full rows plus a sixth row holding only RadioButton21
            ' and RadioButton22.
            TempCntrl = RadioButton1 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton2 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton3 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton4 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = 0 : ii += 1
            TempCntrl = RadioButton5 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton6 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton7 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton8 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = 0 : ii += 1
            TempCntrl = RadioButton9 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton10 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton11 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton12 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = 0 : ii += 1
            TempCntrl = RadioButton13 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton14 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton15 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton16 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = 0 : ii += 1
            TempCntrl = RadioButton17 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton18 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton19 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            TempCntrl = RadioButton20 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = 0 : ii += 1
            TempCntrl = RadioButton21 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1
            ' RadioButton22 gets i = 1 and ii = 5, so x = 96*1+15 = 111 and y = 5*32+18 = 178. Its
            ' bottom edge at 210 stays inside GroupBox1's height of 220.
            TempCntrl = RadioButton22 : Call CheckBoxLocate(TempCntrl, i, ii, ItemLength)
            i = i + 1

        Catch ex As Exception
            ' Err.Description is shown as well as ex.Message, so the user sees the same failure in
            ' two boxes.
            MessageBox.Show(ex.Message, "分析方法設定エラー")
            MessageBox.Show(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a grid cell into pixel coordinates, x = ItemLength*i + 15 and y = ii*32 + 18, with
    ''' each button sized 90 by 32. With ItemLength 96 the columns start at 15, 111, 207 and 303, so
    ''' the rightmost button ends at 393, inside the 408-wide group box. The caller passes a
    ''' Control, which is converted to RadioButton at the call, so passing any other control type
    ''' would fail there.
    ''' </summary>
    Private Sub CheckBoxLocate(ByVal objCtr As RadioButton, ByVal i As Integer, ByVal ii As Integer, ByVal ItemLength As Integer)
        Try

            With objCtr
                .Location = New Point(ItemLength * i + 15, ii * 32 + 18)
                .Size = New Size(90, 32)
            End With

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Scroll is raised only when the user moves the slider with mouse or keyboard. Setting Value
    ''' in code, as TrackBarMoveM and Button1 do, does not raise it, so loading a stored value never
    ''' writes it back. Each change is written immediately, so one drag can cause several separate
    ''' database updates.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Try
            Dim ObjctNotCheck As Boolean = True

            ' Searches GroupBox1's children for the checked radio button. With the default
            ' AutoCheck, buttons in one container exclude each other, so at most one matches. Its
            ' Name chooses the column in CoefficientWriteM.
            For Each obj As Object In GroupBox1.Controls
                If TypeName(obj) = "RadioButton" Then
                    If CType(obj, RadioButton).Checked = True Then
                        TextBox1.Text = obj.Text & " : " & TrackBar1.Value.ToString
                        Call CoefficientWriteM(obj.Name.ToString, TrackBar1.Value)
                        ObjctNotCheck = False
                    End If
                End If
            Next

            ' When nothing is checked, the slider has still moved but nothing is saved, and
            ' TextBox1 keeps its previous text.
            If ObjctNotCheck = True Then
                MsgBox("変更する項目をチェックしてください。")
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    '#################################################################　　ラジオボタンチェック時の処理
    Private Sub CoefficientWriteM(ByVal objName As String, ByVal TBValue As Integer)

       
        ' Writes TBValue into the CoEf column that matches the control name, in the row with ID 1.
        ' The mapping is by literal name: RadioButtonN goes to CoEfNN, with N padded to two
        ' digits. A renamed button or any other name changes no column, but Update is still
        ' called.
        Dim sqlCn As ADODB.Connection = Nothing
        Dim sqlCm As ADODB.Recordset = Nothing
        Try
            Dim TempSQL As String

            sqlCn = New ADODB.Connection
            sqlCm = New ADODB.Recordset

            ' Both database methods build this same Jet 4.0 connection string to HTExpectation.MDB
            ' in the folder held by MyPath.
            sqlCn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB"
            sqlCn.Open()

            ' Only the row with ID 1 is read or written; the table is used as a single settings
            ' row.
            TempSQL = "Select * From CoEfTable Where (ID = 1) "
            With sqlCm
                ' A dynamic cursor with optimistic locking makes the recordset updatable. The
                ' default forward-only, read-only recordset used in TrackBarMoveM would reject the
                ' field assignment.
                .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
                .LockType = ADODB.LockTypeEnum.adLockOptimistic
                .Open(TempSQL, sqlCn)
            End With

            With sqlCm
                Select Case objName
                    Case "RadioButton1"
                        .Fields("CoEf01").Value = TBValue
                    Case "RadioButton2"
                        .Fields("CoEf02").Value = TBValue
                    Case "RadioButton3"
                        .Fields("CoEf03").Value = TBValue
                    Case "RadioButton4"
                        .Fields("CoEf04").Value = TBValue
                    Case "RadioButton5"
                        .Fields("CoEf05").Value = TBValue
                    Case "RadioButton6"
                        .Fields("CoEf06").Value = TBValue
                    Case "RadioButton7"
                        .Fields("CoEf07").Value = TBValue
                    Case "RadioButton8"
                        .Fields("CoEf08").Value = TBValue
                    Case "RadioButton9"
                        .Fields("CoEf09").Value = TBValue
                    Case "RadioButton10"
                        .Fields("CoEf10").Value = TBValue
                    Case "RadioButton11"
                        .Fields("CoEf11").Value = TBValue
                    Case "RadioButton12"
                        .Fields("CoEf12").Value = TBValue
                    Case "RadioButton13"
                        .Fields("CoEf13").Value = TBValue
                    Case "RadioButton14"
                        .Fields("CoEf14").Value = TBValue
                    Case "RadioButton15"
                        .Fields("CoEf15").Value = TBValue
                    Case "RadioButton16"
                        .Fields("CoEf16").Value = TBValue
                    Case "RadioButton17"
                        .Fields("CoEf17").Value = TBValue
                    Case "RadioButton18"
                        .Fields("CoEf18").Value = TBValue
                    Case "RadioButton19"
                        .Fields("CoEf19").Value = TBValue
                    Case "RadioButton20"
                        .Fields("CoEf20").Value = TBValue
                    Case "RadioButton21"
                        .Fields("CoEf21").Value = TBValue
                    Case "RadioButton22"
                        .Fields("CoEf22").Value = TBValue
                End Select

                ' Commits the single changed field to the database file before the explicit Close
                ' calls below.
                .Update()
            End With

            sqlCm.Close()
            sqlCn.Close()

        Catch ex As Exception
            MessageBox.Show(Err.Description)

            Exit Sub
        Finally
            ' The Finally block runs after success and after the Catch, because Exit Sub does not
            ' skip it. On success both objects are already closed and the State checks skip them.
            ' After a failure, any pending edit is cancelled before the recordset is closed, and
            ' then the connection is closed.
            If sqlCm IsNot Nothing AndAlso sqlCm.State = ADODB.ObjectStateEnum.adStateOpen Then
                If Not (sqlCm.BOF Or sqlCm.EOF) AndAlso sqlCm.EditMode <> ADODB.EditModeEnum.adEditNone Then sqlCm.CancelUpdate()
                sqlCm.Close()
            End If
            If sqlCn IsNot Nothing AndAlso sqlCn.State = ADODB.ObjectStateEnum.adStateOpen Then sqlCn.Close()
        End Try
    End Sub
    '#################################################################　　ラジオボタンチェック時の処理

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Try
            ' CheckedChanged fires on both checking and unchecking, so the track bar is reloaded
            ' from the database either way. The column passed here must match the one paired with
            ' RadioButton1 in CoefficientWriteM, or the slider would show one column and save to
            ' another.
            Call TrackBarMoveM(RadioButton1.Text, "CoEf01")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        Try
            ' RadioButton2 is paired with CoEf02; keep this pairing in step with the Select Case
            ' in CoefficientWriteM.
            Call TrackBarMoveM(RadioButton2.Text, "CoEf02")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton3.Text, "CoEf03")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton4.Text, "CoEf04")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton5.Text, "CoEf05")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton6.Text, "CoEf06")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton7.Text, "CoEf07")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton8.Text, "CoEf08")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton9.Text, "CoEf09")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton10.Text, "CoEf10")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton11.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton11.Text, "CoEf11")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton12.CheckedChanged
        Try
            ' RadioButton12 is paired with CoEf12, the same column CoefficientWriteM writes for
            ' this button.
            Call TrackBarMoveM(RadioButton12.Text, "CoEf12")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton13.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton13.Text, "CoEf13")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton14.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton14.Text, "CoEf14")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton15.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton15.Text, "CoEf15")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton16.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton16.Text, "CoEf16")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton17.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton17.Text, "CoEf17")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton18.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton18.Text, "CoEf18")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton19_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton19.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton19.Text, "CoEf19")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton20.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton20.Text, "CoEf20")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton21.CheckedChanged
        Try
            Call TrackBarMoveM(RadioButton21.Text, "CoEf21")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    Private Sub RadioButton22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton22.CheckedChanged
        Try
            ' RadioButton22 is paired with CoEf22, the last column the form handles.
            Call TrackBarMoveM(RadioButton22.Text, "CoEf22")

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try

    End Sub

    '#################################################################　　ラジオボタンチェック時の処理
    Private Sub TrackBarMoveM(ByVal ObjText As String, ByVal FieldName As String)

       
        ' Loads one stored weight into the track bar and shows "item : value" in TextBox1. The
        ' recordset opens with the ADO defaults, forward-only and read-only, which is enough for a
        ' single read. If there is no row with ID 1, reading the field at EOF fails. A stored
        ' value outside 0 to 10, or a Null one, also fails when assigned to the track bar. In each
        ' of these cases the error is shown and TextBox1 keeps its old text.
        Dim sqlCn As ADODB.Connection = Nothing
        Dim sqlCm As ADODB.Recordset = Nothing
        Try
            Dim TempSQL As String

            sqlCn = New ADODB.Connection
            sqlCm = New ADODB.Recordset

            sqlCn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB"
            sqlCn.Open()

            TempSQL = "Select * From CoEfTable Where (ID = 1) "
            sqlCm.Open(TempSQL, sqlCn)

            With sqlCm

                ' The field value is converted implicitly to Integer for the TrackBar, so a Null
                ' in the column throws here.
                TrackBar1.Value = .Fields(FieldName).Value

            End With

            sqlCm.Close()
            sqlCn.Close()

            TextBox1.Text = ObjText & " : " & TrackBar1.Value.ToString

        Catch ex As Exception

            MessageBox.Show(Err.Description)
            Exit Sub
        Finally
            ' After the normal path both objects are already closed, so these checks act only when
            ' an error left them open.
            If sqlCm IsNot Nothing AndAlso sqlCm.State = ADODB.ObjectStateEnum.adStateOpen Then sqlCm.Close()
            If sqlCn IsNot Nothing AndAlso sqlCn.State = ADODB.ObjectStateEnum.adStateOpen Then sqlCn.Close()
        End Try
    End Sub
    '#################################################################　　ラジオボタンチェック時の処理

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Resets every item to 5: each radio button in GroupBox1 is unchecked and its column is
        ' rewritten with 5, opening one connection per item.
        Try
            Dim obj

            TrackBar1.Value = 5

            For Each obj In GroupBox1.Controls
                If TypeName(obj) = "RadioButton" Then
                    ' Unchecking the currently checked button raises its CheckedChanged handler.
                    ' That handler reloads the item's old stored value into the track bar before
                    ' its column is overwritten. The assignment after the loop puts the slider
                    ' back to 5.
                    obj.checked = False
                    ' After the loop, TextBox1 holds this placeholder instead of an "item : value"
                    ' pair, matching the fact that no item is selected.
                    TextBox1.Text = "Item & Value"
                    Call CoefficientWriteM(obj.Name.ToString, 5)
                End If
            Next obj

            ' Needed because the CheckedChanged reload inside the loop may have moved the slider
            ' away from 5.
            TrackBar1.Value = 5

        Catch ex As Exception
            MessageBox.Show(Err.Description)
            Exit Sub
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Nothing is pending when the form closes, because every slider change was already
            ' written by CoefficientWriteM.
            Me.Close()

        Catch
            Call MsgBox(Err.Description)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Opens the help page in a new Internet Explorer window through late-bound COM automation.
    ''' </summary>
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        Try
            Dim objIE
            ' If the InternetExplorer.Application class is not registered, CreateObject fails and
            ' the error text is shown instead.
            objIE = CreateObject("InternetExplorer.application")
            objIE.Visible = True
            objIE.Navigate("http://www.support-site.example/manual/HTWindows/W06.html")

        Catch
            Call MsgBox(Err.Description)
            Exit Sub

        End Try
    End Sub
End Class
