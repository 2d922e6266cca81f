Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Module RankM
    Public Function ExpInexValueM(ByVal ExpIndex As String, ByVal DGJ As String) As Single
        'ExpIndex指数を該当Db（InspectionByIndex）Tableから読込む
        'Indexの要素は期待走力３，力量、格（基本シート１行目）
        Try
            Dim myCommand As OleDbCommand
            ' The Jet 4.0 OLE DB provider opens HTSource.MDB in the folder held by MyPath, and it
            ' loads only in a 32-bit process. The Using block disposes the connection when control
            ' leaves it, including when an exception jumps to the Catch.
            Using myConnection As New OleDb.OleDbConnection( _
             "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource.MDB")
            Dim myReader As OleDbDataReader

            'DBから基本条件i行の表示用Dataを配列変数に取得
            Dim sql As String = ("SELECT * From InspectionByIndex1DG;")
            ' CreateCommand ties the command to this connection, so its Connection property needs
            ' no separate assignment.
            myCommand = myConnection.CreateCommand()
            myCommand.CommandText = sql
            ' The connection must be open before ExecuteReader runs; on a closed connection
            ' ExecuteReader throws InvalidOperationException, which would end up in the message
            ' box below.
            myConnection.Open()
            ' The query has no WHERE clause, so every row of InspectionByIndex1DG comes back on
            ' each call and the key filtering happens in the loop below.
            myReader = myCommand.ExecuteReader()

            ' Stays 0 when no row matches. If an error is caught, the function returns whatever
            ' was assigned before it, which is 0 when the error comes from Open or ExecuteReader.
            ExpInexValueM = 0
            ' Every row of the table is read and filtered here; if several rows share the same DGJ
            ' and IndexGroup, the last one read wins.
            While myReader.Read()
                ' With Option Strict Off, the Object field values are compared to the String
                ' arguments by late binding. And does not short-circuit, so both columns are read
                ' for every row.
                If myReader("DGJ") = DGJ And _
                   myReader("IndexGroup") = ExpIndex Then
                    ' The ReturnRatePlace field is converted to Single implicitly, so a Double
                    ' stored in the table keeps only about seven significant digits.
                    ExpInexValueM = myReader("ReturnRatePlace")
                End If
            End While

            'myReader、myConnectionを閉じる
            myReader.Close()
            ' Closing here releases the file before End Using; the Dispose that follows on an
            ' already closed connection does nothing further.
            myConnection.Close()
            End Using
        Catch ex As Exception
            ' After the message the function returns its current value, so a caller cannot tell a
            ' failure from a missing key, since both give 0.
            MessageBox.Show(ex.Message, "RankM - ExpInexValueWinM Error")
        End Try
    End Function
    Public Function ExpInexValueWinM(ByVal ExpIndexWin As String, ByVal DGJ As String) As Single
        'ExpIndexWin指数を該当Db（InspectionByIndex）Tableから読込む
        'IndexWinの要素は期待走力３，力量、格（基本シート１行目）
        Try
            Dim myCommand As OleDbCommand
            ' This opens its own connection to the same table as ExpInexValueM, so fetching both
            ' rates for one key reads the whole table twice.
            Using myConnection As New OleDb.OleDbConnection( _
             "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTSource.MDB")
            Dim myReader As OleDbDataReader

            'DBから基本条件i行の表示用Dataを配列変数に取得
            Dim sql As String = ("SELECT * From InspectionByIndex1DG;")
            myCommand = myConnection.CreateCommand()
            myCommand.CommandText = sql
            ' The Open comes after the command is set up and before ExecuteReader, in the same
            ' order as ExpInexValueM.
            myConnection.Open()
            myReader = myCommand.ExecuteReader()

            ' Stays 0 when no row matches. If an error is caught, the function returns whatever
            ' was assigned before it, which is 0 when the error comes from Open or ExecuteReader.
            ExpInexValueWinM = 0
            ' Same scan as ExpInexValueM, but it returns ReturnRateWin; with duplicate keys the
            ' last row read wins.
            While myReader.Read()
                ' Key matching is identical to ExpInexValueM; only the column read below differs.
                If myReader("DGJ") = DGJ And _
                   myReader("IndexGroup") = ExpIndexWin Then
                    ' ReturnRateWin is converted implicitly to Single, in the same way as
                    ' ReturnRatePlace.
                    ExpInexValueWinM = myReader("ReturnRateWin")
                End If
            End While

            'myReader、myConnectionを閉じる
            myReader.Close()
            myConnection.Close()
            End Using
        Catch ex As Exception
            ' The error is shown and swallowed; the caller receives 0 or a value already assigned
            ' by an earlier matched row.
            MessageBox.Show(ex.Message, "RankM - ExpInexValueWinM Error")
        End Try
    End Function
    ''' <summary>
    ''' There is no Else branch, so a negative argument matches nothing and the String result is
    ''' Nothing. Bands are half-open, with the lower bound included and the upper bound excluded.
    ''' </summary>
    Public Function AblGroupM2(MBaseAbl2Lst As Single) As String
        'AblGroupM2はランク集計ではAblGroupMでの分類が標準ですが、さらにその枠を分割した場合
        If MBaseAbl2Lst = 0 Then
            ' Only an exact 0 gets "0"; a tiny positive value such as 0.001 goes to "-0.949".
            AblGroupM2 = "0"
        ElseIf MBaseAbl2Lst < 0.95 And MBaseAbl2Lst > 0 Then
            ' The bounds are Double literals, so the Single argument is widened before comparing.
            ' A Single that only approximates a bound, such as 0.95 (stored as 0.949999988), lands
            ' in this lower band rather than "0.950-0.969".
            AblGroupM2 = "-0.949"
        ElseIf MBaseAbl2Lst >= 0.95 And MBaseAbl2Lst < 0.97 Then
            AblGroupM2 = "0.950-0.969"
        ElseIf MBaseAbl2Lst >= 0.97 And MBaseAbl2Lst < 0.99 Then
            AblGroupM2 = "0.970-0.989"
        ElseIf MBaseAbl2Lst >= 0.99 And MBaseAbl2Lst < 1.01 Then
            AblGroupM2 = "0.990-1.009"
        ElseIf MBaseAbl2Lst >= 1.01 Then
            ' There is no upper limit, e.g. 1.2 and 3.0 both give "1.010-".
            AblGroupM2 = "1.010-"
        End If
    End Function
    ''' <summary>
    ''' Counts map to widening bands, e.g. 7 gives "5-9" and 25 gives "20-".
    ''' </summary>
    Public Function DataNumM(ByVal DataNum As Integer) As String
        'DataNum分類
        DataNumM = "0"
        ' Zero and negative counts both fall through to "0".
        If DataNum = 1 Then
            ' Exactly one item gets its own band, separate from 2-4.
            DataNumM = "1"        '1-1
        ElseIf DataNum >= 2 And DataNum < 5 Then
            DataNumM = "2-4"      '2-4
        ElseIf DataNum >= 5 And DataNum < 10 Then
            DataNumM = "5-9"      '5-9
        ElseIf DataNum >= 10 And DataNum < 20 Then
            DataNumM = "10-19"    '10-19
        ElseIf DataNum >= 20 Then
            DataNumM = "20-"      '20-
        Else
            DataNumM = "0"        '0-0
        End If
    End Function
    ''' <summary>
    ''' Bands widen as the variance grows, e.g. 4.2 gives "3.00-4.99" and 9.5 gives "8.00-".
    ''' </summary>
    Public Function VarRankM(ByVal VarAbl As Single) As String
        'EXPIndexVariance分類
        Try
            VarRankM = "ETC"
            ' A negative variance gives "ETC".
            If VarAbl >= 0 And VarAbl < 1 Then
                ' Integer bounds are exactly representable as Single, so 1.0 always falls in
                ' "1.00-1.99".
                VarRankM = "0.00-0.99"
            ElseIf VarAbl >= 1 And VarAbl < 2 Then
                VarRankM = "1.00-1.99"
            ElseIf VarAbl >= 2 And VarAbl < 3 Then
                VarRankM = "2.00-2.99"
            ElseIf VarAbl >= 3 And VarAbl < 5 Then
                VarRankM = "3.00-4.99"
            ElseIf VarAbl >= 5 And VarAbl < 8 Then
                VarRankM = "5.00-7.99"
            ElseIf VarAbl >= 8 Then
                VarRankM = "8.00-"
            End If
        Catch
            ' The message is shown and "ETC" is returned, since it was assigned before any
            ' comparison.
            MsgBox("Error of VarRankM Classify!")
        End Try
    End Function
    Public Function shouritubunrui(ByVal shouritu As Single) As String
        '勝率をパーセンテージ表示するための-----------------------
        Try
            ' Takes the rate as a fraction; labels are percents, e.g. 0.045 gives "03.0-05.9".
            ' Negatives fall in the first band, and 1 or more returns Nothing.
            If shouritu < 0.01 Then
                ' Each label is a two-digit-padded percent range, so sorting the labels as text
                ' follows numeric order.
                shouritubunrui = "00.0-00.9"
            ElseIf shouritu >= 0.01 And shouritu < 0.03 Then
                shouritubunrui = "01.0-02.9"
            ElseIf shouritu >= 0.03 And shouritu < 0.06 Then
                shouritubunrui = "03.0-05.9"
            ElseIf shouritu >= 0.06 And shouritu < 0.1 Then
                shouritubunrui = "06.0-09.9"
            ElseIf shouritu >= 0.1 And shouritu < 0.2 Then
                ' The lower bound is included, e.g. 0.1 gives "10.0-19.9" and 0.5 gives
                ' "20.0-99.9".
                shouritubunrui = "10.0-19.9"
            ElseIf shouritu >= 0.2 And shouritu < 1 Then
                '-----------------------------------------------------
                'GhData表示のため修正 2011/11/05
                shouritubunrui = "20.0-99.9"
            End If
        Catch
            ' If this Catch runs, the result is Nothing, because no default was assigned before
            ' the If chain.
            MsgBox("Error of Shouritu Classify!")
        End Try
    End Function
    Public Function shouritubunrui2(ByVal shouritu As Single) As String
        '勝率をパーセンテージ表示するための-----------------------
        Try
            ' Finer bands than shouritubunrui, e.g. 0.013 gives "01.0-01.9". Negatives fall in the
            ' first band, and 1 or more returns Nothing.
            If shouritu < 0.002 Then
                ' Rates below 0.2 percent share the first band, and negatives fall here too.
                shouritubunrui2 = "00.0-00.1"
            ElseIf shouritu >= 0.002 And shouritu < 0.005 Then
                shouritubunrui2 = "00.2-00.4"
            ElseIf shouritu >= 0.005 And shouritu < 0.01 Then
                shouritubunrui2 = "00.5-00.9"
            ElseIf shouritu >= 0.01 And shouritu < 0.02 Then
                shouritubunrui2 = "01.0-01.9"
            ElseIf shouritu >= 0.02 And shouritu < 0.03 Then
                shouritubunrui2 = "02.0-02.9"
            ElseIf shouritu >= 0.03 And shouritu < 0.05 Then
                shouritubunrui2 = "03.0-04.9"
            ElseIf shouritu >= 0.05 And shouritu < 0.08 Then
                shouritubunrui2 = "05.0-07.9"
            ElseIf shouritu >= 0.08 And shouritu < 0.1 Then
                shouritubunrui2 = "08.0-09.9"
            ElseIf shouritu >= 0.1 And shouritu < 0.12 Then
                shouritubunrui2 = "10.0-11.9"
            ElseIf shouritu >= 0.12 And shouritu < 0.15 Then
                shouritubunrui2 = "12.0-14.9"
            ElseIf shouritu >= 0.15 And shouritu < 0.2 Then
                shouritubunrui2 = "15.0-19.9"
            ElseIf shouritu >= 0.2 And shouritu < 0.3 Then
                ' For example, 0.25 gives "20.0-29.9" and 0.45 gives "30.0-99.9". Bands below 3
                ' percent are one percent wide or narrower, while higher ones widen.
                shouritubunrui2 = "20.0-29.9"
            ElseIf shouritu >= 0.3 And shouritu < 1 Then
                '-----------------------------------------------------
                'GhData表示のため修正 2013/04
                shouritubunrui2 = "30.0-99.9"
            End If
        Catch
            MsgBox("Error of Shouritu2 Classify!")
        End Try
    End Function
    ''' <summary>
    ''' Value is a Long, so the integer bounds compare exactly; e.g. 59 gives "000-059" and 60 gives
    ''' "060-079".
    ''' </summary>
    Public Function KAISHUUSISUU(ByVal Value As Long) As String
        Try
            KAISHUUSISUU = "ETC"
            ' Labels are zero-padded to three digits so they sort as text in numeric order. A
            ' negative value gives "ETC".
            If Value >= 0 And Value < 60 Then
                KAISHUUSISUU = "000-059"
            ElseIf Value >= 60 And Value < 80 Then
                KAISHUUSISUU = "060-079"
            ElseIf Value >= 80 And Value < 100 Then
                KAISHUUSISUU = "080-099"
            ElseIf Value >= 100 And Value < 120 Then
                KAISHUUSISUU = "100-119"
            ElseIf Value >= 120 And Value < 140 Then
                KAISHUUSISUU = "120-139"
            ElseIf Value >= 140 And Value < 160 Then
                KAISHUUSISUU = "140-159"
            ElseIf Value >= 160 And Value < 180 Then
                KAISHUUSISUU = "160-179"
            ElseIf Value >= 180 And Value < 200 Then
                KAISHUUSISUU = "180-199"
            ElseIf Value >= 200 Then
                ' All values of 200 or more share one open band, e.g. 350 gives "200-".
                KAISHUUSISUU = "200-"
            End If
        Catch
            ' The result here is "ETC", which was set before the comparisons.
            MsgBox("Error of Kaishuusisuu Classify!")
        End Try
    End Function
    Public Function KAISHUUSISUU2(ByVal Value As Long) As String
        Try
            KAISHUUSISUU2 = "ETC"
            ' This overwrites "ETC", so a negative value comes back as its own digits, e.g. -5
            ' gives "-5" instead of "ETC".
            KAISHUUSISUU2 = CStr(Value)
            ' Same bands as KAISHUUSISUU up to 140, where all higher values are merged into
            ' "140-".
            If Value >= 0 And Value < 60 Then
                KAISHUUSISUU2 = "000-059"
            ElseIf Value >= 60 And Value < 80 Then
                KAISHUUSISUU2 = "060-079"
            ElseIf Value >= 80 And Value < 100 Then
                KAISHUUSISUU2 = "080-099"
            ElseIf Value >= 100 And Value < 120 Then
                KAISHUUSISUU2 = "100-119"
            ElseIf Value >= 120 And Value < 140 Then
                KAISHUUSISUU2 = "120-139"
            ElseIf Value >= 140 Then
                ' Everything from 140 up is one band, e.g. 150 and 400 both give "140-", whereas
                ' KAISHUUSISUU would give "140-159" and "200-".
                KAISHUUSISUU2 = "140-"
            End If
        Catch
            MsgBox("Error of Kaishuusisuu2 Classify!")
        End Try
    End Function
    Public Function KAISHUUSISUU3(ByVal Value As Long) As String
        Try
            KAISHUUSISUU3 = "ETC"
            ' This overwrites "ETC", so a negative value comes back as its own digits, e.g. -5
            ' gives "-5" instead of "ETC".
            KAISHUUSISUU3 = CStr(Value)
            ' Same as KAISHUUSISUU2 except that 120-159 is one band and the top band starts at
            ' 160.
            If Value >= 0 And Value < 60 Then
                KAISHUUSISUU3 = "000-059"
            ElseIf Value >= 60 And Value < 80 Then
                KAISHUUSISUU3 = "060-079"
            ElseIf Value >= 80 And Value < 100 Then
                KAISHUUSISUU3 = "080-099"
            ElseIf Value >= 100 And Value < 120 Then
                KAISHUUSISUU3 = "100-119"
            ElseIf Value >= 120 And Value < 160 Then
                ' This single band covers 40 points, e.g. 125 and 150 both give "120-159".
                KAISHUUSISUU3 = "120-159"
            ElseIf Value >= 160 Then
                ' The open band starts at 160, e.g. 160 gives "160-" and 159 gives "120-159".
                KAISHUUSISUU3 = "160-"
            End If
        Catch
            MsgBox("Error of Kaishuusisuu3 Classify!")
        End Try
    End Function
    Public Function KITAICHIR(ByVal Kitaichi As Single) As String
        Try
            KITAICHIR = "ETC"
            ' A negative expected value gives "ETC"; e.g. 0.6 gives "0.50-0.99".
            If Kitaichi >= 0 And Kitaichi < 0.25 Then
                KITAICHIR = "0.00-0.24"
            ElseIf Kitaichi >= 0.25 And Kitaichi < 0.5 Then
                KITAICHIR = "0.25-0.49"
            ElseIf Kitaichi >= 0.5 And Kitaichi < 1 Then
                KITAICHIR = "0.50-0.99"
            ElseIf Kitaichi >= 1 And Kitaichi < 2 Then
                KITAICHIR = "1.00-1.99"
            ElseIf Kitaichi >= 2 And Kitaichi < 5 Then
                KITAICHIR = "2.00-4.99"
            ElseIf Kitaichi >= 5 Then
                ' All values of 5 or more share this band, e.g. 12.3 gives "5.00-".
                KITAICHIR = "5.00-"
            End If
        Catch
            MsgBox("Error of Kitaichi Classify!")
        End Try
    End Function
    Public Function KITAICHIR2(ByVal kitaichi As Single) As String
        Try
            KITAICHIR2 = "ETC"
            ' Finer split of the KITAICHIR range; e.g. 1.5 gives "1.30-1.69", and a negative value
            ' gives "ETC".
            If kitaichi >= 0 And kitaichi < 0.1 Then
                ' An exact 0 falls in this band with small positives, unlike AblGroupM, which
                ' gives 0 its own label.
                KITAICHIR2 = "0.00-0.09"
            ElseIf kitaichi >= 0.1 And kitaichi < 0.25 Then
                KITAICHIR2 = "0.10-0.24"
            ElseIf kitaichi >= 0.25 And kitaichi < 0.4 Then
                KITAICHIR2 = "0.25-0.39"
            ElseIf kitaichi >= 0.4 And kitaichi < 0.55 Then
                KITAICHIR2 = "0.40-0.54"
            ElseIf kitaichi >= 0.55 And kitaichi < 0.75 Then
                KITAICHIR2 = "0.55-0.74"
            ElseIf kitaichi >= 0.75 And kitaichi < 1 Then
                KITAICHIR2 = "0.75-0.99"
            ElseIf kitaichi >= 1 And kitaichi < 1.3 Then
                KITAICHIR2 = "1.00-1.29"
            ElseIf kitaichi >= 1.3 And kitaichi < 1.7 Then
                KITAICHIR2 = "1.30-1.69"
            ElseIf kitaichi >= 1.7 And kitaichi < 2.4 Then
                KITAICHIR2 = "1.70-2.39"
            ElseIf kitaichi >= 2.4 And kitaichi < 4 Then
                KITAICHIR2 = "2.40-3.99"
            ElseIf kitaichi >= 4 Then
                ' The top band starts at 4 here but at 5 in KITAICHIR, so the two functions'
                ' labels for the same value do not line up above 2.
                KITAICHIR2 = "4.00-"
            End If
        Catch
            MsgBox("Error of Kitaichi2 Classify!")
        End Try
    End Function
    ''' <summary>
    ''' Labels are space-padded to one width so that sorting them as text follows numeric order,
    ''' e.g. "  2.0" &lt; " 10.0" &lt; "100.0". A negative value keeps "0".
    ''' </summary>
    Public Function OddsGroupM(ByVal Odds As Single) As String
        Try
            OddsGroupM = "0"
            ' For example, 12.5 gives " 10.0- 14.9", and 1.5, which a Single holds exactly, gives
            ' "  1.5-  1.9".
            If Odds >= 0 And Odds < 1.5 Then
                OddsGroupM = "  0.0-  1.4"
            ElseIf Odds >= 1.5 And Odds < 2 Then
                OddsGroupM = "  1.5-  1.9"
            ElseIf Odds >= 2 And Odds < 4 Then
                OddsGroupM = "  2.0-  3.9"
            ElseIf Odds >= 4 And Odds < 7 Then
                OddsGroupM = "  4.0-  6.9"
            ElseIf Odds >= 7 And Odds < 10 Then
                OddsGroupM = "  7.0-  9.9"
            ElseIf Odds >= 10 And Odds < 15 Then
                OddsGroupM = " 10.0- 14.9"
            ElseIf Odds >= 15 And Odds < 30 Then
                OddsGroupM = " 15.0- 29.9"
            ElseIf Odds >= 30 And Odds < 60 Then
                OddsGroupM = " 30.0- 59.9"
            ElseIf Odds >= 60 And Odds < 100 Then
                OddsGroupM = " 60.0- 99.9"
            ElseIf Odds >= 100 And Odds < 200 Then
                OddsGroupM = "100.0-199.9"
            ElseIf Odds >= 200 Then
                ' Trailing spaces keep this label at the same eleven-character width as the
                ' others.
                OddsGroupM = "200.0-     "
            End If
        Catch
            ' The "0" preset is what the function returns if this Catch runs.
            MsgBox("Error of OddsGroup Classify!")
        End Try
    End Function
    Public Function AblGroupM(ByVal MBaseAbl2Lst As Single) As String
        'AblGroupMは走力・提示ランクF,IFで分類(M1・B1) ver4.0以降利用 widthⅡの表示サボリ
        Try
            ' As in AblGroupM2, only an exact 0 gets "0", and a negative argument matches no
            ' branch and returns Nothing.
            If MBaseAbl2Lst = 0 Then
                AblGroupM = "0"
            ElseIf MBaseAbl2Lst < 0.9 And MBaseAbl2Lst > 0 Then
                ' This band covers everything above 0 and below 0.9, so it is wider than
                ' AblGroupM2's lowest band, which ends below 0.95.
                AblGroupM = "-0.899"
            ElseIf MBaseAbl2Lst >= 0.9 And MBaseAbl2Lst < 0.94 Then
                AblGroupM = "0.900-0.939"
            ElseIf MBaseAbl2Lst >= 0.94 And MBaseAbl2Lst < 0.97 Then
                AblGroupM = "0.940-0.969"
            ElseIf MBaseAbl2Lst >= 0.97 And MBaseAbl2Lst < 0.99 Then
                AblGroupM = "0.970-0.989"
            ElseIf MBaseAbl2Lst >= 0.99 And MBaseAbl2Lst < 1.01 Then
                AblGroupM = "0.990-1.009"
            ElseIf MBaseAbl2Lst >= 1.01 And MBaseAbl2Lst < 1.03 Then
                AblGroupM = "1.010-1.029"
            ElseIf MBaseAbl2Lst >= 1.03 And MBaseAbl2Lst < 1.06 Then
                ' For example, 1.045 gives "1.030-1.059". Above 1 the bands are narrower here than
                ' in AblGroupM2, which merges everything from 1.01 up.
                AblGroupM = "1.030-1.059"
            ElseIf MBaseAbl2Lst >= 1.06 And MBaseAbl2Lst < 1.1 Then
                AblGroupM = "1.060-1.099"
            ElseIf MBaseAbl2Lst >= 1.1 Then
                AblGroupM = "1.100-"
            End If
        Catch
            ' If this Catch runs, the result is Nothing, because no default was set before the If
            ' chain.
            MsgBox("Error of AblGroup Classify!")
        End Try
    End Function
End Module
