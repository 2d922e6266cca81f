''' <summary>
''' Byte-based slicing of the racing-data records, which come as Shift-JIS text: the record layouts
''' give each field's place as a 1-based byte offset and a byte length.
''' </summary>
Module JVDStructureM

    ''' <summary>The Shift-JIS bytes of a record.</summary>
    Public Function Str2Byte(ByRef myString As String) As Byte()
        Str2Byte = System.Text.Encoding.GetEncoding(932).GetBytes(myString)
    End Function

    ''' <summary>The text of bLen bytes from the 1-based byte bSt on.</summary>
    Public Function MidB2S(ByRef myByte As Byte(), ByVal bSt As Long, ByVal bLen As Long) As String
        MidB2S = System.Text.Encoding.GetEncoding(932).GetString(myByte, CInt(bSt - 1), CInt(bLen))
    End Function

    ''' <summary>bLen bytes from the 1-based byte bSt on.</summary>
    Public Function MidB2B(ByRef myByte As Byte(), ByVal bSt As Long, ByVal bLen As Long) As Byte()
        Dim b(CInt(bLen) - 1) As Byte
        Array.Copy(myByte, CInt(bSt - 1), b, 0, CInt(bLen))
        MidB2B = b
    End Function

End Module
