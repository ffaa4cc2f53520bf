''' <summary>
''' The order file jobs of the main window, Local mode, on C:\pos\order1.que made for the test.
''' </summary>
Public Class OrderJobsTests
    ''' <summary>
    ''' The program's main form (its default instance, as My.Application starts it), with the day's
    ''' file read through "Lee Order1.que".
    ''' </summary>
    Friend Shared Function MainWindowWithDay() As FrmSetQue
        ' Uses the My.Forms default instance, the same object that unqualified FrmSetQue
        ' references in the program reach; a New FrmSetQue would be a different form.
        Dim frm As FrmSetQue = SetQueW.My.MyProject.Forms.FrmSetQue
        frm.Show()
        frm.ChkLocal.Checked = True
        frm.BtnLeeOrd.PerformClick()
        Return frm
    End Function

    ''' <summary>The main window with the day read and "Asignar Folios Automaticamente" done.</summary>
    Friend Shared Function MainWindowAutoAssigned() As FrmSetQue
        Dim frm As FrmSetQue = MainWindowWithDay()
        frm.BtnAuto.PerformClick()
        ' The assignment finishes on a background worker, so the UI is pumped until BtnSave
        ' becomes enabled, which marks it done.
        WaitFor(Function() frm.BtnSave.Enabled)
        Return frm
    End Function

    Friend Shared Function GridFolios(frm As FrmSetQue) As Dictionary(Of Integer, String)
        ' Maps each grid row's Rec pointer to its Folio text; ToDictionary throws if two rows
        ' share a pointer.
        Return frm.DGVOrders.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CInt(r.Cells("Rec").Value), Function(r) CStr(r.Cells("Folio").Value))
    End Function

    Private Shared Sub PrepareDay()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        WriteFile("C:\pos\order1.que", Day())
        ' The SNC folio starts at 100, shown as "000100" on reading and expected at 106 after a
        ' save whose last folio is 105.
        WriteSnc(100)
    End Sub

    <Fact>
    Public Sub ReadOrderFileListsPaidBills()
        PrepareDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    ' Rows come in folio order with the blank first and the damaged "W000" last,
                    ' shown decoded as 2496000.
                    Assert.Equal({"", "000101", "000102", "000104", "2496000"}, frm.DGVOrders.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Folio").Value)))
                    Dim blank As DataGridViewRow = frm.DGVOrders.Rows(0)
                    ' Mono draws a cell's text only where the row holds a whole line of it.
                    Assert.True(blank.Height >= frm.DGVOrders.Font.Height + 3)
                    Assert.Equal(Color.Yellow, blank.Cells(0).Style.BackColor)
                    ' The blank bill is the day's second: bills sit at pointers 2, 5, 8, 11 and
                    ' 14, so it is pointer 5, time 1300 + 1 × 10 = 1310, day 14 from the sale
                    ' date, total 100 + 1 = 101.
                    Assert.Equal({"0005", "05", "1310", "14", "JUAN", "101"}, {blank.Cells("Rec").Value, blank.Cells("Terminal").Value, blank.Cells("Hora").Value, blank.Cells("Dia").Value.ToString(), blank.Cells("Mesero").Value, CDec(blank.Cells("Total").Value).ToString("0")})
                    Assert.Equal("5", frm.TxbOrdersTotal.Text)
                    Assert.Equal("1", frm.TxbSinF.Text)
                    ' The last folio shown is the highest in the file, the damaged one's 2496000.
                    Assert.Equal("2496000", frm.TxbLastFol.Text)
                    Assert.Equal("000100", frm.TxbFolNonSet.Text)
                    Assert.Empty(Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub DamagedOrRenumberedFileAsksBeforeListing()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        ' Bills sit at pointers 2, 5, 8, 11 and 14 with their two items after them, so dropping
        ' pointer 6 removes the second bill's first item and leaves a gap in the numbering.
        WriteFile("C:\pos\order1.que", Day(skipPointer:=6))
        InChild(Sub()
                    ' Answering No to "Desea Continuar??" stops the read, so the grid gets no data
                    ' source.
                    Answers.Enqueue(DialogResult.No)
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    Assert.Contains("Error en Registro(s): 6", Messages.Single())
                    Assert.Contains("Desea Continuar??", Messages.Single())
                    Assert.Null(frm.DGVOrders.DataSource)
                    ' The checker takes lines without CR LF; with pointer 3, the first bill's
                    ' item, missing it returns False and lists "3" as the error.
                    Assert.False(CheckOrderPointersLines(New List(Of String)(Day(skipPointer:=3).Select(Function(r) r.TrimEnd(vbCr, vbLf)))))
                    Assert.Equal({"3"}, ListOrderChkError)
                    ' A file already renumbered: record 1, character 5, is ".".
                    Dim renumbered() As String = Day()
                    ' Index 4 of the header is the blank between the pointer "0001" and "CLOSE",
                    ' which the mark replaces.
                    renumbered(0) = renumbered(0).Remove(4, 1).Insert(4, ".")
                    WriteFile("C:\pos\order1.que", renumbered)
                    ' No again declines the warning about earlier modified folios, and the grid
                    ' stays empty.
                    Answers.Enqueue(DialogResult.No)
                    frm.BtnLeeOrd.PerformClick()
                    Assert.StartsWith("Folios de archivo previamente modificados!!", Messages.Last())
                    Assert.Null(frm.DGVOrders.DataSource)
                End Sub)
    End Sub

    <Fact>
    Public Sub VerifyListsDamagedBlankMissingAndDuplicatedFolios()
        PrepareDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    ' Row 2 holds 000102; rewriting it as 000101 makes a duplicate and leaves
                    ' 000102 and 000103 missing between 000101 and 000104.
                    frm.DGVOrders.Rows(2).Cells("Folio").Value = "000101"
                    frm.BtnVerifica.PerformClick()
                    ' FrmFoliosF opens through the UI loop, so it is waited for rather than
                    ' expected at once.
                    WaitFor(Function() OpenForm(Of FrmFoliosF)() IsNot Nothing)
                    Assert.Equal({"* Dañados: 1 *", "2496000", "* Sin Folio: 1 *", "Reg - 000005 -", "* Faltantes: 2 *", "000102", "000103", "* Duplicados: 1 *", "000101"},
                                 OpenForm(Of FrmFoliosF)().ListBox1.Items.Cast(Of String))
                    Assert.Equal("5", OpenForm(Of FrmFoliosF)().LblCount.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub AssignFoliosByHandNumbersEveryBillFromTheStartFolio()
        PrepareDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    frm.TxbLastFol.Text = "abc"
                    frm.BtnCalc.PerformClick()
                    Assert.Equal("Folio inicial no valido!!", Messages.Last())
                    frm.TxbLastFol.Text = "500"
                    ' With ChkModAll at its default every bill is renumbered in pointer order from
                    ' the start folio: pointers 2, 5, 8, 11, 14 get 500 to 504.
                    frm.BtnCalc.PerformClick()
                    Assert.Equal(New Dictionary(Of Integer, String) From {{2, "000500"}, {5, "000501"}, {8, "000502"}, {11, "000503"}, {14, "000504"}}, GridFolios(frm))
                    ' The in-memory record of pointer 5 carries its new folio 501 in base 40 at
                    ' offset 94, the same place the file keeps it.
                    Assert.Equal(ConvertirBase10aBase40("501"), listOrderQ(5).Substring(94, 4))
                    Assert.Equal(Color.LightSkyBlue, frm.DGVOrders.Rows(0).DefaultCellStyle.BackColor)
                    Assert.Equal("000504", frm.TxbLastFol.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub AssignFoliosByHandToBlankBillsOnlySkipsEveryFolioTheFileHolds()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        ' A sixth bill, transferred (character 99), keeps its folio as the raw text "002G".
        Dim records() As String = Day(folios:={"000101", "", "000102", "W000", "000104", "002G"})
        ' Record index 16 is pointer 17, the sixth bill (2 + 5 × 3), and 0-based index 98 is its
        ' character 99.
        records(16) = records(16).Remove(98, 1).Insert(98, "T")
        WriteFile("C:\pos\order1.que", records)
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    ' With ChkModAll off only bills lacking a usable folio are numbered: from 100,
                    ' 101 and 102 are held, so pointer 5 gets 103 even though the transferred
                    ' bill's raw "002G" decodes to 103, 104 is held, and the damaged pointer 11
                    ' gets 105.
                    frm.ChkModAll.Checked = False
                    frm.TxbLastFol.Text = "100"
                    frm.BtnCalc.PerformClick()
                    Assert.Equal(New Dictionary(Of Integer, String) From {{2, "000101"}, {5, "000103"}, {8, "000102"}, {11, "000105"}, {14, "000104"}, {17, "002G"}}, GridFolios(frm))
                    ' At most the first message box may appear; any further one fails the test.
                    Assert.Empty(Messages.Skip(1))
                End Sub)
    End Sub

    <Fact>
    Public Sub AutomaticAssignGivesDamagedAndBlankTheFoliosAfterTheUnbrokenRun()
        PrepareDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowAutoAssigned()
                    ' The held folios are 101, 102 and 104: the blank bill fills the gap with 103
                    ' and the damaged bill takes 105, after the highest held folio.
                    Assert.Equal(New Dictionary(Of Integer, String) From {{2, "000101"}, {5, "000103"}, {8, "000102"}, {11, "000105"}, {14, "000104"}}, GridFolios(frm))
                    ' "002G" is 103 in base 40, as OrderRulesTests checks.
                    Assert.Equal("002G", listOrderQ(5).Substring(94, 4))
                    ' Unlike the hand assignment, the automatic one leaves the last folio
                    ' unpadded.
                    Assert.Equal("105", frm.TxbLastFol.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheFileInItsRecordFormatAndLogsTheRun()
        PrepareDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowAutoAssigned()
                    frm.BtnSave.PerformClick()
                    ' The reload after saving reads the written file back.
                    Assert.Equal(New Dictionary(Of Integer, String) From {{2, "000101"}, {5, "000103"}, {8, "000102"}, {11, "000105"}, {14, "000104"}}, GridFolios(frm))
                    Assert.True(ChkRec1())
                    Assert.Empty(Messages)
                End Sub)
        ' These checks run in the runner after the child has exited, on the files the save wrote.
        Dim saved As Dictionary(Of Integer, String) = Folios("C:\pos\order1.que")
        Assert.Equal("002G", saved(5))
        ' Folio 105 is written in base 40, padded to the field's four characters.
        Assert.Equal(ConvertirBase10aBase40("105").PadLeft(4), saved(11))
        ' The written file stays a whole number of 128-byte records.
        Assert.Equal(0, New FileInfo("C:\pos\order1.que").Length Mod 128)
        ' order1_SQ.que is the day file as it was before the save, byte for byte.
        Assert.Equal(String.Join("", Day()), File.ReadAllText("C:\pos\order1_SQ.que"))
        ' SQLast.dat holds the sale date as yymmdd and the last folio, six digits.
        Assert.Equal("261214,000105", File.ReadAllText("C:\Pos\SQLast.dat").Trim())
        ' The SNC folio moves from 100 to 106, one past the last folio given.
        Assert.Equal(106, BitConverter.ToInt32(File.ReadAllBytes("C:\Pos\NonSet.snc"), 20))
    End Sub
End Class

Public Class OrderRulesTests
    <Fact>
    Public Sub FoliosConvertBothWaysInBase40()
        Assert.Equal("002G", ConvertirBase10aBase40("103"))
        Assert.Equal("000103", ConvertirBase40aBase10("002G"))
        ' The largest six-digit folio still fits in four base-40 characters.
        Assert.Equal("?HWW", ConvertirBase10aBase40("999999"))
        Assert.Equal("999999", ConvertirBase40aBase10("?HWW"))
        ' Four blanks, a bill with no folio, decode to the empty string.
        Assert.Equal("", ConvertirBase40aBase10("    "))
        ' Two characters are read as the digits 1 and 0 in base 40: 1 × 40 + 0 = 40, padded to six
        ' digits.
        Assert.Equal("000040", ConvertirBase40aBase10("10"))
    End Sub

    <Fact>
    Public Sub AutomaticAssignWrapsPast999999AndForcesTheSncUpdate()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        ' Folios 999998, blank, 999999, damaged, blank: numbering restarts after 999999, so the
        ' blank bills get 000001 and 000002 in pointer order and the damaged one 000003.
        WriteFile("C:\pos\order1.que", Day(folios:={"999998", "", "999999", "W000", ""}))
        ' The SNC folio 500000 is far above the new last folio, yet the save below still sets it
        ' to 4, one past 3, and keeps the old value in NonSet_SQ.snc.
        WriteSnc(500000)
        InChild(Sub()
                    Dim frm As FrmSetQue = OrderJobsTests.MainWindowAutoAssigned()
                    Assert.Equal(New Dictionary(Of Integer, String) From {{2, "999998"}, {5, "000001"}, {8, "999999"}, {11, "000003"}, {14, "000002"}}, OrderJobsTests.GridFolios(frm))
                    frm.BtnSave.PerformClick()
                End Sub)
        Assert.Equal(4, BitConverter.ToInt32(File.ReadAllBytes("C:\Pos\NonSet.snc"), 20))
        Assert.Equal(500000, BitConverter.ToInt32(File.ReadAllBytes("C:\pos\NonSet_SQ.snc"), 20))
    End Sub
End Class

Public Class SncAndClosingTests
    <Fact>
    Public Sub ChangeSncFolioShowsAndWritesIt()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        WriteSnc(4321)
        InChild(Sub()
                    Dim frm As New FrmSetInv
                    frm.Show()
                    Assert.Equal("004321", frm.TxbFolNonSet.Text)
                    ' A non-numeric folio is refused with a message and the shown folio stays
                    ' unchanged until the valid 777 below.
                    frm.PerformEdit("abc")
                    Assert.Equal("Folio Invalido!", Messages.Single())
                    frm.TxbNewFolio.Text = "777"
                    frm.Button1.PerformClick()
                    Assert.Equal("000777", frm.TxbFolNonSet.Text)
                    ' The new folio is written little-endian at offset 20 of NonSet.snc, where
                    ' WriteSnc puts it.
                    Assert.Equal(777, BitConverter.ToInt32(File.ReadAllBytes("C:\Pos\NonSet.snc"), 20))
                End Sub)
    End Sub

    <Fact>
    Public Sub ModYyBatAddsTheRunAfterTheLastExitOnce()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        ' The script has two ":exit" lines, so the expected file shows the run inserted after the
        ' last one, before "cls".
        File.WriteAllLines("C:\Pos\yy.bat", {"@echo off", ":exit", "copy a b", ":exit", "cls"})
        InChild(Sub()
                    Dim frm As FrmSetQue = SetQueW.My.MyProject.Forms.FrmSetQue
                    frm.Show()
                    frm.BtnYY.PerformClick()
                    ' The second click finds the line already present and only reports it, so the
                    ' script gains one line, not two.
                    frm.BtnYY.PerformClick()
                    Assert.Equal({"Proceso SetQueW Agregada a las rutinas de cierre.", "Proceso ya en las rutinas de cierre!"}, Messages)
                End Sub)
        Assert.Equal({"@echo off", ":exit", "copy a b", ":exit", "SetQueW.exe %mo%%da%%yr%", "cls"}, File.ReadAllLines("C:\Pos\yy.bat"))
        Assert.True(File.Exists("C:\Pos\SetQueW.exe"))
    End Sub
End Class

Public Class CardexTests
    <Fact>
    Public Sub CardexListsRunsAndShowsTheChosenRunsCountersAndRecords()
        Drive()
        InChild(Sub()
                    ' The _i and _f globals are the counters before and after the run that
                    ' Save_db_SetQue stores; its result, 0 when the insert fails as below, is
                    ' handed to Save_db_recCardex.
                    Create_db()
                    folIni_i = "101" : folFin_i = "104" : fols_i = "5" : folSNC_i = "000100"
                    folIni_f = "101" : folFin_f = "105" : fols_f = "5" : folSNC_f = "000106" : folMod = "2" : proceso = "A"
                    recCardex.Clear()
                    ' The first field of each record shows as reg and the third as nuevo in Dgv2.
                    recCardex.AddRange({"00005,000000,000103,05,3030", "00011,2496000,000105,05,3031"})
                    Save_db_recCardex(Save_db_SetQue("261214"))
                    ' A field still unset fails the insert; a count left unset is stored as NULL.
                    folSNC_i = Nothing
                    Assert.Equal(0, Save_db_SetQue("261215"))
                    folSNC_i = "000100" : fols_i = Nothing
                    ' This run is stored with fols_i as NULL, so the list gains a second run
                    ' besides 261214.
                    Save_db_SetQue("261216")
                    Dim frm As New FrmCardex
                    frm.Show()
                    Assert.Equal("261214", frm.Dgv.Rows(0).Cells("Venta").Value)
                    ' CellClick is raised through the protected OnCellClick by reflection, second
                    ' row first, so the labels end showing run 261214 after having shown the
                    ' other.
                    For Each row As Integer In {1, 0}
                        frm.Dgv.Rows(row).Selected = True
                        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.Dgv, {New DataGridViewCellEventArgs(1, row)})
                    Next
                    ' The sale date 261214 (yymmdd) is shown as month/day/year 12/14/2026.
                    Assert.Equal("12/14/2026", frm.LblFechaVenta.Text)
                    ' Counters stored as "101" show zero-padded to six digits, and proceso "A"
                    ' shows as "Proceso: Automatico".
                    Assert.Equal({"000101", "000104", "5", "000100", "000101", "000105", "5", "000106", "2", "Proceso: Automatico"},
                                 {frm.Lbl0.Text, frm.Lbl1.Text, frm.Lbl2.Text, frm.Lbl3.Text, frm.lbl4.Text, frm.lbl5.Text, frm.lbl6.Text, frm.lbl7.Text, frm.lbl8.Text, frm.Lbl9.Text})
                    Assert.Equal({"00005", "00011"}, frm.Dgv2.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("reg").Value)))
                    Assert.Equal("000105", frm.Dgv2.Rows(1).Cells("nuevo").Value)
                End Sub)
    End Sub
End Class
