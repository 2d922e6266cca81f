Option Strict Off
Option Explicit On
''' <summary>
''' The program's main window: its menu opens the screens that no other form opens, and its status
''' label is MyExplainText, which every job writes its progress to.
''' </summary>
Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        ' Module1 makes this form before the splash sets MyPath, so nothing here opens a database.
        InitializeComponent()

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call mWindowSize()
            MyExplainText = Label1
            MyExplainText.Text = "Ready!"

        Catch ex As Exception
            MessageBox.Show(ex.Message, "MainForm Load Error")
        End Try
    End Sub

    Private Sub VersionMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionMenu.Click
        Dim r As New VersionInfo
        r.ShowDialog()
    End Sub

    Private Sub ExitMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenu.Click
        Me.Close()
    End Sub

End Class
