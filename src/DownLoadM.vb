Imports System.Net
Imports System.IO

''' <summary>
''' Fetches compressed .lzh archives over HTTP into the application's data folder and records
''' success in shared flags. Most functions show a wait cursor and a status message in
''' MyExplainText, call WebClient.DownloadFile to a fixed local name, and then set DownLoadFlg, or
''' StaDownLoadFlg for the statistics archive. The numbered variants fetch the same file name from
''' the Day1 to Day4 remote subfolders and save it under the same local name. Each call therefore
''' replaces the file from any earlier call. On an exception a message box shows it and the flag is
''' not set. One function instead copies the stream itself so it can report a running byte count.
''' </summary>
Module DownLoadM

    ''' <summary>
    ''' Gets the this-week archive from the remote root folder and saves it as HTSource2.lzh under
    ''' MyPath.
    ''' </summary>
    Function DownLoadHTSource2M()
        Try
            Dim wClient As New WebClient
            ' DownloadFile blocks the calling thread until it finishes, so the cursor and label
            ' are set first, and Refresh repaints the label before the wait begins.
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading ThisWeek-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/HTSource2.lzh", MyPath & "\HTSource2.lzh")
            ' Set only after DownloadFile returns without throwing. It is never cleared here, so a
            ' true value from an earlier call survives a later failure.
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Gets the race-members archive from the root folder into HTSource.lzh, the same local file
    ''' the Day1 to Day4 variants below write.
    ''' </summary>
    Function DownLoadHTSourceM()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading Race-Members-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/HTSource.lzh", MyPath & "\HTSource.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Day1 version of the race-members archive. It overwrites the local HTSource.lzh.
    ''' </summary>
    Function DownLoadHTSourceM1()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading Race-Members-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/Day1/HTSource.lzh", MyPath & "\HTSource.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function
    Function DownLoadHTSourceM2()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading Race-Members-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/Day2/HTSource.lzh", MyPath & "\HTSource.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function
    Function DownLoadHTSourceM3()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading Race-Members-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/Day3/HTSource.lzh", MyPath & "\HTSource.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function

    Function DownLoadHTSourceM4()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading Race-Members-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/Day4/HTSource.lzh", MyPath & "\HTSource.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function


    ''' <summary>
    ''' Day1 version of the this-week archive. It shares the local HTSource2.lzh with the root and
    ''' other day variants.
    ''' </summary>
    Function DownLoadHTSource2M1()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading ThisWeek-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/Day1/HTSource2.lzh", MyPath & "\HTSource2.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function
    Function DownLoadHTSource2M2()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading ThisWeek-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/Day2/HTSource2.lzh", MyPath & "\HTSource2.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function
    Function DownLoadHTSource2M3()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading ThisWeek-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/Day3/HTSource2.lzh", MyPath & "\HTSource2.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function
    Function DownLoadHTSource2M4()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading ThisWeek-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/Day4/HTSource2.lzh", MyPath & "\HTSource2.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' This is the only download saved under MyWinPath rather than MyPath.
    ''' </summary>
    Function DownLoadHTSourcePM()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading ThisWeek-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/HTSourceP.lzh", MyWinPath & "\HTSourceP.lzh")
            DownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Sets StaDownLoadFlg instead of DownLoadFlg, so statistics success is tracked apart from the
    ''' other archives.
    ''' </summary>
    Function DownLoadHTStatisticM()
        Try
            Dim wClient As New WebClient
            Cursor.Current = Cursors.WaitCursor
            MyExplainText.Text = "Downloading Statistic-Data!"
            MyExplainText.Refresh()
            wClient.DownloadFile("http://www.fennevel.co.jp/HTmdb/HTStatistic.lzh", MyPath & "\HTStatistic.lzh")
            StaDownLoadFlg = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Fetches the same race-members archive as DownLoadHTSourceM but reads it as a stream, so the
    ''' label can show bytes received. It leaves the cursor unchanged.
    ''' </summary>
    Function DownLoadHTSource3M()
        Dim Stm As Stream = Nothing
        Dim fso As BinaryWriter = Nothing
        Try
            Dim wClient As New WebClient
            Dim read_str() As Byte
            Dim readCount As Integer
            Dim Ydcount As Long

            Stm = wClient.OpenRead("http://www.fennevel.co.jp/HTmdb/HTSource.lzh")

            '// 直接ローカルのファイルに書き出す
            fso = New BinaryWriter(New FileStream(MyPath & "\HTSource.lzh", FileMode.Create, FileAccess.Write))
            Ydcount = 0
            Do
                ' An upper bound of 256 gives a 257-byte buffer on every pass.
                ReDim read_str(256)
                ' Read may return fewer bytes than the buffer holds, so only readCount bytes are
                ' counted and written.
                readCount = Stm.Read(read_str, 0, read_str.Length)
                ' Read returns 0 at the end of the stream, which ends the loop.
                If readCount <= 0 Then Exit Do
                Ydcount = Ydcount + readCount
                ' Shows the running total. For example, after two full reads of 257 bytes the
                ' label reads 514.
                MyExplainText.Text = "DownLoading Data :" & Ydcount.ToString
                fso.Write(read_str, 0, readCount)
            Loop
            '// データを残さず書き込む
            fso.Flush()
            fso.Close()

            ' ストリームを閉じる 
            Stm.Close()
            ' Reached only when every read, write and close succeeded.
            DownLoadFlg = True

        Catch ex As Exception
            ' OkOnly plus Exclamation gives an OK button with a warning icon. Exit Function still
            ' passes through Finally.
            MsgBox(ex.Message, CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Microsoft.VisualBasic.MsgBoxStyle))
            Exit Function
        Finally
            ' Finally runs on both the success and the error path, and closing a stream or writer
            ' that is already closed does not throw.
            If fso IsNot Nothing Then fso.Close()
            If Stm IsNot Nothing Then Stm.Close()
        End Try
    End Function

End Module
