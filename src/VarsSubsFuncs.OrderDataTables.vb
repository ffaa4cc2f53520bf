Partial Module VarsSubsFuncs

    ''' <summary>
    ''' Returns True once the loop has run, even if single records failed, because those failures
    ''' are logged and skipped inside the loop. False comes only from an exception outside the
    ''' per-record Try.
    ''' </summary>
    Function LoadOrdertoDataTables() As Boolean

        Dim bolTmp As Boolean = False
        ' Shared by all decimal fields. Decimal.TryParse sets it to 0 when the text does not
        ' parse, so an unreadable or blank amount is stored as 0 rather than keeping the previous
        ' field's value.
        Dim decTmp As Decimal

        Try


            ' Every call builds new tables, so rows from an earlier load are dropped. Voids get
            ' the same schema as transactions because their rows are parsed the same way.
            dtOrderRecs = PrepOrderRecsTable()
            dtOrderTransactions = PrepOrderTransTable()
            dtOrderVoids = PrepOrderTransTable()
            dtOrderEmps = PrepOrderEmpsTable()
            dtOrderPlus = PrepOrderPlusTable()

            ' These lists keep which employees and PLUs already have a row in dtOrderEmps and
            ' dtOrderPlus. They are cleared with the tables, so each code gets one row per load.
            lstOrdEmp.Clear()
            lstOrdPlus.Clear()

            ' Character 9 of each record is its type: "0" header, "1" transaction. Types "2" and
            ' "3" and any other value add nothing. A line shorter than 9 characters reads as empty
            ' and matches no branch.
            For Each strRecLine As String In listOrderQ

                Try

                    If GetOrdDat(strRecLine, 9, 1) = "0" Then

                        Dim intTmp As Integer

                        ' header record
                        ' create new record
                        Dim drow As DataRow = dtOrderRecs.NewRow

                        ' Each GetOrdDat reads a fixed-width field by 1-based start and length. A
                        ' field past the end of a short line comes back as an empty string instead
                        ' of raising.
                        drow.Item("RecPointer") = GetOrdDat(strRecLine, 1, 4)  ' 4 pos, 000000001
                        drow.Item("Time") = GetOrdDat(strRecLine, 5, 4)     ' 4 pos, 000000005
                        drow.Item("Date") = GetOrdDat(strRecLine, 10, 6)     ' 6 pos, 000000010
                        drow.Item("RecPointerExt") = GetOrdDat(strRecLine, 16, 1) ' 1 pos, 000000016
                        drow.Item("Terminal") = GetOrdDat(strRecLine, 17, 2)     ' 2 pos, 000000017
                        drow.Item("OrderSegmentCounter") = GetOrdDat(strRecLine, 19, 2) ' 2 pos, 000000019
                        drow.Item("Order") = GetOrdDat(strRecLine, 21, 6)     ' 6 pos, 000000021
                        drow.Item("Checks") = GetOrdDat(strRecLine, 27, 1)     ' 1 pos, 000000027
                        ' Guests that do not parse become 0, since TryParse sets intTmp to 0 on
                        ' failure.
                        Integer.TryParse(GetOrdDat(strRecLine, 28, 2), intTmp)
                        drow.Item("Guests") = intTmp

                        ' With mBolGuestMin set, a header with 0 guests is stored as 1, so every
                        ' order counts at least one guest.
                        If intTmp = 0 And mBolGuestMin = True Then drow.Item("Guests") = 1

                        drow.Item("ServerName") = GetOrdDat(strRecLine, 30, 6) ' 6 pos, 000000030
                        ' Client joins characters 37-39 with characters 80-84, skipping the flag
                        ' and amount fields between them. For example, "ABC" and "12345" give
                        ' "ABC12345".
                        drow.Item("Client") = GetOrdDat(strRecLine, 37, 3) & GetOrdDat(strRecLine, 80, 5)     ' 8 pos, 000000037
                        drow.Item("Tendered") = GetOrdDat(strRecLine, 40, 1)     ' 1 pos, 000000040
                        drow.Item("DiscFlag") = GetOrdDat(strRecLine, 41, 1)     ' 1 pos, 000000041
                        drow.Item("NewOrderFlag") = GetOrdDat(strRecLine, 42, 1)     ' 1 pos, 000000042
                        drow.Item("ServerClass") = GetOrdDat(strRecLine, 43, 1) ' 1 pos, 000000043
                        drow.Item("OrderHeaderMod") = GetOrdDat(strRecLine, 44, 1) ' 1 pos, 000000044
                        drow.Item("DrwrAccessCnt") = GetOrdDat(strRecLine, 45, 1) ' 1 pos, 000000045
                        ' Amounts are read as text such as "   12.50" and become 12.50.
                        Decimal.TryParse(GetOrdDat(strRecLine, 46, 8), decTmp)
                        drow.Item("Charges") = decTmp ' 8 pos, 000000046
                        Decimal.TryParse(GetOrdDat(strRecLine, 54, 8), decTmp)
                        drow.Item("Tax") = decTmp ' 8 pos, 000000054
                        Decimal.TryParse(GetOrdDat(strRecLine, 62, 8), decTmp)
                        drow.Item("Credits") = decTmp ' 8 pos, 000000062
                        Decimal.TryParse(GetOrdDat(strRecLine, 70, 8), decTmp)
                        drow.Item("Change") = decTmp ' 8 pos, 000000070
                        drow.Item("TaxAllOvrdFlag") = GetOrdDat(strRecLine, 78, 1) ' 1 pos, 000000078
                        drow.Item("ChargedToHouseFlag") = GetOrdDat(strRecLine, 79, 1) ' 1 pos, 000000079
                        drow.Item("Cashier") = GetOrdDat(strRecLine, 85, 4) ' 4 pos, 000000085
                        drow.Item("TwoDigLocation") = GetOrdDat(strRecLine, 89, 2) ' 2 pos, 000000089
                        drow.Item("PrimaryServer") = GetOrdDat(strRecLine, 91, 4) ' 4 pos, 000000091
                        drow.Item("Folio40") = GetOrdDat(strRecLine, 95, 4) ' 4 pos, 000000095
                        drow.Item("TransferSt") = GetOrdDat(strRecLine, 99, 1) ' 1 pos, 000000099

                        ' Any TransferSt other than a single space counts as transferred,
                        ' including the empty string read from a line too short to reach position
                        ' 99. Transferred orders read characters 85-90 as a six-character
                        ' TransferOrder, spanning the Cashier and TwoDigLocation fields, and blank
                        ' Cashier. Folio10 keeps the raw text. Otherwise Folio10 is the result of
                        ' ConvertirBase40aBase10 on characters 95-98.
                        If drow.Item("TransferSt").ToString <> " " Then
                            ' is transferred order
                            drow.Item("TransferOrder") = GetOrdDat(strRecLine, 85, 6) ' 6 pos, 000000085
                            drow.Item("Cashier") = ""
                            drow.Item("Folio10") = GetOrdDat(strRecLine, 95, 4) ' 4 pos, 000000095
                        Else
                            drow.Item("TransferOrder") = ""
                            drow.Item("Cashier") = GetOrdDat(strRecLine, 85, 4) ' 4 pos, 000000085
                            drow.Item("Folio10") = ConvertirBase40aBase10(GetOrdDat(strRecLine, 95, 4)) ' 4 pos, 000000095
                        End If

                        drow.Item("ModifiedTrans") = GetOrdDat(strRecLine, 100, 3) ' 3 pos, 000000100
                        drow.Item("CurrentTrans") = GetOrdDat(strRecLine, 103, 3) ' 3 pos, 000000103
                        drow.Item("AddedTrans") = GetOrdDat(strRecLine, 106, 3) ' 3 pos, 000000106
                        drow.Item("DiscountCode") = GetOrdDat(strRecLine, 109, 1) ' 1 pos, 000000109
                        drow.Item("DayPartCode") = GetOrdDat(strRecLine, 110, 1) ' 1 pos, 000000110
                        drow.Item("Location") = GetOrdDat(strRecLine, 111, 1) ' 1 pos, 000000111
                        drow.Item("1stTransPointer") = GetOrdDat(strRecLine, 112, 5) ' 5 pos, 000000112

                        drow.Item("LastTransPointer") = GetOrdDat(strRecLine, 117, 5) ' 5 pos, 000000117

                        drow.Item("TimeTender") = GetOrdDat(strRecLine, 123, 4) ' 4 pos, 000000123


                        ' St stays "1" only when Tendered is "1" and at least one of the two
                        ' transaction pointers is not five spaces. For example, Tendered "1" with
                        ' both pointers blank gives "0".
                        drow.Item("St") = "1"
                        If GetOrdDat(strRecLine, 40, 1) <> "1" Then drow.Item("St") = "0"

                        If drow.Item("1stTransPointer").ToString = "     " And drow.Item("LastTransPointer").ToString = "     " Then
                            drow.Item("St") = "0"
                        End If
                        ' set pointer 
                        drow.Item("Pointer") = GetOrdDat(strRecLine, 16, 1) & GetOrdDat(strRecLine, 1, 4)

                        ' The Pointer set just above is character 16 followed by characters 1-4.
                        ' This is the same key that CheckOrderPointersLines checks and that Fix97
                        ' matches against LastTransPointer.
                        dtOrderRecs.Rows.Add(drow)


                        ' Only the first header seen for a PrimaryServer code adds an employee
                        ' row. A later header with the same code but a different name or class
                        ' adds nothing.
                        If lstOrdEmp.Contains(CStr(drow.Item("PrimaryServer"))) = False Then
                            lstOrdEmp.Add(CStr(drow.Item("PrimaryServer")))
                            ' EmpToDtOrderEmp shows its own message on failure and does not raise.
                            ' The code is already in lstOrdEmp, so loading continues without that
                            ' employee row and the code is not retried.
                            EmpToDtOrderEmp(drow.Item("PrimaryServer"), drow.Item("ServerName"), drow.Item("ServerClass"))
                        End If

                    ElseIf GetOrdDat(strRecLine, 9, 1) = "1" Then ' Transactions

                        ' create new record
                        Dim drow As DataRow = dtOrderTransactions.NewRow

                        ' Transaction lines share the header's pointer, time, date, terminal and
                        ' order positions, but read item data from character 27 on.
                        drow.Item("RecPointer") = GetOrdDat(strRecLine, 1, 4) ' 4 pos, 000000001
                        drow.Item("Time") = GetOrdDat(strRecLine, 5, 4) ' 4 pos, 000000005
                        drow.Item("Date") = GetOrdDat(strRecLine, 10, 6) ' 6 pos, 000000010
                        ' TimeM is characters 5-8 followed by characters 14-15, the last two
                        ' characters of the six-character Date. DateM is the Date's first four
                        ' characters.
                        drow.Item("TimeM") = GetOrdDat(strRecLine, 5, 4) & GetOrdDat(strRecLine, 14, 2) ' 6 pos, 000000005
                        drow.Item("DateM") = GetOrdDat(strRecLine, 10, 4) ' 4 pos, 000000010
                        drow.Item("RecPointerExt") = GetOrdDat(strRecLine, 16, 1) ' 1 pos, 000000016
                        drow.Item("Terminal") = GetOrdDat(strRecLine, 17, 2) ' 2 pos, 000000017
                        drow.Item("Order") = GetOrdDat(strRecLine, 21, 6) ' 6 pos, 000000021
                        drow.Item("Check") = GetOrdDat(strRecLine, 27, 1) ' 1 pos, 000000027
                        ' The one-digit quantity at character 29 becomes 0 when it is not a digit.
                        ' tmpDecQty keeps it as the fallback for the wider quantity field read
                        ' below.
                        Dim Tmpint As Integer
                        Integer.TryParse(GetOrdDat(strRecLine, 29, 1), Tmpint)
                        drow.Item("Quantity") = Tmpint  ' 1 pos, 000000029
                        Dim tmpDecQty As Decimal = Tmpint
                        drow.Item("Void") = GetOrdDat(strRecLine, 30, 1) ' 1 pos, 000000030
                        drow.Item("PLU") = GetOrdDat(strRecLine, 31, 5) ' 5 pos, 000000031
                        drow.Item("DiscCode") = GetOrdDat(strRecLine, 36, 1) ' 1 pos, 000000036
                        drow.Item("ItemDesc") = GetOrdDat(strRecLine, 37, 8) ' 8 pos, 000000037
                        drow.Item("Open") = GetOrdDat(strRecLine, 45, 1) ' 1 pos, 000000045
                        drow.Item("ModDesc") = GetOrdDat(strRecLine, 46, 24) ' 24 pos, 000000046
                        ' in upc record
                        If GetOrdDat(strRecLine, 80, 1) = "G" Or GetOrdDat(strRecLine, 80, 1) = "R" Then
                            ' upc rec
                            drow.Item("UPC") = GetOrdDat(strRecLine, 49, 12)
                            ' For tender codes "G" and "R", characters 49-60 and 37-48 are read as
                            ' UPC and its description, overlapping ItemDesc and ModDesc. For other
                            ' codes both columns stay empty (DBNull).
                            drow.Item("UPCDesc") = GetOrdDat(strRecLine, 37, 12)
                        End If

                        ' Tip is set only for PLUs starting with "9": the 8-character field at
                        ' 62-69 when character 67 is ".", for example "   15.50" gives 15.50,
                        ' otherwise 0. Other PLUs leave Tip empty.
                        If drow.Item("PLU").ToString.StartsWith("9") Then
                            If drow.Item("Void").ToString = "V" Or drow.Item("Void").ToString = " " Then
                                If GetOrdDat(strRecLine, 67, 1) = "." Then
                                    ' read tip as positive regardless of what item says
                                    Decimal.TryParse(GetOrdDat(strRecLine, 62, 8), decTmp)
                                    drow.Item("Tip") = decTmp ' 8 pos, 000000062 
                                Else
                                    drow.Item("Tip") = 0
                                End If
                            Else
                                drow.Item("Tip") = 0
                            End If
                        End If

                        ' A "." at character 66 marks a decimal quantity in characters 61-68, so "
                        ' 1.25" gives 1.25. A field that reads 0 falls back to the one-digit
                        ' quantity.
                        If GetOrdDat(strRecLine, 66, 1) = "." Then
                            ' quantity v
                            Decimal.TryParse(GetOrdDat(strRecLine, 61, 8), decTmp)
                            If decTmp = 0 Then
                                drow.Item("Quantity") = tmpDecQty
                            Else
                                drow.Item("Quantity") = decTmp ' 8 pos, 000000061
                            End If
                        End If
                        drow.Item("ScaledItem") = GetOrdDat(strRecLine, 69, 1) ' 1 pos, 000000069
                        Decimal.TryParse(GetOrdDat(strRecLine, 70, 8), decTmp)
                        ' The amount field is characters 70-77. decTmp keeps this value for the
                        ' sign check that follows.
                        drow.Item("Amount") = decTmp ' 8 pos, 000000070

                        ' With mBolCantNeg set, a negative amount makes a positive quantity
                        ' negative. For example, Amount -5.00 with Quantity 2 stores -2, while
                        ' Quantity -2 or 0 is left as it is.
                        If decTmp < 0 Then
                            If mBolCantNeg = True Then
                                If drow.Item("Quantity") > 0 Then
                                    drow.Item("Quantity") = drow.Item("Quantity") * -1
                                End If
                            End If

                        End If

                        drow.Item("TaxCode") = GetOrdDat(strRecLine, 78, 1) ' 1 pos, 000000078
                        drow.Item("DisplayStatus") = GetOrdDat(strRecLine, 79, 1) ' 1 pos, 000000079
                        drow.Item("TenderCode") = GetOrdDat(strRecLine, 80, 1) ' 1 pos, 000000080
                        drow.Item("ArchivalIndicator") = GetOrdDat(strRecLine, 81, 1) ' 1 pos, 000000081 
                        drow.Item("ModifiedIndicator") = GetOrdDat(strRecLine, 82, 1) ' 1 pos, 000000082
                        Decimal.TryParse(GetOrdDat(strRecLine, 83, 8), decTmp)
                        drow.Item("AmountUndiscounted") = decTmp ' 8 pos, 000000083 
                        drow.Item("PrimaryServer") = GetOrdDat(strRecLine, 91, 4) ' 4 pos, 000000091
                        drow.Item("CurrentServer") = GetOrdDat(strRecLine, 95, 4) ' 4 pos, 000000095
                        drow.Item("DeptCode") = GetOrdDat(strRecLine, 99, 4) ' 4 pos, 000000099
                        ' TransferAccount (characters 103-108) is read only when character 122,
                        ' also stored as NewDay, is "A". Otherwise the column stays empty.
                        If GetOrdDat(strRecLine, 122, 1) = "A" Then
                            drow.Item("TransferAccount") = GetOrdDat(strRecLine, 103, 6)  ' 6 pos, 000000103 
                        End If

                        ' TypeVoid, character 108, is read only for voided lines. It is the last
                        ' character of the TransferAccount field.
                        If GetOrdDat(strRecLine, 30, 1) = "V" Then
                            drow.Item("TypeVoid") = GetOrdDat(strRecLine, 108, 1) ' 1 pos, 000000108
                        End If

                        drow.Item("DiscCodeinProc") = GetOrdDat(strRecLine, 109, 1) ' 1 pos, 000000109
                        drow.Item("DayPartCode") = GetOrdDat(strRecLine, 110, 1) ' 1 pos, 000000110
                        drow.Item("Location") = GetOrdDat(strRecLine, 111, 1) ' 1 pos, 000000111
                        drow.Item("1stTransPointer") = GetOrdDat(strRecLine, 112, 5) ' 5 pos, 000000112
                        drow.Item("LastTransPointer") = GetOrdDat(strRecLine, 117, 5) ' 5 pos, 000000117
                        drow.Item("NewDay") = GetOrdDat(strRecLine, 122, 1) ' 1 pos, 000000122
                        drow.Item("VoidSvr") = GetOrdDat(strRecLine, 123, 4) ' 4 pos, 000000123

                        ' St starts at "1", and each of the following three checks can set it to
                        ' "0".
                        drow.Item("St") = "1"

                        If drow.Item("PLU") = "88702" Or _
                            drow.Item("PLU") = "8897" Or drow.Item("PLU") = "8898" Or _
                            drow.Item("PLU") = "88992" Then
                            drow("St") = "0"
                        End If
                        If drow.Item("ItemDesc").ToString.StartsWith("Memo") Or _
                            drow.Item("Open") = "p" Or drow.Item("TenderCode") = "?" Or _
                            drow.Item("NewDay") = "f" Or drow.Item("TenderCode") = "a" Then
                            drow("St") = "0"
                        End If
                        ' A zero-amount line coded "m" in TenderCode or Open gets St "0" unless
                        ' character 68 is "_". For example, Amount 0 with TenderCode "m" and "_"
                        ' at 68 keeps St "1".
                        If drow.Item("Amount") = 0 AndAlso _
                            (drow.Item("TenderCode") = "m" Or drow.Item("Open") = "m") AndAlso _
                            Not GetOrdDat(strRecLine, 68, 1) = "_" Then
                            drow("St") = "0"
                        End If

                        ' set pointer 
                        drow.Item("Pointer") = GetOrdDat(strRecLine, 16, 1) & GetOrdDat(strRecLine, 1, 4)
                        ' The row is added before the PLU catalog and void copy steps, so a
                        ' failure in those steps, caught below, still leaves this transaction in
                        ' the table.
                        dtOrderTransactions.Rows.Add(drow)

                        ' The first line seen for a PLU fixes its catalog row, using that line's
                        ' descriptions, amount and tax code. The amount is passed as text and
                        ' converted back to Decimal by PlutoDtOrderPlus. If that row fails, the
                        ' PLU is already listed and is not retried.
                        If lstOrdPlus.Contains(CStr(drow.Item("PLU"))) = False Then
                            lstOrdPlus.Add(CStr(drow.Item("PLU")))
                            PlutoDtOrderPlus(CStr(drow.Item("PLU")), CStr(drow.Item("ItemDesc")), _
                                          CStr(drow.Item("ModDesc")), CStr(drow.Item("Amount")), _
                                          CStr(drow.Item("TaxCode")))
                        End If

                        ' A voided line also gets its own row in dtOrderVoids, so each void
                        ' appears both there and in dtOrderTransactions. drow is reused for the
                        ' new row. The fields are parsed again from the same line with the same
                        ' rules.
                        If GetOrdDat(strRecLine, 30, 1) = "V" Then
                            ' create new record

                            drow = dtOrderVoids.NewRow

                            drow.Item("RecPointer") = GetOrdDat(strRecLine, 1, 4) ' 4 pos, 000000001
                            drow.Item("Time") = GetOrdDat(strRecLine, 5, 4) ' 4 pos, 000000005
                            drow.Item("Date") = GetOrdDat(strRecLine, 10, 6) ' 6 pos, 000000010
                            drow.Item("TimeM") = GetOrdDat(strRecLine, 5, 4) & GetOrdDat(strRecLine, 14, 2) ' 6 pos, 000000005
                            drow.Item("DateM") = GetOrdDat(strRecLine, 10, 4) ' 4 pos, 000000010
                            drow.Item("RecPointerExt") = GetOrdDat(strRecLine, 16, 1) ' 1 pos, 000000016
                            drow.Item("Terminal") = GetOrdDat(strRecLine, 17, 2) ' 2 pos, 000000017
                            drow.Item("Order") = GetOrdDat(strRecLine, 21, 6) ' 6 pos, 000000021
                            drow.Item("Check") = GetOrdDat(strRecLine, 27, 1) ' 1 pos, 000000027
                            Integer.TryParse(GetOrdDat(strRecLine, 29, 1), Tmpint)
                            drow.Item("Quantity") = Tmpint  ' 1 pos, 000000029
                            ' The fallback quantity is taken again from this line before the
                            ' decimal quantity check below.
                            tmpDecQty = Tmpint
                            drow.Item("Void") = GetOrdDat(strRecLine, 30, 1) ' 1 pos, 000000030
                            drow.Item("PLU") = GetOrdDat(strRecLine, 31, 5) ' 5 pos, 000000031
                            drow.Item("DiscCode") = GetOrdDat(strRecLine, 36, 1) ' 1 pos, 000000036
                            drow.Item("ItemDesc") = GetOrdDat(strRecLine, 37, 8) ' 8 pos, 000000037
                            drow.Item("Open") = GetOrdDat(strRecLine, 45, 1) ' 1 pos, 000000045
                            drow.Item("ModDesc") = GetOrdDat(strRecLine, 46, 24) ' 24 pos, 000000046
                            ' in upc record
                            If GetOrdDat(strRecLine, 80, 1) = "G" Or GetOrdDat(strRecLine, 80, 1) = "R" Then
                                ' upc rec
                                drow.Item("UPC") = GetOrdDat(strRecLine, 49, 12)
                                drow.Item("UPCDesc") = GetOrdDat(strRecLine, 37, 12)
                            End If

                            If drow.Item("PLU").ToString.StartsWith("9") Then
                                ' Inside this branch Void is always "V", so only the "." at
                                ' character 67 decides between the tip value and 0.
                                If drow.Item("Void").ToString = "V" Or drow.Item("Void").ToString = " " Then
                                    If GetOrdDat(strRecLine, 67, 1) = "." Then
                                        ' read tip as positive regardless of what item says
                                        Decimal.TryParse(GetOrdDat(strRecLine, 62, 8), decTmp)
                                        drow.Item("Tip") = decTmp ' 8 pos, 000000062 
                                    Else
                                        drow.Item("Tip") = 0
                                    End If
                                End If
                            End If

                            If GetOrdDat(strRecLine, 66, 1) = "." Then
                                ' quantity v
                                Decimal.TryParse(GetOrdDat(strRecLine, 61, 8), decTmp)
                                If decTmp = 0 Then
                                    drow.Item("Quantity") = tmpDecQty
                                Else
                                    drow.Item("Quantity") = decTmp ' 8 pos, 000000061
                                End If
                            End If
                            drow.Item("ScaledItem") = GetOrdDat(strRecLine, 69, 1) ' 1 pos, 000000069
                            Decimal.TryParse(GetOrdDat(strRecLine, 70, 8), decTmp)
                            drow.Item("Amount") = decTmp ' 8 pos, 000000070

                            If decTmp < 0 Then
                                If mBolCantNeg = True Then
                                    If drow.Item("Quantity") > 0 Then
                                        drow.Item("Quantity") = drow.Item("Quantity") * -1
                                    End If
                                End If

                            End If

                            drow.Item("TaxCode") = GetOrdDat(strRecLine, 78, 1) ' 1 pos, 000000078
                            drow.Item("DisplayStatus") = GetOrdDat(strRecLine, 79, 1) ' 1 pos, 000000079
                            drow.Item("TenderCode") = GetOrdDat(strRecLine, 80, 1) ' 1 pos, 000000080
                            drow.Item("ArchivalIndicator") = GetOrdDat(strRecLine, 81, 1) ' 1 pos, 000000081 
                            drow.Item("ModifiedIndicator") = GetOrdDat(strRecLine, 82, 1) ' 1 pos, 000000082
                            Decimal.TryParse(GetOrdDat(strRecLine, 83, 8), decTmp)
                            drow.Item("AmountUndiscounted") = decTmp ' 8 pos, 000000083 
                            drow.Item("PrimaryServer") = GetOrdDat(strRecLine, 91, 4) ' 4 pos, 000000091
                            drow.Item("CurrentServer") = GetOrdDat(strRecLine, 95, 4) ' 4 pos, 000000095
                            drow.Item("DeptCode") = GetOrdDat(strRecLine, 99, 4) ' 4 pos, 000000099
                            If GetOrdDat(strRecLine, 122, 1) = "A" Then
                                drow.Item("TransferAccount") = GetOrdDat(strRecLine, 103, 6)  ' 6 pos, 000000103 
                            End If
                            ' Character 30 is already "V" in this branch, so TypeVoid is always
                            ' read for void rows.
                            If GetOrdDat(strRecLine, 30, 1) = "V" Then
                                drow.Item("TypeVoid") = GetOrdDat(strRecLine, 108, 1) ' 1 pos, 000000108
                            End If


                            drow.Item("DiscCodeinProc") = GetOrdDat(strRecLine, 109, 1) ' 1 pos, 000000109
                            drow.Item("DayPartCode") = GetOrdDat(strRecLine, 110, 1) ' 1 pos, 000000110
                            drow.Item("Location") = GetOrdDat(strRecLine, 111, 1) ' 1 pos, 000000111
                            drow.Item("1stTransPointer") = GetOrdDat(strRecLine, 112, 5) ' 5 pos, 000000112
                            drow.Item("LastTransPointer") = GetOrdDat(strRecLine, 117, 5) ' 5 pos, 000000117
                            drow.Item("NewDay") = GetOrdDat(strRecLine, 122, 1) ' 1 pos, 000000122
                            drow.Item("VoidSvr") = GetOrdDat(strRecLine, 123, 4) ' 4 pos, 000000123
                            drow.Item("St") = "1"

                            If drow.Item("PLU") = "88702" Or _
                                drow.Item("PLU") = "8897" Or drow.Item("PLU") = "8898" Or _
                                drow.Item("PLU") = "88992" Then
                                drow("St") = "0"
                            End If
                            If drow.Item("ItemDesc").ToString.StartsWith("Memo") Or _
                                drow.Item("Open") = "p" Or drow.Item("TenderCode") = "?" Or _
                                drow.Item("NewDay") = "f" Or drow.Item("TenderCode") = "a" Then
                                drow("St") = "0"
                            End If
                            If drow.Item("Amount") = 0 AndAlso _
                                (drow.Item("TenderCode") = "m" Or drow.Item("Open") = "m") AndAlso _
                                Not GetOrdDat(strRecLine, 68, 1) = "_" Then
                                drow("St") = "0"
                            End If
                            ' set pointer 
                            drow.Item("Pointer") = GetOrdDat(strRecLine, 16, 1) & GetOrdDat(strRecLine, 1, 4)

                            ' The void row carries the same Pointer as its transaction row, so the
                            ' two can be matched by that key.
                            dtOrderVoids.Rows.Add(drow)

                        End If

                    ElseIf GetOrdDat(strRecLine, 9, 1) = "2" Then


                    ElseIf GetOrdDat(strRecLine, 9, 1) = "3" Then

                    End If

                Catch ex As Exception

                    ' The failing line's text is logged and the loop moves on to the next record.
                    ' A row added before the failure, such as the transaction row ahead of its
                    ' void copy, remains in its table.
                    SaveErrLog(ex.Message, strRecLine)

                End Try
            Next

            ' Set after the loop, so it is True even when every record failed and was logged.
            bolTmp = True


        Catch ex As Exception
            ' Reached when the tables cannot be prepared or the queue cannot be walked, for
            ' example a listOrderQ of Nothing. Tables already rebuilt stay in place.
            bolTmp = False
        End Try

        Return bolTmp

    End Function
End Module
