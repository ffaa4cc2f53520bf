' Drives an ESC/POS receipt printer over a serial port, a parallel port or a TCP connection, and
' formats and prints a bill from the in-memory order tables. LeeSettingsPrn loads the connection
' from the first line of strNQuePrnFile into the mPrn* variables. DefinePuerto turns those into
' one of three mode flags, PreparePort opens the chosen port, every command helper passes its text
' through SendToPrinter, and Closeport ends the session. Serial and parallel output is written as
' it is produced. LAN output is only appended to strLanData and goes out in one connection when
' Closeport runs. ImprimeNota runs that whole sequence for one account, and SendLogo downloads a
' logo file, tracked by bolLogo.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports System.IO
Imports System.IO.Ports
Imports System.Math
Imports System.Net.Sockets
Imports Microsoft.Win32.SafeHandles
Module VarsSendToPrinter
    '     ------------ Impresora de tickets -----------------------------
    Public mTipo, mPuerto, mBauds As String
    Public mIpAddr, mLogoFile As String
    ''' <summary>
    ''' After DefinePuerto matches a port kind, exactly one of these is True, and it selects where
    ''' PreparePort, SendToPrinter and Closeport do their work; if no kind matches, they keep
    ''' whatever the previous call left.
    ''' </summary>
    Dim bolSerial, bolParallel, bolNet As Boolean
    Dim port As String
    Dim bauds As Integer
    Dim TCPIPPort As Integer
    Dim TCPIPAddr As String
    ''' <summary>
    ''' Shared scratch buffer: every command helper overwrites it before sending, so a caller that
    ''' builds text in it must pass it on before calling another helper.
    ''' </summary>
    Dim strText As String
    ''' <summary>
    ''' Serial read and write timeout in milliseconds; CommPortSetup raises both to 20000 while a
    ''' logo is being sent.
    ''' </summary>
    Dim timeOut As Integer = 2000 '2 seconds

    ''' <summary>
    ''' A single SerialPort instance serves every serial session; CommPortSetup reconfigures it
    ''' before each Open.
    ''' </summary>
    Dim mySerialPort As SerialPort = New SerialPort()
    Dim myParallelPort As StreamWriter
    Dim fh As IntPtr
    ''' <summary>
    ''' Parallel-port handle; LPTPortSetup replaces it with a handle from CreateFile each time the
    ''' port is opened, and Closeport and SendLogo close it.
    ''' </summary>
    Dim sfh As SafeFileHandle = New SafeFileHandle(fh, True)
    Dim FS As FileStream
    ''' <summary>
    ''' Set True by any failed open, write or close; only a successful PreparePort sets it back to
    ''' False.
    ''' </summary>
    Dim bolerror As Boolean
    Dim bolLanError As Boolean = False
    ''' <summary>
    ''' LAN output accumulates here instead of going out per call; DefinePuerto clears it and
    ''' Closeport sends it as one block.
    ''' </summary>
    Dim strLanData As String
    ''' <summary>
    ''' True while SendLogo runs, so that CommPortSetup applies the longer timeouts for the logo
    ''' transfer.
    ''' </summary>
    Dim bolSendLogo As Boolean = False
    ''' <summary>
    ''' Becomes True after a logo file was sent without an exception; ImprimeNota downloads the logo
    ''' only while it is False.
    ''' </summary>
    Dim bolLogo As Boolean = False

    ''' <summary>
    ''' ESC and GS are the prefix bytes of the ESC/POS commands built below.
    ''' </summary>
    ReadOnly ESC As String = Chr(27)
    ReadOnly h1D As String = Chr(29)
    '#################################################################################################

    '#################################################################################################
    Public Sub LeeSettingsPrn()
        ' Only the first line of strNQuePrnFile is read, and its prefix picks the layout. For
        ' example, "COM2,9600,8,N,1" gives port COM2, baud 9600, data 8, parity N and stop 1.
        ' "LAN,address,port" sets mPrnPort to LAN plus the address and TCP port. Any line starting
        ' with LPT is kept whole as the port.
        Dim strTemp() As String
        ' All fields are cleared first, so a missing file, an empty file or an unknown prefix
        ' leaves them empty.
        mPrnPort = String.Empty
        mPrnTCPIP = String.Empty
        mPrnTCPPort = String.Empty
        mPrnBaud = String.Empty
        mPrnPari = String.Empty
        mPrnStop = String.Empty
        mPrnData = String.Empty

        If File.Exists(strNQuePrnFile) Then
            Try
                strTemp = Nothing
                strTemp = File.ReadAllLines(strNQuePrnFile)

                ' strPrnCfg and mPrnConnStr keep the raw line even when its prefix matches none of
                ' the cases.
                strPrnCfg = strTemp(0)
                mPrnConnStr = strTemp(0)

                Select Case True
                    Case strPrnCfg.StartsWith("COM")
                        ' Errors are swallowed: with too few comma fields the Split index throws
                        ' after the earlier fields are set, so "COM1,9600" keeps port and baud and
                        ' leaves data, parity and stop empty.
                        mPrnPort = strPrnCfg.Split(",")(0)
                        mPrnBaud = strPrnCfg.Split(",")(1)
                        mPrnData = strPrnCfg.Split(",")(2)
                        mPrnPari = strPrnCfg.Split(",")(3)
                        mPrnStop = strPrnCfg.Split(",")(4)
                    Case strPrnCfg.StartsWith("LPT")
                        mPrnPort = strPrnCfg
                    Case strPrnCfg.StartsWith("LAN")
                        mPrnPort = "LAN"
                        mPrnTCPIP = strPrnCfg.Split(",")(1)
                        mPrnTCPPort = strPrnCfg.Split(",")(2)
                End Select
            Catch ex As Exception

            End Try
        End If
    End Sub
    '#################################################################################################

    '#################################################################################################
    Public Sub GuardaSettingsPrn()
        Try
            ' Writes the mPrn* fields back in the same comma order that LeeSettingsPrn parses, so
            ' a COM line round-trips. Every LPT port is saved as LPT1, and an unmatched mPrnPort
            ' saves an empty line.
            Dim nuevaCfg As String = String.Empty
            Select Case True
                Case mPrnPort.StartsWith("COM")
                    nuevaCfg = mPrnPort & "," & mPrnBaud & "," & mPrnData & "," & mPrnPari & "," & mPrnStop
                Case mPrnPort.StartsWith("LPT")
                    nuevaCfg = "LPT1"
                Case mPrnPort.StartsWith("LAN")
                    nuevaCfg = "LAN" & "," & mPrnTCPIP & "," & mPrnTCPPort
            End Select

            ' The StreamWriter overwrites the file; any error, including a Nothing mPrnPort, is
            ' shown in a message box.
            Using sw As New StreamWriter(strNQuePrnFile)
                sw.WriteLine(nuevaCfg)
                sw.Flush()
                sw.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '#################################################################################################

    '#################################################################################################
    Public Sub ImprimeNota(ByVal strRegCta As String)
        ' Prints the bill for the account whose pointer is strRegCta. It splits that account's
        ' transactions into product rows and rows whose PLU starts with 9, and reads the header
        ' fields from its order record. It then sends the whole layout through the port helpers
        ' between PreparePort and Closeport.
        Dim strQuery As String = String.Empty
        ' Clones carry the schema but no rows, so when a filter finds nothing the later Sum
        ' returns DBNull and the loops print no lines.
        Dim dtTransProd As DataTable = dtOrderTransactions.Clone()
        Dim dtTransProp As DataTable = dtOrderTransactions.Clone()
        Dim dtTicket As New DataTable
        Dim dr As DataRow = Nothing
        Dim objSuma As Object
        Dim decTotalProds As Decimal
        Dim decTotalProps As Decimal
        Dim strServerName As String = String.Empty
        Dim strCajeroName As String = String.Empty
        Dim strGuests As String = String.Empty
        Dim strChecks As String = String.Empty
        Dim strDia As String = String.Empty
        Dim strHora As String = String.Empty
        Dim strOrden As String = String.Empty
        Dim strFolio10 As String = String.Empty
        Dim strTotal As String = String.Empty
        Dim strRTax As String = String.Empty
        Dim strTips1 As String = String.Empty
        Dim strRTé As String = String.Empty
        Dim strTranAction As String = String.Empty
        Dim strProds1 As String = String.Empty
        Dim strFirstPlu As String = String.Empty
        Dim strTipo As String = String.Empty
        Dim rows() As DataRow
        Dim decQty As Decimal
        Dim strQty1, strDesc1, strAmt1 As String
        Dim strItem, strTip, strAmount, strLinea As String

        Try
            ' Column 6 of the terminal row decides whether product lines must also have St = '1'.
            If idxTerm.TryGetValue(mPrnTerminal, dr) Then
                strTipo = dr.Item(6)
            Else
                strTipo = String.Empty
            End If

            Select Case strTipo
                Case Is <> "3"
                    ' PLUs starting with 9 are read separately below as deduction and tip lines;
                    ' everything else is a product line. Single quotes are doubled so strRegCta
                    ' cannot break the DataTable filter expression. Every type but 3, or a
                    ' terminal not found, takes this filter.
                    strQuery = "LastTransPointer = '" & Replace(strRegCta, "'", "''") & "' AND Plu NOT like '9%' AND St = '1' AND Void not like 'V' "
                ' Type 3 drops the St = '1' condition, so product rows of any St value are
                ' printed.
                Case "3"
                    strQuery = "LastTransPointer = '" & Replace(strRegCta, "'", "''") & "' AND Plu NOT like '9%' AND Void not like 'V' "
            End Select
            rows = dtOrderTransactions.Select(strQuery, "Pointer ASC")
            If rows.Length > 0 Then
                dtTransProd = rows.CopyToDataTable()
            End If

            '##################### Checa si hubo productos ########################################
            objSuma = dtTransProd.Compute("Sum(Amount)", String.Empty)
            ' A Sum over an empty table is DBNull, which becomes 0.
            If IsDBNull(objSuma) Then
                strProds1 = 0
            Else
                strProds1 = objSuma
            End If
            '######################################################################################

            strQuery = "LastTransPointer = '" & Replace(strRegCta, "'", "''") & "' AND Plu like '9%' AND St = '1' AND Void not like 'V' "
            rows = dtOrderTransactions.Select(strQuery, "Pointer ASC")
            If rows.Length > 0 Then
                dtTransProp = rows.CopyToDataTable()
            End If

            '##################### Checa si hubo propinas #########################################
            objSuma = dtTransProp.Compute("Sum(Tip)", String.Empty)
            ' strTips1 sums the Tip column of the same 9-PLU rows; it is added to the total and
            ' printed as Otros.
            If IsDBNull(objSuma) Then
                strTips1 = 0
            Else
                strTips1 = objSuma
            End If
            '######################################################################################

            strQuery = "Pointer = '" & Replace(strRegCta, "'", "''") & "' AND St = '1' "
            ' The order record itself is matched on its own Pointer and St = '1'.
            rows = dtOrderRecs.Select(strQuery, "Pointer ASC")
            If rows.Length > 0 Then
                dtTicket = rows.CopyToDataTable()
            End If

            BuildIndex(dtTransProd, dtOrderRecs.Columns("Pointer").Ordinal)
            BuildIndex(dtTransProp, dtOrderRecs.Columns("Pointer").Ordinal)
            ' Each header field is looked up by strRegCta in this index. When no record is found
            ' every field stays empty, and the date formatting below then throws, so the Catch
            ' ends the print.
            Dim idxByPointer As Dictionary(Of String, DataRow) = BuildIndex(dtTicket, dtOrderRecs.Columns("Pointer").Ordinal)

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strServerName = dr.Item(dtTicket.Columns("ServerName").Ordinal)
            Else
                strServerName = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strCajeroName = dr.Item(dtTicket.Columns("Cashier").Ordinal)
            Else
                strCajeroName = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strGuests = dr.Item(dtTicket.Columns("Guests").Ordinal)
            Else
                strGuests = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strChecks = dr.Item(dtTicket.Columns("Checks").Ordinal)
            Else
                strChecks = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strDia = dr.Item(dtTicket.Columns("Date").Ordinal)
            Else
                strDia = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strHora = dr.Item(dtTicket.Columns("TimeTender").Ordinal)
            Else
                strHora = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strOrden = dr.Item(dtTicket.Columns("Order").Ordinal)
            Else
                strOrden = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strFolio10 = dr.Item(dtTicket.Columns("Folio10").Ordinal)
            Else
                strFolio10 = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strRTax = dr.Item(dtTicket.Columns("Tax").Ordinal)
            Else
                strRTax = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strRTé = dr.Item(dtTicket.Columns("Charges").Ordinal)
            Else
                strRTé = String.Empty
            End If

            If idxByPointer.TryGetValue(strRegCta, dr) Then
                strTranAction = dr.Item(dtTicket.Columns("Change").Ordinal)
            Else
                strTranAction = String.Empty
            End If

            ' Column 7 of the terminal row is printed as a large title when the terminal has no
            ' logo.
            If idxTerm.TryGetValue(mPrnTerminal, dr) Then
                strFirstPlu = dr.Item(7)
            Else
                strFirstPlu = String.Empty
            End If

            ' The logo file is downloaded only while bolLogo is False, and SendLogo sets it after
            ' a successful send. It runs before LeeSettingsPrn, on whatever mPrn* settings are
            ' already loaded.
            If idxTerm.TryGetValue(mPrnTerminal, dr) AndAlso dr.Item(dtPOSBTerminales.Columns("Logo").Ordinal) = "1" Then
                If Not bolLogo Then
                    SendLogo("C:\POS\LOGOTIPO.PRN")
                End If
            End If

            ' Reloads the saved connection so that DefinePuerto below uses the file's settings.
            LeeSettingsPrn()

            '#################################################################################################
            'Def ---------------------------- IMPRIMIR LA NOTA -----------------------------------------------
            '#################################################################################################

            DefinePuerto()
            ' If the port cannot be opened, nothing is printed and no close is attempted.
            If PreparePort() = False Then Exit Sub

            If idxTerm.TryGetValue(mPrnTerminal, dr) Then

                If dr.Item(dtPOSBTerminales.Columns("Logo").Ordinal) = "1" Then

                    ' Turns off the print mode, bold and underline, then prints the stored logo
                    ' centred between three-line feeds.
                    Tipo(0)
                    Bold(0)
                    Underline(0)
                    Lineas(3)
                    Centro()

                    Logo()

                    Lineas(3)

                Else

                    ' Without a logo: three ESC @ resets, then the column 7 text in mode 48, then
                    ' back to mode 0.
                    ResetPrinter()
                    ResetPrinter()
                    ResetPrinter()

                    SendToPrinter(vbCrLf & " ")
                    Tipo(48)

                    PrintNoEnter(strFirstPlu)
                    Tipo("0")
                    Tipo("0")
                    Tipo("0")

                    SendToPrinter(vbCrLf)

                End If

            End If

            '#################################################################################################
            '##################### IMPRIMIR LA CABECERA DE LA NOTA  ##########################################
            '#################################################################################################
            For i As Integer = 0 To 7 Step 2

                Dim strLeyenda As String
                Dim intLineas As Integer

                ' Four header legends: i = 0, 2, 4, 6 reads the text from columns 18, 20, 22, 24
                ' and the number of lines to feed before it from columns 19, 21, 23, 25.
                If idxTerm.TryGetValue(mPrnTerminal, dr) Then
                    strLeyenda = dr.Item(18 + i)
                Else
                    strLeyenda = String.Empty
                End If

                If idxTerm.TryGetValue(mPrnTerminal, dr) Then
                    intLineas = dr.Item(19 + i)
                Else
                    intLineas = 0
                End If

                If intLineas > 0 Then
                    Lineas(intLineas)
                End If
                PrintEnter("       " & strLeyenda)


            Next

            '#################################################################################################
            Izquierda()
            '#################################################################################################

            strDia = strDia.Substring(0, 2) & "/" & strDia.Substring(2, 2) & "/" & strDia.Substring(4, 2)
            ' strDia above and strHora here are reformatted from plain digits: "050324" gives
            ' "05/03/24" and "1430" gives "14:30". Shorter values throw and end the print through
            ' the Catch.
            strHora = strHora.Substring(0, 2) & ":" & strHora.Substring(2, 2)
            ' Server line: names, the check count after Nt#, guests right-aligned in two places
            ' after Ps, then date and time.
            strText = strServerName & " " & strCajeroName & "  Nt#" & strChecks & " Ps" + strGuests.PadLeft(2, " ") & "  " & strDia & "  " & strHora
            PrintEnter(strText)

            strText = "======== Cuenta "
            PrintNoEnter(strText)
            ' Mode 32 prints the order number in double width, zero-padded to six places, so 42
            ' gives 000042; mode 0 restores normal text before the folio.
            Tipo(32)

            strText = strOrden.PadLeft(6, "0")
            PrintNoEnter(strText)
            Tipo(0)
            strText = " Folio" & strFolio10.PadLeft(6, " ")
            PrintEnter(strText)

            '#################################################################################################
            '##################### IMPRIMIR LAS TRANSACCIONES DE PRODUCOTS #################################
            '#################################################################################################

            For Each Row As DataRow In dtTransProd.Rows()

                ' Quantity is truncated to a whole number. Above 99 only the second and third
                ' digits are kept, so 125 prints as 25. A quantity of 0 or 1 prints blank.
                decQty = Row("Quantity")
                strQty1 = Math.Truncate(decQty)
                If decQty > 99 Then
                    strQty1 = strQty1.Substring(1, 2)
                End If

                If strQty1 = "1" Or strQty1 = "0" Then
                    strQty1 = ""
                End If
                ' The description comes from column 2 of the PLU catalog row, falling back to the
                ' row's ModDesc when the PLU is unknown.
                If idxPlus.TryGetValue(Row("Plu"), dr) Then
                    strDesc1 = dr.Item(2)
                Else
                    strDesc1 = Row("ModDesc")
                End If
                ' Open = "m" marks a modifier line: it is indented under its item and never shows
                ' a quantity.
                If Row("Open") = "m" Then
                    ' At most the first 24 characters plus the 4-space indent fill the
                    ' 28-character description column.
                    strDesc1 = Left(strDesc1, 24)
                    strDesc1 = "    " + strDesc1
                    strQty1 = ""
                End If

                strAmt1 = Row("Amount")

                ' The amount is blanked only when it converts to the exact text "0".
                If strAmt1 = "0" Then
                    strAmt1 = ""
                End If

                ' Layout is 2 quantity + 1 space + 28 description + 8 amount = 39 columns.
                ' PadRight never truncates, so a longer non-modifier description pushes the amount
                ' to the right.
                strLinea = strQty1.PadLeft(2, " ") & " " & strDesc1.PadRight(28, " ") & strAmt1.PadLeft(8, " ")
                Izquierda()

                PrintEnter(strLinea)

                ' decTotalProds adds every printed product amount and feeds the total below.
                decTotalProds += Row("Amount")

            Next

            ' The subtotal shown is the record's Charges value, not the sum of the printed lines.
            strText = "              Subtotal         " & strRTé.PadLeft(8, " ")
            PrintEnter(strText)


            '#################################################################################################
            '##################### IMPRIMIR LAS TRANSACCIONES DE PROPINAS ###################################
            '#################################################################################################

            For Each Row As DataRow In dtTransProp.Rows()
                ' Deduction lines: a 9-PLU row is skipped when its catalog row has an empty column
                ' 8. Rows with a non-empty column 8, or whose PLU is not in the catalog, print
                ' here.
                strItem = Row("Plu")
                If idxPlus.TryGetValue(strItem, dr) Then
                    strItem = dr.Item(8)
                    If strItem = "" Then
                        Continue For
                    End If
                End If

                strItem = String.Empty
                '-----------------------------------------------
                decQty = Row("Quantity")
                strQty1 = Math.Truncate(decQty)
                If decQty > 99 Then
                    strQty1 = strQty1.Substring(1, 2)
                End If

                If strQty1 = "1" Then
                    strQty1 = ""
                End If

                ' Column 1 of the catalog row names the deduction; an unknown PLU prints without a
                ' name.
                If idxPlus.TryGetValue(Row("Plu"), dr) Then
                    strItem = dr.Item(1)
                Else
                    strItem = String.Empty
                End If

                strAmt1 = Row("Amount")

                If strAmt1 = "0" Then
                    strAmt1 = ""
                Else
                    ' Deductions are printed with a trailing minus, so 20 prints as "20-".
                    strAmt1 = strAmt1 & "-"
                End If

                strLinea = strQty1.PadLeft(2, " ") & " " & strItem.PadRight(24, " ") & strAmt1.PadLeft(12, " ")
                Izquierda()
                PrintEnter(strLinea)

                ' Only rows printed in this loop reach decTotalProps, because skipped rows leave
                ' through Continue For first.
                decTotalProps += Row("Amount")

            Next

            '#################################################################################################

            strTotal = decTotalProds - decTotalProps + CDec(strRTax) + CDec(strTips1)


            '#################################################################################################
            '##################### IMPRIMIR LAS PROPINAS ###################################################
            '#################################################################################################

            strAmount = String.Empty

            ' strTotal is products minus deductions plus tax plus Otros, for example 200 - 20 +
            ' 28.8 + 10 = 218.8. An empty tax or tip text makes CDec throw, ending the print. A
            ' zero tax prints as eight spaces, and a negative one gets an extra trailing minus.
            If strRTax > 0 Then
                strAmount = strRTax.PadLeft(8, " ")
            ElseIf strRTax < 0 Then
                strAmount = strRTax.PadLeft(8, " ") & "-"
            Else
                strAmount = strAmount.PadLeft(8, " ")
            End If

            strText = "              Iva              " & strAmount
            PrintEnter(strText)

            ' Otros appears only when the tip sum is non-zero.
            If strTips1 <> 0 Then
                strText = "              Otros            " & strTips1.PadLeft(8, " ")
                PrintEnter(strText)
            End If

            strText = "                 TOTAL         " & strTotal.PadLeft(8, " ")
            PrintEnter(strText)

            '#################################################################################################

            '***********************************************************************************************

            Dim cNumALet As Numalet
            ' The same total is turned into words by Numalet, configured with "pesos" as its
            ' decimal separator text and "00/100 M.N." as its decimal mask, then upper-cased.
            cNumALet = New Numalet()
            cNumALet.MascaraSalidaDecimal = "00/100 M.N."
            cNumALet.SeparadorDecimalSalida = "pesos"
            cNumALet.ApocoparUnoParteEntera = True

            Lineas(1)
            strText = decTotalProds - decTotalProps + CDec(strRTax) + CDec(strTips1)
            strText = cNumALet.ToCustomCardinal(strText).ToUpper()
            PrintEnter(" " & strText)

            ' One extra line feed follows only when the words are under 44 characters.
            If strText.Length < 44 Then
                Lineas(1)
            End If

            ' Tip lines use the opposite test from the deduction loop: rows whose catalog column 8
            ' is non-empty are skipped, so a PLU missing from the catalog prints in both loops.
            For Each Row As DataRow In dtTransProp.Rows()
                strItem = Row("Plu")
                If idxPlus.TryGetValue(strItem, dr) Then
                    strItem = dr.Item(8)
                    If strItem <> "" Then
                        Continue For
                    End If
                End If

                strItem = String.Empty
                '-----------------------------------------------
                decQty = Row("Quantity")
                strQty1 = Truncate(decQty)

                If decQty > 99 Then
                    strQty1 = strQty1.Substring(1, 2)
                End If

                If strQty1 = "1" Then
                    strQty1 = ""
                End If

                If idxPlus.TryGetValue(Row("Plu"), dr) Then
                    strItem = dr.Item(1)
                Else
                    strItem = String.Empty
                End If

                ' Each tip line has a 20-column name, the Tip column in 8 places (blank when
                ' zero), the Amount in 8 more, then a minus.
                strAmount = Row("Amount")
                strTip = Row("Tip")
                If strTip = 0 Then
                    strTip = String.Empty
                End If

                strLinea = strQty1.PadLeft(2, " ") & " " & strItem.PadRight(20, " ") & strTip.PadLeft(8, " ") & strAmount.PadLeft(8, " ") & "-"
                Izquierda()
                PrintEnter(strLinea)

            Next


            '***********************************************************************************************
            Lineas(1)
            strText = "                                 ------"
            PrintEnter(strText)

            '#################################################################################################

            Tipo(48)

            ' Change is printed in mode 48 as an absolute value.
            strTranAction = Math.Abs(CDec(strTranAction))
            Dim decDLarCambio As Decimal

            ' With no change, more than one 9-PLU row prints CAMBIO -0-; otherwise it prints
            ' Pagado -0-.
            If strTranAction = 0 Then
                If dtTransProp.Rows.Count() > 1 Then
                    strText = "         CAMBIO  -0-"
                Else
                    strText = "Pagado           -0-"
                End If
                PrintEnter(strText)
            Else
                ' Non-zero change is also shown divided by mTipoCambio, so 100 at a rate of 20
                ' prints DLLS USA 5.00.
                decDLarCambio = strTranAction / mTipoCambio
                strText = "     CAMBIO " & strTranAction.PadLeft(8, " ")
                PrintEnter(strText)
                strText = "   DLLS USA " & decDLarCambio.ToString("#0.00").PadLeft(8, " ")
                PrintEnter(strText)
            End If

            Lineas(1)

            If idxTerm.TryGetValue(mPrnTerminal, dr) Then
                ' Column 9 equal to "2" prints a barcode of the folio zero-padded to six places
                ' plus the date digits: folio 1234 on 05/03/24 gives 001234050324.
                If dr.Item(9) = "2" Then
                    strText = strFolio10.PadLeft(6, "0") & strDia.Replace("/", "")
                    CodigoBarras(strText)
                End If
            End If

            Tipo(0)

            For i As Integer = 0 To 7 Step 2

                Dim strLeyenda As String
                Dim intLineas As Integer

                ' Four footer legends come from column pairs 10/11, 12/13, 14/15 and 16/17, text
                ' first, then the lines to feed before it.
                If idxTerm.TryGetValue(mPrnTerminal, dr) Then
                    strLeyenda = dr.Item(10 + i)
                Else
                    strLeyenda = String.Empty
                End If

                If idxTerm.TryGetValue(mPrnTerminal, dr) Then
                    intLineas = dr.Item(11 + i)
                Else
                    intLineas = 0
                End If

                If intLineas > 0 Then
                    Lineas(intLineas)
                End If
                PrintEnter("        " & strLeyenda)

            Next

            '#################################################################################################

            Lineas(1)
            Izquierda()
            ' Trailer modes 1 and 4 append every line of the trailer file, read in code page 850.
            If mTrailerDoc = "1" Or mTrailerDoc = "4" Then
                If File.Exists("C:\Pos\Trailer.doc") Then

                    Dim lines() As String
                    lines = System.IO.File.ReadAllLines("C:\Pos\Trailer.doc", Encoding.GetEncoding(850))

                    For i As Integer = 0 To lines.Length - 1
                        PrintEnter(lines(i))
                    Next

                End If
            End If


            ' Final feed, then Corte feeds one more line and cuts.
            Izquierda()
            Lineas(3)
            Corte()

            ' On LAN this is the point where the whole receipt is actually sent. An exception
            ' earlier in the method skips it; the Catch closes a serial or parallel port.
            Closeport()
        Catch ex As Exception
            ' On LAN nothing from this bill is sent after an exception, because the buffered text
            ' is only transmitted by Closeport.
            If Not bolNet Then Closeport()
        End Try

    End Sub

    '#################################################################################################

    '#################################################################################################
    Public Sub DefinePuerto()
        ' Maps mPrnPort to the mode flags. The checks run LPT, COM, LAN in that order, and each
        ' matched case exits at once. COM converts mPrnBaud into bauds; LAN empties the buffer and
        ' copies the address and TCP port.
        port = mPrnPort
        '*************************************************************************************************
        If port.Contains("LPT") Then
            bolParallel = True
            bolSerial = False
            bolNet = False
            Exit Sub
        End If
        '*************************************************************************************************
        If port.Contains("COM") Then
            bolSerial = True
            bolParallel = False
            bolNet = False
            bauds = mPrnBaud
            Exit Sub
        End If
        '*************************************************************************************************
        If port.Contains("LAN") Then
            strLanData = String.Empty
            bolSerial = False
            bolParallel = False
            bolNet = True
            TCPIPAddr = mPrnTCPIP
            TCPIPPort = mPrnTCPPort
            Exit Sub
        End If
        '*************************************************************************************************
    End Sub
    '#################################################################################################

    '#################################################################################################
    Public Function PreparePort()
        ' Must follow DefinePuerto. Serial opens the port after CommPortSetup, and parallel opens
        ' the device through LPTPortSetup. LAN only clears bolLanError, since its connection is
        ' made in Closeport. Returns False and sets bolerror if opening throws.
        Try
            If bolSerial Then
                CommPortSetup()
                mySerialPort.Open()
            ElseIf bolParallel Then
                LPTPortSetup()
            ElseIf bolNet Then
                bolLanError = False
            End If
            bolerror = False
        Catch ex As Exception
            bolerror = True
            Return False
        End Try
        Return True
    End Function
    '#################################################################################################

    '#################################################################################################
    Public Sub SendToPrinter(str As String)
        ' Every helper writes through here. Errors are swallowed and only recorded in bolerror, so
        ' later writes for the same bill are still attempted.
        Try
            If bolSerial Then
                mySerialPort.Write(str)
            ElseIf bolParallel Then
                myParallelPort.Write(str)
            ElseIf bolNet Then
                SendLanData(str)
            End If
        Catch ex As Exception
            bolerror = True
        End Try
    End Sub
    '#################################################################################################

    Private Sub TcpIpPrint(ip As String, data As Byte())
        Try
            ' Waits up to 2 seconds for the connection, then sends the data. If the connect
            ' failed, Send throws and the error is ignored like any other socket error.
            Dim client As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp) With {.SendTimeout = 1500, .ReceiveTimeout = 1500}
            client.BeginConnect(ip, TCPIPPort, AddressOf client.EndConnect, client).AsyncWaitHandle.WaitOne(2000, True)
            client.Send(data)
            client.Disconnect(False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Appends to the LAN buffer; nothing reaches the network until Closeport.
    ''' </summary>
    Public Sub SendLanData(dataToSend As String)
        strLanData += dataToSend
    End Sub

    '#################################################################################################
    Public Sub Closeport()
        Try
            If bolParallel Then

                ' Parallel: the stream and writer are flushed and closed before the handle.
                FS.Flush()
                myParallelPort.Close()
                FS.Close()
                sfh.Close()

            ElseIf bolNet Then

                ' The LAN buffer is encoded with Encoding.Default and sent in one connection;
                ' strLanData is not cleared here, only by DefinePuerto.
                Dim data As Byte() = Text.Encoding.Default.GetBytes(strLanData)
                TcpIpPrint(TCPIPAddr, data)

            ElseIf bolSerial Then
                mySerialPort.Close()
                mySerialPort.Dispose()
            End If
        Catch ex As Exception
            bolerror = True
        End Try
    End Sub
    '#################################################################################################

    '#################################################################################################
    Public Sub CommPortSetup()
        ' Set the serial port setting
        With mySerialPort
            ' Data bits, parity and stop bits are fixed at 8, none and one; the saved mPrnData,
            ' mPrnPari and mPrnStop are not applied.
            .PortName = port
            .BaudRate = bauds
            .DataBits = 8
            .Parity = Parity.None
            .StopBits = StopBits.One
            .Handshake = Handshake.None
            .WriteTimeout = timeOut
            .ReadTimeout = timeOut
        End With

        ' While SendLogo runs, both timeouts rise to 20 seconds.
        If bolSendLogo Then
            mySerialPort.WriteTimeout = 20000
            mySerialPort.ReadTimeout = 20000
        End If

    End Sub
    '#################################################################################################

    '#################################################################################################
    Public Sub LPTPortSetup()

        ' Opens the parallel device as a file named such as "LPT1:" for writing with no sharing,
        ' and wraps the handle in the FileStream and StreamWriter that SendToPrinter writes to.
        fh = Win32API.CreateFile((port & ":"), Win32API.GENERIC_WRITE, 0, 0, Win32API.CREATE_ALWAYS, 0, 0)
        sfh = New SafeFileHandle(fh, True)
        FS = New FileStream(sfh, FileAccess.ReadWrite)
        FS.Flush()
        myParallelPort = New StreamWriter(FS)

    End Sub
    '#################################################################################################


    '#################################################################################################
    '
    ' Commands
    '
    '#################################################################################################
    '#################################################################################################

    Public Sub ResetPrinter()
        ' ESC @ initialises the printer, clearing modes set earlier.
        strText = ESC & "@"
        SendToPrinter(strText)
    End Sub

    '#################################################################################################
    Public Sub Corte()
        ' Feeds one line, then GS V with "1" performs a partial cut.
        Lineas(1)
        strText = h1D & "V1"
        SendToPrinter(strText)

    End Sub

    Public Sub Cajon()
        ' ESC p pulses the cash drawer connector selected by the first byte, with on and off times
        ' given by the next two.
        strText = ESC & "p" & Chr(0) & Chr(25) & Chr(250)
        SendToPrinter(strText)
    End Sub

    Public Sub Izquierda()
        ' ESC a sets justification: 0 left, 1 centre, 2 right.
        strText = ESC & "a" & "0"
        SendToPrinter(strText)
    End Sub

    Public Sub Centro()
        strText = ESC & "a" & "1"
        SendToPrinter(strText)
    End Sub

    Public Sub Derecha()
        strText = ESC & "a" & "2"
        SendToPrinter(strText)

    End Sub

    Public Sub Lineas(ByVal w As String)
        ' ESC d n prints and feeds n lines; w goes through CInt, so both integers and numeric text
        ' are accepted.
        strText = ESC & "d" & Chr(CInt(w))
        SendToPrinter(strText)
    End Sub

    Public Sub Bold(ByVal w As String)
        ' ESC E and ESC - receive the character "0" or "1" here, meaning off or on.
        strText = ESC & "E" & w
        SendToPrinter(strText)
    End Sub

    Public Sub Underline(ByVal w As String)
        strText = ESC & "-" & w
        SendToPrinter(strText)
    End Sub

    Public Sub Tipo(ByVal w As String)
        ' ESC ! n sets the print mode bits: 0 is normal, 32 double width, 48 double height and
        ' width.
        strText = ESC & "!" & Chr(CInt(w))
        SendToPrinter(strText)
    End Sub

    Public Sub PrintNoEnter(strText As String)
        SendToPrinter(strText)
    End Sub

    Public Sub PrintEnter(strText As String)
        ' Adds CR LF after the text.
        SendToPrinter(strText & vbCrLf)
    End Sub

    Public Class Win32API
        ''' <summary>
        ''' Win32 values for CreateFile: GENERIC_WRITE requests write access, and CREATE_ALWAYS is
        ''' the creation disposition that LPTPortSetup uses.
        ''' </summary>
        Public Const GENERIC_WRITE As Integer = &H40000000
        Public Const CREATE_ALWAYS As Integer = 2
        Public Const OPEN_EXISTING As Integer = 3
        Public Declare Function CreateFile Lib "kernel32" Alias _
        "CreateFileA" (ByVal lpFileName As String, ByVal _
            dwDesiredAccess As Integer, ByVal dwShareMode As Integer, _
                ByVal lpSecurityAttributes As Integer, ByVal _
                    dwCreationDisposition As Integer, ByVal _
                        dwFlagsAndAttributes As Integer, ByVal _
                            hTemplateFile As Integer) As Integer
        Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Long) As Long
    End Class

    '#################################################################################################

    Sub Logo()

        ' GS / prints the bit image already downloaded to the printer, in mode 1 (double width);
        ' ImprimeNota calls it only on terminals whose Logo column is "1".
        strText = h1D & "/" & Chr(1)
        SendToPrinter(strText)

    End Sub

    ''' <summary>
    ''' The symbologies by their ESC/POS GS k number (function A, 0 to 6, where one exists).
    ''' </summary>
    Const UPCA As Integer = 0, EAN13 As Integer = 2, EAN8 As Integer = 3, CODE39 As Integer = 4, I2of5 As Integer = 5, Codabar As Integer = 6
    Const CODE93 As Integer = 72, Extended93 As Integer = 72, Code128C As Integer = 73
    ''' <summary>
    ''' Ends the data of a GS k function A barcode.
    ''' </summary>
    ReadOnly BCD0D As String = Chr(0)

    ''' <summary>
    ''' The GS k symbology byte: function A (data ended by BCD0D) or function B (data led by its
    ''' length).
    ''' </summary>
    Class BCDTYPE
        Public Const I2OF5 As String = ChrW(5), CODABAR As String = ChrW(6)
        Public Const UPCA As String = ChrW(65), EAN13 As String = ChrW(67), EAN8 As String = ChrW(68), CODE39 As String = ChrW(69)
        Public Const CODE93 As String = ChrW(72), EXTENDED93 As String = ChrW(72), CODE128C As String = ChrW(73)
    End Class

    Sub CodigoBarras(ByVal num As String)

        Dim intAncho As Integer

        ' GS h sets the bar height to 80 dots (the character P), GS w the module width to 3, and
        ' GS H 2 prints the readable digits below the bars.
        intAncho = 3
        strText = h1D & "h" & "P"
        PrintNoEnter(strText)
        ' pixeles de ancho
        strText = h1D & "w" & Chr(intAncho)
        PrintNoEnter(strText)

        ' posicion del texto
        strText = h1D & "H" & Chr(2)
        PrintNoEnter(strText)

        ' The selector is the constant 2, which equals EAN13 and no earlier case. So the EAN13
        ' function B form is always sent: GS k, symbology 67, the data length, then the data, such
        ' as the 12 digits from ImprimeNota.
        Select Case 2
            Case I2of5 : strText = h1D & "k" & BCDTYPE.I2OF5 & num.Substring(0, 11) & BCD0D
            Case Extended93 : strText = h1D & "k" & BCDTYPE.EXTENDED93 & num.Substring(0, 11) & BCD0D
            Case Codabar : strText = h1D & "k" & BCDTYPE.CODABAR & num.Substring(0, 12) & BCD0D
            Case Code128C : strText = h1D & "k" & BCDTYPE.CODE128C & num.Substring(0, 8)
            Case UPCA : strText = h1D & "k" & BCDTYPE.UPCA & Chr(num.Length) & num
            Case EAN13 : strText = h1D & "k" & BCDTYPE.EAN13 & Chr(num.Length) & num
            Case EAN8 : strText = h1D & "k" & BCDTYPE.EAN8 & Chr(num.Length) & num
            Case CODE39 : strText = h1D & "k" & BCDTYPE.CODE39 & Chr(num.Length) & num
            Case CODE93 : strText = h1D & "k" & BCDTYPE.CODE93 & Chr(num.Length) & num
        End Select
        PrintNoEnter(strText)
    End Sub

    Public Sub SendLogo(strLogoFile As String)
        ' bolSendLogo raises the serial timeouts for this transfer; bolLogo is cleared so that it
        ' reads True only after this send completes.
        bolSendLogo = True
        bolLogo = False
        ' A missing file sends nothing and leaves bolLogo False, so the next bill tries again.
        If File.Exists(strLogoFile) Then

            Try
                DefinePuerto()
                If PreparePort() = False Then Exit Sub

                Dim bFile() As Byte = File.ReadAllBytes(strLogoFile)

                If bolSerial Then

                    ' Serial: four resets, then the file's raw bytes, then Closeport closes the
                    ' port.
                    mySerialPort.Write(ESC & "@")
                    mySerialPort.Write(ESC & "@")
                    mySerialPort.Write(ESC & "@")
                    mySerialPort.Write(ESC & "@")

                    mySerialPort.Write(bFile, 0, bFile.Length)

                    Closeport()

                ElseIf bolParallel Then

                    ' Parallel: the resets go through the text writer, then the device is closed
                    ' and reopened. The raw bytes are written to the underlying stream, so no text
                    ' encoding touches them.
                    myParallelPort.Write(ESC & "@")
                    myParallelPort.Write(ESC & "@")
                    myParallelPort.Write(ESC & "@")
                    myParallelPort.Write(ESC & "@")
                    FS.Flush()
                    myParallelPort.Close()
                    FS.Close()
                    sfh.Close()

                    LPTPortSetup()
                    myParallelPort.BaseStream.Write(bFile, 0, bFile.Length)
                    FS.Flush()
                    myParallelPort.Close()
                    FS.Close()
                    sfh.Close()

                ElseIf bolNet Then

                    ' LAN: the resets only go into strLanData, while the logo bytes are written
                    ' over a separate TcpClient connection; the send stops if it is not connected.
                    SendLanData(ESC & "@")
                    SendLanData(ESC & "@")
                    SendLanData(ESC & "@")
                    SendLanData(ESC & "@")

                    Dim client As TcpClient
                    client = New TcpClient()
                    client.SendBufferSize = 4096
                    client.Connect(TCPIPAddr, TCPIPPort)
                    If Not client.Connected Then
                        client.Close()
                        Exit Sub
                    End If

                    Dim stream As NetworkStream = client.GetStream()
                    If stream.CanWrite Then
                        Dim dataToSend2 As Byte() = bFile
                        stream.Write(dataToSend2, 0, dataToSend2.Length)
                        stream.Flush()
                    End If

                    stream.Close()
                    client.Close()

                End If

                ' Reached only when no exception occurred, marking the logo as downloaded.
                bolLogo = True
            Catch ex As Exception
                bolerror = True
                bolLogo = False
            End Try

        End If

        bolSendLogo = False
    End Sub

End Module
