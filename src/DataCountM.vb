Imports ADODB
''' <summary>
''' Counts the rows of one table in a Jet database file under MyPath by running a COUNT query
''' through ADO and returning the number. Any failure shows two message boxes, closes whatever is
''' still open and returns 0, because the result was set to 0 before the connection was opened.
''' </summary>
Module DataCountM

    Function DataCount(ByVal MyDbName As String, ByVal KeyTable As String, ByVal KeyField As String) As Integer
        Dim MyConn As New ADODB.Connection
        Dim MyRs As New ADODB.Recordset
        Try

            Dim SQl As String

            DataCount = 0

            ' MyDbName is appended straight after MyPath with no separator added, so the caller
            ' must supply any leading backslash.
            MyConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & MyDbName
            MyConn.Open()

            SQl = "SELECT Count( " & KeyField & " ) AS DataNum FROM " & KeyTable & " ;"

            With MyRs
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(SQl, MyConn)
            End With

            ' COUNT returns exactly one row, so the loop assigns DataNum once; Count(field) skips
            ' rows whose KeyField is null.
            MyRs.MoveFirst()
            While Not MyRs.EOF
                With MyRs
                    DataCount = .Fields("DataNum").Value
                    .MoveNext()
                End With
            End While

            MyRs.Close()
            MyConn.Close()

        Catch
            MsgBox("DataCountM Error! ")
            MsgBox(Err.Description)
            If MyRs.State <> ObjectStateEnum.adStateClosed Then MyRs.Close()
            If MyConn.State <> ObjectStateEnum.adStateClosed Then MyConn.Close()

        End Try

    End Function

End Module
