' Stand-in for the ADODB COM library (ActiveX Data Objects) over the Jet engine stand-in.
' Only the members the program calls. (Bodies to be written: issue 3.)
Namespace Global.ADODB

    Public Enum CursorTypeEnum
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum AffectEnum
        adAffectCurrent = 1
    End Enum

    Public Class Connection
        Public Property ConnectionString As String
        Public Sub Open()
            Throw New NotImplementedException()
        End Sub
        Public Sub Close()
        End Sub
    End Class

    Public Class ConnectionClass
        Inherits Connection
    End Class

    Public Class Field
        Public Property Value As Object
    End Class

    Public Class Fields
        Default Public ReadOnly Property Item(ByVal name As Object) As Field
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class

    Public Class Recordset
        Public Property CursorType As CursorTypeEnum
        Public Property LockType As LockTypeEnum
        Public ReadOnly Property Fields As Fields
        Public ReadOnly Property EOF As Boolean
        Public Sub Open(ByVal source As Object, ByVal activeConnection As Object,
                        Optional ByVal cursorType As CursorTypeEnum = CursorTypeEnum.adOpenDynamic,
                        Optional ByVal lockType As LockTypeEnum = LockTypeEnum.adLockOptimistic)
            Throw New NotImplementedException()
        End Sub
        Public Sub MoveFirst()
        End Sub
        Public Sub MoveNext()
        End Sub
        Public Sub Update()
        End Sub
        Public Sub Delete(Optional ByVal affectRecords As AffectEnum = AffectEnum.adAffectCurrent)
        End Sub
        Public Sub Close()
        End Sub
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

End Namespace
