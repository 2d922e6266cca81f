Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

''' <summary>Jobs started from a menu or a label: this week's data download, a help page.</summary>
Public Class MenuJobTests

    <Fact>
    Public Sub WeekDataMenuFetchesAndUnpacksBothArchives()
        ' The download host's folder: HTSource.lzh and HTSource2.lzh, each holding one file.
        Dim served As String = NewHtMdb()
        For Each name As String In {"HTSource", "HTSource2"}
            File.WriteAllText(Path.Combine(served, name & ".MDB"), name & " of this week")
            GetType(InspectionTests).GetMethod("StoredLzh", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(
                Nothing, New Object() {Path.Combine(served, name & ".lzh"), Path.Combine(served, name & ".MDB")})
        Next

        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim server As New Thread(Sub() Global.DownloadServer.DownloadServer.Serve(listener, served))
        server.IsBackground = True
        server.Start()
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        ' As http_proxy=http://127.0.0.1:PORT does for the program.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Try
            NewHtMdb()
            Using f As New MainForm
                f.Show()
                f.WeekDataMenu.PerformClick()
                Assert.Equal("Ready!", MyExplainText.Text)
            End Using
            Assert.Equal("HTSource of this week", File.ReadAllText(Path.Combine(MyPath, "HTSource.MDB")))
            Assert.Equal("HTSource2 of this week", File.ReadAllText(Path.Combine(MyPath, "HTSource2.MDB")))
            Assert.Empty(Directory.GetFiles(MyPath, "*.lzh"))
        Finally
            WebRequest.DefaultWebProxy = proxy
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub HelpLabelOpensTheManualPage()
        NewHtMdb()
        Dim out As TextWriter = Console.Out
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        Dim written As New StringWriter
        Using f As New PastResultDelete
            f.Show()
            Try
                ' No xdg-open on the PATH: the page is only named.
                Environment.SetEnvironmentVariable("PATH", "")
                Console.SetOut(written)
                Click(f.Label12)
            Finally
                Console.SetOut(out)
                Environment.SetEnvironmentVariable("PATH", path)
            End Try
        End Using
        Assert.Contains("/manual/HTWindows/W28.html", written.ToString())
    End Sub

    <Fact>
    Public Sub IkkakuSenkinSaysNoTicketsForARaceWithNoKeyHorse()
        ' TicketChoiceF's Button2 opens it on the race being shown; ResultMain holds no runner to
        ' take as a key, and JV-Link has no 0B30 odds of the race.
        NewHtMdb()
        NowYear = 2026 : NowMonth = 12 : NowDay = 13 : NowTrna = 5 : NowRaceNo = 11
        Using f As New TicketChoiceF
            f.Show()
            f.Button2.PerformClick()
            Dim ik As IkkakuSenkin = Application.OpenForms.OfType(Of IkkakuSenkin).Single()
            Using ik
                Assert.StartsWith("一獲千金・３連複勝負  2026-12-13", ik.Label1.Text)
                Assert.Equal({"推奨する馬券はありません。"}, ik.Panel1.Controls.Cast(Of Control).Select(Function(c) c.Text))
            End Using
        End Using
    End Sub

    ''' <summary>A click on a control, as the mouse gives one.</summary>
    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

End Class
