Option Explicit On

''' <summary>
''' The predicted time over the last three furlongs of each runner (AvgL3FAblLst of ResultMain,
''' the L3F能力TIME column of ResultForm), one bar per horse number, drawn as Graph05 draws the
''' running time.
''' </summary>
Public Class Graph06
    Inherits Graph05

    Public Sub New()
        MyBase.New()
        MyColumn = "AvgL3FAblLst"
        MyTitle = "予測ラスト3Fタイム"
        MyAxisTitle = "L3F能力タイム"
        MyTick = 1
        MyLabelStep = 5
        MyPerUnit = 1
        Me.Name = "Graph06"
        Me.Text = "Graph06"
    End Sub
End Class
