' Decodes hex-encoded binary records into DataTables of groups with their channels, remote
' locations and LAN settings, and converts between hex strings, text, bytes and little-endian
' numbers. All record parsing goes through LeerPOStringHex, which turns a 1-based byte position
' and byte count into a slice of the hex string; that slice is then decoded as text by HexToStr or
' as a number by ConvertPOSRHextoDec. Group packets share the module flag bRec across calls, so a
' packet headed "170000" must arrive before any "170002" packet is loaded. Other routines read and
' rewrite a 4-byte counter in the file at strPathNonSet and run external executables, leaving exit
' codes and console output in shared module fields.
Imports System.Data.SQLite
Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Module VarsSubsFuncs

#Region "Public Varialbes "


#End Region

#Region "POSB Funcs"

#Region "Grupos/Canales"
    ''' <summary>
    ''' Appends eight rows per packet to dtPOSBGrupos. The first six bytes are a text header.
    ''' "170000" opens a sequence, "170002" packets are loaded only while it is open, and "170001"
    ''' closes it after its own rows are loaded. Numeric fields that decode to zero are stored as
    ''' empty strings.
    ''' </summary>
    Public Sub CargaGruposATabla(strP As String)
        Try

            Dim incremGruposbytes As Integer
            Dim incremCanalesBytes As Integer

            ' A continuation packet that arrives before the opening one is dropped silently, with
            ' no rows added.
            If HexToStr(LeerPOStringHex(strP, 1, 6)) = "170002" And Not bRec Then Exit Sub
            If HexToStr(LeerPOStringHex(strP, 1, 6)) = "170000" Then bRec = True


            ' Channel data starts at byte 95, and each row takes 20 bytes: a group byte padded to
            ' 2 bytes, then nine 2-byte channels. Row 0 covers bytes 95 to 114 and row 7 starts at
            ' 235.
            incremCanalesBytes = 95
            ' Name offsets for rows 0 to 7 are 23, 35, 47, 59, 71, 77, 83 and 89. The step is 12
            ' bytes until row 4, then 6.
            incremGruposbytes = 23
            For incremfilas As Integer = 0 To 7
                Dim dtrP As DataRow = dtPOSBGrupos.NewRow
                dtrP("Name") = HexToStr(LeerPOStringHex(strP, incremGruposbytes, 6))
                ' Only one byte is read for the group, but the cursor still moves by 2, so every
                ' channel stays 2-byte aligned.
                dtrP("Group") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 1))
                incremCanalesBytes += 2
                dtrP("C1") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 2))
                incremCanalesBytes += 2
                dtrP("C2") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 2))
                incremCanalesBytes += 2
                dtrP("C3") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 2))
                incremCanalesBytes += 2
                dtrP("C4") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 2))
                incremCanalesBytes += 2
                dtrP("C5") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 2))
                incremCanalesBytes += 2
                dtrP("C6") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 2))
                incremCanalesBytes += 2
                dtrP("C7") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 2))
                incremCanalesBytes += 2
                dtrP("C8") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 2))
                incremCanalesBytes += 2
                dtrP("C9") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremCanalesBytes, 2))
                incremCanalesBytes += 2
                dtPOSBGrupos.Rows.Add(dtrP)

                incremGruposbytes += 12
                ' Once incremfilas reaches 4, each step becomes 12 - 6 = 6, so the names of rows 4
                ' to 7 sit back to back.
                If incremfilas > 3 Then incremGruposbytes -= 6
            Next
            ' The closing packet clears bRec only after its rows have been added. Later "170002"
            ' packets are then ignored until the next "170000" arrives.
            If HexToStr(LeerPOStringHex(strP, 1, 6)) = "170001" Then bRec = False
        Catch ex As Exception
            MsgBox("CargaGruposATabla - " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Remotos/LAN"
    ''' <summary>
    ''' Adds 20 rows, with Location set to 1 to 20. It reads three parallel arrays of 2-byte
    ''' little-endian values: Make at bytes 95 to 134, Port at 135 to 174 and Channel at 175 to 214.
    ''' For example, row 3 (incremfilas = 2) reads Port at byte 139.
    ''' </summary>
    Public Sub CargaRemotosATabla(strP As String)
        Try
            Dim incremremotbytes As Integer
            Dim incremchannelbytes As Integer
            Dim incremmakebytes As Integer

            incremremotbytes = 135
            incremchannelbytes = 175
            incremmakebytes = 95
            For incremfilas As Integer = 0 To 19
                Dim dtrP As DataRow = dtPOSBRemotos.NewRow
                dtrP("Location") = incremfilas + 1
                dtrP("Port") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremremotbytes + (incremfilas * 2), 2))
                dtrP("Channel") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremchannelbytes + (incremfilas * 2), 2))
                dtrP("Make") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, incremmakebytes + (incremfilas * 2), 2))
                dtPOSBRemotos.Rows.Add(dtrP)
            Next
        Catch ex As Exception
            MsgBox("CargaRemotosATabla - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a single row. The fields are raw text: a 2-byte Num at byte 15, four 24-byte lines at
    ''' 23, 47, 71 and 95, and a 24-byte IP at 119. Zero padding bytes survive as NUL characters,
    ''' because HexToStr does no trimming.
    ''' </summary>
    Public Sub CargaLANATabla(strP As String)
        Try

            Dim dtrP As DataRow = dtPOSBLAN.NewRow
            dtrP("Num") = HexToStr(LeerPOStringHex(strP, 15, 2))
            dtrP("IP") = HexToStr(LeerPOStringHex(strP, 119, 24))
            dtrP("Line1") = HexToStr(LeerPOStringHex(strP, 23, 24))
            dtrP("Line2") = HexToStr(LeerPOStringHex(strP, 47, 24))
            dtrP("Line3") = HexToStr(LeerPOStringHex(strP, 71, 24))
            dtrP("Line4") = HexToStr(LeerPOStringHex(strP, 95, 24))
            dtPOSBLAN.Rows.Add(dtrP)

        Catch ex As Exception
            MsgBox("CargaLANATabla - " & ex.Message)
        End Try
    End Sub

#End Region

#Region "IO"
    ''' <summary>
    ''' Each byte becomes two uppercase hex digits, so { 10, 255 } gives "0AFF". If that fails, the
    ''' result is 512 "0" characters, the hex for 256 zero bytes.
    ''' </summary>
    Public Function BytesToString(byteArr As Byte()) As Object

        Try
            Return String.Join("", byteArr.Select(Function(b) b.ToString("X2")).ToArray)
        Catch ex As Exception
            Return StrDup(512, "0")
        End Try

    End Function

    ''' <summary>
    ''' Each pair of hex digits becomes one character code, so "4142" gives "AB". An odd-length
    ''' input makes the last Substring throw, and the result is then an empty string.
    ''' </summary>
    Public Function HexToStr(Data As String) As String
        Try
            Dim Output As String = ""
            Dim Pos As Integer = 0
            Dim L As Integer = Data.Length - 1
            For Pos = 0 To L Step 2
                Output &= ChrW(CInt("&H" & Data.Substring(Pos, 2)))
            Next
            Return Output
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' This is the inverse of HexToStr. Codes below 16 are padded to two digits, so "A" followed by
    ''' a line feed gives "410A".
    ''' </summary>
    Public Function StrToHex(Data As String) As String
        Dim strReturn As String = ""
        Dim strHex As String
        Try
            While Data.Length > 0
                strHex = Hex(Asc(Data.Substring(0, 1)))
                Data = Data.Substring(1)
                If strHex.Length < 2 Then
                    strReturn = strReturn + "0" + strHex
                Else
                    strReturn = strReturn + strHex
                End If
            End While
            Return strReturn
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Positions are 1-based byte offsets into a string of two hex digits per byte. Pos 23 with len
    ''' 6 returns Substring(44, 12). A slice that runs past the end returns an empty string.
    ''' </summary>
    Public Function LeerPOStringHex(str As String, Pos As Integer, len As Integer) As String
        Try
            Pos = (Pos * 2) - 2
            len = len * 2
            Return str.Substring(Pos, len)

        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Reads a hex field as a little-endian integer. Pairs are padded on the right to 8 digits,
    ''' parsed as UInt32 and byte-swapped: "1000" becomes "10000000", which swaps to 16. When the
    ''' byte-reversed text starts with "F", it goes through Val instead, so a value with its high
    ''' nibble set can come out negative. With bolDGV set, negative results are multiplied by 100.
    ''' The wrd argument is not used here.
    ''' </summary>
    Public Function ConvertPOSRHextoDec(value As String, Optional wrd As Integer = 4, Optional bolDGV As Boolean = False)
        Try
            Dim strValue1 As String = [Reverse](value)
            If strValue1.StartsWith("F") Then
                strValue1 = CLng(Val("&H" & strValue1)).ToString
            Else
                Try
                    strValue1 = [Reverse](value)
                    value = value.PadRight(8, "0")
                    strValue1 = ReverseBytes(Convert.ToUInt32(value, 16), 4)
                Catch
                    ' If the text cannot be parsed as hex, the field reads as 0, so callers such
                    ' as ConvertirPOSRHextoDecNoZero turn it into an empty cell.
                    strValue1 = 0
                End Try
            End If
            If CDbl(strValue1) < 0 And bolDGV = True Then strValue1 = CDbl(strValue1) * 100
            Return strValue1
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Gives blank rather than "0" for unused slots, which is why empty group, channel and remote
    ''' cells show nothing.
    ''' </summary>
    Public Function ConvertirPOSRHextoDecNoZero(value As String, Optional wrd As Integer = 4, Optional bolDGV As Boolean = False)
        Dim strValue1 As String = ConvertPOSRHextoDec(value, wrd, bolDGV)
        If CDbl(strValue1) = 0 Then
            Return String.Empty
        Else
            Return strValue1
        End If
    End Function
    ''' <summary>
    ''' With wrd 4, all four bytes swap, so &amp;H12345678 becomes &amp;H78563412. With wrd 2, only
    ''' the top two bytes move down and are swapped, so &amp;HABCD0000 becomes &amp;HCDAB. Any other
    ''' width returns 0.
    ''' </summary>
    Public Function ReverseBytes(value As UInteger, Optional wrd As Integer = 4) As UInteger
        If wrd = 4 Then
            Return (((value And &HFFUI) << 24) Or ((value And &HFF00UI) << 8) Or ((value And &HFF0000UI) >> 8) Or ((value And &HFF000000UI) >> 24))
        ElseIf wrd = 2 Then
            Return ((value And &HFF0000UI) >> 8) Or ((value And &HFF000000UI) >> 24)
        Else Return 0
        End If
    End Function

    ''' <summary>
    ''' Produces the little-endian hex that ConvertPOSRHextoDec reads back. Positive values are
    ''' padded to the smallest whole number of bytes: 300 gives "12C", padded to "012C" and reversed
    ''' to "2C01". Negative values are written as 16-bit two's complement: -2 gives "FFFE", reversed
    ''' to "FEFF". Input that is not numeric returns "0".
    ''' </summary>
    Public Function DecToHexPos(value As String)
        Try
            If CDbl(value) < 0 Then
                ' Both bytes are taken from a Short, so negative values are limited to the Short
                ' range. Anything below -32768 fails the conversion and returns "0".
                Dim i As Short = CShort(value)
                Dim b1 As Byte = CByte((i >> 8) And &HFF)
                Dim b2 As Byte = CByte(i And &HFF)

                value = Hex(CShort(CShort(b1) << 8 Or b2))
            Else
                If CDbl(value) > 16777215 Then
                    value = Hex(value)
                    value = value.PadLeft(8, "0")
                ElseIf CDbl(value) > 65535 Then
                    value = Hex(value)
                    value = value.PadLeft(6, "0")
                ElseIf CDbl(value) > 255 Then
                    value = Hex(value)
                    value = value.PadLeft(4, "0")
                Else
                    value = Hex(value)
                    value = value.PadLeft(2, "0")
                End If
            End If

            value = [Reverse](value)
        Catch ex As Exception
            value = "0"
        End Try
        Return value

    End Function

    ''' <summary>
    ''' Reverses the order of two-character pairs, not single characters, so "12345678" becomes
    ''' "78563412". An odd length leaves the last lone character as its own chunk, so "ABCDE"
    ''' becomes "ECDAB".
    ''' </summary>
    Public Function Reverse(theString As String) As String
        Dim chars((Len(theString) - 1) \ 2) As String
        Dim iChar As Integer

        For iPos = 1 To Len(theString) Step 2
            chars(iChar) = Mid(theString, iPos, 2)
            iChar = iChar + 1
        Next

        Array.Reverse(chars)
        Return String.Join("", chars)
    End Function

    ''' <summary>
    ''' Overwrites len bytes at the 1-based byte position pos with strInsert, which is right-padded
    ''' with zeros for len 1 to 6. With pos 3 and len 2, "AB" becomes "AB00" and replaces characters
    ''' 4 to 7. The total length stays the same only when strInsert fits in 2 × len characters.
    ''' </summary>
    Public Function InsPluString(str As String, strInsert As String, pos As Integer, len As Integer)
        Dim strReturn As String
        strReturn = str
        Select Case len
            Case 1
                strInsert = strInsert.PadRight(2, "0")
            Case 2
                strInsert = strInsert.PadRight(4, "0")
            Case 3
                strInsert = strInsert.PadRight(6, "0")
            Case 4
                strInsert = strInsert.PadRight(8, "0")
            Case 5
                strInsert = strInsert.PadRight(10, "0")
            Case 6
                strInsert = strInsert.PadRight(12, "0")
        End Select
        pos = (pos * 2) - 2
        len = len * 2
        strReturn = strReturn.Remove(pos, len)
        strReturn = strReturn.Insert(pos, strInsert)

        Dim slength As Integer
        slength = strReturn.Length


        Return strReturn

    End Function

    ''' <summary>
    ''' An odd-length string gets a leading zero first, so "ABC" becomes bytes &amp;H0A and
    ''' &amp;HBC. An empty string gives an empty array.
    ''' </summary>
    Public Function HexStrToBytes(hexstring As String) As Byte()
        Dim slen As Integer = hexstring.Length
        Dim blen As Integer = slen \ 2
        If slen Mod 2 = 0 Then
            blen -= 1
        Else
            hexstring = "0" & hexstring
        End If
        Dim bytes(0 To blen) As Byte
        For i As Integer = 0 To blen
            bytes(i) = Convert.ToByte(hexstring.Substring(i * 2, 2), 16)
        Next
        Return bytes
    End Function

    ''' <summary>
    ''' Returns the 4-byte little-endian counter at byte offset 20 of the file, as at least six
    ''' digits. This is the same field that SetInv writes. The result is "xxxxxx" when the file is
    ''' missing, cannot be copied or cannot be parsed.
    ''' </summary>
    Public Function LeeNonSetSNC() As String
        Dim i As Integer
        Dim strValue As String = String.Empty
        Try
            Dim strFileHex As String
            Dim flS As Integer
            If Not File.Exists(strPathNonSet) Then
                Return strValue.ToString.PadLeft(6, "x")
            End If
            Try
                File.Copy(strPathNonSet, strPathNonSet & ".Pr", True)
            Catch ex As Exception
                Return strValue.ToString.PadLeft(6, "x")
            End Try
            ' The whole copy is held as hex text. It is split into 256-character blocks, 128 bytes
            ' each, in NonSetSncArr, and only the first block is used below.
            strFileHex = String.Join("", File.ReadAllBytes(strPathNonSet & ".Pr").Select(Function(b) b.ToString("X2")).ToArray)
            flS = 256
            ReDim NonSetSncArr(0 To (Len(strFileHex) - 1) \ flS)
            For pp As Integer = 1 To Len(strFileHex) Step flS
                NonSetSncArr(i) = strFileHex.Substring(pp - 1, flS)
                i = i + 1
            Next


            ' Hex characters 40 to 47 of the first block are file bytes 20 to 23. Reversing them
            ' reads the value little-endian, so bytes D2 04 00 00 give 1234, returned as "001234".
            strValue = Convert.ToInt32(Reverse(NonSetSncArr(0).Substring(40, 8)), 16).ToString.PadLeft(6, "0")
            Try
                File.Delete(strPathNonSet & ".Pr")
            Catch ex As Exception

            End Try

        Catch ex As Exception
            strValue = strValue.ToString.PadLeft(6, "x")
        End Try
        Return strValue.ToString.PadLeft(6, "0")
    End Function

    ''' <summary>
    ''' Writes exactly Length bytes at StartOffset into an existing file, without changing the file
    ''' size unless the write runs past the end. ReDim Preserve cuts Data down, or pads it with
    ''' zeros, to Length. Errors are shown in a message box and not returned to the caller.
    ''' </summary>
    Public Sub EditFile(ByVal FileName As String, _
StartOffset As Long, _
Length As Long, _
ByVal Data() As Byte)

        Try
            ' Make room in the array for the bytes that will be in the file.
            ReDim Preserve Data(Length - 1)

            ' Open the file.
            Dim fs As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Write)
            ' Seek to the start offset.
            fs.Position = StartOffset

            ' Write the data.
            fs.Write(Data, 0, Data.Length)

            ' Close the file.
            fs.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Converts pairs of hex digits to bytes. The array has one more slot than there are full
    ''' pairs, and the extra slot stays zero. For 8 hex digits the result is five bytes, which
    ''' EditFile trims back to four in SetInv.
    ''' </summary>
    Public Function Hex_To_Bytes(strinput As String) As Byte()
        Dim t As Integer = 0
        Dim u As Integer = 0
        Dim bytes(CInt(strinput.Length / 2)) As Byte
        Do While strinput.Length > t + 1
            Dim val As Long = Convert.ToInt32(strinput.Substring(t, 2), 16)
            bytes(u) = Convert.ToByte(val)
            t += 2
            u += 1
        Loop
        Return bytes
    End Function

#End Region

#Region "Inventario"
    ''' <summary>
    ''' Sets the counter to strI and returns True or False. On a 64-bit OS, it kills the processes
    ''' named Snc_TS and Snc_FS, writes the number as 4 little-endian bytes at offset 20 of
    ''' strPathNonSet, and restarts SNC_TS.exe. Otherwise, it runs SetInv.exe with strI as its
    ''' argument and judges success by the exit code.
    ''' </summary>
    Public Function SetInv(strI As String)
        If Not IsNumeric(strI) Then Return False
        If Environment.Is64BitOperatingSystem Then
            ''x64
            ''Cerramos procesos Set 
            Try

                Dim closeProcesSnc1 As Process() = Process.GetProcessesByName("Snc_TS")
                For idx As Integer = 0 To closeProcesSnc1.Count - 1
                    closeProcesSnc1(idx).Kill()
                    ' Waiting for each process to exit gives the stopped processes time to release
                    ' the file before EditFile opens it for writing.
                    closeProcesSnc1(idx).WaitForExit()
                Next

                Dim closeProcesSnc2 As Process() = Process.GetProcessesByName("Snc_FS")
                For idx As Integer = 0 To closeProcesSnc2.Count - 1
                    closeProcesSnc2(idx).Kill()
                    closeProcesSnc2(idx).WaitForExit()
                Next

                If IsNumeric(strI) Then
                    ' For strI "1234": Hex gives "4D2", padding gives "000004D2", and reversal
                    ' gives "D2040000". The bytes D2 04 00 00 land at offsets 20 to 23, which
                    ' LeeNonSetSNC reads back as "001234".
                    EditFile(strPathNonSet,
                             20,
                             4,
                             Hex_To_Bytes(Reverse(Hex(strI).PadLeft(8, "0"))))

                Else
                    Return False
                End If

                Try
                    Thread.Sleep(5)
                    Process.Start(New ProcessStartInfo With {
                    .WindowStyle = ProcessWindowStyle.Minimized,
                    .FileName = "C:\Pos\SNC_TS.exe",
                    .Arguments = String.Empty
                })

                Catch ex As Exception
                    Return False
                End Try

            Catch ex As Exception
                Return False
            End Try
            Return True
        Else
            Try
                ' When the tool is absent, GetResources is expected to place Setinv.exe in the
                ' current directory, from where it is moved to C:\Pos. A failed move returns
                ' False.
                If Not File.Exists("C:\Pos\Setinv.exe") Then
                    GetResources()

                    Try
                        File.Move(CurDir() & "\Setinv.exe", "C:\Pos\Setinv.exe")
                    Catch ex As Exception
                        Return False
                    End Try
                End If

                Dim prProceso As New Process
                Dim strConsole As String = String.Empty
                Dim strConsoleErr As String = String.Empty
                Dim strComandoInv As String

                strComandoInv = strI


                prProceso.StartInfo.Arguments = strComandoInv
                prProceso.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
                prProceso.StartInfo.RedirectStandardOutput = True
                prProceso.StartInfo.RedirectStandardError = True
                prProceso.StartInfo.RedirectStandardInput = True
                prProceso.StartInfo.UseShellExecute = False
                prProceso.StartInfo.FileName = "C:\Pos\SetInv.exe"
                prProceso.StartInfo.WorkingDirectory = "C:\Pos"
                prProceso.StartInfo.Verb = "runas"
                prProceso.StartInfo.CreateNoWindow = True
                prProceso.Start()

                Dim swIn As StreamWriter = prProceso.StandardInput
                Dim srOut As StreamReader = prProceso.StandardOutput
                Dim srErr As StreamReader = prProceso.StandardError
                ' As in the archive routines, standard error is drained in the background while
                ' standard output is read line by line.
                Dim errRead As Task(Of String) = srErr.ReadToEndAsync()

                Do Until srOut.EndOfStream
                    Dim line As String = srOut.ReadLine()
                    strConsole = strConsole & line & vbCrLf
                Loop

                strConsoleErr = errRead.Result

                swIn.Close()
                prProceso.WaitForExit()

                mExitCode = prProceso.ExitCode
                prProceso.Close()

                ' Exit codes 0 and 1 both count as success, and every other code as failure.
                ' mExitCode keeps the raw value for callers.
                If mExitCode = 0 Then
                    Return True
                ElseIf mExitCode = 1 Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

#End Region

#Region "Zip"
#Region "Zip"
    ''' <summary>
    ''' Any exception becomes False. The result, output and exit code are otherwise those left by
    ''' _7zUnzip.
    ''' </summary>
    Public Function ExtractAllFromZip(strZipname As String, strTargetDir As String) As Boolean
        Try
            Return _7zUnzip(strZipname, strTargetDir)
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function AddToZip(strZipname As String, strFiles As String) As Boolean
        Try
            Return _7zZip(strZipname, strFiles)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the bundled z7za.exe from the current directory, adding strFiles to a zip archive with
    ''' verbose logging, 30 threads and maximum compression. The console output goes to mStr7zMsg,
    ''' the error text to mStr7zMsgError and the exit code to mExitCode. Each run clears these
    ''' shared fields, so callers must read them before the next archive call.
    ''' </summary>
    Public Function _7zZip(strZipname As String, strFiles As String) As Boolean
        Try
            If Not File.Exists(CurDir() & "\z7za.exe") Then
                GetResources()
            End If

            Dim prProceso As New Process, strComando7z As String
            mStr7zMsg = String.Empty
            mStr7zMsgError = String.Empty
            strComando7z = "a -tzip -bb2 -mmt30 -mx9 " & Chr(34) & strZipname & Chr(34) & " " & Chr(34) & strFiles & Chr(34)
            prProceso.StartInfo.Arguments = strComando7z
            prProceso.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            prProceso.StartInfo.RedirectStandardOutput = True
            prProceso.StartInfo.RedirectStandardError = True
            prProceso.StartInfo.RedirectStandardInput = True
            prProceso.StartInfo.UseShellExecute = False
            prProceso.StartInfo.FileName = CurDir() & "\z7za.exe"
            prProceso.StartInfo.WorkingDirectory = CurDir()
            prProceso.StartInfo.Verb = "runas"
            prProceso.StartInfo.CreateNoWindow = True
            prProceso.Start()
            Dim swIn As StreamWriter = prProceso.StandardInput
            Dim srOut As StreamReader = prProceso.StandardOutput
            Dim srErr As StreamReader = prProceso.StandardError
            ' Standard error is read alongside, so a full error pipe cannot stall the archiver.
            Dim errRead As Task(Of String) = srErr.ReadToEndAsync()
            Do Until srOut.EndOfStream
                Dim line As String = srOut.ReadLine()
                mStr7zMsg = mStr7zMsg & line & vbCrLf
            Loop
            mStr7zMsgError = errRead.Result
            swIn.Close()
            prProceso.WaitForExit()
            mExitCode = prProceso.ExitCode
            prProceso.Close()
            ' Exit codes 0 and 1 both count as success, because 7-Zip returns 1 for warnings that
            ' still produce an archive.
            If mExitCode = 0 Then Return True
            If mExitCode = 1 Then Return True
            Return False
        Catch ex As Exception
            MsgBox("Error Zip: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Extracts only the named entries (order1.que, pos-b, pos-b.xxx, sku-b and sku-b.xxx) into
    ''' strDest. The "e" command drops folder paths, and -y overwrites existing files without
    ''' asking. Output and exit code go to the same shared fields as _7zZip.
    ''' </summary>
    Public Function _7zUnzip(strFile As String, strDest As String) As Boolean
        Try
            If Not File.Exists(CurDir() & "\z7za.exe") Then
                GetResources()
            End If

            Dim prProceso As New Process, strComando7z As String
            mStr7zMsg = String.Empty
            mStr7zMsgError = String.Empty
            strComando7z = "-y -bb3 e " & Chr(34) & strFile & Chr(34) & " -o" & Chr(34) & strDest & Chr(34) & " order1.que pos-b pos-b.xxx sku-b sku-b.xxx"
            prProceso.StartInfo.Arguments = strComando7z
            prProceso.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            prProceso.StartInfo.RedirectStandardOutput = True
            prProceso.StartInfo.RedirectStandardError = True
            prProceso.StartInfo.RedirectStandardInput = True
            prProceso.StartInfo.UseShellExecute = False
            prProceso.StartInfo.FileName = CurDir() & "\z7za.exe"
            prProceso.StartInfo.WorkingDirectory = CurDir()
            prProceso.StartInfo.Verb = "runas"
            prProceso.StartInfo.CreateNoWindow = True
            prProceso.Start()
            Dim swIn As StreamWriter = prProceso.StandardInput
            Dim srOut As StreamReader = prProceso.StandardOutput
            Dim srErr As StreamReader = prProceso.StandardError
            ' Standard error is read alongside, so a full error pipe cannot stall the archiver.
            Dim errRead As Task(Of String) = srErr.ReadToEndAsync()
            Do Until srOut.EndOfStream
                Dim line As String = srOut.ReadLine()
                mStr7zMsg = mStr7zMsg & line & vbCrLf
            Loop
            mStr7zMsgError = errRead.Result
            swIn.Close()
            prProceso.WaitForExit()
            mExitCode = prProceso.ExitCode
            prProceso.Close()
            If mExitCode = 0 Then Return True
            If mExitCode = 1 Then Return True
            Return False
        Catch ex As Exception
            MsgBox("Error Zip: " & ex.Message)
            Return False
        End Try
    End Function

#End Region
#Region "7z"
    ''' <summary>
    ''' Any exception from _7zUn7z becomes False. Otherwise its result is passed through unchanged.
    ''' </summary>
    Public Function ExtractAllFrom7z(strZipname As String, strTargetDir As String) As Boolean
        Try
            Return _7zUn7z(strZipname, strTargetDir)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Any exception from _7z7z becomes False. Otherwise its result is passed through unchanged.
    ''' </summary>
    Public Function AddTo7z(strZipname As String, strFiles As String) As Boolean
        Try
            Return _7z7z(strZipname, strFiles)
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region
#End Region

#End Region

End Module
