Public Class VersionInfo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Form width and height in pixels; the button and label sizes are derived from these, so
    ''' changing them shifts the layout.
    ''' </summary>
    Dim MyFormSizeX As Integer = 400
    Dim MyFormSizeY As Integer = 400
    Public Sub New()
        MyBase.New()

        'InitializeComponent
        InitializeComponent()

    End Sub

    Private Sub VersionInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            'Versionクラスのインスタンスを作成
            Dim ver As New Version(System.Windows.Forms.Application.ProductVersion)

            'Form読み込み処理
            'フォームのサイズとボタンの位置
            '　詳細な情報は、デザイナで「Button1」を選択し、「プロパティ」で確認してください
            Me.Size = New System.Drawing.Size(MyFormSizeX, MyFormSizeY)
            ' Anchors the button near the bottom-right corner: with 400 x 400 it lands at (300,
            ' 335).
            Button1.Location = New System.Drawing.Point(MyFormSizeX - 100, MyFormSizeY - 65)
            Button1.Size = New System.Drawing.Size(80, 24)
            Button1.Text = "閉じる"

            '******* PictureBox1
            With PictureBox1
                ' PictureBoxの位置
                ' 　詳細な情報は、デザイナで「PictureBox1」を選択し、「プロパティ」で確認してください
                .Location = New System.Drawing.Point(27, 20)
                .SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
                .Size = New System.Drawing.Size(341, 123)
                'イメージファイルをフォーム(ソースバイナリの直下にあること)からロード
                ' Read whole into memory through File, which maps the path's \ as the program's other file
                ' reads do, and leaves the file closed.
                .Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(MyPath & "\LogoDorvirenForSoft2.jpg")))
            End With

            '********  ラベル1（プログラム名）
            With Label1
                .AutoSize = True
                .Size = New System.Drawing.Size(MyFormSizeX - 100, 16)
                .Location = New System.Drawing.Point(70, 170)
                '注意:　ここを改造してフォント、サイズ、太さを調整してください
                .Font = New System.Drawing.Font("MS UI Gothic", 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                ' Parts absent from the version string show as -1, so "1.2.3" would display as
                ' 1.2.3.-1.
                .Text = "Version :  TordeVio " + CStr(ver.Major) + "." + CStr(ver.Minor) + "." + CStr(ver.Build) + "." + CStr(ver.Revision)
                .Refresh()
            End With

            '******  ラベル3　'copyright
            With Label3
                .AutoSize = True
                .Size = New System.Drawing.Size(MyFormSizeX - 100, 16)
                .Location = New System.Drawing.Point(60, 235)
                '注意:　ここを改造してフォント、サイズ、太さを調整してください
                .Font = New System.Drawing.Font("MS UI Gothic", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                .Text = "Copyright(C) 1998-2005. All Rights Reserved."

                .Refresh()
            End With

            '*******  ラベル4　著作権に関するものです
            With Label4
                ' AutoSize is off so the three-line notice stays in a fixed 350 x 60 box (400 - 50
                ' wide) instead of resizing.
                .AutoSize = False
                .Size = New System.Drawing.Size(MyFormSizeX - 50, 60)
                .Location = New System.Drawing.Point(30, 260)
                '注意:　ここを改造してフォント、サイズ、太さを調整してください
                .Font = New System.Drawing.Font("MS UI Gothic", 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                .Text = "この製品は日本国著作権法および国際条約により保護されています。" + vbCrLf + _
                        "この製品の全部または一部を無断で複製したり、無断で複製物を頒布" + vbCrLf + _
                        "すると、著作権の侵害となり罰せられます。"
                .Refresh()
            End With


        Catch ex As Exception
            ' Err is filled from the caught exception, so this shows its message; controls not yet
            ' reached keep their designer settings.
            MsgBox(Err.Description)
            Exit Sub
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub VersionInfo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'ロードしたイメージを解放
        If Not PictureBox1.Image Is Nothing Then
            ' Disposing releases the image loaded in Load; clearing the property afterwards keeps
            ' the box from holding a disposed image.
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
    End Sub

End Class
