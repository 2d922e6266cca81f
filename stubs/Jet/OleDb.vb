' Stand-in for System.Data.OleDb (the .NET Framework's OLE DB provider) with the Jet 4.0 provider
' behind it, over SQLite (JetEngine.vb). Mono's own System.Data.OleDb throws "not implemented".
' Only the members the program calls. Compiled into TordeVio.exe, so these types are the ones the
' program's "System.Data.OleDb" names bind to.
Imports System.Collections.Generic
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        VarWChar = 202
    End Enum

    Public NotInheritable Class OleDbException
        Inherits System.Data.Common.DbException
        Friend Sub New(ByVal message As String, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public NotInheritable Class OleDbConnection
        Implements IDisposable

        Private ReadOnly ConnectionString As String
        Friend Jet As JetFile
        Private ReadOnly Readers As New List(Of OleDbDataReader)

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Jet Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            If Jet IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Jet = JetEngine.Open(ConnectionString)
        End Sub

        ' As with OleDb, closing the connection closes the readers still open on it.
        Public Sub Close()
            For Each r As OleDbDataReader In Readers.ToArray()
                r.Close()
            Next
            Readers.Clear()
            If Jet IsNot Nothing Then JetEngine.Close(Jet)
            Jet = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Friend Sub Opened(ByVal r As OleDbDataReader)
            Readers.Add(r)
        End Sub

        Friend Sub Closed(ByVal r As OleDbDataReader)
            Readers.Remove(r)
        End Sub
    End Class

    Public NotInheritable Class OleDbParameter
        Public Property Value As Object
    End Class

    ' "?" parameters are positional, as in Jet: the names given are not used.
    Public NotInheritable Class OleDbParameterCollection
        Friend ReadOnly Items As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.Value = value}
            Items.Add(p)
            Return p
        End Function

        ''' <summary>
        ''' The type is ignored in this stub and the parameter keeps a Nothing Value until it is
        ''' set, unlike System.Data.OleDb, whose Add records the given name and OleDbType on the new
        ''' parameter.
        ''' </summary>
        Public Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter
            Items.Add(p)
            Return p
        End Function

        Friend Function Values() As List(Of Object)
            Return Items.ConvertAll(Function(p) p.Value)
        End Function
    End Class

    Public NotInheritable Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Private ReadOnly Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Private Function OpenDb(ByVal what As String) As JetFile
            If Connection Is Nothing OrElse Connection.Jet Is Nothing Then
                Throw New InvalidOperationException(what & " requires an open and available Connection. The connection's current state is closed.")
            End If
            Return Connection.Jet
        End Function

        Public Function ExecuteNonQuery() As Integer
            Dim db As JetFile = OpenDb("ExecuteNonQuery")
            SyncLock db
                Try
                    Using cmd As SqliteCommand = JetEngine.Command(db, CommandText, Parameters.Values())
                        Return cmd.ExecuteNonQuery()
                    End Using
                Catch ex As SqliteException
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End SyncLock
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim db As JetFile = OpenDb("ExecuteReader")
            SyncLock db
                Dim cmd As SqliteCommand = Nothing
                Try
                    cmd = JetEngine.Command(db, CommandText, Parameters.Values())
                    Dim r As New OleDbDataReader(Connection, db, cmd, cmd.ExecuteReader())
                    Connection.Opened(r)
                    Return r
                Catch ex As SqliteException
                    If cmd IsNot Nothing Then cmd.Dispose()
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End SyncLock
        End Function

        ''' <summary>
        ''' Does nothing in this stub, unlike System.Data.OleDb, where Dispose releases the command.
        ''' Here each Execute call already disposes its own SqliteCommand before returning.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ' Columns are found by name without regard to case; Null comes back as DBNull.Value.
    Public NotInheritable Class OleDbDataReader
        Implements IDisposable

        ' The rows are taken when the reader opens and its SQLite statement is finished at once: SQLite
        ' refuses a DROP TABLE on a connection with a statement still running, which Jet allows (the mail
        ' run drops and remakes ResultMain while it reads MailRaceList).
        Private ReadOnly Conn As OleDbConnection
        Private ReadOnly Rows As New List(Of Object())
        Private Row As Integer = -1
        Private Open As Boolean = True
        Private ReadOnly Names As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal conn As OleDbConnection, ByVal jet As JetFile, ByVal cmd As SqliteCommand, ByVal reader As SqliteDataReader)
            Me.Conn = conn
            For i As Integer = 0 To reader.FieldCount - 1
                If Not Names.ContainsKey(reader.GetName(i)) Then Names.Add(reader.GetName(i), i)
            Next
            Try
                Do While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    For i As Integer = 0 To reader.FieldCount - 1
                        values(i) = JetEngine.Value(reader, i)
                    Next
                    Rows.Add(values)
                Loop
            Finally
                reader.Close()
                cmd.Dispose()
            End Try
        End Sub

        Public Function Read() As Boolean
            If Not Open Then Throw New InvalidOperationException("Invalid attempt to call Read when reader is closed.")
            If Row < Rows.Count Then Row += 1
            Return Row < Rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim i As Integer
                If Not Names.TryGetValue(name, i) Then Throw New IndexOutOfRangeException(name)
                ' Before the first Read, or after Read has returned False, Row falls outside Rows,
                ' so List indexing throws ArgumentOutOfRangeException in this stub.
                ' System.Data.OleDb throws InvalidOperationException because no data exists for
                ' the row.
                Return Rows(Row)(i)
            End Get
        End Property

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return Not Open
            End Get
        End Property

        Public Sub Close()
            If Not Open Then Return
            Open = False
            Conn.Closed(Me)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

End Namespace
