' Converts coded values from race and horse records into display strings and back. Most functions
' are plain lookups from an integer or string code to a label, and the "Revs" variants turn those
' labels back into the same codes, so a label shown in the UI can be turned back into a code.
' acdCor2 and GRCDJVD read fields out of raw record strings with Str2Byte, MidB2S and MidB2B.
' JockeyM and TranerM look names up in an Access database. Most functions catch their own errors,
' show a message box, and return whatever value had been assigned before the failure.
Imports TordeVio.JVDStructureM
Public Class DataCorrectClass

    '馬記号マスタ-------------------------------------------------------------
    Public Shared Function TozaiM(ByVal TozaiCD) As String
        ' The parameter has no declared type, so it is an Object compared late-bound against the
        ' integer cases. Codes 1–4 give the regions 関東 (Kanto), 関西 (Kansai), local invited and
        ' foreign invited; any other code keeps the "" set just below.
        Try
            TozaiM = ""
            Select Case TozaiCD
                Case 1
                    TozaiM = "関東"
                Case 2
                    TozaiM = "関西"
                Case 3
                    TozaiM = "地方招待"
                Case 4
                    TozaiM = "外国招待"
            End Select
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' The code arrives as a String but the cases are integers, so VB converts the text to a number
    ''' before comparing: "3" and "03" both give 鹿毛. Code 0 and unlisted codes return "".
    ''' Non-numeric text throws during the comparison; the Catch then returns the "" already
    ''' assigned.
    ''' </summary>
    Public Shared Function KeiroM(ByVal KeiroCD As String) As String
        Try
            KeiroM = ""
            Select Case KeiroCD
                Case 0 : KeiroM = ""
                Case 1 : KeiroM = "栗毛"
                Case 2 : KeiroM = "栃栗毛"
                Case 3 : KeiroM = "鹿毛"
                Case 4 : KeiroM = "黒鹿毛"
                Case 5 : KeiroM = "青鹿毛"
                Case 6 : KeiroM = "青毛"
                Case 7 : KeiroM = "芦毛"
                Case 8 : KeiroM = "栗粕毛"
                Case 9 : KeiroM = "鹿粕毛"
                Case 10 : KeiroM = "青粕毛"
                Case 11 : KeiroM = "白毛"
            End Select
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' The string code is compared numerically, as in KeiroM. Codes 0, 13, 14, the gap 28–39 and
    ''' anything above 41 all yield "". Nothing is assigned before the Select, so a conversion
    ''' failure returns Nothing after the message box.
    ''' </summary>
    Public Shared Function UmaKigouM(ByVal UmaKigoCD As String) As String
        Try
            Select Case UmaKigoCD
                Case 0 : UmaKigouM = ""
                Case 1 : UmaKigouM = "(抽)"
                Case 2 : UmaKigouM = "[抽]"
                Case 3 : UmaKigouM = "(父)"
                Case 4 : UmaKigouM = "(市)"
                Case 5 : UmaKigouM = "(地)"
                Case 6 : UmaKigouM = "(外)"
                Case 7 : UmaKigouM = "(父)(抽)"
                Case 8 : UmaKigouM = "(父)(市)"
                Case 9 : UmaKigouM = "(父)(地)"
                Case 10 : UmaKigouM = "(市)(地)"
                Case 11 : UmaKigouM = "(外)(地)"
                Case 12 : UmaKigouM = "(父)(市)(地)"
                Case 13 : UmaKigouM = ""
                Case 14 : UmaKigouM = ""
                Case 15 : UmaKigouM = "(招)"
                Case 16 : UmaKigouM = "(招)(外)"
                Case 17 : UmaKigouM = "(招)(父)"
                Case 18 : UmaKigouM = "(招)(市)"
                Case 19 : UmaKigouM = "(招)(父)(市)"
                Case 20 : UmaKigouM = "(父)(外)"
                Case 21 : UmaKigouM = "[地]"
                Case 22 : UmaKigouM = "(外)[地]"
                Case 23 : UmaKigouM = "(父)[地]"
                Case 24 : UmaKigouM = "(市)[地]"
                Case 25 : UmaKigouM = "(父)(市)[外]"
                Case 26 : UmaKigouM = "[外]"
                Case 27 : UmaKigouM = "(父)[外]"
                Case 40 : UmaKigouM = "(父)(外)(地)"
                Case 41 : UmaKigouM = "(父)(外)[地]"
                Case Else
                    UmaKigouM = ""
            End Select
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Derives a status code from a record's time, last-three-furlong time and its raw record text.
    ''' Out-of-range times force 9. Otherwise the one-byte field at position 332 of the record
    ''' decides the result, except that it also becomes 9 when that field is 0 while a time equals
    ''' its 9999/999 value.
    ''' </summary>
    Public Shared Function acdCor2(ByVal TIM As Long, ByVal l3fTim As Long, ByVal SeData As String) As Integer
        Try
            'ラスト3ハロンタイムの計算式追加

            Dim SESIZE As Long = 555
            ' The declared 556-element array is replaced by whatever Str2Byte returns on the next
            ' line, so SESIZE does not limit the record length.
            Dim Sedim(SESIZE) As Byte
            Sedim = Str2Byte(SeData)

            ' Trace: TIM=25 gives 9 (0<25<30). TIM=1234 with l3fTim=350 passes both tests and
            ' returns the field at 332. TIM=9999 skips this test but reaches the next one, giving
            ' 9 only if that field is 0. VB's And/Or evaluate both sides here.
            If (TIM <> 9999 And TIM > 3000) Or (TIM > 0 And TIM < 30) Or _
                (l3fTim <> 999 And l3fTim > 500) Or (l3fTim > 0 And l3fTim < 280) Then
                acdCor2 = 9
            ElseIf (TIM = 9999 And (MidB2S(Sedim, 332, 1) = 0)) Or _
                    (l3fTim = 999 And (MidB2S(Sedim, 332, 1) = 0)) Then
                acdCor2 = 9
            Else
                acdCor2 = MidB2S(Sedim, 332, 1)
            End If
        Catch ex As Exception
            ' Two dialogs appear for one failure. acdCor2 was never assigned on this path, so the
            ' caller receives 0.
            MessageBox.Show(ex.Message, _
                    "ラスト3ハロンタイム計算エラーです！", _
                    MessageBoxButtons.OK)
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Caps the value at 6: 7 or 40 gives 6, 3 gives 3. Values of 5 or less, including negatives,
    ''' pass through unchanged.
    ''' </summary>
    Public Shared Function HAGEM2(ByVal HAGE As Integer) As Integer
        Try
            HAGEM2 = HAGE
            If HAGE > 5 Then HAGEM2 = 6 : Exit Function
            HAGEM2 = HAGE
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    '完成------------------------------------------------------------------
    Public Shared Function TRNAM(ByVal RACE As String) As Integer
        ' Turns the leading characters of a race key into a number. A first letter from A to M
        ' gives 99. Otherwise the first two characters are converted implicitly to Integer.
        Try
            Dim wTRACK As String = Mid(RACE, 1, 1)
            Dim ReTRACK As Integer = 0
            If wTRACK = "A" _
                Or wTRACK = "B" _
                Or wTRACK = "C" _
                Or wTRACK = "D" _
                Or wTRACK = "E" _
                Or wTRACK = "F" _
                Or wTRACK = "G" _
                Or wTRACK = "H" _
                Or wTRACK = "I" _
                Or wTRACK = "J" _
                Or wTRACK = "K" _
                Or wTRACK = "L" _
                Or wTRACK = "M" Then
                ReTRACK = 99
            Else
                ' Implicit String-to-Integer conversion: "05..." gives 5. A non-numeric pair such
                ' as "5X" throws, and TRNAM is then left unassigned, so it returns 0.
                ReTRACK = Mid(RACE, 1, 2)
            End If
            TRNAM = ReTRACK
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    Public Shared Function TRNARevsM(ByVal Trna As Integer) As String
        Try
            ' Maps codes 1–10 to racecourse names in the same order as BashoInt; anything else
            ' gives その他 ("other").
            If Trna = 1 Then TRNARevsM = "札幌" : Exit Function
            If Trna = 2 Then TRNARevsM = "函館" : Exit Function
            If Trna = 3 Then TRNARevsM = "福島" : Exit Function
            If Trna = 4 Then TRNARevsM = "新潟" : Exit Function
            If Trna = 5 Then TRNARevsM = "東京" : Exit Function
            If Trna = 6 Then TRNARevsM = "中山" : Exit Function
            If Trna = 7 Then TRNARevsM = "中京" : Exit Function
            If Trna = 8 Then TRNARevsM = "京都" : Exit Function
            If Trna = 9 Then TRNARevsM = "阪神" : Exit Function
            If Trna = 10 Then TRNARevsM = "小倉" : Exit Function
            TRNARevsM = "その他"
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Reads a three-byte slice starting at byte 888 of the record and returns one byte of it,
    ''' chosen by the track code. TRACKS is converted implicitly to Integer, so non-numeric text
    ''' throws and the function returns 0.
    ''' </summary>
    Public Shared Function GRCDJVD(ByVal RaData As String, ByVal TRACKS As String) As Integer
        Try
            Dim grade() As Byte
            Dim Ra As Long = 1273
            Dim RaDim(Ra) As Byte
            RaDim = Str2Byte(RaData)

            Dim TRACK As Integer = TRACKS
            grade = MidB2B(RaDim, 888, 3)
            ' Codes above 22 take the third byte of the slice; 22 and below take the second.
            ' Example: TRACKS "23" reads slice byte 3, "10" reads byte 2. DGStr uses the same
            ' threshold.
            If TRACK > 22 Then '障害１２、１８、２２、２６
                GRCDJVD = MidB2S(grade, 3, 1)
            ElseIf TRACK <= 22 Then  '平地洋芝１０、１５、２１、２５、２９
                GRCDJVD = MidB2S(grade, 2, 1)
            Else
                GRCDJVD = 0 '未設定
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    Public Shared Function DGStr(ByVal TRACK As String) As Integer
        Try
            ' Returns 2 when the track code is above 22 and 1 otherwise, e.g. "23" gives 2 and
            ' "17" gives 1. These values match DGM's 1 = 芝 and 2 = ダ. A non-numeric code throws
            ' inside CInt, and the 1 set here is returned.
            DGStr = 1
            If CInt(TRACK) > 22 Then DGStr = 2 Else Exit Function
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    '完成------------------------------------------------------------------
    Public Shared Function ZeroMake(ByRef OddsData As String) As String
        ' Only the first character is checked: a leading space turns the whole value into "0", so
        ' " 12" becomes "0". An empty string does not match and is returned as is. The ByRef
        ' argument is not modified.
        Try
            Dim stP As String

            stP = Mid(OddsData, 1, 1)
            If stP = " " Then ZeroMake = "0" Else ZeroMake = OddsData
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Copies the text character by character and drops every apostrophe and comma, e.g. "O'Ne,il"
    ''' becomes "ONeil". An empty string gives "".
    ''' </summary>
    Public Shared Function StrCorrect(ByRef buff As String) As String
        On Error GoTo L0
        Dim I As Integer
        Dim ch As String
        Dim Kbuff As String
        Dim sSeg As Integer

        Kbuff = ""
        sSeg = Len(buff)
        For I = 1 To sSeg
            ch = Mid(buff, I, 1)
            If (ch = "'") Or (ch = ",") Then ch = ""
            Kbuff = Kbuff & ch
        Next I
        StrCorrect = Kbuff
        Exit Function
