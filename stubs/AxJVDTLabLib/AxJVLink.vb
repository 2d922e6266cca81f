' Stand-in for the racing-data ActiveX control AxJVDTLabLib.AxJVLink (JV-Link, the client of a data
' service that cannot be had here). Only the members the program calls.
'
' It serves the records from a folder of record files instead of the service. The folder comes from
' the environment variable JVLINK_DIR. The records of a data spec are the lines of the files under
' <JVLINK_DIR>/<spec>/ (for example <JVLINK_DIR>/0B30/race.txt), one record a line, in Shift-JIS,
' files taken in name order. The record kinds of each spec: 0B11 WH; 0B12 RA SE HR; 0B14 WE AV;
' 0B30 O1 to O6; RACE (stored data, JVOpen) RA SE HR (the first two bytes of a record). Positions below are 1-based byte positions.
'   JVRTOpen(spec, key): the records whose year and month/day (bytes 12-19) equal the key's first
'     8 characters; a 12-character key (YYYYMMDDJJRR) must also match the venue (bytes 20-21) and
'     the race number (bytes 26-27). 0 when there are some, -1 when there are none.
'   JVOpen(spec, fromtime, ...): the records made on or after the date in fromtime's first 8
'     characters. The date made is bytes 4-11 of the common header (the data-making date, YYYYMMDD).
'   JVRead: one record with its CRLF, its Shift-JIS byte length in size and as the result; 0 at the end.
' The program slices records by Shift-JIS bytes after encoding them again (JVDStructureM.Str2Byte).
' A character that code page 932 on Mono cannot map back to its own bytes (NEC/IBM extension
' characters such as 髙, which it reads as ? or ??) is given as 〓 (2 bytes) or ? (1 byte), so every
' later field keeps its place.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Namespace Global.AxJVDTLabLib

    Public Class AxJVLink
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Private Shared ReadOnly SpecKinds As New Dictionary(Of String, String()) From {
            {"0B11", New String() {"WH"}},
            {"0B12", New String() {"RA", "SE", "HR"}},
            {"0B14", New String() {"WE", "AV"}},
            {"0B30", New String() {"O1", "O2", "O3", "O4", "O5", "O6"}},
            {"RACE", New String() {"RA", "SE", "HR"}}}

        Private Records As New List(Of String)
        Private RecordFiles As New List(Of String)
        Private ReadPos As Integer

        ''' <summary>Set by the designers from their resources; the stand-in keeps no state in it.</summary>
        Public Property OcxState As System.Windows.Forms.AxHost.State

        ' The control has nothing to show: like the real one at run time, it stays out of sight.
        Public Sub New()
            Visible = False
        End Sub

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
            Dim fromDate As String = Strings.Left(fromtime, 8)
            Dim latest As String = ""
            Load(dataspec, Function(raw As Byte())
                               Dim made As String = Field(raw, 4, 8)
                               If String.CompareOrdinal(made, fromDate) < 0 Then Return False
                               If String.CompareOrdinal(made, latest) > 0 Then latest = made
                               Return True
                           End Function)
            readcount = New HashSet(Of String)(RecordFiles).Count
            downloadcount = 0
            lastfiletimestamp = If(latest = "", "", latest & "000000")
            Return If(Records.Count > 0, 0, -1)
        End Function

        Public Function JVRTOpen(ByVal dataspec As String, ByVal key As String) As Integer
            Load(dataspec, Function(raw As Byte())
                               If Field(raw, 12, 8) <> Strings.Left(key, 8) Then Return False
                               If Len(key) < 12 Then Return True
                               Return Field(raw, 20, 2) = Mid(key, 9, 2) And Field(raw, 26, 2) = Mid(key, 11, 2)
                           End Function)
            Return If(Records.Count > 0, 0, -1)
        End Function

        Public Function JVRead(ByRef buff As String, ByRef size As Integer, ByRef filename As String) As Integer
            If ReadPos >= Records.Count Then Return 0
            buff = Records(ReadPos)
            filename = RecordFiles(ReadPos)
            size = Encoding.GetEncoding(932).GetByteCount(buff)
            ReadPos += 1
            Return size
        End Function

        Public Function JVClose() As Integer
            Records.Clear()
            RecordFiles.Clear()
            ReadPos = 0
            Return 0
        End Function

        Public Function JVCancel() As Integer
            Return JVClose()
        End Function

        ''' <summary>Takes the records of the spec's kinds from its folder that the filter accepts.</summary>
        Private Sub Load(ByVal dataspec As String, ByVal accept As Func(Of Byte(), Boolean))
            JVClose()
            Dim dir As String = Environment.GetEnvironmentVariable("JVLINK_DIR")
            If String.IsNullOrEmpty(dir) OrElse Not SpecKinds.ContainsKey(dataspec) Then Exit Sub
            dir = Path.Combine(dir, dataspec)
            If Not Directory.Exists(dir) Then Exit Sub
            Dim files As String() = Directory.GetFiles(dir)
            Array.Sort(files, StringComparer.Ordinal)
            For Each f As String In files
                Dim data As Byte() = File.ReadAllBytes(f)
                Dim st As Integer = 0
                Do While st < data.Length
                    Dim en As Integer = Array.IndexOf(data, CByte(10), st)
                    If en < 0 Then en = data.Length
                    Dim n As Integer = en - st
                    If n > 0 AndAlso data(st + n - 1) = 13 Then n -= 1
                    Dim raw(n - 1) As Byte
                    Array.Copy(data, st, raw, 0, n)
                    st = en + 1
                    If n >= 27 AndAlso Array.IndexOf(SpecKinds(dataspec), Field(raw, 1, 2)) >= 0 AndAlso accept(raw) Then
                        Records.Add(Decode(raw) & vbCrLf)
                        RecordFiles.Add(Path.GetFileName(f))
                    End If
                Loop
            Next
        End Sub

        ''' <summary>The ASCII text of len bytes from the 1-based byte st on.</summary>
        Private Shared Function Field(ByVal raw As Byte(), ByVal st As Integer, ByVal len As Integer) As String
            If st - 1 + len > raw.Length Then Return ""
            Return Encoding.ASCII.GetString(raw, st - 1, len)
        End Function

        ''' <summary>
        ''' The record as text whose Shift-JIS bytes on this runtime are as long as the raw record: each
        ''' character that does not encode back to its own bytes becomes 〓 (2 bytes) or ? (1 byte).
        ''' </summary>
        Private Shared Function Decode(ByVal raw As Byte()) As String
            Dim sjis As Encoding = Encoding.GetEncoding(932)
            Dim s As String = sjis.GetString(raw)
            If SameBytes(sjis.GetBytes(s), raw, 0, raw.Length) Then Return s
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            Do While i < raw.Length
                Dim n As Integer = 1
                If ((raw(i) >= &H81 And raw(i) <= &H9F) Or (raw(i) >= &HE0 And raw(i) <= &HFC)) And i + 1 < raw.Length Then n = 2
                Dim c As String = sjis.GetString(raw, i, n)
                If SameBytes(sjis.GetBytes(c), raw, i, n) Then
                    sb.Append(c)
                Else
                    sb.Append(If(n = 2, ChrW(&H3013), "?"c))
                End If
                i += n
            Loop
            Return sb.ToString()
        End Function

        Private Shared Function SameBytes(ByVal b As Byte(), ByVal raw As Byte(), ByVal st As Integer, ByVal n As Integer) As Boolean
            If b.Length <> n Then Return False
            For k As Integer = 0 To n - 1
                If b(k) <> raw(st + k) Then Return False
            Next
            Return True
        End Function

    End Class

End Namespace
