' Rebuilds the POS lookup tables from POSRArray, where each record is a hex-encoded string. The
' tables cover PLUs, employees, tax rates, flash report slots, terminals, LAN, groups and remotes.
' CargaPOSBArrayATabla runs first: it recreates every table with its columns, then walks the array
' once and hands each record to a loader chosen by its prefix. The loaders read fixed-position
' fields through LeerPOStringHex, decode them and append rows to the shared module-level tables.
' The employee and terminal loaders also search POSRArray for companion records. The loaders shown
' here catch their own errors, so one bad record shows a message and the walk continues.
Imports System.IO.Ports
Imports System.Data.SQLite
Imports System.Net.Sockets

Partial Module VarsSubsFuncs
#Disable Warning CA1507 ' Use nameof to express symbol names

    ''' <summary>
    ''' Sets bolReadPOSB to False before any work, so it reads False while the tables are being
    ''' rebuilt and after any failure. It becomes True only when the whole array has been walked
    ''' without an exception reaching this method.
    ''' </summary>
    Public Sub CargaPOSBArrayATabla()
        Try
            bolReadPOSB = False

            'Carga Cabeceras
            dtPOSBPlus = New DataTable
            dtPOSBPlus.Columns.Add("PLU", GetType(String))
            dtPOSBPlus.Columns.Add("Short", GetType(String))
            dtPOSBPlus.Columns.Add("Long", GetType(String))
            dtPOSBPlus.Columns.Add("Price1", GetType(Decimal))
            dtPOSBPlus.Columns.Add("Price2", GetType(Decimal))
            dtPOSBPlus.Columns.Add("Price3", GetType(Decimal))
            dtPOSBPlus.Columns.Add("Price4", GetType(Decimal))
            dtPOSBPlus.Columns.Add("Tax", GetType(String))
            dtPOSBPlus.Columns.Add("Class", GetType(String))
            dtPOSBPlus.Columns.Add("Call", GetType(String))
            dtPOSBPlus.Columns.Add("Dept", GetType(String))

            dtPOSBEmp = New DataTable
            dtPOSBEmp.Columns.Add("numEmp", GetType(String))
            dtPOSBEmp.Columns.Add("Short", GetType(String))
            dtPOSBEmp.Columns.Add("Long", GetType(String))
            dtPOSBEmp.Columns.Add("ClassCode", GetType(String))
            dtPOSBEmp.Columns.Add("HraEnt", GetType(String))
            dtPOSBEmp.Columns.Add("FecEnt", GetType(String))
            dtPOSBEmp.Columns.Add("HraSal", GetType(String))
            dtPOSBEmp.Columns.Add("FecSal", GetType(String))
            dtPOSBEmp.Columns.Add("Time", GetType(String))
            dtPOSBEmp.Columns.Add("Status", GetType(String))

            dtPOSBTax = New DataTable
            dtPOSBTax.Columns.Add("num", GetType(String))
            dtPOSBTax.Columns.Add("Tax", GetType(Decimal))

            dtPOSBFlashSales = New DataTable
            dtPOSBFlashSales.Columns.Add("Desc", GetType(String))
            dtPOSBFlashSales.Columns.Add("Plus", GetType(String))

            dtPOSBFlashAdjustments = New DataTable
            dtPOSBFlashAdjustments.Columns.Add("Desc", GetType(String))
            dtPOSBFlashAdjustments.Columns.Add("Plus", GetType(String))

            dtPOSBFlashReceipts = New DataTable
            dtPOSBFlashReceipts.Columns.Add("Desc", GetType(String))
            dtPOSBFlashReceipts.Columns.Add("Plus", GetType(String))

            dtPOSBTerminales = New DataTable
            dtPOSBTerminales.Columns.Add("Term", GetType(String))
            dtPOSBTerminales.Columns.Add("Name", GetType(String))
            dtPOSBTerminales.Columns.Add("Location", GetType(String))
            dtPOSBTerminales.Columns.Add("Imp", GetType(String))
            dtPOSBTerminales.Columns.Add("Pto", GetType(String))
            dtPOSBTerminales.Columns.Add("LAN", GetType(String))
            dtPOSBTerminales.Columns.Add("Nota", GetType(String))

            dtPOSBTerminales.Columns.Add("Header", GetType(String))
            dtPOSBTerminales.Columns.Add("Logo", GetType(String))
            dtPOSBTerminales.Columns.Add("Barcode", GetType(String))

            dtPOSBTerminales.Columns.Add("m1", GetType(String))
            dtPOSBTerminales.Columns.Add("l1", GetType(String))
            dtPOSBTerminales.Columns.Add("m2", GetType(String))
            dtPOSBTerminales.Columns.Add("l2", GetType(String))
            dtPOSBTerminales.Columns.Add("m3", GetType(String))
            dtPOSBTerminales.Columns.Add("l3", GetType(String))
            dtPOSBTerminales.Columns.Add("m4", GetType(String))
            dtPOSBTerminales.Columns.Add("l4", GetType(String))


            dtPOSBTerminales.Columns.Add("dfm1", GetType(String))
            dtPOSBTerminales.Columns.Add("dfl1", GetType(String))
            dtPOSBTerminales.Columns.Add("dfm2", GetType(String))
            dtPOSBTerminales.Columns.Add("dfl2", GetType(String))
            dtPOSBTerminales.Columns.Add("dfm3", GetType(String))
            dtPOSBTerminales.Columns.Add("dfl3", GetType(String))
            dtPOSBTerminales.Columns.Add("dfm4", GetType(String))
            dtPOSBTerminales.Columns.Add("dfl4", GetType(String))

            dtPOSBLAN = New DataTable
            dtPOSBLAN.Columns.Add("Num", GetType(String))
            dtPOSBLAN.Columns.Add("IP", GetType(String))
            dtPOSBLAN.Columns.Add("Line1", GetType(String))
            dtPOSBLAN.Columns.Add("Line2", GetType(String))
            dtPOSBLAN.Columns.Add("Line3", GetType(String))
            dtPOSBLAN.Columns.Add("Line4", GetType(String))

            dtPOSBGrupos = New DataTable
            dtPOSBGrupos.Columns.Add("Name", GetType(String))
            dtPOSBGrupos.Columns.Add("Group", GetType(String))
            dtPOSBGrupos.Columns.Add("C1", GetType(String))
            dtPOSBGrupos.Columns.Add("C2", GetType(String))
            dtPOSBGrupos.Columns.Add("C3", GetType(String))
            dtPOSBGrupos.Columns.Add("C4", GetType(String))
            dtPOSBGrupos.Columns.Add("C5", GetType(String))
            dtPOSBGrupos.Columns.Add("C6", GetType(String))
            dtPOSBGrupos.Columns.Add("C7", GetType(String))
            dtPOSBGrupos.Columns.Add("C8", GetType(String))
            dtPOSBGrupos.Columns.Add("C9", GetType(String))

            dtPOSBRemotos = New DataTable
            dtPOSBRemotos.Columns.Add("Location", GetType(String))
            dtPOSBRemotos.Columns.Add("Port", GetType(String))
            dtPOSBRemotos.Columns.Add("Channel", GetType(String))
            dtPOSBRemotos.Columns.Add("Make", GetType(String))

            ' Reset so that mTrailerDoc stays 0 when the array holds no 001600 record.
            mTrailerDoc = 0

            Try
                Dim i As Integer = 0
                ' Records are hex strings, so each prefix goes through StrToHex before comparing.
                ' Order matters: 170000, 170002 and 170001 are tested before the bare 17 prefix,
                ' which would otherwise catch them. The globals prefix ends in sixteen spaces, so
                ' the 0016011, 0016012 and 0016014 flash records, with a digit in that place, fall
                ' through to their own branches. A record matching no prefix is ignored.
                Do While i <= POSRArray.Length - 1
                    With POSRArray(i)

                        If POSRArray(i).StartsWith(StrToHex("18")) Then 'PLUs
                            CargaPLUaTabla(POSRArray(i), i + 1)
                        ElseIf POSRArray(i).StartsWith(StrToHex("19")) Then 'Empleados
                            CargaEmpaTabla(POSRArray(i), i + 1)

                        ElseIf POSRArray(i).StartsWith(StrToHex("001601" & Space(16))) Then 'Globales
                            ' The company name is 19 characters read from position 23 of the
                            ' globals record.
                            strPOSBNombreEmpresa = HexToStr(LeerPOStringHex(POSRArray(i), 23, 19))
                            ' The exchange rate field holds hundredths: a decoded 1850 gives
                            ' "18.50", and 5 gives "0.05".
                            strPOSBTipoCambio = CDec(ConvertPOSRHextoDec(LeerPOStringHex(POSRArray(i), 219, 3), 4, False) / 100).ToString("#0.00")

                            ' The tax rates sit in the same globals record, so each globals record
                            ' appends five more rows to dtPOSBTax.
                            CargaTaxATabla(POSRArray(i), i + 1)
                        ElseIf POSRArray(i).StartsWith(StrToHex("0016011" & Space(15))) Then 'Flash Sales
                            CargaArrSales(POSRArray(i))
                        ElseIf POSRArray(i).StartsWith(StrToHex("0016012" & Space(15))) Then 'Flash Adjustments
                            CargaArrAdjustments(POSRArray(i))
                        ElseIf POSRArray(i).StartsWith(StrToHex("0016014" & Space(15))) Then 'Flash Receipts
                            CargaArrReceipts(POSRArray(i))
                        ElseIf POSRArray(i).StartsWith(StrToHex("0017")) Then 'Config LAN
                            CargaLANATabla(POSRArray(i))
                        ElseIf POSRArray(i).StartsWith(StrToHex("170000")) Then 'Config Grupos
                            CargaGruposATabla(POSRArray(i))
                        ElseIf POSRArray(i).StartsWith(StrToHex("170002")) Then 'Config Grupos
                            CargaGruposATabla(POSRArray(i))
                        ElseIf POSRArray(i).StartsWith(StrToHex("170001")) Then 'Config Remotos
                            CargaRemotosATabla(POSRArray(i))
                        ElseIf POSRArray(i).StartsWith(StrToHex("17")) Then 'Config Terminales
                            CargaTerminalesATabla(POSRArray(i))
                        ElseIf POSRArray(i).StartsWith(StrToHex("001600")) Then
                            ' The last 001600 record in the array sets mTrailerDoc, since a later
                            ' match overwrites an earlier one.
                            mTrailerDoc = ConvertPOSRHextoDec(LeerPOStringHex(POSRArray(i), 233, 1), 4, False)
                        End If

                    End With
                    i += 1
                Loop

                ' Reached only after every record has been dispatched.
                bolReadPOSB = True
                dtPOSBFlashReceipts = dtPOSBFlashReceipts
            Catch ex As Exception

                ' Catches errors outside the loaders' own handlers, such as a Nothing entry in
                ' POSRArray failing StartsWith. The records after it are not processed.
                MsgBox(ex.Message)
                bolReadPOSB = False
            End Try
        Catch ex As Exception

            MsgBox(ex.Message)
            bolReadPOSB = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds one PLU row from fixed positions in strP. Rows.Add runs last, so a record that fails
    ''' on any field adds no row.
    ''' </summary>
    Public Sub CargaPLUaTabla(strP As String, rec As String)
        Try

            Dim row As DataRow = dtPOSBPlus.NewRow
            row.Item("PLU") = HexToStr(LeerPOStringHex(strP, 3, 5))
            row.Item("Short") = HexToStr(LeerPOStringHex(strP, 47, 8))
            row.Item("Long") = HexToStr(LeerPOStringHex(strP, 23, 24))
            ' Prices are stored in hundredths: a decoded 1299 becomes 12.99. The four price fields
            ' are consecutive, each four long, starting at 123.
            row.Item("Price1") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, 123, 4), 4, True)) / 100
            row.Item("Price2") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, 127, 4), 4, True)) / 100
            row.Item("Price3") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, 131, 4), 4, True)) / 100
            row.Item("Price4") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, 135, 4), 4, True)) / 100
            row.Item("Tax") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, 83, 1), 4, False)
            row.Item("Class") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, 75, 2), 4, False)
            row.Item("Call") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, 85, 1), 4, False)
            row.Item("Dept") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, 73, 2), 4, False)

            dtPOSBPlus.Rows.Add(row)
        Catch ex As Exception
            MsgBox("CargaPLUaTabla - " & ex.Message)
        End Try
    End Sub

    Public Sub CargaEmpaTabla(strP As String, rec As String)
        Try
            Dim strPLU As String

            strPLU = HexToStr(LeerPOStringHex(strP, 19, 4))
            ' A record whose subrecord field (positions 19 to 22) reads 0002 or 0003 is a
            ' companion of a main employee record and gets no row of its own. The 0002 companion
            ' is looked up below to supply the status.
            If strPLU = "0002" Or strPLU = "0003" Then
                Exit Sub
            Else
                Dim strHexr As String
                ' The key mirrors the record header: type 19, the four-character employee number,
                ' twelve spaces and subrecord 0002, hex-encoded to match POSRArray. Array.Find
                ' returns the first match, or Nothing.
                strHexr = StrToHex("19" & HexToStr(LeerPOStringHex(strP, 3, 4)) & Space(12) & "0002")
                strHexr = Array.Find(POSRArray, Function(x As String) x.StartsWith(strHexr))
                ' With no companion record, Status becomes the string "0".
                If strHexr = Nothing Then
                    strHexr = 0
                Else
                    strHexr = ConvertPOSRHextoDec(LeerPOStringHex(strHexr, 85, 1), 4, False)
                End If

                Dim row As DataRow = dtPOSBEmp.NewRow


                row.Item("numEmp") = HexToStr(LeerPOStringHex(strP, 3, 4))
                row.Item("Short") = HexToStr(LeerPOStringHex(strP, 47, 12))
                row.Item("Long") = HexToStr(LeerPOStringHex(strP, 23, 24))
                row.Item("ClassCode") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 75, 1), 4, False)
                ' Each value is left-padded to four digits, so 930 becomes "0930". The offsets are
                ' not in column order: Time 243, HraEnt 245, HraSal 247, FecEnt 249, FecSal 251.
                row.Item("HraEnt") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 245, 2), 4, False).ToString.PadLeft(4, "0"c)
                row.Item("FecEnt") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 249, 2), 4, False).ToString.PadLeft(4, "0"c)
                row.Item("HraSal") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 247, 2), 4, False).ToString.PadLeft(4, "0"c)
                row.Item("FecSal") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 251, 2), 4, False).ToString.PadLeft(4, "0"c)
                row.Item("Time") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 243, 2), 4, False).ToString.PadLeft(4, "0"c)
                row.Item("Status") = strHexr


                dtPOSBEmp.Rows.Add(row)
            End If


        Catch ex As Exception
            MsgBox("CargaEmpaTabla - " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Appends five rate rows numbered 1 to 5, read from two-long fields at 181, 183, 185, 187 and
    ''' 189. The loop ends once j reaches 6. A decoded 825 gives 8.25.
    ''' </summary>
    Public Sub CargaTaxATabla(strP As String, rec As String)
        Try
            Dim i, j As Integer
            i = 181
            j = 1
            Do
                Dim row As DataRow = dtPOSBTax.NewRow
                row.Item("num") = j
                ' "tax" reaches the Tax column because DataTable column lookup by name falls back
                ' to a case-insensitive match.
                row.Item("tax") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, i, 2), 4, True)) / 100

                dtPOSBTax.Rows.Add(row)
                i += 2
                j += 1
            Loop Until j = 6

        Catch ex As Exception
            MsgBox("CargaTaxATabla - " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Reads ten flash-sales slots. Slot x has a ten-character description at 23 + 12(x−1) and a
    ''' four-long number at 143 + 4(x−1), so slot 3 reads positions 47 and 151.
    ''' </summary>
    Public Sub CargaArrSales(strP As String)
        Try
            Dim i, i2 As Integer

            i = 23
            i2 = 143
            For x = 1 To 10

                Dim row As DataRow = dtPOSBFlashSales.NewRow

                row.Item("Desc") = HexToStr(LeerPOStringHex(strP, i, 10))
                row.Item("Plus") = ConvertPOSRHextoDec(LeerPOStringHex(strP, i2, 4), 4, False)

                ' A slot becomes a table row only when its description is not blank and its number
                ' is neither "0" nor five spaces.
                If row.Item("Desc") <> Space(10) Then
                    If row.Item("Plus") <> "0" Then
                        If row.Item("Plus") <> Space(5) Then
                            dtPOSBFlashSales.Rows.Add(row)
                        End If
                    End If
                End If

                ' The arrays are indexed from 1 and receive every slot, blank or not, unlike the
                ' table.
                arrSalesDesc(x) = HexToStr(LeerPOStringHex(strP, i, 10))
                arrSalesPlus(x) = ConvertPOSRHextoDec(LeerPOStringHex(strP, i2, 4), 4, False)

                i += 12
                i2 += 4
            Next

        Catch ex As Exception
            MsgBox("CargaArrSales - " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Same layout and filtering as CargaArrSales, but for six adjustment slots, filling
    ''' arrAdjustmDesc and arrAdjustmPlus at indexes 1 to 6.
    ''' </summary>
    Public Sub CargaArrAdjustments(strP As String)
        Try
            Dim i, i2 As Integer

            i = 23
            i2 = 143
            For x = 1 To 6

                Dim row As DataRow = dtPOSBFlashAdjustments.NewRow

                row.Item("Desc") = HexToStr(LeerPOStringHex(strP, i, 10))
                row.Item("Plus") = ConvertPOSRHextoDec(LeerPOStringHex(strP, i2, 4), 4, False)

                If row.Item("Desc") <> Space(10) Then
                    If row.Item("Plus") <> "0" Then
                        If row.Item("Plus") <> Space(5) Then
                            dtPOSBFlashAdjustments.Rows.Add(row)
                        End If
                    End If
                End If

                arrAdjustmDesc(x) = HexToStr(LeerPOStringHex(strP, i, 10))
                arrAdjustmPlus(x) = ConvertPOSRHextoDec(LeerPOStringHex(strP, i2, 4), 4, False)

                i += 12
                i2 += 4
            Next

        Catch ex As Exception
            MsgBox("CargaArrAdjustments - " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Same layout and filtering as CargaArrSales for ten receipt slots, filling arrReceiptDesc and
    ''' arrReceiptPlus at indexes 1 to 10.
    ''' </summary>
    Public Sub CargaArrReceipts(strP As String)
        Try
            Dim i, i2 As Integer

            i = 23
            i2 = 143
            For x = 1 To 10

                Dim row As DataRow = dtPOSBFlashReceipts.NewRow

                row.Item("Desc") = HexToStr(LeerPOStringHex(strP, i, 10))
                row.Item("Plus") = ConvertPOSRHextoDec(LeerPOStringHex(strP, i2, 4), 4, False)

                If row.Item("Desc") <> Space(10) Then
                    If row.Item("Plus") <> "0" Then
                        If row.Item("Plus") <> Space(5) Then
                            dtPOSBFlashReceipts.Rows.Add(row)
                        End If
                    End If
                End If

                arrReceiptDesc(x) = HexToStr(LeerPOStringHex(strP, i, 10))
                arrReceiptPlus(x) = ConvertPOSRHextoDec(LeerPOStringHex(strP, i2, 4), 4, False)

                i += 12
                i2 += 4
            Next

        Catch ex As Exception
            MsgBox("CargaArrReceipts - " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Builds one terminal row from a 17-prefixed record plus up to three companion records keyed
    ''' by the terminal's two-character id. The 001602 record gives the header, port, logo and
    ''' barcode values and four message lines. The 001609 record gives the LAN value through GetIP,
    ''' and 001606 gives four more lines. When a companion is missing, its fields keep their empty
    ''' defaults.
    ''' </summary>
    Public Sub CargaTerminalesATabla(strP As String)
        Try
            Dim tagT As String
            Dim tagL As String
            Dim tagB As String

            tagT = String.Empty
            tagL = String.Empty
            tagB = String.Empty

            Dim msg As String = String.Empty
            Dim caja As String = Nothing
            Dim m1 As String = String.Empty
            Dim l1 As String = String.Empty
            Dim m2 As String = String.Empty
            Dim l2 As String = String.Empty
            Dim m3 As String = String.Empty
            Dim l3 As String = String.Empty
            Dim m4 As String = String.Empty
            Dim l4 As String = String.Empty
            Dim d1 As String = String.Empty
            Dim l1d As String = String.Empty
            Dim d2 As String = String.Empty
            Dim l2d As String = String.Empty
            Dim d3 As String = String.Empty
            Dim l3d As String = String.Empty
            Dim d4 As String = String.Empty
            Dim l4d As String = String.Empty
            tagT = String.Empty
            tagL = String.Empty
            tagB = String.Empty
            Dim pto As String = String.Empty

            ' Only records with a space at position 6 describe a terminal. Others, and the record
            ' 17991, are skipped without adding a row.
            If HexToStr(LeerPOStringHex(strP, 6, 1)) <> Space(1) Then
                Exit Sub
            End If

            If HexToStr(LeerPOStringHex(strP, 1, 5)) = "17991" Then
                Exit Sub
            End If

            ' caja is the last two characters of the three-character terminal field, so "012"
            ' gives "12". Each companion key is a six-character type, eight spaces and caja.
            caja = HexToStr(LeerPOStringHex(strP, 3, 3)).Substring(1, 2)

            Dim strHexr As String
            strHexr = StrToHex("001602        " & caja)
            strHexr = Array.Find(POSRArray, Function(x As String) x.StartsWith(strHexr))
            If strHexr <> Nothing Then
                ' The header is 19 characters at 119. Each message line is 24 characters at 23,
                ' 47, 71 or 95, paired with a one-long value at 143, 145, 147 or 149.
                msg = HexToStr(LeerPOStringHex(strHexr, 119, 19))
                pto = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strHexr, 175, 1), 4, False)

                tagT = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strHexr, 157, 1), 4, False)
                tagL = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strHexr, 201, 1), 4, False)

                m1 = HexToStr(LeerPOStringHex(strHexr, 23, 24))
                l1 = ConvertPOSRHextoDec(LeerPOStringHex(strHexr, 143, 1), 4, False)

                m2 = HexToStr(LeerPOStringHex(strHexr, 47, 24))
                l2 = ConvertPOSRHextoDec(LeerPOStringHex(strHexr, 145, 1), 4, False)

                m3 = HexToStr(LeerPOStringHex(strHexr, 71, 24))
                l3 = ConvertPOSRHextoDec(LeerPOStringHex(strHexr, 147, 1), 4, False)

                m4 = HexToStr(LeerPOStringHex(strHexr, 95, 24))
                l4 = ConvertPOSRHextoDec(LeerPOStringHex(strHexr, 149, 1), 4, False)
            End If

            Dim strLAN As String
            strLAN = StrToHex("001609        " & caja)
            strLAN = Array.Find(POSRArray, Function(x As String) x.StartsWith(strLAN))
            strLAN = GetIP(strLAN)

            caja = HexToStr(LeerPOStringHex(strP, 3, 3)).Substring(1, 2)

            strHexr = StrToHex("001606        " & caja)
            strHexr = Array.Find(POSRArray, Function(x As String) x.StartsWith(strHexr))

            If strHexr <> Nothing Then
                ' Uses the same line positions as the 001602 record, but the paired values sit at
                ' 163, 165, 167 and 169.
                d1 = HexToStr(LeerPOStringHex(strHexr, 23, 24))
                l1d = ConvertPOSRHextoDec(LeerPOStringHex(strHexr, 163, 1), 4, False)

                d2 = HexToStr(LeerPOStringHex(strHexr, 47, 24))
                l2d = ConvertPOSRHextoDec(LeerPOStringHex(strHexr, 165, 1), 4, False)

                d3 = HexToStr(LeerPOStringHex(strHexr, 71, 24))
                l3d = ConvertPOSRHextoDec(LeerPOStringHex(strHexr, 167, 1), 4, False)

                d4 = HexToStr(LeerPOStringHex(strHexr, 95, 24))
                l4d = ConvertPOSRHextoDec(LeerPOStringHex(strHexr, 169, 1), 4, False)

            End If

            Dim row As DataRow = dtPOSBTerminales.NewRow
            ' Term keeps all three characters of the field, not the two-character caja used for
            ' the lookups.
            row.Item("Term") = HexToStr(LeerPOStringHex(strP, 3, 3))
            row.Item("Name") = HexToStr(LeerPOStringHex(strP, 23, 24))
            row.Item("Location") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 149, 1), 4, False)
            row.Item("Imp") = HexToStr(LeerPOStringHex(strP, 89, 1))
            row.Item("Pto") = pto
            row.Item("LAN") = strLAN
            row.Item("Nota") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 167, 1), 4, False)
            row.Item("Header") = msg
            row.Item("Logo") = tagT
            row.Item("Barcode") = tagL
            row.Item("m1") = m1
            row.Item("l1") = l1
            row.Item("m2") = m2
            row.Item("l2") = l2
            row.Item("m3") = m3
            row.Item("l3") = l3
            row.Item("m4") = m4
            row.Item("l4") = l4

            row.Item("dfm1") = d1
            row.Item("dfl1") = l1d
            row.Item("dfm2") = d2
            row.Item("dfl2") = l2d
            row.Item("dfm3") = d3
            row.Item("dfl3") = l3d
            row.Item("dfm4") = d4
            row.Item("dfl4") = l4d

            dtPOSBTerminales.Rows.Add(row)

        Catch ex As Exception
            MsgBox("CargaTerminalesATabla - " & ex.Message)
        End Try


    End Sub
End Module
#Enable Warning CA1507 ' Use nameof to express symbol names
