Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' A TCP listener on 127.0.0.1 standing in for the LAN receipt printer: it keeps the bytes.
''' </summary>
Public Class PrinterStandIn
    Public ReadOnly Port As Integer
    Private ReadOnly listener As TcpListener
    Private ReadOnly received As Threading.Tasks.Task(Of Byte())

    ''' <summary>Listens in the test runner; the child process only learns its port.</summary>
    Public Sub New()
        ' In the child process the constructor only reads the port back from the environment
        ' variable, so the listener and the pending task stay Nothing there, and Job must only be
        ' called in the test runner.
        If InChildProcess Then
            Port = CInt(Environment.GetEnvironmentVariable("SETQUEW_PRINTER_PORT"))
            Return
        End If
        ' Port 0 lets the operating system pick a free loopback port; the port actually bound is
        ' read back from the endpoint on the next lines.
        listener = New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        ' The port is published through the environment so that the child process the test starts
        ' can read it in the branch above.
        Environment.SetEnvironmentVariable("SETQUEW_PRINTER_PORT", Port.ToString())
        ' The accept runs on a background task so the constructor returns at once. Only the first
        ' connection is accepted, and CopyTo returns only when the sender closes its side, so the
        ' task holds one complete job.
        received = Threading.Tasks.Task.Run(Function()
                                                Using client As TcpClient = listener.AcceptTcpClient(), bytes As New MemoryStream()
                                                    client.GetStream().CopyTo(bytes)
                                                    Return bytes.ToArray()
                                                End Using
                                            End Function)
    End Sub

    ''' <summary>The bytes of the first job, as text (one character a byte).</summary>
    Public Function Job() As String
        ' Waits up to ten seconds for a sender to connect and close, and fails the test otherwise.
        Assert.True(received.Wait(10000), "nothing reached the printer")
        ' Stopping the listener frees the port after the single job is collected.
        listener.Stop()
        ' Code page 28591 maps each byte 0 to 255 to the character with the same code, so control
        ' bytes can be compared as ChrW values.
        Return System.Text.Encoding.GetEncoding(28591).GetString(received.Result)
    End Function
End Class

''' <summary>
''' The order viewer (NotasQuev3, opened by the hidden BtnOrder) and the forms it opens.
''' </summary>
Public Class ViewerTests
    ''' <summary>
    ''' The paths differ only in letter case and still name one folder, because Windows file names
    ''' ignore case.
    ''' </summary>
    Private Shared Sub PrepareDay()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        WriteFile("C:\pos\order1.que", Day())
        WritePosB()
        ' The fifth value is where the date checked in the second test comes from.
        File.WriteAllLines("C:\POS\NQue.dat", {"localhost", "1", "Order1", "0", "12142026"})
    End Sub

    <Fact>
    Public Sub ViewerLoadsOrdersTotalsAndQueries()
        PrepareDay()
        InChild(Sub()
                    Dim viewer As New NotasQuev3
                    viewer.Show()
                    Assert.Equal(16, viewer.DgvOrder1.Rows.Count)
                    viewer.BtnDGV1ToCSV.PerformClick()
                    ' The CSV is a header followed by the day's records with line endings trimmed,
                    ' so the grid keeps each record whole.
                    Assert.Equal({"listOrderQ"}.Concat(Day().Select(Function(r) r.TrimEnd(vbCr, vbLf))), File.ReadAllLines(CurDir() & "\DGV1.csv"))
                    viewer.BtnCuentas.PerformClick()
                    Assert.Equal("5", viewer.LblDgv1Count.Text)
                    Assert.Equal("Venta Total: 510.00", viewer.LblOrdTotalVta.Text)
                    viewer.TxbQryTrans.Text = "PLU like '91101'"
                    viewer.BtnQryTrans.PerformClick()
                    Assert.Equal("5", viewer.LblDgv2Count.Text)
                    viewer.TxbCompTrans.Text = "Sum(Amount)"
                    viewer.BtnCompTrans.PerformClick()
                    Assert.Equal("510.00", viewer.TxbR2.Text)
                    viewer.BtnDGV2ToCSV.PerformClick()
                    ' Six lines means the header plus the five rows left by the query.
                    Assert.Equal(6, File.ReadAllLines(CurDir() & "\DGV2.csv").Length)
                    viewer.Button2.PerformClick()
                    ' OpenForm finds the NQueOrderQue that Button2 opened, and its first line must
                    ' equal the day's first record.
                    Assert.Equal(Day()(0).TrimEnd(vbCr, vbLf), OpenForm(Of NQueOrderQue)().TextBox1.Lines(0))
                    Assert.Equal(16, OpenForm(Of NQueOrderQue)().TextBox1.Lines.Length)
                    Assert.Empty(Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub ViewerTakesTheArgumentsGivenAndTotalsADayWithoutBills()
        PrepareDay()
        ' Replaces the day with one header record, so totalling has no bills and must give zero
        ' without any message.
        WriteFile("C:\pos\order1.que", {Header(1)})
        ' The string passed after the lambda is the argument list the viewer receives in the
        ' child.
        InChild(Sub()
                    Dim viewer As New NotasQuev3
                    viewer.Show()
                    Assert.Equal(New Date(2026, 12, 14), viewer.DtpOrder.Value.Date)
                    viewer.BtnCuentas.PerformClick()
                    Assert.Equal({"0", "Venta Total: 0.00"}, {viewer.LblDgv1Count.Text, viewer.LblOrdTotalVta.Text})
                    Assert.Empty(Messages)
                End Sub, "Order1 localhost 1 0")
    End Sub

    <Fact>
    Public Sub PrintSendsTheSelectedOrdersReceiptToTheLanPrinter()
        PrepareDay()
        Dim printer As New PrinterStandIn
        ' Same "LAN,address,port" layout that the setup test expects the configuration form to
        ' save.
        File.WriteAllLines("C:\POS\NQuePrn.dat", {"LAN,127.0.0.1," & printer.Port})
        InChild(Sub()
                    Dim viewer As New NotasQuev3
                    viewer.Show()
                    viewer.BtnCuentas.PerformClick()
                    ' The selected row decides which order Button9 prints.
                    viewer.DgvOrder1.CurrentCell = viewer.DgvOrder1.Rows(0).Cells(0)
                    viewer.Button9.PerformClick()
                End Sub)
        Dim receipt As String = printer.Job()
        Assert.StartsWith(ChrW(27) & "@", receipt)
        Assert.Contains("LA CASITA", receipt)
        ' Spaces are removed before matching, so padding inside the folio does not matter.
        Assert.Contains("Folio000101", receipt.Replace(" ", ""))
        Assert.Contains("TACOS AL PASTOR", receipt)
        ' The pattern allows any run of spaces between TOTAL and the amount.
        Assert.Matches("TOTAL +116\.00", receipt)
        ' Checks that the amount in words matches the 116.00 total.
        Assert.Contains("CIENTO DIECISEIS PESOS 00/100 M.N.", receipt)
        ' The character with code 12 matches the length of the twelve characters that follow it.
        Assert.Contains(ChrW(29) & "kC" & ChrW(12) & "000101121426", receipt)
        Assert.Contains("GRACIAS POR SU VISITA", receipt)
        ' The job must end with GS "V1" and not be followed by anything else.
        Assert.EndsWith(ChrW(29) & "V1", receipt)
    End Sub

    <Fact>
    Public Sub ReceiptOfAnUnknownTerminalHoldsOnlyItsOrdersLines()
        PrepareDay()
        ' The first bill's payment is voided (character 30).
        Dim records() As String = Day()
        ' Replaces the character at zero-based index 29, the thirtieth, with "V".
        records(3) = records(3).Remove(29, 1).Insert(29, "V")
        WriteFile("C:\pos\order1.que", records)
        Dim printer As New PrinterStandIn
        File.WriteAllLines("C:\POS\NQuePrn.dat", {"LAN,127.0.0.1," & printer.Port})
        InChild(Sub()
                    ' The terminal is set before the viewer is created, so the receipt is built
                    ' for terminal "007".
                    mPrnTerminal = "007"
                    Dim viewer As New NotasQuev3
                    viewer.Show()
                    viewer.BtnCuentas.PerformClick()
                    viewer.DgvOrder1.CurrentCell = viewer.DgvOrder1.Rows(0).Cells(0)
                    viewer.Button9.PerformClick()
                End Sub)
        Dim receipt As String = printer.Job()
        Assert.Contains("TACOS AL PASTOR", receipt)
        ' Checks that 101.00 is absent from the receipt.
        Assert.DoesNotContain("101.00", receipt)
        Assert.EndsWith(ChrW(29) & "V1", receipt)
    End Sub

    <Fact>
    Public Sub PrinterSetupSavesEachTypeAndItsTestPageReachesTheLanPrinter()
        Drive()
        Dim printer As New PrinterStandIn
        InChild(Sub()
                    Dim setups As New List(Of String)
                    For Each kind As Integer In {0, 1, 2}
                        Dim cfg As New NQuePrintCfg
                        cfg.Show()
                        cfg.CboType.SelectedIndex = kind
                        ' The port list is the machine's: COM3 stands for a Windows one.
                        CType(Find(cfg, "cboPort"), ComboBox).Items.Add("COM3")
                        Find(cfg, "cboPort").Text = "COM3"
                        Find(cfg, "cboBaud").Text = "4800"
                        cfg.txbIP.Text = "127.0.0.1"
                        cfg.txbTCPPort.Text = printer.Port.ToString()
                        cfg.Button1.PerformClick()
                        setups.Add(File.ReadAllLines("C:\POS\NQuePrn.dat")(0))
                        ' A fresh form reloads NQuePrn.dat, which checks that each saved type
                        ' survives the round trip.
                        cfg = New NQuePrintCfg
                        cfg.Show()
                        Assert.Equal(kind, cfg.CboType.SelectedIndex)
                        ' The data bits, parity and stop bits read back are the values the form
                        ' saved with the chosen baud rate.
                        If kind = 0 Then Assert.Equal({"4800", "8", "Even", "One"}, {Find(cfg, "cboBaud").Text, Find(cfg, "cboData").Text, Find(cfg, "cboParity").Text, Find(cfg, "cboStop").Text})
                        If kind = 2 Then
                            Assert.Equal({"127.0.0.1", printer.Port.ToString()}, {cfg.txbIP.Text, cfg.txbTCPPort.Text})
                            cfg.Button2.PerformClick()
                        End If
                        cfg.Close()
                    Next
                    Assert.Equal({"COM3,4800,8,Even,One", "LPT1", "LAN,127.0.0.1," & printer.Port}, setups)
                End Sub)
        Dim page As String = printer.Job()
        ' A 42-character numeric ruler line followed by CR LF.
        Assert.Contains("123456789012345678901234567890123456789012" & vbCrLf, page)
        ' The text "DERECHA" must follow the ESC "a2" sequence.
        Assert.Contains(ChrW(27) & "a2DERECHA" & vbCrLf, page)
        Assert.EndsWith(ChrW(29) & "V1", page)
    End Sub

    <Fact>
    Public Sub CatalogExportsImportsAndSelectsThePluTable()
        PrepareDay()
        ' A LAN record, then a last record written only in part.
        File.AppendAllText("C:\pos\pos-b", PosRecord(1, "0017", 15, "01", 23, "COCINA".PadRight(24), 47, "BARRA".PadLeft(24), 71, "TERRAZA".PadRight(24)) & New String(ChrW(0), 100), System.Text.Encoding.GetEncoding(28591))
        InChild(Sub()
                    ReadPOSB()
                    ' Only the complete LAN record is expected to load, with its 24-character
                    ' padding kept.
                    Assert.Equal("TERRAZA".PadRight(24), dtPOSBLAN.Rows(0)("Line3"))
                    Dim catalog As New CatPOSB
                    catalog.Show()
                    catalog.BtnPlus.PerformClick()
                    Assert.Equal("2", catalog.LblCount.Text)
                    dtPOSBPlus.Rows(0)("Long") = "TACOS, AL PASTOR"
                    catalog.BtnPLUsToCsv.PerformClick()
                    ' A malformed line with text after the closing quote, which must cause exactly
                    ' one "will be skipped" message and leave two rows imported.
                    File.AppendAllText(CurDir() & "\PosBPlus.csv", "00102,""AGUA""X,AGUA" & vbCrLf)
                    catalog.BtnCsvToPlu.PerformClick()
                    Assert.Contains("will be skipped", Messages.Single())
                    Dim imported As DataTable = CType(catalog.DgvPosB.DataSource, DataTable)
                    Assert.Equal(2, imported.Rows.Count)
                    Assert.Equal({"00101", "TACOS", "TACOS, AL PASTOR", "100", "1"}, {imported.Rows(0)("PLU"), imported.Rows(0)("Short"), imported.Rows(0)("Long"), imported.Rows(0)("Price1"), imported.Rows(0)("Tax")})
                    catalog.TxbQryRecs.Text = "PLU = '91101'"
                    catalog.BtnQryRecs.PerformClick()
                    Assert.Equal("1", catalog.LblCount.Text)
                    catalog.Button4.PerformClick()
                    ' Button4 writes the queried rows to SelectQ.csv.
                    Assert.Contains("91101,EFECTIVO", File.ReadAllText(CurDir() & "\SelectQ.csv"))
                    catalog.btnIVA.PerformClick()
                    Assert.Equal(16D, CDec(CType(catalog.DgvPosB.DataSource, DataTable).Rows(0)("Tax")))
                    catalog.BtnTerminales.PerformClick()
                    ' Terminal names keep their padding to 24 characters.
                    Assert.Equal("CAJA PRINCIPAL          ", CType(catalog.DgvPosB.DataSource, DataTable).Rows(0)("Name"))
                    ' Without the POS's file the earlier copy is not read again.
                    File.Delete("C:\pos\pos-b")
                    ' ReadPOSB must report the missing file through mBolNoPos.
                    ReadPOSB()
                    Assert.True(mBolNoPos)
                End Sub)
    End Sub
End Class
