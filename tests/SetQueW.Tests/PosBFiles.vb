''' <summary>
''' A POS-B file made for the tests, in the layout the parsers of VarsSubsFuncs.PosBTables and
''' .PosBHexSncZip read: 256-byte records of zero bytes, text at 1-based byte positions, numbers little-endian.
''' </summary>
Public Module PosBFiles
    Public Function LittleEndian(value As Integer, size As Integer) As String
        Return New String(BitConverter.GetBytes(value).Take(size).Select(Function(b) ChrW(b)).ToArray())
    End Function

    Public Function PosRecord(ParamArray fields() As Object) As String
        Dim chars As Char() = New String(ChrW(0), 256).ToCharArray()
        For i As Integer = 0 To fields.Length - 1 Step 2
            CStr(fields(i + 1)).CopyTo(0, chars, CInt(fields(i)) - 1, CStr(fields(i + 1)).Length)
        Next
        Return New String(chars)
    End Function

    ''' <summary>
    ''' C:\pos\pos-b: the business, exchange rate 20.00 and tax 1 at 16%, terminal 005 (receipt
    ''' type 2, header "LA CASITA", footer "GRACIAS", barcode 2), and the PLUs of OrderFiles.Day.
    ''' </summary>
    Public Sub WritePosB()
        Dim records() As String = {
            PosRecord(1, "001601" & Space(16), 23, "LA CASITA S.A.     ", 181, LittleEndian(1600, 2), 219, LittleEndian(2000, 3)),
            PosRecord(1, "18", 3, "00101", 23, "TACOS AL PASTOR         ", 47, "TACOS   ", 83, ChrW(1), 123, LittleEndian(10000, 4)),
            PosRecord(1, "18", 3, "91101", 23, "EFECTIVO                ", 47, "EFECTIVO", 123, LittleEndian(0, 4)),
            PosRecord(1, "17005 ", 23, "CAJA PRINCIPAL          ", 167, ChrW(2)),
            PosRecord(1, "001602        05", 23, "GRACIAS POR SU VISITA   ", 119, "LA CASITA          ", 201, ChrW(2)),
            PosRecord(1, "001606        05", 23, "RFC CASA010101AAA       ")}
        File.WriteAllText("C:\pos\pos-b", String.Join("", records), System.Text.Encoding.GetEncoding(28591))
    End Sub
End Module
