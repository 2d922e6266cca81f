Option Strict Off
Option Explicit On
Public Class SplForm
	Public Sub New()
		MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
	End Sub

    ''' <summary>
    ''' Timer1 starts enabled with a 5000 ms interval, so the splash closes five seconds after it is
    ''' created.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub

    Private Sub SplForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call mPath()

            ' used this code also in case you force your application to stay fixed in size.
            Me.ClientSize = New System.Drawing.Size(342, 124)
            PictureBox1.Location = New System.Drawing.Point(0, 0) 'starting point of image to be put
            PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
            PictureBox1.Size = New System.Drawing.Size(341, 123)

            ' Any failure here, such as a missing image, is swallowed by the empty Catch, and the
            ' form still closes on the timer.
            ' Read through a file stream, which maps the path's \ as the program's other file reads do.
            PictureBox1.Image = Image.FromStream(IO.File.OpenRead(MyPath & "\LogoHotttipsForSoft2.jpg"))


        Catch ex As Exception


        End Try
    End Sub
End Class
