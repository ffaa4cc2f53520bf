''' <summary>
''' Order files made for the tests, in the POS's layout (strR01..strR03): 128-byte records, text at
''' 1-based positions, CR LF at 127-128. Pointers are the extension "0" and four digits.
''' </summary>
Public Module OrderFiles
    Public Const SaleDate As String = "121426"

    Public Function Record(ParamArray fields() As Object) As String
        Dim chars As Char() = Space(126).ToCharArray()
        For i As Integer = 0 To fields.Length - 1 Step 2
            Dim text As String = CStr(fields(i + 1))
            text.CopyTo(0, chars, CInt(fields(i)) - 1, text.Length)
        Next
        Return New String(chars) & vbCrLf
    End Function

    Public Function Header(lastPointer As Integer) As String
        Return Record(1, "0001", 6, "CLOSE", 11, "ORDER   QUE", 31, "083000", 41, SaleDate, 81, SaleDate, 87, "2330",
                      91, "LA CASITA ", 101, "0042", 105, "RESTAURANTE     ", 121, lastPointer.ToString("00000"))
    End Function

    ''' <summary>
    ''' A paid bill; folio is the six-digit folio, "" for none, or four raw base-40 characters.
    ''' </summary>
    Public Function Bill(pointer As Integer, folio As String, time As String, total As Decimal, payment As Integer) As String
        Dim folio40 As String = If(folio.Length = 6, ConvertirBase10aBase40(folio).ToString().PadLeft(4), folio.PadLeft(4))
        Return Record(1, pointer.ToString("0000"), 5, time, 9, "0", 10, SaleDate, 16, "0", 17, "05", 21, (pointer * 10).ToString("000000"),
                      27, "1", 28, "02", 30, "JUAN  ", 40, "1", 46, total.ToString("0.00").PadLeft(8), 54, (total * 0.16D).ToString("0.00").PadLeft(8),
                      62, total.ToString("0.00").PadLeft(8), 70, "    0.00", 91, "0101", 95, folio40, 112, payment.ToString("00000"),
                      117, payment.ToString("00000"), 123, time)
    End Function

    Public Function Item(pointer As Integer, bill As Integer, plu As String, description As String, amount As Decimal) As String
        Return Record(1, pointer.ToString("0000"), 5, "1200", 9, "1", 10, SaleDate, 16, "0", 17, "05", 21, (bill * 10).ToString("000000"),
                      27, "1", 29, "1", 31, plu, 37, description, 70, amount.ToString("0.00").PadLeft(8), 78, "1", 91, "0101", 95, "0101",
                      117, bill.ToString("00000"))
    End Function

    ''' <summary>
    ''' A day: pointer 1 the header, then each bill followed by its item and its payment. Folios by
    ''' default "000101", "" (none), "000102", "W000" (damaged: 2496000), "000104".
    ''' </summary>
    Public Function Day(Optional skipPointer As Integer = 0, Optional folios() As String = Nothing) As String()
        folios = If(folios, {"000101", "", "000102", "W000", "000104"})
        Dim records As New List(Of String)
        Dim pointer As Integer = 2
        For i As Integer = 0 To folios.Length - 1
            Dim billPointer As Integer = pointer
            records.Add(Bill(billPointer, folios(i), (1300 + i * 10).ToString(), 100D + i, billPointer + 2))
            records.Add(Item(billPointer + 1, billPointer, "00101", "TACOS   ", 100D + i))
            records.Add(Item(billPointer + 2, billPointer, "91101", "EFECTIVO", 100D + i))
            pointer += 3
        Next
        records.Insert(0, Header(pointer - 1))
        Return records.Where(Function(r) CInt(r.Substring(0, 4)) <> skipPointer).ToArray()
    End Function

    Public Sub WriteFile(path As String, records() As String)
        File.WriteAllText(path, String.Join("", records), System.Text.Encoding.ASCII)
    End Sub

    ''' <summary>The four base-40 folio characters (offset 94) of each bill of a file, by pointer.</summary>
    Public Function Folios(path As String) As Dictionary(Of Integer, String)
        Dim bytes As Byte() = File.ReadAllBytes(path)
        Dim result As New Dictionary(Of Integer, String)
        For offset As Integer = 0 To bytes.Length - 128 Step 128
            Dim text As String = System.Text.Encoding.ASCII.GetString(bytes, offset, 128)
            If text.Substring(8, 1) = "0" AndAlso text.Substring(126, 2) = vbCrLf Then result(CInt(text.Substring(0, 4))) = text.Substring(94, 4)
        Next
        Return result
    End Function

    ''' <summary>An SNC folio file: one 128-byte record, the folio little-endian at offset 20.</summary>
    Public Sub WriteSnc(folio As Integer)
        Dim bytes(127) As Byte
        BitConverter.GetBytes(folio).CopyTo(bytes, 20)
        File.WriteAllBytes("C:\Pos\NonSet.snc", bytes)
    End Sub
End Module

Public Module ZipFiles
    ''' <summary>Runs Debian's 7za in folder; returns its listing or output.</summary>
    Public Function SevenZa(folder As String, arguments As String) As String
        Dim info As New Diagnostics.ProcessStartInfo("7za", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = folder}
        Using run As Diagnostics.Process = Diagnostics.Process.Start(info)
            Dim output As String = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>The day's backup ZIP, C:\BDrive\ZBack\BKmmddyyyy.ZIP, holding Order1.que.</summary>
    Public Function WriteDayZip(records() As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        WriteFile(Path.Combine(folder, "Order1.que"), records)
        Dim zip As String = Path.GetFullPath("C:\BDrive\ZBack\BK12142026.ZIP")
        SevenZa(folder, "a -tzip """ & zip & """ Order1.que")
        Return zip
    End Function

    ''' <summary>Order1.que as stored in a ZIP or 7z archive.</summary>
    Public Function ReadFromArchive(archive As String) As String()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        SevenZa(folder, "e -y """ & Path.GetFullPath(archive) & """ Order1.que")
        Return File.ReadAllText(Path.Combine(folder, "Order1.que")).Split({vbCrLf}, StringSplitOptions.None)
    End Function
End Module
