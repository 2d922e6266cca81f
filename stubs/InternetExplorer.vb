' Stand-in for Internet Explorer's automation object, "InternetExplorer.Application" (a COM server that
' Windows has and Linux has not). The help labels and ResultForm's betting-site button create it with
' CreateObject("InternetExplorer.application"), set Visible and call Navigate(address); nothing else is
' called. Mono's CreateObject finds a class of the program by its ProgId (the case of the name does not
' matter). Navigate writes the address to standard output and opens it with xdg-open where that exists.
Imports System.IO

<System.Runtime.InteropServices.ProgId("InternetExplorer.Application")>
Public Class InternetExplorer

    Public Property Visible As Boolean

    Public Sub Navigate(ByVal URL As String)
        Console.WriteLine(URL)
        For Each dir As String In Split(Environment.GetEnvironmentVariable("PATH") & "", ":")
            If dir <> "" AndAlso File.Exists(Path.Combine(dir, "xdg-open")) Then
                Process.Start(Path.Combine(dir, "xdg-open"), """" & URL & """")
                Exit For
            End If
        Next
    End Sub

End Class
