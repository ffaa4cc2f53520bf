Imports System.Diagnostics
Imports System.Data.SQLite

''' <summary>
''' The day's backup ZIP (BK checked), the automatic mode, and the backups database and screen.
''' </summary>
Public Class BackupDayTests
    ''' <summary>
    ''' Each step relies on the one before: Drive runs first, C:\Pos is created, then the day's
    ''' files are written into it, with the same lines that Day returns.
    ''' </summary>
    Private Shared Sub PrepareZipDay()
        Drive()
        Directory.CreateDirectory("C:\Pos")
        WriteSnc(100)
        WriteDayZip(Day())
    End Sub

    <Fact>
    Public Sub BackupModeReadsTheDaysZipAndSavesIntoIt()
        PrepareZipDay()
        InChild(Sub()
                    Dim frm As FrmSetQue = SetQueW.My.MyProject.Forms.FrmSetQue
                    frm.Show()
                    frm.ChkLocal.Checked = True
                    ' Checking ChkBK makes the read use the day's backup ZIP, which is what this
                    ' test is about; ChkLocal is checked first.
                    frm.ChkBK.Checked = True
                    frm.DtpOrder.Value = New Date(2026, 12, 14)
                    frm.BtnLeeOrd.PerformClick()
                    Assert.Equal("5", frm.TxbOrdersTotal.Text)
                    frm.BtnAuto.PerformClick()
                    ' BtnSave is clicked only after WaitFor sees it enabled, because the automatic
                    ' pass that BtnAuto starts must finish first.
                    WaitFor(Function() frm.BtnSave.Enabled)
                    frm.BtnSave.PerformClick()
                    Assert.Equal("000103", OrderJobsTests.GridFolios(frm)(5))
                    Assert.Empty(Messages)
                End Sub)
        Dim saved() As String = ReadFromArchive("C:\BDrive\ZBack\BK12142026.ZIP")
        Assert.Equal("002G", saved(4).Substring(94, 4))
        Assert.Equal(Day()(4).TrimEnd(vbCr, vbLf), ReadFromArchive("C:\BDrive\ZBack_SQ\BK12142026.ZIP")(4))
        Assert.Contains("1 file", SevenZa(".", "l ""C:\BDrive\ZBack\BK12142026.ZIP"""))
        ' The original file, 7z-packed, in the backups database.
        Using cnn As New SQLiteConnection("Data Source=C:\SierraDocs\SQBackups.db")
            cnn.Open()
            ' The row is found by order_date, which holds the yymmdd text that myr, mmo and mda
            ' form. The blob is written out so it can be read as an archive.
            File.WriteAllBytes("stored.7z", CType(New SQLiteCommand("SELECT file FROM backup WHERE order_date = '261214'", cnn).ExecuteScalar(), Byte()))
        End Using
        Assert.Equal(Day()(4).TrimEnd(vbCr, vbLf), ReadFromArchive("stored.7z")(4))
    End Sub

    <Fact>
    Public Sub AutomaticModeRenumbersTheDayLogsItAndExits()
        PrepareZipDay()
        ' The built SetQueW.exe is taken from the folder of the assembly under test and run under
        ' mono, with the date as its only argument.
        Dim program As New ProcessStartInfo("mono", """" & Path.Combine(Path.GetDirectoryName(New Uri(GetType(FrmSetQue).Assembly.CodeBase).LocalPath), "SetQueW.exe") & """ 121426") With {.UseShellExecute = False}
        Using run As Process = Process.Start(program)
            ' The two-minute limit tells a run that exits by itself apart from one left waiting on
            ' a form.
            Assert.True(run.WaitForExit(120000), "SetQueW.exe 121426 did not exit by itself")
        End Using
        Dim saved() As String = ReadFromArchive("C:\BDrive\ZBack\BK12142026.ZIP")
        Assert.Equal({"002G", ConvertirBase10aBase40("105")}, {saved(4).Substring(94, 4), saved(10).Substring(94, 4)})
        Using cnn As New SQLiteConnection("Data Source=C:\SierraDocs\SQ.db")
            cnn.Open()
            ' Joining three columns with | lets one scalar check them all on the setque row.
            Assert.Equal("261214|2|A", New SQLiteCommand("SELECT fecha_bk || '|' || folios_mod || '|' || proceso FROM setque", cnn).ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub BackupsScreenOpensOnlyWithThePasswordTheLabelsGestureFillsIn()
        Drive()
        InChild(Sub()
                    Dim frm As FrmSetQue = SetQueW.My.MyProject.Forms.FrmSetQue
                    frm.Show()
                    ' A wrong password is tried first, so the screen must stay closed.
                    InputText = "000000"
                    frm.BtnBkps.PerformClick()
                    Assert.Null(OpenForm(Of FrmSQLiteList)())
                    ' Double-clicking only three labels is not enough; the screen opens only after
                    ' LblCount is added and InputText is cleared.
                    For Each label As Control In {frm.LblTimeReadOrder, frm.LblOrdersTotal, frm.LblFolioSNC}
                        DoubleClick(label)
                    Next
                    InputText = Nothing
                    frm.BtnBkps.PerformClick()
                    Assert.Null(OpenForm(Of FrmSQLiteList)())
                    For Each label As Control In {frm.LblTimeReadOrder, frm.LblOrdersTotal, frm.LblFolioSNC, frm.LblCount}
                        DoubleClick(label)
                    Next
                    frm.BtnBkps.PerformClick()
                    Assert.NotNull(OpenForm(Of FrmSQLiteList)())
                End Sub)
    End Sub

    <Fact>
    Public Sub BackupsScreenShowsSavesAndDeletesAStoredFile()
        Drive()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        WriteFile(Path.Combine(folder, "Order1.que"), Day())
        SevenZa(folder, "a day.7z Order1.que")
        InChild(Sub()
                    Create_db()
                    myr = "26" : mmo = "12" : mda = "14"
                    bkOrder7zFile = File.ReadAllBytes(Path.Combine(folder, "day.7z"))
                    Save_db_orderBk()
                    ' A second day, a second later, whose file is missing: stored as NULL.
                    Threading.Thread.Sleep(1100)
                    mda = "15"
                    ' With Nothing, the file parameter is stored as NULL.
                    bkOrder7zFile = Nothing
                    Save_db_orderBk()
                    Dim frm As New FrmSQLiteList
                    frm.Show()
                    Assert.Equal("2", frm.LblCount.Text)
                    ' OnCellClick is protected, so reflection is used to raise the grid's cell
                    ' click the way a user's click would.
                    Dim click = Sub(row As Integer)
                                    frm.dgv.Rows(row).Selected = True
                                    GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.dgv, {New DataGridViewCellEventArgs(1, row)})
                                End Sub
                    click(0)
                    ' Row 0 fills the text box first, so the empty text after row 1 shows that a
                    ' NULL file clears it.
                    click(1)
                    Assert.Equal("", frm.TxbOrder.Text)
                    click(0)
                    Assert.Equal("12/14/2026", frm.LblFechaVenta.Text)
                    Assert.Equal("Total Cerrado:       510.00", frm.LblOrdTotalCerrado.Text)
                    Assert.Equal("ORDER   QUE", frm.LblFileName.Text)
                    Assert.Equal(Day()(3).TrimEnd(vbCr, vbLf), frm.TxbOrder.Lines(3))
                    frm.Button1.PerformClick()
                    ' The saved text must equal the joined lines of Day, so those lines keep their
                    ' own line endings; the comparisons above trim them.
                    Assert.Equal(String.Join("", Day()), File.ReadAllText(frm.SaveFileDialog1.FileName))
                    frm.btnDelete.PerformClick()
                    Assert.Equal("1", frm.LblCount.Text)
                    Assert.Empty(Messages)
                End Sub)
    End Sub

    <Fact>
    Public Sub AutomaticModeRefusesAWrongDate()
        Drive()
        Dim output As String = InChild(Sub()
                                           SetQueW.My.MyProject.Forms.FrmSetQue.Show()
                                           ' WaitFor with False never succeeds, so any output
                                           ' comes from the program handling the argument abc.
                                           WaitFor(Function() False)
                                       End Sub, "abc")
        Assert.Contains("MSG: Parametro de fecha incorrecto: abc", output)
        ' A refused date must stop the program before it writes NQue.dat.
        Assert.False(File.Exists("C:\POS\NQue.dat"))
    End Sub
End Class
