''' <summary>
''' Extracts an LHA archive into a folder by calling the native unlha32 library through the
''' declarations at the bottom. LzhThawM first checks that the archive exists, that the library
''' loads, that it is not already busy, and that it accepts the archive, in that order. Only then
''' does it build an "e" command line and run it. Any failed check or a nonzero result becomes an
''' ApplicationException.
''' </summary>
Public Class UnLha32Class

	'**********************************************************
	'引数　ファイル名、　フォルダ名
	'展開するアーカイブのファイル名
	'展開するフォルダまたはドライブ名
	'**********************************************************
	Public Shared Sub LzhThawM(ByVal archiveFile As String, ByVal extractDir As String)
		'ファイルが存在するか調べる
		If Not System.IO.File.Exists(archiveFile) Then
            Throw New System.ApplicationException("ファイルが見つかりません")
        End If

        'Unlha32.dllがあるか調べる
        Dim ver As UInt16
        ' The version call doubles as a load probe: any exception from loading or calling the
        ' library is reported as not installed.
        Try
            ver = UnlhaGetVersion()
            Console.WriteLine("バージョン：{0}", ver)
        Catch ex As Exception
            Throw New System.ApplicationException("Unlha32.dllがインストールされていません")
        End Try

        'UNLHA32が動作中でないか調べる
        If UnlhaGetRunning() Then
            Throw New System.ApplicationException("DLLが動作中")
        End If

        'アーカイブは対応しているか調べる
        If Not UnlhaCheckArchive(archiveFile, 0) Then
            Throw New System.ApplicationException("対応書庫ではありません")
        End If

        '展開
        archiveFile = """" & archiveFile & """"
        extractDir = """" & extractDir & """"
        Dim result As String
        Dim cmd As String
        Dim rtnCode As Integer
        ' An 8000-character buffer is passed with its length so the library has room for output
        ' text, which is not read afterwards.
        result = Space(8000)
        '-c	   : 	展開の際、強制的に大文字に変換して展開する
        '-m	   : 	展開の際、メッセージを表示しない	
        cmd = "e -c -m" & Space(1) & archiveFile & Space(1) & extractDir
        rtnCode = Unlha(0, cmd, result, Len(result))
        If rtnCode <> 0 Then
            Throw New System.ApplicationException("書庫の展開に失敗しました")
        End If

	End Sub

	'UNLHA32DLLのヘッダを参考にしてください
	Private Declare Function UnlhaGetVersion Lib "unlha32" () As UInt16
	Private Declare Function UnlhaGetRunning Lib "unlha32" () As Boolean
	Private Declare Function UnlhaCheckArchive Lib "unlha32" (ByVal szFileName As String, ByVal iMode As Integer) As Boolean
	Private Declare Function Unlha Lib "unlha32" (ByVal hwnd As Integer, ByVal szCmdLine As String, ByVal szOutput As String, ByVal dwSize As Integer) As Integer

End Class
