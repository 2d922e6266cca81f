' Builds the race-selection menu when the form loads and closes it from Button2. Load resets the
' controls and lays out a header row of four "All" check boxes. It then reads table CodeTrna
' twice: the first pass sets the shared count TrnaNum, and the second labels up to three rows of
' venue check boxes through CheckBoxTextM. Because CheckBoxTextM hides rows by TrnaNum, the
' counting pass has to finish before the labelling pass begins. Last, each RaceRa row is loaded
' into ListBox1 as one tab-separated line.
Imports System.Data.OleDb
Partial Public Class RaceMenuForm
    Inherits System.Windows.Forms.Form

    Private Sub RaceMenuForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myConnection As OleDbConnection
        Dim myReader As OleDbDataReader


        Try
            ' A fresh MailTransForm is created on every load, but it is closed only while
            ' MailTransFormFlg is False. The flag is set True first, so only the first load after
            ' it was cleared closes one.
            Dim MailTransForm As New MailTransForm

            If MailTransFormFlg = False Then
                MailTransFormFlg = True
                MailTransForm.Close()
            End If

            ' Every load restores the same starting state: Button1 to Button8 and all sixteen
            ' check boxes are enabled, and Button9 is disabled and hidden.
            CalCacelFlg = False
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True
            Button8.Enabled = True
            Button9.Enabled = False
            Button9.Hide()
            CheckBox1.Enabled = True
            CheckBox2.Enabled = True
            CheckBox3.Enabled = True
            CheckBox4.Enabled = True
            CheckBox5.Enabled = True
            CheckBox6.Enabled = True
            CheckBox7.Enabled = True
            CheckBox8.Enabled = True
            CheckBox9.Enabled = True
            CheckBox10.Enabled = True
            CheckBox11.Enabled = True
            CheckBox12.Enabled = True
            CheckBox13.Enabled = True
            CheckBox14.Enabled = True
            CheckBox15.Enabled = True
            CheckBox16.Enabled = True

            Call MyToolTipsText()

            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Name = "RaceMenuForm"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "RaceMenu"
            Me.Size = New System.Drawing.Size(450, 519)


            Label8.Text = "予想するレースを選択(クリック)して、" & ControlChars.CrLf & _
                          "予想開始ボタンをクリックしてください。"

            ' The header row sits at y=16, with columns at x = 96*fld+20, which gives 20, 116, 212
            ' and 308. CheckBoxTextM uses the same columns for the All, 6R-, 9R- and 11R- boxes of
            ' each venue.
            Dim fld As Integer = 0
            Dim WDTH As Integer = 96
            CheckBox1.Location = New System.Drawing.Point(WDTH * fld + 20, 16)
            CheckBox1.Size = New System.Drawing.Size(80, 16)
            CheckBox1.Text = "All"
            fld = fld + 1
            CheckBox5.Location = New System.Drawing.Point(WDTH * fld + 20, 16)
            CheckBox5.Size = New System.Drawing.Size(80, 16)
            CheckBox5.Text = "All 6R-"
            fld = fld + 1
            CheckBox9.Location = New System.Drawing.Point(WDTH * fld + 20, 16)
            CheckBox9.Size = New System.Drawing.Size(80, 16)
            CheckBox9.Text = "All 9R-"
            fld = fld + 1
            CheckBox13.Location = New System.Drawing.Point(WDTH * fld + 20, 16)
            CheckBox13.Size = New System.Drawing.Size(80, 16)
            CheckBox13.Text = "All 11R-"

            ' Slots 1 to 10 are used and slot 0 is left unset. Each slot starts as a single space,
            ' and a TRNAJ value is compared against that space to decide whether it fills the
            ' slot.
            Dim TrnaAry(10) As String
            Dim TrnaCount As Integer

            For TrnaCount = 1 To 10
                TrnaAry(TrnaCount) = " "
            Next

            myConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            myConnection.Open()

            Dim myCommand As OleDbCommand = New OleDbCommand("SELECT * FROM CodeTrna", myConnection)

            Try
                myReader = myCommand.ExecuteReader

                TrnaCount = 1

                ' No slot is written in this pass, so TrnaAry(TrnaCount) is always a space here.
                ' Every row whose TRNAJ is not a space advances the count. With 3 such rows,
                ' TrnaCount ends at 4 and TrnaNum becomes 3. With 12 such rows, the loop stops
                ' when TrnaCount reaches 11, so TrnaNum is 10.
                Do While myReader.Read()
                    If TrnaCount > 10 Then Exit Do
                    If TrnaAry(TrnaCount) <> myReader("TRNAJ") Then
                        TrnaCount = TrnaCount + 1
                    End If
                Loop
                ' TrnaNum must be set before the labelling pass, because each call to
                ' CheckBoxTextM decides which venue rows to hide from it.
                TrnaNum = TrnaCount - 1
                myReader.Close()
                ' The connection is closed and reopened so that a new reader can walk CodeTrna
                ' again from its first row.
                myConnection.Close()

                myConnection.Open()

                myCommand = New OleDbCommand("SELECT * FROM CodeTrna", myConnection)
                myReader = myCommand.ExecuteReader

                TrnaCount = 1

                Do While myReader.Read()
                    ' The OKCancel result is not read, so the loop stops whichever button is
                    ' pressed.
                    If TrnaCount > 10 Then
                        MsgBox("開催場所が多すぎます！", MsgBoxStyle.OKCancel)
                        Exit Do
                    End If
                    ' Each non-space TRNAJ takes the next slot and labels the matching venue row.
                    ' Position 1 labels the first row of boxes, 2 the second, and 3 the third.
                    ' Positions 4 to 10 match no case in CheckBoxTextM and change no layout.
                    If TrnaAry(TrnaCount) <> myReader("TRNAJ") Then
                        TrnaAry(TrnaCount) = myReader("TRNAJ")
                        Call CheckBoxTextM(TrnaCount, TrnaAry(TrnaCount))
                        TrnaCount = TrnaCount + 1
                    End If
                Loop
                myReader.Close()
                myConnection.Close()
            Catch myException As OleDbException
                MessageBox.Show(myException.Message, "RaceRa's Data Error")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Other Error")
            Finally
                ' The reader is closed only if it was created and is still open, so an error
                ' thrown before ExecuteReader does not cause a second failure here.
                If Not IsNothing(myReader) AndAlso (Not myReader.IsClosed) Then
                    myReader.Close()
                End If

                myCommand.Dispose()
                myConnection.Dispose()
            End Try

            ' This second connection is the one the outer Finally checks and closes.
            myConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
            myConnection.Open()

            myCommand = New OleDbCommand("SELECT * FROM RaceRa", myConnection)
            ' The list is cleared first, so loading the form again does not add every race a
            ' second time.
            ListBox1.Items.Clear()
            Try
                myReader = myCommand.ExecuteReader

                Dim MyRaceRaDat() As String
                Dim ListBoxStr As String
                Do While myReader.Read
                    ' ReDim gives each row a fresh five-element array. The elements are
                    ' concatenated in index order.
                    ReDim MyRaceRaDat(4)
                    MyRaceRaDat(0) = "No." & myReader("RACE").ToString & ControlChars.Tab _
                     & myReader("YEAR").ToString & "年" _
                     & myReader("Month").ToString & "月" _
                     & myReader("Day").ToString & "日　" _
                     & myReader("TRNAJ").ToString & " " _
                     & myReader("RaceNo").ToString
                    MyRaceRaDat(1) = "R " & ControlChars.Tab
                    MyRaceRaDat(2) = myReader("DGJ").ToString
                    MyRaceRaDat(3) = " "
                    MyRaceRaDat(4) = myReader("KYORI").ToString
                    ListBoxStr = String.Concat(MyRaceRaDat) & "m" & ControlChars.Tab & myReader("TOUSUU") & "頭" & ControlChars.Tab & myReader("TotalNoDatFlg")
                    Me.ListBox1.Items.AddRange(New Object() {ListBoxStr})
                Loop
            Catch myException As OleDbException
                MessageBox.Show(myException.Message, "RaceRa's Data Error")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Other Error")
            Finally
                If Not IsNothing(myReader) AndAlso (Not myReader.IsClosed) Then
                    myReader.Close()
                End If
                myCommand.Dispose()
            End Try
        Catch myException As OleDbException
            MessageBox.Show(myException.Message, "データベースの接続エラー")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "その他のエラー")
        Finally
            ' The connection is closed and disposed only if it is not already closed. This covers
            ' failures at any point after the second Open.
            If myConnection.State <> ConnectionState.Closed Then
                myConnection.Close()
                myConnection.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Positions one venue's four check boxes on row TrnaCount, at y = TrnaCount*16+16. That gives
    ''' 32, 48 and 64 for venues 1, 2 and 3. Each box text is the venue name plus All, 6R-, 9R- or
    ''' 11R-.
    ''' </summary>
    Private Sub CheckBoxTextM(ByVal TrnaCount As Integer, ByVal TrnaName As String)
        Dim fld As Integer
        Dim WDTH As Integer

        Try
            WDTH = 96

            Select Case TrnaCount
                Case 1
                    fld = 0
                    CheckBox2.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox2.Size = New System.Drawing.Size(80, 16)
                    CheckBox2.Text = TrnaName & "All"
                    fld = fld + 1
                    CheckBox6.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox6.Size = New System.Drawing.Size(80, 16)
                    CheckBox6.Text = TrnaName & "6R-"
                    fld = fld + 1
                    CheckBox10.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox10.Size = New System.Drawing.Size(80, 16)
                    CheckBox10.Text = TrnaName & "9R-"
                    fld = fld + 1
                    CheckBox14.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox14.Size = New System.Drawing.Size(80, 16)
                    CheckBox14.Text = TrnaName & "11R-"
                Case 2
                    fld = 0
                    CheckBox3.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox3.Size = New System.Drawing.Size(80, 16)
                    CheckBox3.Text = TrnaName & "All"
                    fld = fld + 1
                    CheckBox7.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox7.Size = New System.Drawing.Size(80, 16)
                    CheckBox7.Text = TrnaName & "6R-"
                    fld = fld + 1
                    CheckBox11.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox11.Size = New System.Drawing.Size(80, 16)
                    CheckBox11.Text = TrnaName & "9R-"
                    fld = fld + 1
                    CheckBox15.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox15.Size = New System.Drawing.Size(80, 16)
                    CheckBox15.Text = TrnaName & "11R-"
                Case 3
                    fld = 0
                    CheckBox4.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    ' The third venue's boxes are 72 wide, not 80. The 96-unit column spacing is
                    ' unchanged.
                    CheckBox4.Size = New System.Drawing.Size(72, 16)
                    CheckBox4.Text = TrnaName & "All"
                    fld = fld + 1
                    CheckBox8.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox8.Size = New System.Drawing.Size(72, 16)
                    CheckBox8.Text = TrnaName & "6R-"
                    fld = fld + 1
                    CheckBox12.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox12.Size = New System.Drawing.Size(72, 16)
                    CheckBox12.Text = TrnaName & "9R-"
                    fld = fld + 1
                    CheckBox16.Location = New System.Drawing.Point(WDTH * fld + 20, TrnaCount * 16 + 16)
                    CheckBox16.Size = New System.Drawing.Size(72, 16)
                    CheckBox16.Text = TrnaName & "11R-"
            End Select
            ' This runs on every call, not once. With TrnaNum=1 the second and third venue rows
            ' are hidden, and with TrnaNum=2 only the third. Any other value hides nothing.
            If TrnaNum = 1 Then
                CheckBox3.Hide()
                CheckBox7.Hide()
                CheckBox11.Hide()
                CheckBox15.Hide()
                CheckBox4.Hide()
                CheckBox8.Hide()
                CheckBox12.Hide()
                CheckBox16.Hide()
            ElseIf TrnaNum = 2 Then
                CheckBox4.Hide()
                CheckBox8.Hide()
                CheckBox12.Hide()
                CheckBox16.Hide()
            End If
        Catch ex As Exception
            ' Any layout error is shown in a message box and the load goes on, so later venues are
            ' still labelled.
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the menu after setting RaceMenuFormFlg to True and changing MyExplainText to
    ''' "Ready!". Other code can read that flag once the menu is closed.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            RaceMenuFormFlg = True
            MyExplainText.Text = "Ready!"
            Me.Close()
        Catch
            MsgBox(Err.Description)
        End Try
    End Sub

End Class