' On any error, shows the character being processed and returns the characters copied so far.
L0:
        MsgBox("文字識別エラー " & ch)
        StrCorrect = Kbuff
    End Function
    '完成------------------------------------------------------------------

    Public Shared Function JoukenM(ByVal Jouken As Long) As String
        ' Formats a race condition code into a label about five characters wide. 1, 999, 100 and 0
        ' have fixed labels. Other values from 1 to 99 are multiplied by 100. Any remaining value,
        ' negative or above 99 except 100 and 999, becomes five spaces.
        Try
            JoukenM = "-    "
            If Jouken = 1 Then JoukenM = "新/未" : Exit Function
            If Jouken = 999 Then JoukenM = "OPEN " : Exit Function
            If Jouken = 100 Then JoukenM = "１億" : Exit Function
            If Jouken = 0 Then JoukenM = "不明 " : Exit Function
            ' The trailing spaces keep the width: 50 becomes "5000 " and 5 becomes "500  ".
            If Jouken >= 10 And Jouken < 100 Then JoukenM = (Jouken * 100) & " " : Exit Function
            If Jouken > 0 And Jouken < 10 Then JoukenM = (Jouken * 100) & "  " : Exit Function
            JoukenM = "     "
        Catch
            MsgBox("Error of JockeyM!")
        End Try
    End Function
    ''' <summary>
    ''' Opens HTSource.MDB in the MyPath folder and reads every row of JVDKisi to find the matching
    ''' code. It returns the first four characters of the kanji name, or the full-width "－" if no
    ''' row matches.
    ''' </summary>
    Public Shared Function JockeyM(ByVal JNO As Long) As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim odbconkey As System.Data.OleDb.OleDbConnection = Nothing
        Dim odbret As System.Data.OleDb.OleDbDataReader = Nothing '抽出結果を格納する型
        Try
            odbconkey = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource.MDB")
            Dim odbcomkey As String

            odbconkey.Open()

            '識別を取得
            odbcomkey = "SELECT * from JVDKisi;"
            cmd = New System.Data.OleDb.OleDbCommand(odbcomkey, odbconkey)
            odbret = cmd.ExecuteReader
            JockeyM = "－"
            ' The scan does not stop at a match, so when codes repeat the last matching row wins.
            ' The comparison is late-bound between the column value and JNO.
            While odbret.Read
                If odbret("KISCODE") = JNO Then JockeyM = Mid(odbret("KISKANJI"), 1, 4)
            End While

            odbret.Close()
            odbconkey.Close()
        Catch
            MsgBox("Error of JockeyM!")
        Finally
            If odbret IsNot Nothing Then odbret.Close()
            If odbconkey IsNot Nothing Then odbconkey.Close()
        End Try
    End Function
    ''' <summary>
    ''' Works the same way as JockeyM, but against JVDChok (CHOCODE/CHOKANJI). With no match it
    ''' returns an ASCII "-" rather than the full-width dash.
    ''' </summary>
    Public Shared Function TranerM(ByVal TRNO As Long) As String
        Dim odbconkey As System.Data.OleDb.OleDbConnection = Nothing
        Dim odbret As System.Data.OleDb.OleDbDataReader = Nothing '抽出結果を格納する型
        Try
            Dim cmd As System.Data.OleDb.OleDbCommand
            odbconkey = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource.MDB")
            Dim odbcomkey As String

            '調教師マスター   ----------------------
            '珍しい地方馬の場合は調教師名がないので制限する-------------------
            odbconkey.Open()

            '識別を取得
            odbcomkey = "SELECT * from JVDChok;"
            cmd = New System.Data.OleDb.OleDbCommand(odbcomkey, odbconkey)
            odbret = cmd.ExecuteReader
            TranerM = "-"
            While odbret.Read
                If odbret("CHOCODE") = TRNO Then TranerM = Mid(odbret("CHOKANJI"), 1, 4)
            End While

            odbret.Close()
            odbconkey.Close()
        Catch
            MsgBox("Error of TranerM!")
        Finally
            If odbret IsNot Nothing Then odbret.Close()
            If odbconkey IsNot Nothing Then odbconkey.Close()
        End Try
    End Function
    ''' <summary>
    ''' Normalises an odds string to a positive Long, with 999 as the fallback. "*", "", "-" and "/"
    ''' all end up as 999, as do zero and negative numbers.
    ''' </summary>
    Public Shared Function koloddsC(ByVal X As String) As Long
        Try
            If X = "*" Or X = "" Then X = "999"
            If X = "-" Then X = "0"
            If X = "/" Then X = "0"

            Dim Y As Long
            ' CLng rounds decimal text, e.g. "3.7" gives 4. Non-numeric text throws, and the
            ' function then returns 0, not 999.
            Y = CLng(X)
            If Y > 0 Then koloddsC = Y : Exit Function
            If Y = 0 Then koloddsC = 999 : Exit Function
            koloddsC = 999
        Catch
            MsgBox("Error of koloddsC!")
        End Try
    End Function
    ''' <summary>
    ''' Distance bands: below 700 gives 0, 700–1399 gives 1, 1400–1599 gives 2, 1600–1799 gives 3,
    ''' 1800–2299 gives 4, and 2300 or more gives 5. Example: 1800 falls in band 4. KYORISM labels
    ''' the same bands.
    ''' </summary>
    Public Shared Function KYORIM(ByVal KYORI As Long) As Integer
        Try
            KYORIM = 0
            If KYORI >= 700 And KYORI < 1400 Then KYORIM = 1 : Exit Function
            If KYORI >= 1400 And KYORI < 1600 Then KYORIM = 2 : Exit Function
            If KYORI >= 1600 And KYORI < 1800 Then KYORIM = 3 : Exit Function
            If KYORI >= 1800 And KYORI < 2300 Then KYORIM = 4 : Exit Function
            If KYORI >= 2300 Then KYORIM = 5 : Exit Function
        Catch
            MsgBox("Error of KYORIM!")
        End Try
    End Function
    ''' <summary>
    ''' Maps a count to a representative value: below 4 gives 2, [4,9) gives 6, [9,15) gives 12,
    ''' [15,20) gives 17, and 20 or more gives 25. Example: 8.5 gives 6.
    ''' </summary>
    Public Shared Function DataNumM2(ByVal DataNum As Single) As Integer
        Try
            DataNumM2 = 0
            If DataNum < 4 Then DataNumM2 = 2 : Exit Function
            If DataNum >= 4 And DataNum < 9 Then DataNumM2 = 6 : Exit Function
            If DataNum >= 9 And DataNum < 15 Then DataNumM2 = 12 : Exit Function
            If DataNum >= 15 And DataNum < 20 Then DataNumM2 = 17 : Exit Function
            If DataNum >= 20 Then DataNumM2 = 25 : Exit Function
            ' Reached only when every comparison above is false, which for a Single happens only
            ' with NaN.
            DataNumM2 = 0
        Catch
            MsgBox("Error of DataNum!")
        End Try
    End Function
    ''' <summary>
    ''' Same bands as DataNumM2, but written as one If/ElseIf chain with no error handler.
    ''' </summary>
    Public Shared Function DataNumM3(ByVal DataNum As Single) As Integer
        DataNumM3 = 0
        If DataNum < 4 Then
            DataNumM3 = 2
        ElseIf DataNum >= 4 And DataNum < 9 Then
            DataNumM3 = 6
        ElseIf DataNum >= 9 And DataNum < 15 Then
            DataNumM3 = 12
        ElseIf DataNum >= 15 And DataNum < 20 Then
            DataNumM3 = 17
        ElseIf DataNum >= 20 Then
            DataNumM3 = 25
        Else
            ' As in DataNumM2, only NaN lands here.
            DataNumM3 = 0
        End If
    End Function
    ''' <summary>
    ''' Sets a floor of 8, e.g. 6 gives 8 and 12 stays 12.
    ''' </summary>
    Public Shared Function HnumM(ByVal TOUSUU As Integer) As Integer
        Try
            If TOUSUU <= 8 Then HnumM = 8 : Exit Function
            HnumM = TOUSUU
        Catch
            MsgBox("Error of DataNumM3!")
        End Try
    End Function
    ''' <summary>
    ''' Maps numbers 1–8 to a fixed colour each. Any other number leaves the result at the default
    ''' Color value, Color.Empty.
    ''' </summary>
    Public Shared Function ColorChangeM(ByVal Bno As Integer) As Color
        Try
            Select Case Bno
                Case 1 : ColorChangeM = Color.White
                Case 2 : ColorChangeM = Color.Black
                Case 3 : ColorChangeM = Color.Red
                Case 4 : ColorChangeM = Color.Blue
                Case 5 : ColorChangeM = Color.Yellow
                Case 6 : ColorChangeM = Color.Green
                Case 7 : ColorChangeM = Color.Orange
                Case 8 : ColorChangeM = Color.Pink
            End Select
        Catch
            MsgBox("Error of ColorChangeM!")
        End Try
    End Function
    ''' <summary>
    ''' Text labels for the same distance bands as KYORIM, padded to nine characters. Distances
    ''' below 700 give "".
    ''' </summary>
    Public Shared Function KYORISM(ByVal 距離 As Long) As String
        KYORISM = ""
        If 距離 >= 700 And 距離 < 1400 Then KYORISM = "    -1399" : Exit Function
        If 距離 >= 1400 And 距離 < 1600 Then KYORISM = "1400-1599" : Exit Function
        If 距離 >= 1600 And 距離 < 1800 Then KYORISM = "1600-1799" : Exit Function
        If 距離 >= 1800 And 距離 < 2300 Then KYORISM = "1800-2299" : Exit Function
        If 距離 >= 2300 Then KYORISM = "2300-    " : Exit Function
    End Function
    ''' <summary>
    ''' Caps the distance at 2300; smaller values, including negatives, are returned unchanged.
    ''' </summary>
    Public Shared Function KYORIM2(ByVal KYORI As Long) As Long
        Try
            KYORIM2 = 0
            If KYORI >= 2300 Then KYORIM2 = 2300 : Exit Function
            KYORIM2 = KYORI
        Catch
            MsgBox("Error of KYORIM2!")
        End Try
    End Function
    ''' <summary>
    ''' Builds a yyyymmdd-style number by zero-padding the month and day to two digits and appending
    ''' them to the year's digits.
    ''' </summary>
    Public Shared Function YMD(ByVal MyYEAR As Integer, ByVal MyMonth As Integer, ByVal MyDay As Integer) As Long
        Try
            Dim MyMonthS, MyDayS, MyYEARS As String
            If MyMonth <= 9 Then MyMonthS = "0" & MyMonth Else MyMonthS = MyMonth
            If MyDay <= 9 Then MyDayS = "0" & MyDay Else MyDayS = MyDay
            MyYEARS = MyYEAR
            ' Example: year 1234, month 3, day 7 become "1234" & "03" & "07", giving 12340307.
            YMD = CLng(MyYEARS & MyMonthS & MyDayS)
        Catch
            MsgBox("Error of YMD")
        End Try
    End Function
    ''' <summary>
    ''' Converts a course code string to a racecourse name. Codes beginning with one of the listed
    ''' letters show a warning and return その他. Numeric codes use the same 1–10 table as BashoInt.
    ''' </summary>
    Public Shared Function BashoS(ByVal bnoS As String) As String
        Try
            BashoS = "その他"
            Dim bno As Integer

            If Mid(bnoS, 1, 1) = "A" Or _
                Mid(bnoS, 1, 1) = "B" Or _
                Mid(bnoS, 1, 1) = "C" Or _
                Mid(bnoS, 1, 1) = "D" Or _
                Mid(bnoS, 1, 1) = "E" Or _
                Mid(bnoS, 1, 1) = "F" Or _
                Mid(bnoS, 1, 1) = "G" Or _
                Mid(bnoS, 1, 1) = "H" Or _
                Mid(bnoS, 1, 1) = "J" Or _
                Mid(bnoS, 1, 1) = "K" Or _
                Mid(bnoS, 1, 1) = "L" Or _
                Mid(bnoS, 1, 1) = "M" Then
                MsgBox("開催場所が適応外です")
                Exit Function
            Else
                ' Implicit conversion, so "05" gives 5 (東京). Non-numeric text throws, and the その他
                ' set at the start is returned.
                bno = bnoS
            End If

            Select Case bno
                Case 1 : BashoS = "札幌"
                Case 2 : BashoS = "函館"
                Case 3 : BashoS = "福島"
                Case 4 : BashoS = "新潟"
                Case 5 : BashoS = "東京"
                Case 6 : BashoS = "中山"
                Case 7 : BashoS = "中京"
                Case 8 : BashoS = "京都"
                Case 9 : BashoS = "阪神"
                Case 10 : BashoS = "小倉"
                Case Else : BashoS = "その他"
            End Select
        Catch
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Integer version of the BashoS table: 1–10 give course names, and anything else gives その他.
    ''' </summary>
    Public Shared Function BashoInt(ByVal bno As Integer) As String
        Try
            BashoInt = "その他"

            Select Case bno
                Case 1 : BashoInt = "札幌"
                Case 2 : BashoInt = "函館"
                Case 3 : BashoInt = "福島"
                Case 4 : BashoInt = "新潟"
                Case 5 : BashoInt = "東京"
                Case 6 : BashoInt = "中山"
                Case 7 : BashoInt = "中京"
                Case 8 : BashoInt = "京都"
                Case 9 : BashoInt = "阪神"
                Case 10 : BashoInt = "小倉"
                Case Else : BashoInt = "その他"
            End Select
        Catch
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Inverse of BashoInt and TRNARevsM: an exact course name gives 1–10, and anything else,
    ''' including その他, gives 0.
    ''' </summary>
    Public Shared Function BashoRevs(ByVal bnoS As String) As Integer
        Try
            If bnoS = "札幌" Then BashoRevs = 1 : Exit Function
            If bnoS = "函館" Then BashoRevs = 2 : Exit Function
            If bnoS = "福島" Then BashoRevs = 3 : Exit Function
            If bnoS = "新潟" Then BashoRevs = 4 : Exit Function
            If bnoS = "東京" Then BashoRevs = 5 : Exit Function
            If bnoS = "中山" Then BashoRevs = 6 : Exit Function
            If bnoS = "中京" Then BashoRevs = 7 : Exit Function
            If bnoS = "京都" Then BashoRevs = 8 : Exit Function
            If bnoS = "阪神" Then BashoRevs = 9 : Exit Function
            If bnoS = "小倉" Then BashoRevs = 10 : Exit Function
            BashoRevs = 0
        Catch
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Returns the course code as an Integer, or 0 for listed letter codes. The empty Catch also
    ''' turns any conversion failure into 0, with no message.
    ''' </summary>
    Public Shared Function bashoM(ByVal bnoS As String) As Integer
        Try
            bashoM = 0
            ' Mid with no length returns the whole string from position 1, so only a one-character
            ' value equal to a listed letter takes this branch.
            If Mid(bnoS, 1) = "A" Or _
                Mid(bnoS, 1) = "B" Or _
                Mid(bnoS, 1) = "C" Or _
                Mid(bnoS, 1) = "D" Or _
                Mid(bnoS, 1) = "E" Or _
                Mid(bnoS, 1) = "F" Or _
                Mid(bnoS, 1) = "G" Or _
                Mid(bnoS, 1) = "H" Or _
                Mid(bnoS, 1) = "J" Or _
                Mid(bnoS, 1) = "K" Or _
                Mid(bnoS, 1) = "L" Or _
                Mid(bnoS, 1) = "M" Then
            Else
                bashoM = bnoS
            End If
        Catch
        End Try
    End Function
    '完成------------------------------------------------------------------
    Public Shared Function GRADEM(ByVal Grade As String) As String
        ' Grade letters A–E become GI, GII, GIII, 重賞 (graded stakes) or 特別 (special). Every other
        ' value, including "", becomes 一般 (general).
        Try
            GRADEM = ""
            If Grade = "A" Then
                GRADEM = "ＧⅠ"
            ElseIf Grade = "B" Then
                GRADEM = "ＧⅡ"
            ElseIf Grade = "C" Then
                GRADEM = "ＧⅢ"
            ElseIf Grade = "D" Then
                GRADEM = "重賞"
            ElseIf Grade = "E" Then
                GRADEM = "特別"
            Else
                GRADEM = "一般"
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Same table as GRADEM, except that unmatched grades give "－  " instead of 一般.
    ''' </summary>
    Public Shared Function GRADEM2(ByVal Grade As String) As String
        Try
            GRADEM2 = ""
            If Grade = "A" Then
                GRADEM2 = "ＧⅠ"
            ElseIf Grade = "B" Then
                GRADEM2 = "ＧⅡ"
            ElseIf Grade = "C" Then
                GRADEM2 = "ＧⅢ"
            ElseIf Grade = "D" Then
                GRADEM2 = "重賞"
            ElseIf Grade = "E" Then
                GRADEM2 = "特別"
            Else
                GRADEM2 = "－  "
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Track code to a short course-side mark: outer, inner, straight or sand. Other codes give "".
    ''' </summary>
    Public Shared Function TRACKM(ByVal TRACK As Integer) As String
        Try
            TRACKM = ""
            If TRACK = 12 Or TRACK = 18 Or TRACK = 22 Or TRACK = 26 Then
                TRACKM = "外"
            ElseIf TRACK = 15 Or TRACK = 21 Or TRACK = 25 Then
                TRACKM = "内"
            ElseIf TRACK = 10 Or TRACK = 29 Then
                TRACKM = "直"
            ElseIf TRACK = 27 Or TRACK = 28 Then
                TRACKM = "砂"
            Else
                TRACKM = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Race type codes 11–14 and 21–24 become short age labels, the first group prefixed for
    ''' thoroughbreds (サラ) and the second for Arabs (アラ). Other codes give "".
    ''' </summary>
    Public Shared Function SHUBETUM(ByVal Shubetu As Integer) As String

        Try
            SHUBETUM = ""
            If Shubetu = 11 Then
                SHUBETUM = "2才 "
            ElseIf Shubetu = 12 Then
                SHUBETUM = "3才 "
            ElseIf Shubetu = 13 Then
                SHUBETUM = "3才-"
            ElseIf Shubetu = 14 Then
                SHUBETUM = "4才-"
            ElseIf Shubetu = 21 Then
                SHUBETUM = "ｱﾗ2"
            ElseIf Shubetu = 22 Then
                SHUBETUM = "ｱﾗ3"

            ElseIf Shubetu = 23 Then
                SHUBETUM = "ｱﾗ3-"
            ElseIf Shubetu = 24 Then
                SHUBETUM = "ｱﾗ4-"
            Else
                SHUBETUM = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Long-form labels for the same codes as SHUBETUM, with On Error handling instead of Try.
    ''' </summary>
    Public Shared Function SHUBETUM2(ByVal Shubetu As Integer) As String
        On Error GoTo L1
        SHUBETUM2 = ""
        If Shubetu = 11 Then : SHUBETUM2 = "サラ２歳"
        ElseIf Shubetu = 12 Then : SHUBETUM2 = "サラ３歳"
        ElseIf Shubetu = 13 Then : SHUBETUM2 = "サラ３歳以上"
        ElseIf Shubetu = 14 Then : SHUBETUM2 = "サラ４歳以上"
        ElseIf Shubetu = 21 Then : SHUBETUM2 = "アラ２歳"
        ElseIf Shubetu = 22 Then : SHUBETUM2 = "アラ３歳"
        ElseIf Shubetu = 23 Then : SHUBETUM2 = "アラ３歳以上"
        ElseIf Shubetu = 24 Then : SHUBETUM2 = "アラ４歳以上"
        Else : SHUBETUM2 = ""
        End If
L0:
        Exit Function
' Shows the error, then Resume L0 leaves through Exit Function, keeping whatever value was
' assigned.
L1:
        MsgBox(Err.Description)
        Resume L0
    End Function
    ''' <summary>
    ''' 1 gives 芝 (turf), 2 gives ダ (dirt), and other values give "". DGRevsM is the inverse.
    ''' </summary>
    Public Shared Function DGM(ByVal DG As Integer) As String
        Try
            DGM = ""
            If DG = 1 Then DGM = "芝"
            If DG = 2 Then DGM = "ダ"
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' The parameter is a VariantType enum value. The string form of that value is checked against
    ''' "" and otherwise returned through an implicit conversion.
    ''' </summary>
    Public Shared Function TrackNullM(ByVal Track As VariantType) As String
        Try
            If CStr(Track) <> "" Then
                TrackNullM = Track
            Else
                TrackNullM = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Inverse of DGM: "芝" gives 1, "ダ" gives 2, and any other text gives 0.
    ''' </summary>
    Public Shared Function DGRevsM(ByVal DG As String) As Integer
        Try
            DGRevsM = 0
            If DG = "芝" Then DGRevsM = 1
            If DG = "ダ" Then DGRevsM = 2
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Weather codes 0–6 map to labels. Single-character labels carry a full-width space, keeping
    ''' them two characters wide.
    ''' </summary>
    Public Shared Function WeatherM(ByVal Weather As Integer) As String
        Try
            If Weather = 0 Then WeatherM = "不明"
            If Weather = 1 Then WeatherM = "晴れ"
            If Weather = 2 Then WeatherM = "曇り"
            If Weather = 3 Then WeatherM = "雨　"
            If Weather = 4 Then WeatherM = "小雨"
            If Weather = 5 Then WeatherM = "雪　"
            If Weather = 6 Then WeatherM = "小雪"
            ' For codes outside 0–6 the result is still Nothing. VB treats Nothing as equal to "",
            ' so the result becomes "".
            If WeatherM = "" Then WeatherM = ""
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Accident codes 1–7 become full labels such as scratched or disqualified. Code 0 and unknown
    ''' codes fall through to "" via the same Nothing-equals-"" check at the end.
    ''' </summary>
    Public Shared Function AcdM(ByVal Acd As Integer) As String
        Try
            If Acd = 0 Then AcdM = ""
            If Acd = 1 Then AcdM = "出走取消"
            If Acd = 2 Then AcdM = "発走除外"
            If Acd = 3 Then AcdM = "競走除外"
            If Acd = 4 Then AcdM = "競走中止"
            If Acd = 5 Then AcdM = "失格"
            If Acd = 6 Then AcdM = "再騎"
            If Acd = 7 Then AcdM = "降着"
            If AcdM = "" Then AcdM = ""
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Two-character abbreviations of AcdM's labels, with the same handling for 0 and unknown
    ''' codes.
    ''' </summary>
    Public Shared Function AcdM2(ByVal Acd As Integer) As String
        Try
            If Acd = 0 Then AcdM2 = ""
            If Acd = 1 Then AcdM2 = "取消"
            If Acd = 2 Then AcdM2 = "発除"
            If Acd = 3 Then AcdM2 = "競除"
            If Acd = 4 Then AcdM2 = "中止"
            If Acd = 5 Then AcdM2 = "失格"
            If Acd = 6 Then AcdM2 = "再騎"
            If Acd = 7 Then AcdM2 = "降着"
            If AcdM2 = "" Then AcdM2 = ""
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' A finishing order of 0 shows as "-"; any other value shows as its number.
    ''' </summary>
    Public Shared Function ConOrderM(ByVal Order As Integer) As String
        Try
            If Order = 0 Then ConOrderM = "-" Else ConOrderM = Order.ToString
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Converts a three-character margin code into a label five characters wide. The exact
    ''' three-character patterns are tested first, e.g. "112" gives "1-1/2" and " 34" gives "3/4  ".
    ''' An unmatched code such as "113" returns Nothing.
    ''' </summary>
    Public Shared Function TimDefM(ByVal TimDef As String) As String
        Try
            If Mid(TimDef, 1, 3) = "   " Then TimDefM = "     " : Exit Function
            If Mid(TimDef, 1, 3) = " 12" Then TimDefM = "1/2  " : Exit Function
            If Mid(TimDef, 1, 3) = " 34" Then TimDefM = "3/4  " : Exit Function
            If Mid(TimDef, 1, 3) = "1  " Then TimDefM = "1    " : Exit Function
            If Mid(TimDef, 1, 3) = "112" Then TimDefM = "1-1/2" : Exit Function
            If Mid(TimDef, 1, 3) = "114" Then TimDefM = "1-1/4" : Exit Function
            If Mid(TimDef, 1, 3) = "134" Then TimDefM = "1-3/4" : Exit Function
            If Mid(TimDef, 1, 3) = "2  " Then TimDefM = "2    " : Exit Function
            If Mid(TimDef, 1, 3) = "212" Then TimDefM = "2-1/2" : Exit Function
            If Mid(TimDef, 1, 3) = "3  " Then TimDefM = "3    " : Exit Function
            If Mid(TimDef, 1, 3) = "312" Then TimDefM = "3-1/2" : Exit Function
            ' From 4 upward, only the first digit matters, so "4  " and "412" both give "4    ".
            If Mid(TimDef, 1, 1) = "4" Then TimDefM = "4    " : Exit Function
            If Mid(TimDef, 1, 1) = "5" Then TimDefM = "5    " : Exit Function
            If Mid(TimDef, 1, 1) = "6" Then TimDefM = "6    " : Exit Function
            If Mid(TimDef, 1, 1) = "7" Then TimDefM = "7    " : Exit Function
            If Mid(TimDef, 1, 1) = "8" Then TimDefM = "8    " : Exit Function
            If Mid(TimDef, 1, 1) = "9" Then TimDefM = "9    " : Exit Function
            ' Letter codes map to named short margins: nose, head and neck, dead heat (同), a large
            ' margin (大差) and "Z" shown as 10.
            If Mid(TimDef, 1, 1) = "A" Then TimDefM = "ｱﾀﾏ  " : Exit Function
            If Mid(TimDef, 1, 1) = "D" Then TimDefM = "同   " : Exit Function
            If Mid(TimDef, 1, 1) = "H" Then TimDefM = "ﾊﾅ   " : Exit Function
            If Mid(TimDef, 1, 1) = "K" Then TimDefM = "ｸﾋﾞ  " : Exit Function
            If Mid(TimDef, 1, 1) = "T" Then TimDefM = "大差 " : Exit Function
            If Mid(TimDef, 1, 1) = "Z" Then TimDefM = "10   " : Exit Function
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    Public Shared Function TimM(ByVal Tim As Long) As String
        Try
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Running-style codes 1–5 run from deep closer to front runner; other values give "-".
    ''' </summary>
    Public Shared Function RunCharChangeM(ByVal RunChar As Integer) As String
        Try
            If RunChar = 1 Then RunCharChangeM = "後一気" : Exit Function
            If RunChar = 2 Then RunCharChangeM = "追込" : Exit Function
            If RunChar = 3 Then RunCharChangeM = "好位差" : Exit Function
            If RunChar = 4 Then RunCharChangeM = "先行" : Exit Function
            If RunChar = 5 Then RunCharChangeM = "逃げ" : Exit Function
            RunCharChangeM = "-"
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Pace codes 1–5 become H, MH, M, MS or S; other values give "-".
    ''' </summary>
    Public Shared Function TenkaiChangeM(ByVal Tenkai As Integer) As String
        Try
            If Tenkai = 1 Then TenkaiChangeM = "H" : Exit Function
            If Tenkai = 2 Then TenkaiChangeM = "MH" : Exit Function
            If Tenkai = 3 Then TenkaiChangeM = "M" : Exit Function
            If Tenkai = 4 Then TenkaiChangeM = "MS" : Exit Function
            If Tenkai = 5 Then TenkaiChangeM = "S" : Exit Function
            TenkaiChangeM = "-"
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Course condition codes 1–7 describe wear on the inner or outer side, or the rail moved in or
    ''' out. Other codes give "-". HnoChangeRevsM inverts this.
    ''' </summary>
    Public Shared Function HnoChangeM(ByVal condHno As Integer) As String
        Try
            If condHno = 1 Then HnoChangeM = "正常" : Exit Function
            If condHno = 2 Then HnoChangeM = "内側やや荒れ" : Exit Function
            If condHno = 3 Then HnoChangeM = "内側極荒れ" : Exit Function
            If condHno = 4 Then HnoChangeM = "外側やや荒れ" : Exit Function
            If condHno = 5 Then HnoChangeM = "外側極荒れ" : Exit Function
            If condHno = 6 Then HnoChangeM = "柵を内側に移動" : Exit Function
            If condHno = 7 Then HnoChangeM = "柵を外側に移動" : Exit Function
            HnoChangeM = "-"
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Exact inverse of HnoChangeM's labels; any other text, including "-", gives 0.
    ''' </summary>
    Public Shared Function HnoChangeRevsM(ByVal condHnoS As String) As Integer
        Try
            If condHnoS = "正常" Then HnoChangeRevsM = 1 : Exit Function
            If condHnoS = "内側やや荒れ" Then HnoChangeRevsM = 2 : Exit Function
            If condHnoS = "内側極荒れ" Then HnoChangeRevsM = 3 : Exit Function
            If condHnoS = "外側やや荒れ" Then HnoChangeRevsM = 4 : Exit Function
            If condHnoS = "外側極荒れ" Then HnoChangeRevsM = 5 : Exit Function
            If condHnoS = "柵を内側に移動" Then HnoChangeRevsM = 6 : Exit Function
            If condHnoS = "柵を外側に移動" Then HnoChangeRevsM = 7 : Exit Function
            HnoChangeRevsM = 0
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Short one- or two-character weather labels for codes 1–6. These differ from WeatherM's
    ''' labels, e.g. 2 gives 雲 rather than 曇り. Other codes give "".
    ''' </summary>
    Public Shared Function WeatherChangeM(ByVal Weather As Integer) As String
        Try
            If Weather = 1 Then WeatherChangeM = "晴" : Exit Function
            If Weather = 2 Then WeatherChangeM = "雲" : Exit Function
            If Weather = 3 Then WeatherChangeM = "雨" : Exit Function
            If Weather = 4 Then WeatherChangeM = "小雨" : Exit Function
            If Weather = 5 Then WeatherChangeM = "雪" : Exit Function
            If Weather = 6 Then WeatherChangeM = "小雪" : Exit Function
            WeatherChangeM = ""
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Inverse of WeatherChangeM: only its exact short labels give 1–6, and anything else gives 0.
    ''' </summary>
    Public Shared Function WeatherChangeRevsM(ByVal WeatherS As String) As Integer
        Try
            If WeatherS = "晴" Then WeatherChangeRevsM = 1 : Exit Function
            If WeatherS = "雲" Then WeatherChangeRevsM = 2 : Exit Function
            If WeatherS = "雨" Then WeatherChangeRevsM = 3 : Exit Function
            If WeatherS = "小雨" Then WeatherChangeRevsM = 4 : Exit Function
            If WeatherS = "雪" Then WeatherChangeRevsM = 5 : Exit Function
            If WeatherS = "小雪" Then WeatherChangeRevsM = 6 : Exit Function
            WeatherChangeRevsM = 0
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Converts the two labels produced by Weather2J back to 1 and 2; any other text gives 0.
    ''' </summary>
    Public Shared Function WeatherChangeRevs2M(ByVal WeatherS As String) As Integer
        Try
            If WeatherS = "晴・曇" Then WeatherChangeRevs2M = 1 : Exit Function
            If WeatherS = "晴・曇以外" Then WeatherChangeRevs2M = 2 : Exit Function
            WeatherChangeRevs2M = 0
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Only the first character is examined: 晴 or 雲 gives 1, and anything else, including "", gives
    ''' 2.
    ''' </summary>
    Public Shared Function Weather2ChangeRevsM(ByVal WeatherS As String) As Integer
        Try
            If Mid(WeatherS, 1, 1) = "晴" Or Mid(WeatherS, 1, 1) = "雲" Then : Weather2ChangeRevsM = 1
            Else : Weather2ChangeRevsM = 2
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Going codes 1–4 become 良 (good), 稍重 (yielding), 重 (soft) or 不良 (heavy). Other codes give "".
    ''' </summary>
    Public Shared Function GRCDM(ByVal Grcd As Integer) As String
        Try
            If Grcd = 1 Then GRCDM = "良" : Exit Function
            If Grcd = 2 Then GRCDM = "稍重" : Exit Function
            If Grcd = 3 Then GRCDM = "重" : Exit Function
            If Grcd = 4 Then GRCDM = "不良" : Exit Function
            GRCDM = ""
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Inverse of GRCDM: an exact label gives 1–4, and anything else gives 0.
    ''' </summary>
    Public Shared Function GRCDRevsM(ByVal GrcdS As String) As Integer
        Try
            If GrcdS = "良" Then GRCDRevsM = 1 : Exit Function
            If GrcdS = "稍重" Then GRCDRevsM = 2 : Exit Function
            If GrcdS = "重" Then GRCDRevsM = 3 : Exit Function
            If GrcdS = "不良" Then GRCDRevsM = 4 : Exit Function
            GRCDRevsM = 0
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Converts the two labels from GRCD2J back to 1 and 2; any other text gives 0.
    ''' </summary>
    Public Shared Function GRCDRevs2M(ByVal GrcdS As String) As Integer
        Try
            If GrcdS = "良" Then GRCDRevs2M = 1 : Exit Function
            If GrcdS = "良以外" Then GRCDRevs2M = 2 : Exit Function
            GRCDRevs2M = 0
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Picks the turf going when DG is 1 and the dirt going when DG is 2, matching DGM's codes. Any
    ''' other DG gives 0.
    ''' </summary>
    Public Shared Function GrcdChoiceM(ByVal DG As Integer, ByVal GrcdG As Integer, ByVal GrcdD As Integer) As Integer
        Try
            If DG = 1 Then GrcdChoiceM = GrcdG : Exit Function
            If DG = 2 Then GrcdChoiceM = GrcdD : Exit Function
            GrcdChoiceM = 0
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Builds a four-character MMDD string, e.g. month 3 and day 15 give "0315". A month above 12
    ''' or a day above 31 shows a message and returns Nothing.
    ''' </summary>
    Public Shared Function TsukihiM(ByVal Month As Integer, ByVal Day As Integer) As String
        Try
            Dim MonthS, DayS As String
            If Month < 10 Then
                MonthS = "0" & Month
            ElseIf Month > 9 And Month < 13 Then
                MonthS = Month
            Else
                MsgBox("MonthS=" & MonthS)
                Exit Function
            End If

            If Day < 10 Then
                DayS = "0" & Day
            ElseIf Day > 9 And Day < 32 Then
                DayS = Day
            Else
                MsgBox("DayS=" & DayS)
                Exit Function
            End If

            TsukihiM = MonthS & DayS
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Collapses going codes into two groups: 2, 3 and 4 give 2. Everything else, including 0 and
    ''' unknown codes, gives 1.
    ''' </summary>
    Public Shared Function GRCD2(ByVal Grcd As Integer) As Integer
        Try
            GRCD2 = 1
            If Grcd = 2 Or Grcd = 3 Or Grcd = 4 Then GRCD2 = 2
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Label form of GRCD2: "良" or "良以外" (other than good), using the same grouping.
    ''' </summary>
    Public Shared Function GRCD2J(ByVal Grcd As Integer) As String
        Try
            GRCD2J = "良"
            If Grcd = 2 Or Grcd = 3 Or Grcd = 4 Then GRCD2J = "良以外"
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Checks only the first character: 良 gives 1, and anything else, including "", gives 2.
    ''' </summary>
    Public Shared Function GRCD2RevsM(ByVal GrcdJ As String) As Integer
        Try
            GRCD2RevsM = 2
            If Mid(GrcdJ, 1, 1) = "良" Then GRCD2RevsM = 1
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Sex codes 2 and 3 give 牝 (mare) and せ (gelding). Code 1 and every unknown value give 牡
    ''' (colt).
    ''' </summary>
    Public Shared Function MFM(ByVal MF As Integer) As String
        Try
            MFM = "牡"
            If MF = 1 Then
                MFM = "牡"
            ElseIf MF = 2 Then
                MFM = "牝"
            ElseIf MF = 3 Then
                MFM = "せ"
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Inverse of MFM based on the first character. Unknown or empty text defaults to 1.
    ''' </summary>
    Public Shared Function MFResvM(ByVal MF As String) As Integer
        Try
            MFResvM = 1
            If Mid(MF, 1, 1) = "牡" Then
                MFResvM = 1
            ElseIf Mid(MF, 1, 1) = "牝" Then
                MFResvM = 2
            ElseIf Mid(MF, 1, 1) = "せ" Then
                MFResvM = 3
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Collapses weather codes into two groups: 3 or higher gives 2, and everything lower,
    ''' including 0, gives 1.
    ''' </summary>
    Public Shared Function Weather2(ByVal Weather As Integer) As Integer
        Try
            Weather2 = 1
            If Weather >= 3 Then Weather2 = 2
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Label form of Weather2, using the same threshold of 3.
    ''' </summary>
    Public Shared Function Weather2J(ByVal Weather As Integer) As String
        Try
            Weather2J = "晴・曇"
            If Weather >= 3 Then Weather2J = "晴・曇以外" : Exit Function
            Weather2J = "晴・曇"
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Takes a code that is already two-way, as produced by Weather2. Only 2 gives "晴・曇以外"; every
    ''' other value gives "晴・曇".
    ''' </summary>
    Public Shared Function WeatherM2D(ByVal Weather As Integer) As String
        Try
            WeatherM2D = "晴・曇"
            If Weather = 2 Then WeatherM2D = "晴・曇以外" : Exit Function
            If Weather = 1 Then WeatherM2D = "晴・曇"
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Function
End Class
