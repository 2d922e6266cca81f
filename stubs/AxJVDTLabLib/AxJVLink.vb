' Stand-in for the racing-data ActiveX control AxJVDTLabLib.AxJVLink (a client of a data service
' that cannot be had here). Only the members the program calls. (Bodies to be written: issue 4.)
Namespace Global.AxJVDTLabLib

    Public Class AxJVLink
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public Property OcxState As System.Windows.Forms.AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Function JVInit(ByVal sid As String) As Integer
            Return 0
        End Function

        Public Function JVOpen(ByVal dataspec As String, ByVal fromtime As String, ByVal [option] As Integer,
                               ByRef readcount As Integer, ByRef downloadcount As Integer,
                               ByRef lastfiletimestamp As String) As Integer
            Throw New NotImplementedException()
        End Function

        Public Function JVRTOpen(ByVal dataspec As String, ByVal key As String) As Integer
            Throw New NotImplementedException()
        End Function

        Public Function JVRead(ByRef buff As String, ByRef size As Integer, ByRef filename As String) As Integer
            Throw New NotImplementedException()
        End Function

        Public Function JVClose() As Integer
            Return 0
        End Function

        Public Function JVCancel() As Integer
            Return 0
        End Function

    End Class

End Namespace
