' Loads a POS-B data file and builds the in-memory tables used to work on orders. The Prep
' functions create empty table schemas. EmpToDtOrderEmp and PlutoDtOrderPlus add rows to the
' module-level dtOrderEmps and dtOrderPlus tables, so those tables must already have the matching
' columns. CheckOrderPointersLines checks that the record pointers run without gaps. Fix97 and
' CalculateTaxTrans edit the module-level dtOrderTransactions and dtOrderRecs in place. ReadPOSB
' copies the server file into the temp directory, then calls CargaPOSBArray, which fills POSRArray
' and sets bolReadPOSB, before CargaPOSBArrayATabla runs.
Imports System.IO
Partial Module VarsSubsFuncs
    ' Global Variables / Properties
#Region "--- SessionVars"

    ' for Orders //////////////////////////////////////////////////////////////////

    '//Main Read POSB variables


#End Region


    ' **** for Orders Working

    Function PrepOrderRecsTable() As DataTable
        ' Only Guests is an Integer column and only Charges, Tax, Credits and Change are Decimal.
        ' Pointers, times and dates are held as text, so any sort or filter on them compares
        ' strings.
        Dim thisTable As DataTable = New DataTable
        Try

            thisTable.Columns.Add("Pointer", GetType(String))
            thisTable.Columns.Add("RecPointer", GetType(String))
            thisTable.Columns.Add("Time", GetType(String))
            thisTable.Columns.Add("Date", GetType(String))
            thisTable.Columns.Add("RecPointerExt", GetType(String))
            thisTable.Columns.Add("Terminal", GetType(String))
            thisTable.Columns.Add("OrderSegmentCounter", GetType(String))
            thisTable.Columns.Add("Order", GetType(String))
            thisTable.Columns.Add("Checks", GetType(String))
            thisTable.Columns.Add("Guests", GetType(Integer))
            thisTable.Columns.Add("ServerName", GetType(String))
            thisTable.Columns.Add("Client", GetType(String))
            thisTable.Columns.Add("Tendered", GetType(String))
            thisTable.Columns.Add("DiscFlag", GetType(String))
            thisTable.Columns.Add("NewOrderFlag", GetType(String))
            thisTable.Columns.Add("ServerClass", GetType(String))
            thisTable.Columns.Add("OrderHeaderMod", GetType(String))
            thisTable.Columns.Add("DrwrAccessCnt", GetType(String))
            thisTable.Columns.Add("Charges", GetType(Decimal))
            thisTable.Columns.Add("Tax", GetType(Decimal))
            thisTable.Columns.Add("Credits", GetType(Decimal))
            thisTable.Columns.Add("Change", GetType(Decimal))
            thisTable.Columns.Add("TaxAllOvrdFlag", GetType(String))
            thisTable.Columns.Add("ChargedToHouseFlag", GetType(String))
            thisTable.Columns.Add("TransferOrder", GetType(String))
            thisTable.Columns.Add("Cashier", GetType(String))
            thisTable.Columns.Add("TwoDigLocation", GetType(String))

            thisTable.Columns.Add("PrimaryServer", GetType(String))
            thisTable.Columns.Add("Folio40", GetType(String))
            thisTable.Columns.Add("Folio10", GetType(String))
            thisTable.Columns.Add("TransferSt", GetType(String))
            thisTable.Columns.Add("ModifiedTrans", GetType(String))
            thisTable.Columns.Add("CurrentTrans", GetType(String))
            thisTable.Columns.Add("AddedTrans", GetType(String))
            thisTable.Columns.Add("DiscountCode", GetType(String))
            thisTable.Columns.Add("DayPartCode", GetType(String))
            thisTable.Columns.Add("Location", GetType(String))
            thisTable.Columns.Add("1stTransPointer", GetType(String))
            thisTable.Columns.Add("LastTransPointer", GetType(String))
            thisTable.Columns.Add("TimeTender", GetType(String))
            thisTable.Columns.Add("St", GetType(String))

        Catch ex As Exception
            ' A fresh table replaces the partly built one, so a failure gives the caller a table
            ' with no columns, never Nothing and never a partial schema.
            thisTable = New DataTable
        End Try
        Return thisTable
    End Function

    Function PrepOrderTransTable() As DataTable
        ' Fix97 multiplies the Decimal columns Quantity, Amount and AmountUndiscounted, and
        ' CalculateTaxTrans writes the Decimal Tax column from Amount and TaxCode. Fix97 finds
        ' related rows by matching on PLU and LastTransPointer.
        Dim thisTable As DataTable = New DataTable
        Try
            thisTable.Columns.Add("Pointer", GetType(String))
            thisTable.Columns.Add("RecPointer", GetType(String))
            thisTable.Columns.Add("Time", GetType(String))
            thisTable.Columns.Add("Date", GetType(String))
            thisTable.Columns.Add("TimeM", GetType(String))
            thisTable.Columns.Add("DateM", GetType(String))
            thisTable.Columns.Add("RecPointerExt", GetType(String))
            thisTable.Columns.Add("Terminal", GetType(String))
            thisTable.Columns.Add("Order", GetType(String))
            thisTable.Columns.Add("Check", GetType(String))
            thisTable.Columns.Add("Quantity", GetType(Decimal))
            thisTable.Columns.Add("Void", GetType(String))
            thisTable.Columns.Add("PLU", GetType(String))
            thisTable.Columns.Add("UPC", GetType(String))
            thisTable.Columns.Add("UPCDesc", GetType(String))
            thisTable.Columns.Add("DiscCode", GetType(String))
            thisTable.Columns.Add("ItemDesc", GetType(String))
            thisTable.Columns.Add("Open", GetType(String))
            thisTable.Columns.Add("ModDesc", GetType(String))
            thisTable.Columns.Add("ScaledItem", GetType(String))
            thisTable.Columns.Add("Amount", GetType(Decimal))
            thisTable.Columns.Add("Tip", GetType(Decimal))
            thisTable.Columns.Add("Tax", GetType(Decimal))
            thisTable.Columns.Add("TaxCode", GetType(String))
            thisTable.Columns.Add("DisplayStatus", GetType(String))
            thisTable.Columns.Add("TenderCode", GetType(String))
            thisTable.Columns.Add("ArchivalIndicator", GetType(String))
            thisTable.Columns.Add("ModifiedIndicator", GetType(String))
            thisTable.Columns.Add("AmountUndiscounted", GetType(Decimal))
            thisTable.Columns.Add("TransferAccount", GetType(String))
            thisTable.Columns.Add("TypeVoid", GetType(String))
            thisTable.Columns.Add("PrimaryServer", GetType(String))
            thisTable.Columns.Add("CurrentServer", GetType(String))
            thisTable.Columns.Add("DeptCode", GetType(String))
            thisTable.Columns.Add("DiscCodeinProc", GetType(String))
            thisTable.Columns.Add("DayPartCode", GetType(String))
            thisTable.Columns.Add("Location", GetType(String))
            thisTable.Columns.Add("1stTransPointer", GetType(String))
            thisTable.Columns.Add("LastTransPointer", GetType(String))
            thisTable.Columns.Add("VoidSvr", GetType(String))
            thisTable.Columns.Add("NewDay", GetType(String))
            thisTable.Columns.Add("St", GetType(String))

        Catch ex As Exception
            thisTable = New DataTable
        End Try
        Return thisTable
    End Function

    Function PrepOrderEmpsTable() As DataTable
        ' Schema that EmpToDtOrderEmp fills. All three columns are text, so employee numbers keep
        ' their leading zeros.
        Dim thisTable As DataTable = New DataTable
        Try
            thisTable.Columns.Add("numEmp", GetType(String))
            thisTable.Columns.Add("Short", GetType(String))
            thisTable.Columns.Add("ClassCode", GetType(String))

        Catch ex As Exception
            thisTable = New DataTable
        End Try
        Return thisTable
    End Function

    Function PrepOrderPlusTable() As DataTable
        ' PlutoDtOrderPlus writes to "PLU", which finds this "Plu" column because DataRow column
        ' lookup falls back to a case-insensitive match.
        Dim thisTable As DataTable = New DataTable
        Try
            thisTable.Columns.Add("Plu", GetType(String))
            thisTable.Columns.Add("Short", GetType(String))
            thisTable.Columns.Add("Long", GetType(String))
            thisTable.Columns.Add("Price1", GetType(Decimal))
            thisTable.Columns.Add("Tax", GetType(String))
        Catch ex As Exception
            thisTable = New DataTable
        End Try
        Return thisTable
    End Function

    ''' <summary>
    ''' Positions are 1-based like Mid, so GetOrdDat("ABCDEF", 2, 3) gives "BCD". A start or length
    ''' past the end, or a Nothing string, gives an empty string instead of an exception.
    ''' </summary>
    Public Function GetOrdDat(ByVal str As String, ByVal intLoc As Integer, ByVal intLen As Integer)
        Try
            Return str.Substring(intLoc - 1, intLen)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Public Function CheckOrderPointersLines(ByVal lst As List(Of String)) As Boolean
        Dim boolResp As Boolean = True
        Dim lstptrs As New List(Of Integer)
        Dim nptr As Integer = 0
        ListOrderChkError.Clear()
        lstptrs.Add(0)
        For Each s As String In lst
            ' The pointer joins character 16 in front of characters 1-4. A line starting "0012"
            ' with "1" at position 16 gives 10012. An unparsable value leaves nptr at 0.
            Integer.TryParse(GetOrdDat(s, 16, 1) & GetOrdDat(s, 1, 4), nptr)
            lstptrs.Add(nptr)
        Next
        ' The list starts with 0, so even an empty input gives a maximum of 0 after sorting, and
        ' the last element is the highest pointer to walk up to.
        lstptrs.Sort()
        ' This sentinel is 16 characters long, with "0000" at positions 1-4 and "0" at 16, so it
        ' parses as pointer 0.
        lst.Insert(0, "0000           0")
        ' VB evaluates the upper bound once. Lines inserted inside the loop lengthen the list but
        ' do not extend the walk past the highest pointer found above.
        For i1 As Integer = 0 To lstptrs(lstptrs.Count - 1)
            Integer.TryParse(GetOrdDat(lst(i1), 16, 1) & GetOrdDat(lst(i1), 1, 4), nptr)
            ' Example with pointers 1, 2 and 4: at index 3 the pointer-4 line gives 4, which is
            ' not 3. So "3" is recorded, a placeholder is inserted, and the pointer-4 line moves
            ' to index 4, which then matches.
            If nptr <> i1 Then
                boolResp = False

                ListOrderChkError.Add(CStr(i1))
                ' The placeholder is only the zero-padded index, such as "0003". It keeps later
                ' lines aligned with their pointers.
                lst.Insert(i1, i1.ToString.PadLeft(4, "0"c))
            End If
        Next
        If ListOrderChkError.Count > 0 Then
            ' The text reads, for example, "Error en Registro(s): 3, 7". When no gap is found,
            ' mStrOrderChkError keeps whatever value it already had.
            mStrOrderChkError = "Error en Registro(s): " + String.Join(", ", ListOrderChkError.ToArray())
        End If


        Return boolResp

    End Function


    Public Sub EmpToDtOrderEmp(ByVal strNum As String, ByVal strName As String, ByVal strClass As String)
        Try
            ' If dtOrderEmps lacks any of the three columns, the assignment throws, a message box
            ' shows the error, and no row is added.
            Dim row1 As DataRow = dtOrderEmps.NewRow()
            row1("numEmp") = strNum
            row1("Short") = strName
            row1("ClassCode") = strClass
            dtOrderEmps.Rows.Add(row1)
        Catch ex As Exception
            MsgBox("CargaOrderEmpaTabla - " + ex.Message)
        End Try

    End Sub

    Public Sub PlutoDtOrderPlus(ByVal strNum As String, ByVal strName As String, ByVal strLongName As String, ByVal strPrice As String, ByVal strTax As String)
        Try
            Dim row1 As DataRow = dtOrderPlus.NewRow()
            row1("PLU") = strNum
            row1("Short") = strName
            row1("Long") = strLongName
            ' The price arrives as text and the Decimal column converts it. Text that does not
            ' convert raises an error, which is reported, and the row is not added.
            row1("Price1") = strPrice
            row1("Tax") = strTax
            dtOrderPlus.Rows.Add(row1)
        Catch ex As Exception
            MsgBox("CargaOrderPlusaTabla - " + ex.Message)
        End Try

    End Sub

    Public Function Fix97() As Boolean
        ' Starts False but is set to True on success. Any exception returns False, and edits
        ' already made to the tables stay.
        Fix97 = False
        ' fix Router Error 97 with 91101

        Dim EnumRowP As DataRow
        Dim strFilter As String
        Dim QueryNewMain As DataTable = New DataTable
        Dim EnumOrigRows As DataRow()
        Dim DatRowArr() As DataRow
        Dim DateRowP As DataRow
        Dim EnumRowT97 As DataRow
        Try

            'Selecting Invalid PLU in Negative Range
            EnumOrigRows = dtOrderTransactions.Select("PLU like '973%' AND Amount > 9999.99", "Pointer")

            ' CopyToDataTable throws on an empty array, hence the count check. With no matches,
            ' QueryNewMain stays an empty table and the loop below does nothing.
            If EnumOrigRows.Count > 0 Then
                QueryNewMain = EnumOrigRows.CopyToDataTable()
            End If

            ' These are copies, so the 973 rows themselves keep their positive amounts. Only the
            ' related order record and 91101 row change.
            For Each EnumRowP In QueryNewMain.Rows
                ' LIKE with no wildcard works as an equality test here. Only the first matching
                ' order record is changed.
                strFilter = "Pointer like '" & EnumRowP("LastTransPointer") & "'"
                DatRowArr = dtOrderRecs.Select(strFilter)
                If DatRowArr.Count > 0 Then
                    DatRowArr(0)("Change") = 0
                    DatRowArr(0)("Credits") = 0
                End If
                strFilter = "PLU like '91101' AND LastTransPointer like '" & EnumRowP("LastTransPointer") & "'"

                DatRowArr = dtOrderTransactions.Select(strFilter)
                If DatRowArr.Count > 0 Then
                    ' A 973 row with Amount 12000 sets the first 91101 row of the same order to
                    ' -12000, and its Open, TaxCode and TenderCode become "0".
                    DatRowArr(0)("Amount") = EnumRowP("Amount") * -1
                    DatRowArr(0)("Open") = "0"
                    DatRowArr(0)("TaxCode") = "0"
                    DatRowArr(0)("TenderCode") = "0"
                End If

            Next

            ' new 97

            QueryNewMain = New DataTable
            ' Unlike the 973 pass, the rows returned here are the live transaction rows, so the
            ' sign changes below edit dtOrderTransactions itself.
            EnumOrigRows = dtOrderTransactions.Select("PLU like '971%' AND Amount > 9999.99", "Pointer")

            If EnumOrigRows.Count > 0 Then
                For Each DateRowP In EnumOrigRows
                    ' An Amount of 12000 becomes -12000, and AmountUndiscounted and Quantity flip
                    ' the same way. The copy taken after this holds the negated values.
                    DateRowP("Amount") = DateRowP("Amount") * -1
                    DateRowP("AmountUndiscounted") = DateRowP("AmountUndiscounted") * -1
                    DateRowP("Quantity") = DateRowP("Quantity") * -1

                Next
                QueryNewMain = EnumOrigRows.CopyToDataTable()
            End If

            For Each EnumRowT97 In QueryNewMain.Rows
                strFilter = "Pointer like '" & EnumRowT97("LastTransPointer") & "'"
                DatRowArr = dtOrderRecs.Select(strFilter)
                If DatRowArr.Count > 0 Then
                    DatRowArr(0)("Change") = 0
                    DatRowArr(0)("Credits") = 0
                End If
                strFilter = "PLU like '91101' AND LastTransPointer like '" & EnumRowT97("LastTransPointer") & "'"

                DatRowArr = dtOrderTransactions.Select(strFilter)
                If DatRowArr.Count > 0 Then
                    ' The 971 copy holds -12000 by now, so Abs gives the 91101 row +12000. Its
                    ' Quantity is forced positive too.
                    DatRowArr(0)("Amount") = Math.Abs(EnumRowT97("Amount"))
                    DatRowArr(0)("Quantity") = Math.Abs(DatRowArr(0)("Quantity"))
                    DatRowArr(0)("Open") = "0"
                    DatRowArr(0)("TaxCode") = "0"
                    DatRowArr(0)("TenderCode") = "0"
                End If

            Next
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Sub CalculateTaxTrans()
        Dim tax, amount, taxrate As Decimal

        For Each dwRow As DataRow In dtOrderTransactions.Rows
            ' For each transaction, the TaxCode is looked up in idxTax. When found, rwPlu receives
            ' the entry and its second element is used as a percentage rate. Fix97 sets TaxCode to
            ' "0" on the 91101 rows it edits, which decides the rate those rows get here.
            amount = CDec(dwRow("Amount"))
            If idxTax.TryGetValue(dwRow("TaxCode"), rwPlu) Then
                taxrate = CDec(rwPlu(1))
            Else
                taxrate = 0D
            End If
            ' Amount 50 with rate 16 gives Tax 8. An unknown code gives 0 tax, and a negative
            ' amount gives a negative tax.
            tax = amount * taxrate / 100
            dwRow("Tax") = tax
        Next

    End Sub


    Public Sub ReadPOSB(Optional ByVal strQueName As String = "0")

        ' When bolBKFile is True, nothing is copied and whatever POS-B already sits in the temp
        ' directory is read.
        If Not bolBKFile Then
            ' pos-r is used when it exists, and pos-b only when it does not. Both are copied under
            ' the same name POS-B.
            If System.IO.File.Exists(strSvr & "pos\pos-r") Then
                Try
                    ' The earlier copy is deleted first, so after a failed copy no older POS-B is
                    ' read in its place.
                    File.Delete(mStrTmpDir & "\POS-B")
                    File.Copy(strSvr & "pos\pos-r", mStrTmpDir & "\POS-B", True)
                Catch ex As Exception

                End Try
                Try
                    ' The companion .xxx file is copied on its own, so its failure does not stop
                    ' POS-B from loading.
                    File.Copy(strSvr & "pos\pos-r.xxx", mStrTmpDir & "\POS-B.XXX", True)
                Catch ex As Exception

                End Try
            Else

                Try
                    File.Delete(mStrTmpDir & "\POS-B")
                    File.Copy(strSvr & "pos\pos-b", mStrTmpDir & "\POS-B", True)
                Catch ex As Exception

                End Try
                Try
                    File.Copy(strSvr & "pos\pos-b.xxx", mStrTmpDir & "\POS-B.XXX", True)
                Catch ex As Exception

                End Try

            End If
        End If
        ' The path is set even if every copy failed. CargaPOSBArray then reports the missing file
        ' through mBolNoPos and bolReadPOSB.
        strPOSBFile = mStrTmpDir & "\POS-B"
        CargaPOSBArray(strPOSBFile)
        If bolReadPOSB Then

            CargaPOSBArrayATabla()

            ' The flag is tested again after CargaPOSBArrayATabla, so the sorting below runs only
            ' while it is still True.
            If bolReadPOSB Then

                If dtPOSBPlus.Rows.Count > 0 Then
                    dtPOSBPlus.DefaultView.Sort = "PLU ASC"
                    ' ToTable returns a new table, so the module variable is replaced. Any
                    ' reference taken earlier still points to the unsorted table.
                    dtPOSBPlus = dtPOSBPlus.DefaultView.ToTable
                End If

                If dtPOSBEmp.Rows.Count > 0 Then
                    dtPOSBEmp.DefaultView.Sort = "numEmp ASC"
                    dtPOSBEmp = dtPOSBEmp.DefaultView.ToTable
                End If

                If dtPOSBTax.Rows.Count > 0 Then
                    dtPOSBTax.DefaultView.Sort = "num ASC"
                    dtPOSBTax = dtPOSBTax.DefaultView.ToTable
                End If

            End If
        End If

    End Sub

    Public Sub CargaPOSBArray(ByVal filepath As String)

        Dim fileContents As String
        ' Each byte becomes two hex characters, so 512 characters make one 256-byte record.
        Dim recChars As Integer = 512
        Dim numRecs As Integer = 0
        Dim sLin As String
        Try
            ' Set before the existence check, so a missing file leaves it True and bolReadPOSB
            ' False.
            mBolNoPos = True
            If Not System.IO.File.Exists(filepath) Then
                bolReadPOSB = False
                Exit Sub
            End If
            mBolNoPos = False

            Dim separator = ""
            Dim bytes As Byte() = File.ReadAllBytes(filepath)
            ' The whole file is held as an uppercase hex string, for example bytes 0A FF becoming
            ' "0AFF". Record slicing works on this string, not on the raw bytes.
            fileContents = String.Join(separator, bytes.Select(Function(b As Byte) As String
                                                                   Return b.ToString("X2")
                                                               End Function).ToArray())


            ' Integer division gives the upper bound. A 1024-byte file gives 2048 characters and
            ' (2047 \ 512) = 3, so four records. An empty file gives (-1 \ 512) = 0, so one slot
            ' that stays Nothing because the loop never runs.
            ReDim POSRArray((Len(fileContents) - 1) \ recChars)

            For i = 1 To Len(fileContents) Step recChars
                ' Mid keeps a partly written last record short instead of failing the file.
                sLin = Mid(fileContents, i, recChars)
                POSRArray(numRecs) = sLin
                numRecs += 1
            Next


            ' Reached only after every record is stored. The True value tells ReadPOSB to go on
            ' with CargaPOSBArrayATabla.
            bolReadPOSB = True
        Catch ex As Exception
            ' A read failure after the existence check leaves mBolNoPos False but bolReadPOSB
            ' False, which tells an unreadable file apart from a missing one.
            MsgBox("1 - " + ex.Message)
            bolReadPOSB = False
        End Try

    End Sub

End Module
