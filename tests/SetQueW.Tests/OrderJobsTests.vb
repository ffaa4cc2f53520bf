''' <summary>
''' The order file jobs of the main window, Local mode, on C:\pos\order1.que made for the test.
''' </summary>
Public Class OrderJobsTests
    ''' <summary>
    ''' The program's main form (its default instance, as My.Application starts it), with the day's
    ''' file read through "Lee Order1.que".
    ''' </summary>
    Private Shared Function MainWindowWithDay() As FrmSetQue
        Dim frm As FrmSetQue = SetQueW.My.MyProject.Forms.FrmSetQue
        frm.Show()
        frm.ChkLocal.Checked = True
        frm.BtnLeeOrd.PerformClick()
        Return frm
    End Function

    Private Shared Function GridFolios(frm As FrmSetQue) As Dictionary(Of Integer, String)
        Return frm.DGVOrders.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CInt(r.Cells("Rec").Value), Function(r) CStr(r.Cells("Folio").Value))
    End Function

    Private Shared Sub PrepareDay()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        WriteFile("C:\pos\order1.que", Day())
        WriteSnc(100)
    End Sub

    <Fact>
    Public Sub ReadOrderFileListsPaidBills()
        PrepareDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    Assert.Equal({"", "000101", "000102", "000104", "2496000"}, frm.DGVOrders.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Folio").Value)))
                    Dim blank As DataGridViewRow = frm.DGVOrders.Rows(0)
                    Assert.Equal(Color.Yellow, blank.Cells(0).Style.BackColor)
                    Assert.Equal({"0005", "05", "1310", "14", "JUAN", "101"}, {blank.Cells("Rec").Value, blank.Cells("Terminal").Value, blank.Cells("Hora").Value, blank.Cells("Dia").Value.ToString(), blank.Cells("Mesero").Value, CDec(blank.Cells("Total").Value).ToString("0")})
                    Assert.Equal("5", frm.TxbOrdersTotal.Text)
                    Assert.Equal("1", frm.TxbSinF.Text)
                    Assert.Equal("2496000", frm.TxbLastFol.Text)
                    Assert.Equal("000100", frm.TxbFolNonSet.Text)
                    Assert.Empty(Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub FileWithPointerGapAsksBeforeListing()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        WriteFile("C:\pos\order1.que", Day(skipPointer:=6))
        InChild(Sub()
                    Answers.Enqueue(DialogResult.No)
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    Assert.Contains("Error en Registro(s): 6", Messages.Single())
                    Assert.Contains("Desea Continuar??", Messages.Single())
                    Assert.Null(frm.DGVOrders.DataSource)
                    Assert.False(CheckOrderPointersLines(New List(Of String)(Day(skipPointer:=3).Select(Function(r) r.TrimEnd(vbCr, vbLf)))))
                    Assert.Equal({"3"}, ListOrderChkError)
                End Sub)
    End Sub

    <Fact>
    Public Sub VerifyListsDamagedBlankMissingAndDuplicatedFolios()
        PrepareDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    frm.DGVOrders.Rows(2).Cells("Folio").Value = "000101"
                    frm.BtnVerifica.PerformClick()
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
                    frm.BtnCalc.PerformClick()
                    Assert.Equal(New Dictionary(Of Integer, String) From {{2, "000500"}, {5, "000501"}, {8, "000502"}, {11, "000503"}, {14, "000504"}}, GridFolios(frm))
                    Assert.Equal(ConvertirBase10aBase40("501"), listOrderQ(5).Substring(94, 4))
                    Assert.Equal(Color.LightSkyBlue, frm.DGVOrders.Rows(0).DefaultCellStyle.BackColor)
                    Assert.Equal("000504", frm.TxbLastFol.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub AutomaticAssignGivesDamagedAndBlankTheFoliosAfterTheUnbrokenRun()
        PrepareDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    frm.BtnAuto.PerformClick()
                    WaitFor(Function() frm.BtnSave.Enabled)
                    Assert.Equal(New Dictionary(Of Integer, String) From {{2, "000101"}, {5, "000103"}, {8, "000102"}, {11, "000105"}, {14, "000104"}}, GridFolios(frm))
                    Assert.Equal("002G", listOrderQ(5).Substring(94, 4))
                    Assert.Equal("105", frm.TxbLastFol.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheFileInItsRecordFormatAndLogsTheRun()
        PrepareDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = MainWindowWithDay()
                    frm.BtnAuto.PerformClick()
                    WaitFor(Function() frm.BtnSave.Enabled)
                    frm.BtnSave.PerformClick()
                    ' The reload after saving reads the written file back.
                    Assert.Equal(New Dictionary(Of Integer, String) From {{2, "000101"}, {5, "000103"}, {8, "000102"}, {11, "000105"}, {14, "000104"}}, GridFolios(frm))
                    Assert.True(ChkRec1())
                End Sub)
        Dim saved As Dictionary(Of Integer, String) = Folios("C:\pos\order1.que")
        Assert.Equal("002G", saved(5))
        Assert.Equal(ConvertirBase10aBase40("105").PadLeft(4), saved(11))
        Assert.Equal(0, New FileInfo("C:\pos\order1.que").Length Mod 128)
        Assert.Equal(String.Join("", Day()), File.ReadAllText("C:\pos\order1_SQ.que"))
        Assert.Equal("261214,000105", File.ReadAllText("C:\Pos\SQLast.dat").Trim())
        Assert.Equal(106, BitConverter.ToInt32(File.ReadAllBytes("C:\Pos\NonSet.snc"), 20))
    End Sub
End Class
