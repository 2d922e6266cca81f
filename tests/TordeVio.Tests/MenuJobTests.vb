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
            StoredLzh(Path.Combine(served, name & ".lzh"), Path.Combine(served, name & ".MDB"))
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
    Public Sub IkkakuSenkinListsTheTrioOfItsKeyAndPartners()
        ' Horse 1 is the key: its place index 150 is in group 140-159, worth 150 on turf. Horses 2
        ' (ProbOrder 2) and 3 (place index 80) are partners; 4 is neither. One O5 record gives
        ' the trio 1-2-3 odds of 12.3.
        NewHtMdb("HTSource", "INSERT INTO InspectionByIndex1DG VALUES ('芝', '140-159', 150, 0, 0);")
        Dim runners As String = ""
        For Each h As Integer() In {({1, 150, 40, 1}), ({2, 50, 30, 2}), ({3, 80, 20, 3}), ({4, 50, 10, 4})}
            Sql("HTExpectation", "INSERT INTO ResultMain (RACE, HNO, HNAME, DGJ, TOUSUU, [馬券ランク], DataNum, Probability, ProbOrder, Expectation, Odds) " &
                "VALUES ('R', " & h(0) & ", 'ウマ" & h(0) & "', '芝', 4, 'A', 1, " & h(2) & ", " & h(3) & ", 1, 2)",
                "INSERT INTO ExpIndexMain (RACE, HNO, ExpIndex, ExpIndexWin) VALUES ('R', " & h(0) & ", " & h(1) & ", 0)")
        Next
        ' Trio slots of 15 characters from position 41, one for each ascending triple of 18 horses.
        Dim rec As New Text.StringBuilder("O51202612132026121305010111121310000418")
        rec.Append(" "c)
        For x As Integer = 1 To 16 : For y As Integer = x + 1 To 17 : For z As Integer = y + 1 To 18
                    rec.Append(Format(x, "00") & Format(y, "00") & Format(z, "00") & If(x = 1 And y = 2 And z = 3, "000123", Space(6)) & "   ")
                Next : Next : Next
        Records("0B30", rec.ToString())
        NowYear = 2026 : NowMonth = 12 : NowDay = 13 : NowTrna = 5 : NowRaceNo = 11
        Using f As New TicketChoiceF
            f.Show()
            f.Button2.PerformClick()
            Using ik As IkkakuSenkin = Application.OpenForms.OfType(Of IkkakuSenkin).Single()
                Assert.StartsWith("一獲千金・３連複勝負  2026-12-13", ik.Label1.Text)
                ' Hit rate: the six finishing orders of 40%, 30% and 20%; expectation 12.3 x 55.119%;
                ' ★★: (5 key stars + 1 + 1) / 3.
                Assert.Contains(" 1|-| 2|-| 3|55.119%|    12.3|  6.78|★★",
                                String.Join("|", ik.Panel1.Controls.Cast(Of Control).Select(Function(c) c.Text)))
            End Using
        End Using
    End Sub

    ''' <summary>A click on a control, as the mouse gives one.</summary>
    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

End Class
