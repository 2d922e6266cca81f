' Draws a chart onto the Graphics of a paint event, sized for a fixed 792×566 area. AxisDrawM must
' run first in each paint pass because it sets the module-level xUnitPoint and yUnitPoint, the
' pixels per data unit. GraphDraw1M, GraphDraw2M and HnoDrawM then read those factors to place
' bars, connecting lines and Hno labels. Y grows upward from pixel row 460, the lower frame edge.
' Each routine catches any exception and reports it in a message box instead of propagating it.
Option Strict Off
Option Explicit On
Friend Module GraphPaint
    ''' <summary>
    ''' Fixed drawing-area size; every pixel position below is derived from these two values, and
    ''' nothing here changes them.
    ''' </summary>
    Dim MyFormSizeX As Integer = 792
    Dim MyFormSizeY As Integer = 566
    ''' <summary>
    ''' Pixels per data unit, written by AxisDrawM and read by every other routine; until AxisDrawM
    ''' runs they are 0, so everything collapses onto x offset and row 460.
    ''' </summary>
    Dim xUnitPoint As Single
    Dim yUnitPoint As Single

    '**********************************************************************
    '**　MODULE   : AxisDrawM
    '**　機　能   : 軸、目盛りを描画する
    '**
    '**********************************************************************
    Public Function AxisDrawM(ByVal e As System.Windows.Forms.PaintEventArgs, _
                ByVal xMax As Single, ByVal yMax As Single, ByVal xMin As Single, ByVal yMin As Single, _
                ByVal xUnitLen As Single, ByVal yUnitLen As Single, ByVal xLetterUnit As Single, ByVal yLetterUnit As Single, _
                ByVal MyMethod As Single)

        Dim LineCursor As Single
        Dim LetterShiftX As Integer
        Dim LetterShiftY As Integer
        Dim tmpString As String
        Dim StringLen As Integer

        Dim tmpTopX As Integer
        Dim tmpBottomX As Integer
        Dim tmpBottomY As Integer
        Dim tmpTopY As Integer
        Dim xUnitLetter As Single
        Dim rc As Integer

        Try
            '  目盛り・軸の色設定
            Dim Mypen As New System.Drawing.Pen(System.Drawing.Color.Black, 2)
            Dim Mypen2 As New System.Drawing.Pen(System.Drawing.Color.Black, 1)

            '  軸座標の初期値設定 
            tmpBottomX = 45
            tmpBottomY = 56
            tmpTopX = MyFormSizeX - 20
            tmpTopY = MyFormSizeY - 106

            '  単位長店置換
            xUnitPoint = (tmpTopX - tmpBottomX) / (xMax - xMin)
            yUnitPoint = (tmpTopY - tmpBottomY) / (yMax - yMin)

            ' 文字の設定
            Dim myFont As New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular)

            ' 白色でのSON表面の描画
            e.Graphics.FillRectangle(System.Drawing.Brushes.WhiteSmoke, tmpBottomX - 38, tmpBottomY - 6, _
                    MyFormSizeX - 20, MyFormSizeY - 120)

            ' Four lines close the frame; the tick loops below skip the first and last positions
            ' because these edges already mark them.
            e.Graphics.DrawLine(Mypen, tmpBottomX, tmpBottomY, tmpTopX, tmpBottomY)
            e.Graphics.DrawLine(Mypen, tmpBottomX, tmpBottomY, tmpBottomX, tmpTopY)
            e.Graphics.DrawLine(Mypen, tmpBottomX, tmpTopY, tmpTopX, tmpTopY)
            e.Graphics.DrawLine(Mypen, tmpTopX, tmpBottomY, tmpTopX, tmpTopY)

            '***************************************************************
            '目盛り表示
            '***************************************************************
            For LineCursor = xMin + xUnitLen To xMax - xUnitLen Step xUnitLen
                ' X ticks rise 10 px from the bottom edge at row 460; the +45 matches tmpBottomX.
                LetterShiftX = CInt(xUnitPoint * (LineCursor - xMin)) + 45
                e.Graphics.DrawLine(Mypen2, LetterShiftX, tmpTopY, LetterShiftX, tmpTopY - 10)
            Next LineCursor

            For LineCursor = yMin + yUnitLen To yMax - yUnitLen Step yUnitLen
                ' Inverts y so that yMin lands on row 460 and larger values move up the screen.
                LetterShiftY = MyFormSizeY - 106 - CInt(yUnitPoint * (LineCursor - yMin))
                e.Graphics.DrawLine(Mypen2, tmpBottomX, LetterShiftY, tmpBottomX + 10, LetterShiftY)
            Next LineCursor

            '****************************************************************************
            '位置調整用
            If MyMethod = 1 Then
                rc = xUnitPoint / 2
                xUnitLetter = xMin + xLetterUnit
            ElseIf MyMethod = 2 Then
                rc = -10
                xUnitLetter = xMin
            End If

            '文字表示
            For LetterCursor As Decimal = CDec(xUnitLetter) To CDec(xMax) Step CDec(xLetterUnit)
                LineCursor = CSng(LetterCursor)
                LetterShiftX = xUnitPoint * (LineCursor - xMin) + 45
                tmpString = LineCursor.ToString
                StringLen = Len(tmpString)
                ' Centres the text on an assumed 12 px per character, then applies rc. For value 5
                ' with 72.7 px/unit: 408.5 rounds to 408, minus 6, minus 36 gives 366.
                LetterShiftX = LetterShiftX - ((StringLen * 12) / 2) - rc
                e.Graphics.DrawString(tmpString, myFont, System.Drawing.Brushes.Black, LetterShiftX, tmpTopY + 5)
            Next LetterCursor

            For LetterCursor As Decimal = CDec(yMin) To CDec(yMax) Step CDec(yLetterUnit)
                LineCursor = CSng(LetterCursor)
                LetterShiftY = MyFormSizeY - 106 - CInt(yUnitPoint * (LineCursor - yMin))
                tmpString = LineCursor.ToString
                StringLen = Len(tmpString)
                LetterShiftY = LetterShiftY - 5
                ' Right-aligns y labels against the axis at an assumed 6 px per character plus a 5
                ' px gap; the -5 above roughly centres the text on the tick.
                e.Graphics.DrawString(tmpString, myFont, System.Drawing.Brushes.Black, tmpBottomX - ((StringLen * 6) + 5), LetterShiftY)

            Next LetterCursor

            Mypen.Dispose()
            Mypen2.Dispose()
            myFont.Dispose()

        Catch Except As System.Exception
            ' Err.Description is filled from the caught exception, so the message shows its text;
            ' the pens and font are not disposed on this path.
            MsgBox(Err.Description)
        End Try

    End Function
    '**********************************************************************
    '**　MODULE   : GraphDraw1M
    '**　機　能   : SOURCEとDRAINの描画
    '**
    '**********************************************************************
    Public Function GraphDraw1M(ByVal e As System.Windows.Forms.PaintEventArgs, _
                ByVal x As Single, ByVal y As Single, ByVal MyString1 As String, ByVal MyString2 As String, _
                ByVal MyColor As Integer)

        Dim AxisX As Integer
        Dim AxisY As Integer
        Dim MySizeX As Single
        Dim MySizeY As Single

        Try
            ' X軸などの計算 1HOの場合
            AxisX = (45 + CInt(xUnitPoint * x)) - xUnitPoint * 3 / 4

            ' y is scaled from 0 at row 460 without the yMin offset AxisDrawM applies, and the bar
            ' height is measured from that same row.
            AxisY = MyFormSizeY - 106 - CInt(yUnitPoint * y)
            MySizeX = xUnitPoint / 2
            MySizeY = yUnitPoint * y

            '  文字に色と形をつける
            Dim myFont1 As New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Bold)
            Dim myFont2 As New System.Drawing.Font("MS UI Gothic", 7, FontStyle.Regular)

            ' 白色でのSON表面の描画
            Select Case MyColor
                Case 1
                    ' The fill is 1 px shorter than the outline so the white bar keeps a visible
                    ' black border; colour 1 is the only outlined case.
                    e.Graphics.FillRectangle(System.Drawing.Brushes.White, AxisX, AxisY, MySizeX, MySizeY - 1)
                    e.Graphics.DrawRectangle(System.Drawing.Pens.Black, AxisX, AxisY, MySizeX, MySizeY)
                Case 2
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Black, AxisX, AxisY, MySizeX, MySizeY - 1)
                Case 3
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Red, AxisX, AxisY, MySizeX, MySizeY - 1)
                Case 4
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Blue, AxisX, AxisY, MySizeX, MySizeY - 1)
                Case 5
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Yellow, AxisX, AxisY, MySizeX, MySizeY - 1)
                Case 6
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Green, AxisX, AxisY, MySizeX, MySizeY - 1)
                Case 7
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Orange, AxisX, AxisY, MySizeX, MySizeY - 1)
                Case 8
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Pink, AxisX, AxisY, MySizeX, MySizeY - 1)
                ' Unlisted colour codes draw green, the same as code 6.
                Case Else
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Green, AxisX, AxisY, MySizeX, MySizeY - 1)
            End Select

            ' MyString1 sits 12 px above the bar top, and MyString2 sits a further 12 px up,
            ' shifted 12 px left.
            e.Graphics.DrawString(MyString1, myFont1, System.Drawing.Brushes.Black, AxisX, AxisY - 12)
            e.Graphics.DrawString(MyString2, myFont2, System.Drawing.Brushes.Black, AxisX - 12, AxisY - 24)
            myFont1.Dispose()
            myFont2.Dispose()

        Catch Except As System.Exception
            MsgBox(Err.Description)
        End Try

    End Function
    '**********************************************************************
    '**　MODULE   : GraphDraw2M
    '**　機　能   : DRAINとSOURCEを線で結ぶ
    '**
    '**********************************************************************
    Public Function GraphDraw2M(ByVal e As System.Windows.Forms.PaintEventArgs, _
    ByVal x As Single, ByVal y As Single, _
    ByVal BeforeX As Single, ByVal BeforeY As Single, _
    ByVal MyString1 As String, ByVal MyString2 As String, ByVal Hno As Integer)

        Dim AxisX As Single
        Dim AxisY As Single
        Dim AxisBeforeX As Single
        Dim AxisBeforeY As Single

        Try

            '  色を付ける
            Dim Mypen As New System.Drawing.Pen(System.Drawing.Color.Black, 2)

            ' The offset is 35, not 45, so line ends sit 10 px left of the positions AxisDrawM
            ' gives the same x value.
            AxisX = CInt(xUnitPoint * x) + 35
            AxisY = MyFormSizeY - 106 - CInt(yUnitPoint * y)
            AxisBeforeX = CInt(xUnitPoint * BeforeX) + 35
            AxisBeforeY = MyFormSizeY - 106 - CInt(yUnitPoint * BeforeY)

            '  文字に色と形をつける
            Dim myFont1 As New System.Drawing.Font("MS UI Gothic", 10, FontStyle.Bold)
            Dim myFont2 As New System.Drawing.Font("MS UI Gothic", 7, FontStyle.Regular)

            '2016/05/24 線の色分け追加
            Select Case Hno
                Case 1, 7, 13, 19, 25
                    Mypen.Color = Color.Black
                Case 2, 8, 14, 20, 26
                    Mypen.Color = Color.Red
                Case 3, 9, 15, 21, 27
                    Mypen.Color = Color.Blue
                Case 4, 10, 16, 22, 28
                    Mypen.Color = Color.Orange
                Case 5, 11, 17, 23
                    Mypen.Color = Color.Pink
                Case 6, 12, 18, 24
                    Mypen.Color = Color.YellowGreen
            End Select

            ' Draws a 2 px segment from the current point back to the previous one.
            e.Graphics.DrawLine(Mypen, AxisX, AxisY, AxisBeforeX, AxisBeforeY)
            Mypen.Dispose()
            myFont1.Dispose()
            myFont2.Dispose()

        Catch Except As System.Exception
            MsgBox(Err.Description)
        End Try

    End Function
    '**********************************************************************
    '**　MODULE   : HnoDrawM
    '**　機　能   : Hnoの値を描画する
    '**
    '**********************************************************************
    Public Function HnoDrawM(ByVal e As System.Windows.Forms.PaintEventArgs, _
        ByVal Hno As Integer, ByVal x As Single, ByVal y As Single)

        Dim AxisX As Single
        Dim AxisY As Single
        Dim tmpString As String

        Try
            ' Places the number 25 px right of the data x origin and 8 px above the point's row,
            ' after adding the +5 and -5 below.
            AxisX = CInt(xUnitPoint * x) + 20
            AxisY = MyFormSizeY - 106 - CInt(yUnitPoint * y) - 3
            Dim myFont1 As New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Bold)
            tmpString = Hno.ToString
            e.Graphics.DrawString(tmpString, myFont1, _
            System.Drawing.Brushes.Black, AxisX + 5, AxisY - 5)
            myFont1.Dispose()

        Catch Except As System.Exception
            MsgBox(Err.Description)
        End Try

    End Function

End Module
