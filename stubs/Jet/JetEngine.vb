' Stand-in for the Microsoft Jet 4.0 database engine (Provider=Microsoft.Jet.OLEDB.4.0) that the
' program reaches through System.Data.OleDb and ADODB. Each .MDB is an SQLite file (Mono.Data.Sqlite);
' a missing one is made from the schema file of the same base name beside it (HtMdb/HTSource.sql for
' HtMdb/HTSource.MDB). Jet SQL is turned into SQLite SQL in one step (Translate), and the VBA
' functions used in the SQL (CInt, CStr, Mid, Var) are registered as SQLite functions.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetEngine

        ' One SQLite connection per database file, shared by the OleDb and ADODB connections open on it,
        ' so a reader and a writer on the same file never lock each other out. It stays open while none
        ' is, so that opening is cheap; if the file was replaced or removed meanwhile (a download
        ' writes a new one), the next Open opens the new file.
        Private Shared ReadOnly Files As New Dictionary(Of String, JetFile)
        Private Shared ReadOnly Paths As New Dictionary(Of String, String)

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetCInt))
            SqliteFunction.RegisterFunction(GetType(JetCStr))
            SqliteFunction.RegisterFunction(GetType(JetMid))
            SqliteFunction.RegisterFunction(GetType(JetVar))
        End Sub

        Friend Shared Function Open(ByVal connectionString As String) As JetFile
            SyncLock Files
                Dim path As String = Nothing
                If Not Paths.TryGetValue(connectionString, path) Then
                    path = Resolve(DataSource(connectionString))
                    If File.Exists(path) Then Paths(connectionString) = path
                End If
                Dim f As JetFile = Nothing
                If Not Files.TryGetValue(path, f) Then
                    f = New JetFile
                    Files(path) = f
                End If
                If f.Db IsNot Nothing AndAlso f.Users = 0 AndAlso f.Stamp <> Stamp(path) Then
                    f.Db.Dispose()
                    f.Db = Nothing
                End If
                If f.Db Is Nothing Then
                    If Not File.Exists(path) Then Create(path)
                    Try
                        Dim db As New SqliteConnection("Data Source=" & path)
                        db.Open()
                        Using cmd As New SqliteCommand("PRAGMA busy_timeout=10000;", db)
                            cmd.ExecuteNonQuery()
                        End Using
                        f.Db = db
                    Catch ex As SqliteException
                        Throw New OleDbException(ex.Message, ex)
                    End Try
                End If
                f.Path = path
                f.Users += 1
                Return f
            End SyncLock
        End Function

        Friend Shared Sub Close(ByVal f As JetFile)
            SyncLock Files
                f.Users -= 1
                If f.Users = 0 Then f.Stamp = Stamp(f.Path)
            End SyncLock
        End Sub

        Private Shared Function Stamp(ByVal path As String) As String
            If Not File.Exists(path) Then Return ""
            Return File.GetLastWriteTimeUtc(path).Ticks & "/" & New FileInfo(path).Length
        End Function

        Private Shared Function DataSource(ByVal connectionString As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim i As Integer = part.IndexOf("="c)
                If i > 0 AndAlso String.Equals(part.Substring(0, i).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Return part.Substring(i + 1).Trim()
                End If
            Next
            Throw New OleDbException("No Data Source in the connection string: " & connectionString)
        End Function

        ' Windows path: "\" become "/", and the file name matches whatever case it has in its folder.
        Private Shared Function Resolve(ByVal dataSource As String) As String
            Dim p As String = Path.GetFullPath(dataSource.Replace("\"c, "/"c))
            Return If(FindFile(p), p)
        End Function

        Private Shared Function FindFile(ByVal p As String) As String
            If File.Exists(p) Then Return p
            Dim dir As String = Path.GetDirectoryName(p)
            If Not Directory.Exists(dir) Then Return Nothing
            For Each f As String In Directory.GetFiles(dir)
                If String.Equals(Path.GetFileName(f), Path.GetFileName(p), StringComparison.OrdinalIgnoreCase) Then Return f
            Next
            Return Nothing
        End Function

        Private Shared Sub Create(ByVal path As String)
            Dim schema As String = FindFile(IO.Path.ChangeExtension(path, ".sql"))
            If schema Is Nothing Then Throw New OleDbException("Could not find file '" & path & "'.")
            Try
                Using db As New SqliteConnection("Data Source=" & path)
                    db.Open()
                    Using tr As SqliteTransaction = db.BeginTransaction(), cmd As New SqliteCommand(File.ReadAllText(schema), db, tr)
                        cmd.ExecuteNonQuery()
                        tr.Commit()
                    End Using
                End Using
            Catch ex As Exception
                File.Delete(path)
                Throw New OleDbException(schema & ": " & ex.Message, ex)
            End Try
        End Sub

        ' Runs one statement on the shared connection; SQLite's errors come out as OleDbException.
        Friend Shared Function Command(ByVal f As JetFile, ByVal sql As String, ByVal values As IList(Of Object)) As SqliteCommand
            If f.Db Is Nothing Then Throw New InvalidOperationException("The connection is closed.")
            Dim cmd As New SqliteCommand(Translate(f, sql), f.Db)
            If values IsNot Nothing Then
                For Each v As Object In values
                    If v Is Nothing Then v = DBNull.Value
                    If TypeOf v Is Boolean Then v = CInt(v) ' Jet's Yes is -1
                    cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
                Next
            End If
            Return cmd
        End Function

        ' A column's value; Null is DBNull.Value. Mono.Data.Sqlite gives a REAL column as Single: it is
        ' read as the Double that SQLite keeps.
        Friend Shared Function Value(ByVal reader As SqliteDataReader, ByVal i As Integer) As Object
            If reader.IsDBNull(i) Then Return DBNull.Value
            Dim v As Object = reader.GetValue(i)
            If TypeOf v Is Single Then Return reader.GetDouble(i)
            Return v
        End Function

        Friend Shared Function IsTable(ByVal f As JetFile, ByVal name As String) As Boolean
            Using cmd As New SqliteCommand("SELECT count(*) FROM sqlite_master WHERE type = 'table' AND name = ? COLLATE NOCASE", f.Db)
                cmd.Parameters.Add(New SqliteParameter() With {.Value = name.Trim("["c, "]"c)})
                Return CLng(cmd.ExecuteScalar()) > 0
            End Using
        End Function

        ' Jet SQL -> SQLite SQL. Quoted strings and [bracketed] names are set aside first, so that
        ' only the SQL itself is rewritten.
        Friend Shared Function Translate(ByVal f As JetFile, ByVal sql As String) As String
            Dim done As String = Nothing
            If f.Sqls.TryGetValue(sql, done) Then Return done
            Dim kept As New List(Of String)
            Dim s As String = Regex.Replace(sql, "'(?:[^']|'')*'|\[[^\]]*\]",
                                            Function(m As Match)
                                                kept.Add(m.Value)
                                                Return ChrW(1) & (kept.Count - 1) & ChrW(2)
                                            End Function)
            ' DELETE T.*, T.k FROM (T) WHERE ... -> DELETE FROM T WHERE ... (the WHERE stays).
            s = Regex.Replace(s, "^\s*DELETE\b.*?\bFROM\s*(?:\(\s*([^\s()]+)\s*\)|([^\s()]+))",
                              "DELETE FROM $1$2", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            ' SELECT ... INTO T FROM ... -> CREATE TABLE T AS SELECT ... FROM ...
            s = Regex.Replace(s, "^\s*SELECT\b(.*?)\bINTO\s+([^\s()]+)\s+(FROM\b)",
                              "CREATE TABLE $2 AS SELECT$1 $3", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "\bDISTINCTROW\b", "", RegexOptions.IgnoreCase)
            s = s.Replace("!", ".")                 ' T!c, [T]![c]
            s = s.Replace("/", "*1.0/")             ' Jet's / always divides as a float
            Dim isNull As New Regex("(?<![\w.])IsNull\s*\(", RegexOptions.IgnoreCase)
            Dim m1 As Match = isNull.Match(s)
            While m1.Success
                Dim depth As Integer = 1, j As Integer = m1.Index + m1.Length
                While j < s.Length AndAlso depth > 0
                    If s(j) = "("c Then depth += 1
                    If s(j) = ")"c Then depth -= 1
                    j += 1
                End While
                Dim inner As String = s.Substring(m1.Index + m1.Length, j - 1 - m1.Index - m1.Length)
                s = s.Substring(0, m1.Index) & "((" & inner & ") IS NULL)" & s.Substring(j)
                m1 = isNull.Match(s)
            End While
            ' ORDER BY on one table: ties come in the order the rows were written, as in Jet.
            Dim one As Match = Regex.Match(s, "\bFROM\s*\(?\s*([^\s(),;]+)\s*\)?\s*(?:WHERE\b|ORDER\b|;|$)", RegexOptions.IgnoreCase)
            If one.Success AndAlso Regex.IsMatch(s, "\bORDER\s+BY\b", RegexOptions.IgnoreCase) _
                AndAlso Not Regex.IsMatch(s, "\b(JOIN|GROUP|DISTINCT|UNION)\b", RegexOptions.IgnoreCase) _
                AndAlso IsTable(f, Restore(one.Groups(1).Value, kept)) Then
                s = s.TrimEnd().TrimEnd(";"c) & ", rowid"
            End If
            done = Restore(s, kept)
            f.Sqls(sql) = done
            Return done
        End Function

        Private Shared Function Restore(ByVal s As String, ByVal kept As List(Of String)) As String
            Return Regex.Replace(s, ChrW(1) & "(\d+)" & ChrW(2), Function(m As Match) kept(CInt(m.Groups(1).Value)))
        End Function

    End Class

    ' One database file: its SQLite connection while someone has it open, and the SQL translated for it.
    Friend NotInheritable Class JetFile
        Friend Db As SqliteConnection
        Friend Path As String
        Friend Users As Integer
        Friend Stamp As String
        Friend ReadOnly Sqls As New Dictionary(Of String, String)
    End Class

    ' The VBA functions that Jet SQL may call.
    <SqliteFunction(Name:="CInt", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class JetCInt
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Try
                Return CInt(args(0))
            Catch
                Return DBNull.Value
            End Try
        End Function
    End Class

    <SqliteFunction(Name:="CStr", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class JetCStr
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return CStr(args(0))
        End Function
    End Class

    <SqliteFunction(Name:="Mid", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class JetMid
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Try
                If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
                If args.Length > 2 Then Return Mid(CStr(args(0)), CInt(args(1)), CInt(args(2)))
                Return Mid(CStr(args(0)), CInt(args(1)))
            Catch
                Return DBNull.Value
            End Try
        End Function
    End Class

    ' Var: the sample variance (n - 1), Null for fewer than two values.
    <SqliteFunction(Name:="Var", Arguments:=1, FuncType:=FunctionType.Aggregate)>
    Friend NotInheritable Class JetVar
        Inherits SqliteFunction
        Public Overrides Sub [Step](ByVal args() As Object, ByVal stepNumber As Integer, ByRef contextData As Object)
            If contextData Is Nothing Then contextData = New List(Of Double)
            If args(0) IsNot Nothing AndAlso Not TypeOf args(0) Is DBNull Then DirectCast(contextData, List(Of Double)).Add(CDbl(args(0)))
        End Sub
        Public Overrides Function Final(ByVal contextData As Object) As Object
            Dim xs As List(Of Double) = TryCast(contextData, List(Of Double))
            If xs Is Nothing OrElse xs.Count < 2 Then Return DBNull.Value
            Dim avg As Double = 0, sum As Double = 0
            For Each x As Double In xs : avg += x / xs.Count : Next
            For Each x As Double In xs : sum += (x - avg) * (x - avg) : Next
            Return sum / (xs.Count - 1)
        End Function
    End Class

End Namespace
