''' <summary>
''' Shows SplForm modally until closed, then runs MainForm's message loop.
''' </summary>
Module Module1

    Sub Main()
        Dim XX As MainForm
        Dim YY As New SplForm
        XX = New MainForm()

        YY.ShowDialog()
        Application.Run(XX)
    End Sub

End Module
