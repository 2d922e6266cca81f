Imports System.Linq
Imports System.Collections.Generic
Imports System.Text
Imports Mono.Data.Sqlite

''' <summary>The tests' own data: a fresh data folder, SQL on its databases and racing-data record files.</summary>
Friend Module TestData

    ''' <summary>
    ''' A fresh temporary HtMdb folder with the program's schemas (HtMdb/*.sql beside the test assembly),
    ''' made the data folder (MyPath), with a new status label and an empty JVLINK_DIR "jv" beside it.
    ''' The rows given go at the end of mdb's schema, from which the program makes the database when it
    ''' first opens it. Returns the folder, so a test can add to a schema before that itself.
    ''' </summary>
    Function NewHtMdb(Optional ByVal mdb As String = Nothing, Optional ByVal rows As String = "") As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        MyPath = Path.Combine(dir, "HtMdb")
        Directory.CreateDirectory(MyPath)
        For Each f As String In Directory.GetFiles(Path.Combine(Path.GetDirectoryName(GetType(TestData).Assembly.Location), "HtMdb"), "*.sql")
            File.Copy(f, Path.Combine(MyPath, Path.GetFileName(f)))
        Next
        If mdb IsNot Nothing Then File.AppendAllText(Path.Combine(MyPath, mdb & ".sql"), vbLf & rows)
        Directory.CreateDirectory(Path.Combine(dir, "jv"))
        Environment.SetEnvironmentVariable("JVLINK_DIR", Path.Combine(dir, "jv"))
        MyExplainText = New Label
        Return MyPath
    End Function

    ''' <summary>Runs SQL on a database of the data folder, made from its schema when new.</summary>
    Sub Sql(ByVal db As String, ByVal ParamArray texts() As String)
        Dim file As String = Path.Combine(MyPath, db & ".MDB")
        Dim isNew As Boolean = Not IO.File.Exists(file)
        Using cn As New SqliteConnection("Data Source=" & file), cm As SqliteCommand = cn.CreateCommand()
            cn.Open()
            If isNew Then
                cm.CommandText = IO.File.ReadAllText(Path.Combine(MyPath, db & ".sql"))
                cm.ExecuteNonQuery()
            End If
            For Each t As String In texts
                cm.CommandText = t
                cm.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>The rows of a query on a database of the data folder, as "a|b|c" joined by spaces.</summary>
    Function Rows(ByVal db As String, ByVal sql As String) As String
        Dim lines As New List(Of String)
        Using cn As New SqliteConnection("Data Source=" & Path.Combine(MyPath, db & ".MDB"))
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn), r As SqliteDataReader = cmd.ExecuteReader()
                While r.Read()
                    Dim cols As New List(Of String)
                    For i As Integer = 0 To r.FieldCount - 1
                        cols.Add(If(r.IsDBNull(i), "Null", CStr(r.GetValue(i))))
                    Next
                    lines.Add(String.Join("|", cols))
                End While
            End Using
        End Using
        Return String.Join(" ", lines)
    End Function

    ''' <summary>The records (text, written as Shift-JIS, or bytes), one a line, as JVLINK_DIR/spec/records.txt.</summary>
    Sub Records(ByVal spec As String, ByVal ParamArray lines() As Object)
        Dim d As String = Path.Combine(Environment.GetEnvironmentVariable("JVLINK_DIR"), spec)
        Directory.CreateDirectory(d)
        Using s As FileStream = File.Create(Path.Combine(d, "records.txt"))
            For Each l As Object In lines
                Dim b As Byte() = If(TypeOf l Is String, Encoding.GetEncoding(932).GetBytes(CStr(l)), DirectCast(l, Byte()))
                s.Write(b, 0, b.Length)
                s.Write({13, 10}, 0, 2)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Runs the steps, answering each message box they show, and returns the boxes' messages: a box
    ''' then fails the test instead of blocking the run.
    ''' </summary>
    Function MessagesOf(ByVal steps As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim idle As EventHandler = Sub()
                                       Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                       If box Is Nothing Then Return
                                       seen.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                       box.Close()
                                   End Sub
        AddHandler Application.Idle, idle
        Try
            steps()
        Finally
            RemoveHandler Application.Idle, idle
        End Try
        Return seen
    End Function

    ''' <summary>An LZH archive holding the file stored (method -lh0-, level-0 header): lha only unpacks.</summary>
    Sub StoredLzh(ByVal archive As String, ByVal file As String)
        Dim data() As Byte = IO.File.ReadAllBytes(file)
        Dim name() As Byte = Text.Encoding.ASCII.GetBytes(Path.GetFileName(file))
        Dim crc As Integer = 0
        For Each b As Byte In data
            crc = crc Xor b
            For k As Integer = 1 To 8
                crc = If((crc And 1) = 1, (crc >> 1) Xor &HA001, crc >> 1)
            Next
        Next
        Dim head As New MemoryStream
        Dim w As New BinaryWriter(head)
        w.Write(Text.Encoding.ASCII.GetBytes("-lh0-"))
        w.Write(data.Length) : w.Write(data.Length) : w.Write(&H5A210000) : w.Write(CByte(&H20)) : w.Write(CByte(0))
        w.Write(CByte(name.Length)) : w.Write(name) : w.Write(CUShort(crc))
        Dim h() As Byte = head.ToArray()
        Using o As New FileStream(archive, FileMode.Create)
            o.WriteByte(CByte(h.Length))
            o.WriteByte(CByte(h.Sum(Function(b) CInt(b)) And &HFF))
            o.Write(h, 0, h.Length)
            o.Write(data, 0, data.Length)
            o.WriteByte(0)
        End Using
    End Sub

End Module
