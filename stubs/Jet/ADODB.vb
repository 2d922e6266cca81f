' Stand-in for the ADODB COM library (ActiveX Data Objects) over the Jet engine stand-in
' (JetEngine.vb, SQLite). Only the members the program calls. A Recordset is a snapshot of the
' rows its SELECT gave; Fields(..).Value reads and writes the current row, Update writes it back
' and Delete removes it (found by its SQLite rowid), as ADO does with a Jet table.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite
Imports JetEngine = System.Data.OleDb.JetEngine
Imports JetFile = System.Data.OleDb.JetFile
Imports OleDbException = System.Data.OleDb.OleDbException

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

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum EditModeEnum
        adEditNone = 0
        adEditInProgress = 1
    End Enum

    Public Class Connection
        Public Property ConnectionString As String
        Friend Jet As JetFile

        Public Sub Open()
            Jet = JetEngine.Open(ConnectionString)
        End Sub

        Public Sub Close()
            ' Closing a connection that is already closed does nothing here, whereas ADO raises an
            ' error when Close is called on a closed Connection.
            If Jet IsNot Nothing Then JetEngine.Close(Jet)
            Jet = Nothing
        End Sub

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(Jet Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property
    End Class

    Public Class ConnectionClass
        Inherits Connection
    End Class

    Public Class Field
        Private ReadOnly Rs As Recordset
        Private ReadOnly Index As Integer

        Friend Sub New(ByVal rs As Recordset, ByVal index As Integer)
            Me.Rs = rs
            Me.Index = index
        End Sub

        Public Property Value As Object
            Get
                Return Rs.Current()(Index)
            End Get
            Set(ByVal v As Object)
                If Rs.Edited.Count = 0 Then Rs.Saved = CType(Rs.Current().Clone(), Object())
                Rs.Current()(Index) = If(v, DBNull.Value)
                Rs.Edited.Add(Index)
            End Set
        End Property
    End Class

    Public Class Fields
        Private ReadOnly Rs As Recordset

        Friend Sub New(ByVal rs As Recordset)
            Me.Rs = rs
        End Sub

        Default Public ReadOnly Property Item(ByVal name As Object) As Field
            Get
                Dim i As Integer
                ' Only names are looked up here, so a number is matched as if it were a column
                ' name, unlike ADO, whose Fields.Item also takes an ordinal position.
                If Not Rs.Names.TryGetValue(CStr(name), i) Then
                    Throw New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.", &H800A0CC1)
                End If
                Return New Field(Rs, i)
            End Get
        End Property
    End Class

    Public Class Recordset
        Public Property CursorType As CursorTypeEnum
        Public Property LockType As LockTypeEnum

        Private Db As JetFile
        Private Table As String
        Friend ReadOnly Names As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private Columns As New List(Of String)
        Private Rows As New List(Of Object())
        Private RowIds As New List(Of Long)
        Private Position As Integer
        Private Deleted As Boolean
        Friend ReadOnly Edited As New HashSet(Of Integer)
        Friend Saved As Object()

        Public Sub Open(ByVal source As Object, ByVal activeConnection As Object,
                        Optional ByVal cursorType As CursorTypeEnum = CursorTypeEnum.adOpenDynamic,
                        Optional ByVal lockType As LockTypeEnum = LockTypeEnum.adLockOptimistic)
            ' The cursor type and lock type given here are ignored and never stored. Any
            ' single-table SELECT comes back writable and as a fixed snapshot, whereas ADO honours
            ' read-only locks and forward-only or dynamic cursors.
            Db = DirectCast(activeConnection, Connection).Jet
            If Db Is Nothing Then Throw New COMException("Operation is not allowed when the object is closed.", &H800A0E78)
            Names.Clear() : Columns.Clear() : Rows.Clear() : RowIds.Clear() : Edited.Clear()
            Position = 0 : Deleted = False : Table = Nothing
            Dim sql As String = CStr(source)
            SyncLock Db
                Try
                    ' A SELECT on one table can write back: its rows are read with their rowid.
                    Dim one As Match = Regex.Match(JetEngine.Translate(Db, sql),
                        "^\s*SELECT\s+(?!.*\b(?:JOIN|GROUP|DISTINCT|UNION)\b).*?\bFROM\s*\(?\s*([^\s(),;]+)\s*\)?\s*(?:WHERE\b|ORDER\b|;|$)",
                        RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                    If one.Success AndAlso JetEngine.IsTable(Db, one.Groups(1).Value) Then
                        Table = one.Groups(1).Value
                        sql = Regex.Replace(sql, "^\s*SELECT\s", "SELECT rowid AS JetRowId, ", RegexOptions.IgnoreCase)
                    End If
                    Using cmd As SqliteCommand = JetEngine.Command(Db, sql, Nothing), r As SqliteDataReader = cmd.ExecuteReader()
                        Dim first As Integer = If(Table Is Nothing, 0, 1)
                        For i As Integer = first To r.FieldCount - 1
                            Columns.Add(r.GetName(i))
                            If Not Names.ContainsKey(r.GetName(i)) Then Names.Add(r.GetName(i), i - first)
                        Next
                        While r.Read()
                            Dim row(Columns.Count - 1) As Object
                            For i As Integer = 0 To row.Length - 1
                                row(i) = JetEngine.Value(r, i + first)
                            Next
                            Rows.Add(row)
                            If Table IsNot Nothing Then RowIds.Add(If(r.IsDBNull(0), 0L, r.GetInt64(0)))
                        End While
                    End Using
                Catch ex As SqliteException
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End SyncLock
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Position >= Rows.Count
            End Get
        End Property

        ' An empty recordset is at BOF and EOF at once; this one never moves before its first row.
        Public ReadOnly Property BOF As Boolean
            Get
                Return Rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(Db Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        Public ReadOnly Property EditMode As EditModeEnum
            Get
                Return If(Edited.Count = 0, EditModeEnum.adEditNone, EditModeEnum.adEditInProgress)
            End Get
        End Property

        ' Puts back the values the current row had before its first unsaved change.
        Public Sub CancelUpdate()
            If Edited.Count > 0 Then Rows(Position) = Saved
            Edited.Clear()
        End Sub

        Friend Function Current() As Object()
            If EOF OrElse Deleted Then
                Throw New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", &H800A0BCD)
            End If
            Return Rows(Position)
        End Function

        Public Sub MoveFirst()
            If Edited.Count > 0 Then Update()
            Position = 0 : Deleted = False
            Current()
        End Sub

        ' As in ADO, moving off a row that was changed writes it first.
        Public Sub MoveNext()
            If Edited.Count > 0 Then Update()
            If EOF Then Current()
            Position += 1 : Deleted = False
        End Sub

        Public Sub Update()
            Dim row() As Object = Current()
            If Edited.Count = 0 Then Return
            If Table Is Nothing Then Throw New COMException("Current Recordset does not support updating.", &H800A0CB3)
            Dim sets As New List(Of String), values As New List(Of Object)
            For Each i As Integer In Edited
                sets.Add("[" & Columns(i) & "] = ?")
                values.Add(row(i))
            Next
            values.Add(RowIds(Position))
            Execute("UPDATE " & Table & " SET " & String.Join(", ", sets) & " WHERE rowid = ?", values)
            Edited.Clear()
        End Sub

        ' The deleted row stays current (with no values) until MoveNext.
        Public Sub Delete(Optional ByVal affectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            ' The affectRecords argument is ignored, and only the current row is removed. ADO can
            ' also delete a whole group of rows.
            Current()
            If Table Is Nothing Then Throw New COMException("Current Recordset does not support updating.", &H800A0CB3)
            Execute("DELETE FROM " & Table & " WHERE rowid = ?", New List(Of Object) From {RowIds(Position)})
            Edited.Clear()
            Deleted = True
        End Sub

        Private Sub Execute(ByVal sql As String, ByVal values As List(Of Object))
            SyncLock Db
                Try
                    Using cmd As SqliteCommand = JetEngine.Command(Db, sql, values)
                        cmd.ExecuteNonQuery()
                    End Using
                Catch ex As SqliteException
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End SyncLock
        End Sub

        Public Sub Close()
            Rows.Clear() : RowIds.Clear() : Edited.Clear()
            Db = Nothing
        End Sub
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

End Namespace
