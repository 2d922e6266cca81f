''' <summary>
''' Holds program-wide shared state: the database and system paths, the primary screen size, menu
''' and form flags, the currently selected race, and the two list boxes that MenuDraw fills. mPath
''' and mWindowSize fill the path and size fields. WidthChangeM and HeightChangeM then scale a value
''' laid out for a 1024 by 768 screen to the measured screen, so mWindowSize has to run before them.
''' </summary>
Module Module2
    Public MyPath As String
    Public MyWinPath As String
    Public MyWindowWidth As Long
    Public MyWindowHeight As Long
    ''' <summary>
    ''' Chooses the query in MenuDataDrawM1; values other than 1, 2 or 3 are reset to 1 there.
    ''' </summary>
    Public MyExpMethod As Integer

    Public DownLoadFlg As Boolean
    Public DownLoadFileNo As Integer
    Public DownLoadOKFlg As Boolean
    Public StaDownLoadFlg As Boolean
    Public InsResultMenuFlg As Boolean

    Public ResultMenuFlg As Boolean
    Public RaceMenuFormFlg As Boolean
    Public MailTransFormFlg As Boolean
    Public MyOddsKind As Integer

    Public Odds3QHno As Integer
    Public ResultKind As Integer
    Public ResultFormOpenFlg As Boolean
    Public ThreadMoveFlg As Boolean

    Public NowRace As String
    Public NowYear As Long
    Public NowMonth As Integer
    Public NowDay As Integer
    Public NowRaceNo As Integer
    Public NowTrnaJ As String
    Public NowTrna As Integer
    Public NowDGJ As String
    Public NowKyori As Integer
    Public NowTRACKJ As String
    Public NowSHUBETUJ As String
    Public NowHonDai As String
    Public NowGradeJ As String
    Public NowGracdJ As String
    Public NowWeatherJ As String
    Public NowCondHnoJ As String
    Public NowHnum As Integer
    Public NowTenkaiJ As String
    Public NowHTIME As String

    Public BloodKind As Integer
    Public ShussoubaYMD As String
    Public ShussoubaTrnaJ As String
    Public ShussoubaRaceNo As Integer
    Public ShussoubaBLN As Long

    Public MyExplainText
    Public MySirialNo

    ''' <summary>
    ''' Both must refer to an existing ListBox before MenuDataDrawM1 or MenuDataDrawM2 clears and
    ''' fills them.
    ''' </summary>
    Public MyListBox1 As ListBox
    Public MyListBox2 As ListBox

    Public InspectionKind As Integer
    Public StatisticDateMin As String
    Public StatisticDateMax As String

    ''' <summary>
    ''' Sets MyPath to TordeVio\HtMdb under the parent of the current directory, and MyWinPath
    ''' to the system directory. For example, "C:\Apps\Bin" gives "C:\Apps" and MyPath
    ''' "C:\Apps\TordeVio\HtMdb".
    ''' </summary>
    Function mPath() As String
        Try
            Dim z As Integer
            Dim Y, Pathrec As String
            Dim i, x As Integer

            Pathrec = CurDir()
            x = Len(Pathrec)
            z = 0
            ' The scan starts one character before the end, so a trailing backslash is skipped.
            ' The first backslash (or slash) found ends the loop.
            For i = 1 To x - 1
                Y = Mid(Pathrec, x - i, 1)
                If (Y = "\" Or Y = "/") And z < 2 Then
                    ' For C:\Apps\Bin (length 11) the backslash at position 8 is hit when i is 3,
                    ' and Mid keeps the first 11-3-1 = 7 characters. If no separator is found,
                    ' mPath stays Nothing and MyPath becomes just \TordeVio\HtMdb.
                    mPath = Mid(Pathrec, 1, x - i - 1)
                    z = z + 1

                    If z = 1 Then
                        Exit For
                    End If
                End If
            Next

            MyPath = mPath & "\TordeVio\HtMdb"
            MyWinPath = WindowsFolder()
        Catch
            MsgBox(Err.Description)
        End Try
    End Function

    Function mWindowSize() As String
        Try
            Dim Size As System.Drawing.Size = _
                SystemInformation.PrimaryMonitorSize

            MyWindowWidth = Size.Width
            ' Twenty pixels are taken off the height; a 1280 by 1024 screen stores 1280 and 1004.
            MyWindowHeight = Size.Height - 20
        Catch
            MsgBox(Err.Description)
        End Try
    End Function

    Private Declare Function GetSystemDirectory Lib "kernel32" _
        Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, _
        ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' Fills a 260-character buffer through GetSystemDirectoryA, which returns the count of
    ''' characters written (0 on failure), and keeps only that many, dropping the space padding.
    ''' </summary>
    Private Function WindowsFolder() As String
        Dim s As String
        Dim ret As Integer

        ' Create the buffer.
        s = New String(CChar(" "), 260)

        ' Get the system folder.
        ret = GetSystemDirectory(s, s.Length)

        ' Return the folder name. 
        WindowsFolder = s.Substring(0, ret)
    End Function

    Function WidthChangeM(ByVal Value) As Long
        Try
            ' Scales a value laid out for 1024 pixels of width: with MyWindowWidth 1280, 100
            ' becomes 125; the Long conversion rounds halves to even.
            WidthChangeM = CType(Value * MyWindowWidth / 1024, Long)
        Catch
            MsgBox(Err.Description)
        End Try
    End Function

    Function HeightChangeM(ByVal Value) As Long
        Try
            ' Scales against 768 the same way: with MyWindowHeight 1004, 384 becomes 502.
            HeightChangeM = CType(Value * MyWindowHeight / 768, Long)
        Catch
            MsgBox(Err.Description)
        End Try
    End Function


End Module
