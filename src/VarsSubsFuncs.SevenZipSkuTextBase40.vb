' Wraps a bundled archiver executable to pack files and to unpack one file, decodes fixed-layout
' records into a SKU table, moves DataTables to and from delimited text, converts codes between
' base 40 and base 10, and offers small lookups. The archiver wrappers and GetResources share the
' current directory: when z7za.exe is missing there, the embedded resources are written out first,
' and each run reports through mStr7zMsg, mStr7zMsgError and mExitCode. GetSKUValues fills
' module-level fields that FillSKUDatatable reads right after each call, so for each row those two
' steps must run in that order. The "2" text writer and reader are a pair: the writer turns commas
' into apostrophes and the reader turns them back, while the other writers quote values that
' contain the delimiter.
Imports System.Net.NetworkInformation
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Globalization

Partial Module VarsSubsFuncs

    ''' <summary>
    ''' Adds strFiles to the archive strZipname through z7za.exe and returns True when the exit code
    ''' is 0 or 1. Console output goes to mStr7zMsg, error text to mStr7zMsgError and the code to
    ''' mExitCode, so callers can inspect them after a False result. Any exception shows a message
    ''' box and returns False.
    ''' </summary>
    Public Function _7z7z(ByVal strZipname As String, ByVal strFiles As String) As Boolean
        Try
            ' The executable is extracted from the embedded resources only when it is absent, and
            ' only into the current directory that FileName below points to.
            If Not File.Exists(CurDir() & "\" & "z7za.exe") Then
                GetResources()
            End If
            Dim ProcStartInfo As Process = New Process()
            Dim strArguments As String
            mStr7zMsg = String.Empty
            mStr7zMsgError = String.Empty
            ' Both paths are wrapped in quote characters so that paths with spaces reach the
            ' archiver as single arguments.
            strArguments = "a -mmt30 -mx9 " & Chr(34) & strZipname & Chr(34) & " " & Chr(34) & strFiles & Chr(34)
            ProcStartInfo.StartInfo.Arguments = strArguments
            ProcStartInfo.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            ProcStartInfo.StartInfo.RedirectStandardOutput = True
            ProcStartInfo.StartInfo.RedirectStandardError = True
            ProcStartInfo.StartInfo.RedirectStandardInput = True
            ' Redirecting the standard streams requires UseShellExecute to be False.
            ProcStartInfo.StartInfo.UseShellExecute = False
            ProcStartInfo.StartInfo.FileName = CurDir() & "\" & "z7za.exe"
            ProcStartInfo.StartInfo.WorkingDirectory = CurDir()
            ProcStartInfo.StartInfo.Verb = "runas"
            ProcStartInfo.StartInfo.CreateNoWindow = True
            ProcStartInfo.Start()

            Dim cmdWriterStandardInput As StreamWriter = ProcStartInfo.StandardInput
            Dim cmdReader As StreamReader = ProcStartInfo.StandardOutput
            Dim cmdReaderErr As StreamReader = ProcStartInfo.StandardError
            ' Standard error is read alongside, so a full error pipe cannot stall the archiver.
            Dim errRead As Task(Of String) = cmdReaderErr.ReadToEndAsync()

            ' Output is collected line by line and each line gets CRLF, so mStr7zMsg ends with a
            ' trailing line break when there was any output.
            While Not cmdReader.EndOfStream
                Dim line As String = cmdReader.ReadLine()
                mStr7zMsg &= line & vbCrLf
            End While
            mStr7zMsgError = errRead.Result
            ' Input is closed only after output reaches its end, and WaitForExit follows, so
            ' ExitCode is valid when it is read.
            cmdWriterStandardInput.Close()
            ProcStartInfo.WaitForExit()
            mExitCode = ProcStartInfo.ExitCode
            ProcStartInfo.Close()

            ' Codes 0 and 1 both count as success; any other value, including negative ones, gives
            ' False.
            If mExitCode = 0 Then
                Return True
            ElseIf mExitCode = 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Error Zip: " & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Extracts only the entry order1.que from strFile into strDest, with no folder structure and
    ''' with every prompt answered yes. Status reporting, the return rule and error handling match
    ''' _7z7z.
    ''' </summary>
    Public Function _7zUn7z(ByVal strFile As String, ByVal strDest As String) As Boolean
        Try
            If Not File.Exists(CurDir() & "\" & "z7za.exe") Then
                GetResources()
            End If
            Dim ProcStartInfo As Process = New Process()
            Dim strArguments As String
            mStr7zMsg = String.Empty
            mStr7zMsgError = String.Empty
            ' The -o switch is written directly against the quoted destination, with no space
            ' between them.
            strArguments = "-y -bb3 e " & Chr(34) & strFile & Chr(34) & " -o" & Chr(34) & strDest & Chr(34) & " order1.que"
            ProcStartInfo.StartInfo.Arguments = strArguments
            ProcStartInfo.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            ProcStartInfo.StartInfo.RedirectStandardOutput = True
            ProcStartInfo.StartInfo.RedirectStandardError = True
            ProcStartInfo.StartInfo.RedirectStandardInput = True
            ProcStartInfo.StartInfo.UseShellExecute = False
            ProcStartInfo.StartInfo.FileName = CurDir() & "\" & "z7za.exe"
            ProcStartInfo.StartInfo.WorkingDirectory = CurDir()
            ProcStartInfo.StartInfo.Verb = "runas"
            ProcStartInfo.StartInfo.CreateNoWindow = True
            ProcStartInfo.Start()

            Dim cmdWriterStandardInput As StreamWriter = ProcStartInfo.StandardInput
            Dim cmdReader As StreamReader = ProcStartInfo.StandardOutput
            Dim cmdReaderErr As StreamReader = ProcStartInfo.StandardError
            ' Standard error is drained in the background for the same reason as in _7z7z.
            Dim errRead As Task(Of String) = cmdReaderErr.ReadToEndAsync()

            While Not cmdReader.EndOfStream
                Dim line As String = cmdReader.ReadLine()
                mStr7zMsg &= line & vbCrLf
            End While
            mStr7zMsgError = errRead.Result
            cmdWriterStandardInput.Close()
            ProcStartInfo.WaitForExit()
            mExitCode = ProcStartInfo.ExitCode
            ProcStartInfo.Close()

            If mExitCode = 0 Then
                Return True
            ElseIf mExitCode = 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Error Zip: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds dtSKUDec from scratch on each call, so earlier contents are discarded. For each
    ''' source row, column 1 is decoded as the record and column 0 supplies the UPC key. The rows
    ''' are then put in ascending UPC order.
    ''' </summary>
    Public Sub FillSKUDatatable(dt As DataTable)
        dtSKUDec = New DataTable()
        dtSKUDec.Columns.Add("UPC")
        dtSKUDec.Columns.Add("Nombre Largo")
        dtSKUDec.Columns.Add("Nombre Corto")
        dtSKUDec.Columns.Add("PLU")
        dtSKUDec.Columns.Add("Unidad")
        dtSKUDec.Columns.Add("Precio", GetType(Decimal))
        dtSKUDec.Columns.Add("UPC Alterno")
        dtSKUDec.Columns.Add("Departamento")
        dtSKUDec.Columns.Add("Tabla IVA")
        dtSKUDec.Columns.Add("InPack")
        dtSKUDec.Columns.Add("Units")
        For Each i In dt.Rows
            ' GetSKUValues writes shared fields such as strUPC and strPrecio; the new row must be
            ' filled from them before the next loop pass overwrites them.
            GetSKUValues(i(1), i(0))
            Dim dr = dtSKUDec.NewRow
            dr("UPC") = strUPC
            dr("Nombre Largo") = strLongDesc
            dr("Nombre Corto") = strShortDes
            dr("PLU") = strPlu
            dr("Unidad") = strUnidad
            dr("Precio") = strPrecio
            dr("UPC Alterno") = strUPCAlt
            dr("Departamento") = strDept
            dr("Tabla IVA") = strTabIva
            dr("InPack") = strInPack
            dr("Units") = strUnits
            dtSKUDec.Rows.Add(dr)
        Next
        ' UPC is an untyped column, so the sort is by text. Rebuilding through DefaultView.ToTable
        ' makes that order the table's physical row order. An empty source leaves an empty,
        ' unsorted table.
        If dtSKUDec.Rows.Count > 0 Then
            dtSKUDec.DefaultView.Sort = "UPC ASC"
            dtSKUDec = dtSKUDec.DefaultView.ToTable
        End If
    End Sub
    ''' <summary>
    ''' Decodes a single record into module-level fields. strS supplies the UPC as the 12 characters
    ''' starting at index 2, so it needs at least 14 characters. Each other value is read from strD
    ''' through LeerPOStringHex with a position built on Star and a fixed count. Text values pass
    ''' through HexToStr and numeric ones through ConvertPOSRHextoDec, and both are trimmed.
    ''' </summary>
    Public Sub GetSKUValues(strD As String, Optional ByVal strS As String = "")
        Dim Star As Int32 = 22
        Star = 0
        strUPC = strS.Substring(2, 12)
        strLongDesc = HexToStr(LeerPOStringHex(strD, Star + 1, 24)).Trim
        strPlu = HexToStr(LeerPOStringHex(strD, Star + 37, 5)).Trim
        strUnidad = HexToStr(LeerPOStringHex(strD, Star + 49, 6)).Trim
        strShortDes = HexToStr(LeerPOStringHex(strD, Star + 73, 12)).Trim
        strUPCAlt = HexToStr(LeerPOStringHex(strD, Star + 85, 12)).Trim
        ' The decoded number is divided by 1000, so a decoded 12500 becomes a price of 12.5.
        strPrecio = (ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 97, 4), 4, False) / 1000)
        strTabIva = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 179, 1), 4, False).Trim
        strDept = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 187, 2), 4, False).Trim
        strPrice2 = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 193, 2), 4, False).Trim
        strPrice3 = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 197, 2), 4, False).Trim
        strPrice4 = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 201, 2), 4, False).Trim
        strPrice2Q = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 205, 1), 4, False).Trim
        strPrice3Q = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 207, 1), 4, False).Trim
        strPrice4Q = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 209, 1), 4, False).Trim
        strInPack = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 231, 1), 4, False).Trim
        strUnits = ConvertPOSRHextoDec(LeerPOStringHex(strD, Star + 233, 1), 4, False).Trim
        ' Fields that must be numbers are cleared when the decoded text is not numeric, so garbage
        ' bytes show as blanks instead of odd characters.
        If Not IsNumeric(strPlu) Then
            strPlu = String.Empty
        End If
        If Not IsNumeric(strUPCAlt) Then
            strUPCAlt = String.Empty
        End If
        If Not IsNumeric(strDept) Then
            strDept = String.Empty
        End If
        If Not IsNumeric(strInPack) Then
            strInPack = String.Empty
        End If
        If Not IsNumeric(strUnits) Then
            strUnits = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Writes a delimited file with LF line breaks. Any header or value that contains the delimiter
    ''' is wrapped in double quotes. If the table has no columns or no rows, nothing is written and
    ''' no file is created.
    ''' </summary>
    Public Sub DataTable_To_TextExcel2(table As DataTable, path As String, header As Boolean, delimiter As Char)
        If table.Columns.Count > 0 AndAlso table.Rows.Count > 0 Then
            Using writer As New StreamWriter(path)
                If header Then
                    ' The last column of each line is written separately so that it ends with a
                    ' line feed instead of the delimiter.
                    For i As Integer = 0 To table.Columns.Count - 2
                        If table.Columns(i).ColumnName.ToString.Contains(delimiter) Then
                            writer.Write(""""c + table.Columns(i).ColumnName + """"c + delimiter)
                        Else
                            writer.Write(table.Columns(i).ColumnName + delimiter)
                        End If
                    Next
                    If table.Columns(table.Columns.Count - 1).ColumnName.ToString.Contains(delimiter) Then
                        writer.Write(""""c + table.Columns(table.Columns.Count - 1).ColumnName + """"c + ControlChars.Lf)
                    Else
                        writer.Write(table.Columns(table.Columns.Count - 1).ColumnName + ControlChars.Lf)
                    End If
                End If

                For r As Integer = 0 To table.Rows.Count - 2
                    For i As Integer = 0 To table.Columns.Count - 2
                        If table.Rows(r)(i).ToString.Contains(delimiter) Then
                            writer.Write(""""c + table.Rows(r)(i).ToString + """"c + delimiter)
                        Else
                            writer.Write(table.Rows(r)(i).ToString + delimiter)
                        End If
                    Next
                    If table.Rows(r)(table.Columns.Count - 1).ToString.Contains(delimiter) Then
                        writer.Write(""""c + table.Rows(r)(table.Columns.Count - 1).ToString + """"c + ControlChars.Lf)
                    Else
                        writer.Write(table.Rows(r)(table.Columns.Count - 1).ToString + ControlChars.Lf)
                    End If
                Next

                ' The last row is written apart from the loop above so that the file ends without
                ' a trailing line feed.
                For i As Integer = 0 To table.Columns.Count - 2
                    If table.Rows(table.Rows.Count - 1)(i).ToString.Contains(delimiter) Then
                        writer.Write(""""c + table.Rows(table.Rows.Count - 1)(i).ToString + """"c + delimiter)
                    Else
                        writer.Write(table.Rows(table.Rows.Count - 1)(i).ToString + delimiter)
                    End If
                Next
                If table.Rows(table.Rows.Count - 1)(table.Columns.Count - 1).ToString.Contains(delimiter) Then
                    writer.Write(""""c + table.Rows(table.Rows.Count - 1)(table.Columns.Count - 1).ToString + """"c)
                Else
                    writer.Write(table.Rows(table.Rows.Count - 1)(table.Columns.Count - 1).ToString)
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Writes the same layout as DataTable_To_TextExcel2 but never quotes; every comma in headers
    ''' and values becomes an apostrophe. Text_To_DataTable2 turns apostrophes back into commas when
    ''' reading the file.
    ''' </summary>
    Public Sub DataTable_To_Text2(table As DataTable, path As String, header As Boolean, delimiter As Char)
        If table.Columns.Count > 0 AndAlso table.Rows.Count > 0 Then
            Using writer As New StreamWriter(path)
                If header Then
                    For i As Integer = 0 To table.Columns.Count - 2
                        writer.Write(table.Columns(i).ColumnName.ToString.Replace(",", "'") + delimiter)
                    Next
                    writer.Write(table.Columns(table.Columns.Count - 1).ColumnName.ToString.Replace(",", "'") + ControlChars.Lf)
                End If

                For r As Integer = 0 To table.Rows.Count - 2
                    For i As Integer = 0 To table.Columns.Count - 2
                        writer.Write(table.Rows(r)(i).ToString.Replace(",", "'") + delimiter)
                    Next
                    writer.Write(table.Rows(r)(table.Columns.Count - 1).ToString.Replace(",", "'") + ControlChars.Lf)
                Next

                For i As Integer = 0 To table.Columns.Count - 2
                    writer.Write(table.Rows(table.Rows.Count - 1)(i).ToString.Replace(",", "'") + delimiter)
                Next
                writer.Write(table.Rows(table.Rows.Count - 1)(table.Columns.Count - 1).ToString.Replace(",", "'"))
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Reads a file split on LF, with columns defined by the first line: its fields become the
    ''' names when header is True, otherwise column1, column2 and so on. A missing file gives an
    ''' empty table with no columns.
    ''' </summary>
    Public Function Text_To_DataTable2(path As String, delimitter As Char, header As Boolean) As DataTable
        Dim strText As String = String.Empty
        Dim dt As New DataTable
        If IO.File.Exists(path) Then
            strText = IO.File.ReadAllText(path)
            ' Every quoted &lt;unknown&gt; marker, quotes included, is replaced by the plain word
            ' Unknown before the text is split.
            strText = strText.Replace("""&lt;unknown&gt;""", "Unknown")
        Else
            Return dt
        End If
        Dim rows() As String = strText.Split(ControlChars.Lf)
        For i As Integer = 0 To rows(0).Split(delimitter).Length - 1
            Dim colValue As String = rows(0).Split(delimitter)(i).ToString
            ' Apostrophes in header names turn back into commas, which undoes DataTable_To_Text2.
            dt.Columns.Add(If(header, colValue.ToString.Replace("'", ","), "column" & (i + 1)))
        Next

        ' With a header the first line is skipped; without one it is also loaded as the first data
        ' row.
        For i As Integer = If(header, 1, 0) To rows.Length - 1
            Dim dr As DataRow = dt.NewRow

            For j As Integer = 0 To rows(i).Split(delimitter).Length - 1
                ' Fields beyond the column count are dropped after a message box. Missing trailing
                ' fields leave those cells null.
                If j <= dt.Columns.Count - 1 Then
                    dr(j) = rows(i).Split(delimitter)(j).Replace("'", ",")
                Else
                    MsgBox("The number of columns on row " & i + If(header, 0, 1) & " is greater than the amount of columns in the" & If(header, " header.", " first row."))
                End If
            Next
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Parses a delimited file with TextFieldParser, so quoted fields may contain the delimiter.
    ''' When header is True, the first record supplies the column names and is not loaded as data.
    ''' Otherwise columns are named Column_1 onward and the first record is loaded too. Every column
    ''' is typed as String.
    ''' </summary>
    Public Function Text_To_DataTable(path As String, delimitter As Char, header As Boolean) As DataTable
        Dim strDataTable As DataTable = Nothing
        Using reader As New Microsoft.VisualBasic.FileIO.TextFieldParser(path)
            reader.TextFieldType = FileIO.FieldType.Delimited
            reader.HasFieldsEnclosedInQuotes = True
            reader.SetDelimiters(delimitter)

            Dim fields As String()
            Dim isHeader As Boolean = True
            Dim dt As New DataTable

            While Not reader.EndOfData
                Try
                    fields = reader.ReadFields()
                    If isHeader Then
                        If header Then
                            For Each field As String In fields
                                dt.Columns.Add(New DataColumn(field, GetType(String)))
                            Next
                            ' isHeader stays True here so that the check below skips adding the
                            ' header record as data; it is cleared right after.
                            isHeader = True
                        Else
                            For i As Integer = 1 To fields.Length
                                dt.Columns.Add(New DataColumn(String.Format("Column_{0}", i), GetType(String)))
                            Next
                            isHeader = False
                        End If
                    End If
                    If Not isHeader Then
                        dt.Rows.Add(fields.ToArray())
                    End If
                    isHeader = False
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    MsgBox("Line " & ex.Message & "is not valid and will be skipped.")
                End Try
            End While
            strDataTable = dt.Copy
        End Using
        Return strDataTable
    End Function

    ''' <summary>
    ''' Writes each line with WriteLine, quoting only the values that contain sepChar; header names
    ''' are never quoted. The Finally block closes the writer even when writing fails.
    ''' </summary>
    Public Sub DataTable_To_Text(table As DataTable, filename As String, header As Boolean, sepChar As String)
        Dim writer As StreamWriter = Nothing

        Try
            writer = New StreamWriter(filename)

            Dim sepString As String = ""
            Dim fullString = New StringBuilder()

            If header Then
                sepString = ""
                fullString = New StringBuilder()

                For Each dc As DataColumn In table.Columns
                    ' sepString is empty before the first column and sepChar afterwards, so
                    ' separators appear only between fields.
                    fullString.Append(sepString).Append(dc.ColumnName)
                    sepString = sepChar
                Next

                writer.WriteLine(fullString.ToString())
            End If

            ' output rows
            For Each dr As DataRow In table.Rows
                sepString = ""
                fullString = New StringBuilder()

                For Each dc As DataColumn In table.Columns
                    If dr(dc.ColumnName).ToString.Contains(sepChar) Then
                        fullString.Append(sepString).Append("""").Append(dr(dc.ColumnName)).Append("""")
                    Else
                        fullString.Append(sepString).Append(dr(dc.ColumnName))
                    End If
                    sepString = sepChar
                Next

                writer.WriteLine(fullString.ToString())
            Next
        Finally
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads four characters as base-40 digits, each one being its character code minus 48, with
    ''' weights 64000, 1600, 40 and 1. For example, "0010" gives 0+0+40+0, so the result is
    ''' "000040". Four spaces give an empty string, and shorter input is padded with leading zeros.
    ''' </summary>
    Public Function ConvertirBase40aBase10(ByVal strBase40 As String)
        Dim strBase10 As String = String.Empty
        If strBase40 = "    " Then
            Return ""
        End If
        strBase40 = strBase40.PadLeft(4, "0")
        Try
            Dim secondDigit As Integer
            Dim firstDigit As Integer
            Dim fourthDigit As Integer = Asc(strBase40.Substring(3, 1)) - 48
            Dim thirdDigit As Integer = Asc(strBase40.Substring(2, 1)) - 48
            secondDigit = Asc(strBase40.Substring(1, 1)) - 48
            firstDigit = Asc(strBase40.Substring(0, 1)) - 48
            ' PadLeft sets only a minimum width of six; a larger sum keeps all of its digits.
            strBase10 = ((((fourthDigit * 1) + (thirdDigit * 40)) + (secondDigit * 1600)) + (firstDigit * 64000)).ToString.PadLeft(6, "0")
        Catch ex As Exception
            strBase10 = String.Empty
        End Try
        Return strBase10
    End Function
    ''' <summary>
    ''' Builds base-40 digits from the lowest one up, each digit being the character with code
    ''' remainder plus 48. For example, 40 gives "0" then "1", which becomes "0010" after padding,
    ''' the reverse of ConvertirBase40aBase10. Text that does not parse as a number is taken as 0
    ''' and returns "0000".
    ''' </summary>
    Public Function ConvertirBase10aBase40(ByVal strBase10 As String)
        Dim result As String = String.Empty
        Dim val As Int32
        Int32.TryParse(strBase10, val)

        ' The loop runs at least once, so an input of 0 still produces one digit before padding.
        Do
            Dim remainder As Integer = val Mod 40
            val \= 40
            result = Chr(remainder + 48) & result
        Loop While (val > 0)

        Return result.ToString.PadLeft(4, "0")
    End Function

    ''' <summary>
    ''' Maps the text of the key column to its row. When a key appears more than once, the later row
    ''' replaces the earlier one. The dictionary is presized to the row count.
    ''' </summary>
    Public Function BuildIndex(ByVal table As DataTable, ByVal keyColumnIndex As Integer) As Dictionary(Of String, DataRow)
        Dim index As New Dictionary(Of String, DataRow)(table.Rows.Count)
        For Each row As DataRow In table.Rows
            index(CType(row(keyColumnIndex), String)) = row
        Next
        Return index
    End Function

    ''' <summary>
    ''' Overwrites the file named after strExeFileName with .dat in the current directory, with
    ''' strName on the first line and strSt on the second. Failures are shown in a message box.
    ''' </summary>
    Public Sub SaveServerNameToFile(ByVal strName As String, ByVal strSt As String)
        Try
            Dim strWriter As New StreamWriter(CurDir() & "\" & strExeFileName & ".dat", False)
            strWriter.WriteLine(strName)
            strWriter.WriteLine(strSt)
            strWriter.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Function GroupBy(ByVal i_sGroupByColumn As String, ByVal i_sAggregateColumn As String, ByVal i_dSourceTable As DataTable) As DataTable

        Dim dv As New DataView(i_dSourceTable)

        '  getting distinct values for group column
        Dim dtGroup As DataTable = dv.ToTable(True, New String() {i_sGroupByColumn})

        '  adding column for the row count
        dtGroup.Columns.Add("Count", GetType(Integer))

        '  looping thru distinct values for the group, counting
        For Each dr As DataRow In dtGroup.Rows
            ' Single quotes in the group value are doubled to escape them in the filter
            ' expression. Count includes only rows whose aggregate column is not null.
            dr("Count") = i_dSourceTable.Compute("Count(" & i_sAggregateColumn & ")", i_sGroupByColumn & " = '" & dr(i_sGroupByColumn).ToString().Replace("'", "''") & "'")
        Next

        Return dtGroup

    End Function
    Public Function GetIP(ByVal strP As String) As String
        Try
            ' In Visual Basic, comparing with vbNullString is True for both Nothing and an empty
            ' string, so both return an empty result.
            If strP = vbNullString Then
                Return String.Empty
            End If
            Dim strOfsIP As String
            strOfsIP = ConvertPOSRHextoDec(LeerPOStringHex(strP, 49, 2), 4, False).ToString.PadLeft(3, "0") & "." & _
                ConvertPOSRHextoDec(LeerPOStringHex(strP, 51, 2), 4, False).ToString.PadLeft(3, "0") & "." & _
                ConvertPOSRHextoDec(LeerPOStringHex(strP, 53, 2), 4, False).ToString.PadLeft(3, "0") & "." & _
                    ConvertPOSRHextoDec(LeerPOStringHex(strP, 55, 2), 4, False).ToString.PadLeft(3, "0")
            ' An all-zero address means no address is set, so an empty string is returned instead;
            ' decoding errors also give an empty string.
            If strOfsIP = "000.000.000.000" Then
                strOfsIP = String.Empty
            End If
            Return strOfsIP
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Writes each embedded resource to the current directory, naming the file after the resource
    ''' key with underscores turned into dots, and skips files that already exist. Only files
    ''' created by this call are listed in mlstResourceFiles, which is cleared at the start.
    ''' </summary>
    Public Sub GetResources()
        Try
            mlstResourceFiles.Clear()
            For Each rsrc As DictionaryEntry In My.Resources.ResourceManager.GetResourceSet(CultureInfo.CurrentCulture, True, True).OfType(Of Object)()
                Dim strFileName As String = rsrc.Key.ToString.Replace("_", ".")
                If Not File.Exists(CurDir() & "\" & strFileName) Then
                    ' Each resource value is written as raw bytes. Any exception ends the loop
                    ' silently, so the entries after a failing one are not extracted.
                    File.WriteAllBytes(CurDir() & "\" & strFileName, rsrc.Value)
                    mlstResourceFiles.Add(CurDir() & "\" & strFileName)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Module
