' Lists order backups kept as 7z blobs in a SQLite table and shows one chosen order's totals and
' text. Fill_dgv binds the backup rows through bsOrders to the grid, and TxbDate narrows them by
' order-number prefix through Filtro. A row click passes the row's date and order number to
' LoadOrder. LoadOrder writes the blob into a per-form temp folder, unpacks Order1.que, hands a
' copy to LoadOrderQue and, on success, fills the labels from the shared order tables through
' FillTotals. The temp folder is created on Load, used by LoadOrder and Save_OrderFile, and
' deleted on closing.
Imports System.ComponentModel
Imports System.IO
Imports System.Data.SQLite

Public Class FrmSQLiteList

    Dim con As SQLiteConnection = New SQLiteConnection()
    Dim cmd As SQLiteCommand = New SQLiteCommand()
    Dim bsOrders As New BindingSource()

    Dim SQLSelect As String = "SELECT date as Fecha FROM backup"

    ''' <summary>
    ''' Built once when the form instance is created, so a later change to dbFileBK is not seen by
    ''' this form.
    ''' </summary>
    Dim connectionString As String = "Data Source=" & varsOrderBKSQLite.dbFileBK & ";Version=3;New=False;Compress=True;"
    Dim connection As SQLiteConnection

    Private StrTmpDir As String
    ''' <summary>
    ''' True while Fill_dgv or a row click is loading, so a click arriving then returns without
    ''' doing anything.
    ''' </summary>
    Dim bolAlr As Boolean = False

    Private Sub FrmSQLiteList_Load(sender As Object, e As EventArgs) Handles Me.Load
        VarsSubsFuncs.GetResources()
        ' Runs before the temp folder exists, which is fine because only LoadOrder and
        ' Save_OrderFile use that folder.
        Fill_dgv()

        Dim directorio = Guid.NewGuid().ToString()
        ' A fresh GUID per form keeps two open lists from sharing extracted files; CreateDirectory
        ' also makes any missing parent folders.
        StrTmpDir = "C:\Pos\TMP\" & directorio.ToUpper()
        Directory.CreateDirectory(StrTmpDir)
        LblSistema.Text = varsOrderBKSQLite.sistema
    End Sub

    Public Sub Fill_dgv()
        connection = New SQLiteConnection(connectionString)
        ' With no backup file the grid is left as it was and nothing else runs.
        If File.Exists(varsOrderBKSQLite.dbFileBK) Then
            bolAlr = True
            If connection.State <> ConnectionState.Open Then
                connection.Open()
            End If
            ' The name "SQLiteBackups" shows every system's rows; any other name keeps only rows
            ' whose sistema equals it, passed as a parameter. datetime(date) turns Fecha into
            ' SQLite's normalized date-time text, which LoadOrder later matches as a prefix.
            If varsOrderBKSQLite.sistema = "SQLiteBackups" Then
                SQLSelect = "SELECT id, order_date as Venta, datetime(date) as Fecha, sistema FROM backup "
            Else
                SQLSelect = "SELECT id, order_date as Venta, datetime(date) as Fecha, sistema FROM backup Where sistema = @sistema"
            End If

            Dim cmd1 As SQLiteCommand = connection.CreateCommand()
            cmd1.CommandText = SQLSelect
            If varsOrderBKSQLite.sistema <> "SQLiteBackups" Then
                cmd1.Parameters.AddWithValue("@sistema", varsOrderBKSQLite.sistema)
            End If
            Dim DT As New DataTable()
            Dim DA As New SQLiteDataAdapter(cmd1)
            DA.Fill(DT)
            FormatoDataGridView1()
            ' Clearing DataSource first makes the BindingSource rebind to the new table, and the
            ' old filter is dropped so the count covers every row.
            bsOrders.DataSource = Nothing
            bsOrders.DataSource = DT
            bsOrders.Filter = Nothing
            dgv.DataSource = bsOrders
            connection.Close()
            ' Run again after binding, because only then do the Venta, Fecha, id and sistema
            ' columns exist to be sized, hidden and sorted.
            FormatoDataGridView1()
            ClearTotals()
            dgv.ClearSelection()
            ' AllowUserToAddRows is False, so Rows.Count is the number of backup rows shown.
            LblCount.Text = dgv.Rows.Count
        End If
        connection.Close()
        bolAlr = False
    End Sub

    Private Sub Dgv_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellClick
        If bolAlr OrElse dgv.SelectedRows.Count = 0 Then
            Return
        End If
        LblDate.Text = String.Empty
        LblSistema.Text = String.Empty
        LblFechaVenta.Text = "  /  /    "
        If e.RowIndex >= 0 Then
            Try
                bolAlr = True
                ' Cell indexes follow the SELECT order: 0 id, 1 Venta (order number), 2 Fecha, 3
                ' sistema; hidden columns still hold their values.
                Dim vStSistema As String = dgv.Rows(e.RowIndex).Cells(3).Value
                Dim vStrId As String = dgv.Rows(e.RowIndex).Cells(0).Value
                Dim ordDate As String = dgv.Rows(e.RowIndex).Cells(1).Value
                Dim stDate As String = dgv.Rows(e.RowIndex).Cells(2).Value
                If Not IsDBNull(stDate) Then
                    LblId.Text = vStrId
                    LblDate.Text = ordDate
                    LblSistema.Text = vStSistema
                    ' Fecha is the date prefix LoadOrder searches for, and Venta names the
                    ' extracted archive; LblDate keeps Venta so Save_OrderFile can find the same
                    ' archive.
                    LoadOrder(stDate, ordDate)
                End If

                bolAlr = False
            Catch ex As Exception
                ' A failed load lowers the flag too, so later clicks still load their order.
                bolAlr = False
            End Try
        End If
    End Sub

    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' LblId holds the id of the last clicked row; the grid is reloaded afterwards so the
        ' removed row disappears.
        Delete_db_OrderBK(LblId.Text)
        LblDate.Text = String.Empty
        Dim vStr = String.Empty
        TxbDate.Text = vStr
        TxbOrder.Text = String.Empty
        Fill_dgv()
    End Sub

    ''' <summary>
    ''' Every error is swallowed: on the first call from Fill_dgv the grid has no columns yet, so
    ''' Sort on column 1 throws and the rest is skipped.
    ''' </summary>
    Sub FormatoDataGridView1()
        Try
            dgv.ReadOnly = True
            dgv.AllowUserToAddRows = False
            dgv.AllowUserToDeleteRows = True
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgv.AllowUserToResizeColumns = True
            dgv.AllowUserToResizeRows = False
            dgv.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
            dgv.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            dgv.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            dgv.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            dgv.RowTemplate.ReadOnly = True
            dgv.RowTemplate.Height = dgv.Font.Height + 3
            dgv.RowTemplate.Resizable = DataGridViewTriState.[False]
            dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgv.ColumnHeadersVisible = True
            dgv.RowHeadersVisible = False
            ' The preferred default style on Windows is to display 
            ' every other row with a slightly different background 
            ' color. The following code demonstrates how that is done.
            Dim AltStyle As New DataGridViewCellStyle
            AltStyle.BackColor = Color.GreenYellow
            dgv.AlternatingRowsDefaultCellStyle = AltStyle
            Dim column As DataGridViewColumn
            For Each column In dgv.Columns
                If column.Name = "Venta" Then
                    column.Width = 43
                End If
                If column.Name = "Fecha" Then
                    column.Width = 125
                End If
                If column.Name = "id" Then
                    column.Visible = False
                End If
                If column.Name = "sistema" Then
                    column.Visible = False
                End If
            Next
            ' Column 1 is Venta, so rows come out in ascending order-number text.
            dgv.Sort(dgv.Columns(1), System.ComponentModel.ListSortDirection.Ascending)

            dgv.ClearSelection()
            dgv.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Numbers each data row's header with format "##,000": 1 gives "001", 1234 gives "1,234"; the
    ''' new-row placeholder is not counted.
    ''' </summary>
    Sub AutoNumberDataGridRows(ByVal dgv As DataGridView)
        ' Auto numbering Starts  
        Dim execount As Integer = 1
        Dim Row As DataGridViewRow
        For Each Row In dgv.Rows
            If Not Row.IsNewRow Then
                Row.HeaderCell.Value = execount.ToString("##,000")
                execount += 1
            End If
        Next
    End Sub

    Public Sub LoadOrder(ByVal stDate As String, ByVal ordDate As String)


        Dim connString As String = connectionString

        TxbOrder.Text = String.Empty
        ClearTotals()
        Try
            ' The order number is read as YYMMDD: "240315" becomes "03/15/2024". A value shorter
            ' than six characters throws and shows "00/00/0000".
            LblFechaVenta.Text = ordDate.Substring(2, 2) & "/" & ordDate.Substring(4, 2) & "/20" & ordDate.Substring(0, 2)
        Catch ex As Exception
            LblFechaVenta.Text = "00/00/0000"
        End Try

        Using conn = New SQLiteConnection(connString)
            conn.Open()

            Dim SqLiteCmd = New SQLiteCommand(conn)
            ' LIKE with a trailing % matches every row whose date starts with stDate;
            ' ExecuteScalar returns the file of the first such row, or Nothing if none matches.
            SqLiteCmd.CommandText = "SELECT file FROM backup WHERE date like @date"
            SqLiteCmd.Parameters.AddWithValue("@date", stDate & "%")

            ' A NULL file comes back as DBNull, which TryCast turns into Nothing.
            Dim fileData = TryCast(SqLiteCmd.ExecuteScalar(), Byte())
            Try

                If fileData IsNot Nothing Then

                    ' The archive is named after the order number, the same name ExtractAllFrom7z
                    ' and Save_OrderFile use below.
                    File.WriteAllBytes(StrTmpDir & "\Order" & ordDate & ".7z", fileData)
                Else
                    Console.WriteLine("Binary data not read")
                End If

            Catch fileEx As Exception
                Console.WriteLine(fileEx.ToString())
            End Try


            ' An Order1.que left from an earlier order is removed, so only this order's file loads.
            File.Delete(StrTmpDir & "\Order1.que")
            ExtractAllFrom7z(StrTmpDir & "\Order" & ordDate & ".7z", StrTmpDir)
            ' Whether the archive held an order is judged only by Order1.que existing after
            ' extraction; otherwise the totals stay cleared and TxbOrder empty.
            If File.Exists(StrTmpDir & "\Order1.que") Then

                Try
                    Dim bolRes As Boolean = False
                    ' The copy under C:\Pos exists only for the LoadOrderQue call and is deleted
                    ' right after, whatever that call returned.
                    File.Copy(StrTmpDir & "\Order1.que", "C:\Pos\OrderSQ1.que", True)
                    bolRes = LoadOrderQue("SQ1", "localhost", True, False, "01012001", True, False)
                    Try
                        File.Delete("C:\Pos\OrderSQ1.que")
                    Catch
                    End Try
                    If bolRes Then
                        ' FillTotals reads the shared tables and fields LoadOrderQue works with,
                        ' so it is only called after that returns True.
                        FillTotals()
                        TxbOrder.Text = String.Join(vbNewLine, listOrderQ.ToArray())
                    End If
                Catch
                End Try


            End If

            conn.Close()
        End Using

    End Sub


    Public Sub FillTotals()

        ' Records with St other than '0' count as closed; they are copied into a clone so Compute
        ' can sum just those rows.
        Dim vStr As String = "St <> '0'"
        Dim res() As DataRow = dtOrderRecs.Select(vStr)
        Dim CierreTotal, ivaTot As Decimal

        Dim newDt As DataTable = dtOrderRecs.Clone
        Dim totValue As Object
        For Each rw As DataRow In res
            newDt.ImportRow(rw)
        Next
        'Cerrado 
        totValue = newDt.Compute("Sum(Charges)", Nothing)
        ' Compute gives DBNull when no rows match, which is shown as 0.00; the same check guards
        ' each sum below.
        If IsDBNull(totValue) Then
            CierreTotal = 0
        Else
            CierreTotal = totValue
        End If
        LblOrdTotalCerrado.Text = "Total Cerrado: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")
        ' Cambio
        totValue = newDt.Compute("Sum(Tax)", Nothing)
        If IsDBNull(totValue) Then
            ivaTot = 0
        Else
            ivaTot = totValue
        End If
        totValue = newDt.Compute("Sum(Change)", Nothing)
        If IsDBNull(totValue) Then
            CierreTotal = 0
        Else
            CierreTotal = totValue
        End If
        LblOrdTotalCambio.Text = "Cambio: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")
        ' Cobrado
        totValue = newDt.Compute("Sum(Credits)", Nothing)
        If IsDBNull(totValue) Then
            CierreTotal = 0
        Else
            CierreTotal = totValue
        End If
        LblOrdTotalCobrado.Text = "Cobrado: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")
        ' Venta Total

        vStr = "(PLU NOT LIKE '9%' AND Void <> 'V' AND St = '1')"

        totValue = dtOrderTransactions.Compute("Sum(Amount)", vStr)
        If IsDBNull(totValue) Then
            CierreTotal = 0
        Else
            CierreTotal = totValue
        End If
        LblOrdTotalVta.Text = "Venta Total: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")

        ' Total Abierto
        vStr = "Tendered = ' ' and LastTransPointer <> ''"
        Dim res2() As DataRow = dtOrderRecs.Select(vStr)
        Dim Abierto, cbImpuesto As Decimal
        newDt = dtOrderRecs.Clone
        For Each rw As DataRow In res2
            newDt.ImportRow(rw)
        Next
        For Each drOrder As DataRow In newDt.Rows

            ' A transaction belongs to an open record when its LastTransPointer equals
            ' RecPointerExt followed by RecPointer, joined as text.
            vStr = "LastTransPointer = '" & drOrder("RecPointerExt") & drOrder("RecPointer") & "'"

            For Each drTran As DataRow In dtOrderTransactions.Select(vStr)
                If drTran("Void") = "V" Or drTran("St") = "0" Then Continue For
                If Not drTran("PLU").ToString.StartsWith("9") Then
                    Abierto += drTran("Amount")
                    Dim TaxPercent As Decimal
                    ' An unknown TaxCode counts as 0% tax. With Amount 100 and a 16% rate, 16 is
                    ' added to cbImpuesto.
                    If idxTax.TryGetValue(drTran("TaxCode"), rwPlu) Then
                        TaxPercent = rwPlu(1)
                    Else
                        TaxPercent = 0
                    End If
                    Dim taxT As Decimal = drTran("Amount") * (TaxPercent / 100)
                    cbImpuesto += taxT
                End If
            Next

        Next
        LblOrdTotalAbierto.Text = "Total Abierto: " & Abierto.ToString("#,##0.00").PadLeft(12, " ")
        ' IVA adds the stored Tax of closed records to the tax computed here for open records.
        LblOrdTotalIva.Text = "IVA: " & (ivaTot + cbImpuesto).ToString("#,##0.00").PadLeft(12, " ")

        'Fecha de Auto-Cierre
        LblAutoCloseDate.Text = mAutoCloseDate
        'Hora de Auto-Cierre
        LblAutoCloseTime.Text = mAutoCloseTime
        'Fecha de Orden
        LblFechaOrder.Text = mFechaOrder
        'Hora de Order
        LblHoraOrder.Text = mHoraOrder
        'Last Order Used
        LblLastOrderUsed.Text = mLastOrderUsed
        'Last Rec Pointer
        LblLastRecPoint.Text = mLastRecPoint
        'Nombre de Archivo de Orden
        LblFileName.Text = mFileName
        'Orden Cerrada (C) o Abierta (O)
        LblOC.Text = mOrdSta
        'Bussiness name
        LblOrderBussinessName.Text = mOrdBussinessName

        ToolTip1.SetToolTip(LblAutoCloseDate, "AutoCloseDate")
        ToolTip1.SetToolTip(LblAutoCloseTime, "AutoCloseTime")
        ToolTip1.SetToolTip(LblFechaOrder, "OrderDate")
        ToolTip1.SetToolTip(LblFileName, "OrderFileName")
        ToolTip1.SetToolTip(LblHoraOrder, "OrderTime")
        ToolTip1.SetToolTip(LblLastOrderUsed, "LastOrderUsed")
        ToolTip1.SetToolTip(LblLastRecPoint, "LastRecPoint")
        ToolTip1.SetToolTip(LblOC, "OrderStatus")
        ToolTip1.SetToolTip(LblOrderBussinessName, "BussinessName")

    End Sub

    ''' <summary>
    ''' Resets every total to 0.00 and blanks the order header labels, using the same padding as
    ''' FillTotals so the layout does not shift.
    ''' </summary>
    Public Sub ClearTotals()
        Dim CierreTotal As Decimal = 0.0D
        LblOrdTotalCerrado.Text = "Total Cerrado: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")
        LblOrdTotalCambio.Text = "Cambio: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")
        LblOrdTotalCobrado.Text = "Cobrado: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")
        LblOrdTotalVta.Text = "Venta Total: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")
        LblOrdTotalAbierto.Text = "Total Abierto: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")
        LblOrdTotalIva.Text = "IVA: " & CierreTotal.ToString("#,##0.00").PadLeft(12, " ")
        LblAutoCloseDate.Text = String.Empty
        LblAutoCloseTime.Text = String.Empty
        LblFechaOrder.Text = String.Empty
        LblHoraOrder.Text = String.Empty
        LblLastOrderUsed.Text = String.Empty
        LblLastRecPoint.Text = String.Empty
        LblFileName.Text = String.Empty
        LblOC.Text = String.Empty
        LblOrderBussinessName.Text = String.Empty
    End Sub

    Private Sub FrmSQLiteList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Deletes the folder and everything extracted into it; errors, such as a file still in
            ' use, are ignored.
            Directory.Delete(StrTmpDir, True)
        Catch
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Save_OrderFile()
    End Sub

    Public Sub Save_OrderFile()
        SaveFileDialog1.InitialDirectory = "C:\Pos"
        SaveFileDialog1.FileName = "Order9.que"
        SaveFileDialog1.Filter = "que files (*.que)|*.que"
        SaveFileDialog1.DefaultExt = ".que"
        SaveFileDialog1.Title = "Guarda Archivo Order..."

        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            ' Re-extracts the archive named from LblDate, which holds the order number of the last
            ' clicked row, so it needs LoadOrder to have written that archive first. The copy runs
            ' only when extraction reports success and overwrites an existing file.
            If ExtractAllFrom7z(StrTmpDir & "\Order" & LblDate.Text & ".7z", StrTmpDir) Then
                Try
                    File.Copy(StrTmpDir & "\Order1.que", SaveFileDialog1.FileName, True)
                Catch EX As Exception
                    MsgBox(EX.Message)
                End Try
            End If
        End If

    End Sub

    Private Sub FrmSQLiteList_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        dgv.ClearSelection()
    End Sub

    Private Sub TxbDate_TextChanged(sender As Object, e As EventArgs) Handles TxbDate.TextChanged
        Filtro(TxbDate.Text)
    End Sub

    Public Sub Filtro(ByVal stStr As String)
        ' Single quotes are doubled so they stay literal in the filter: typing 12' gives "venta
        ' like '12''%'", matching order numbers starting with that text.
        bsOrders.Filter = "venta like '" & Replace(stStr, "'", "''") & "%'"
        dgv.ClearSelection()
        LblCount.Text = dgv.Rows.Count
    End Sub

    Private Sub BtnCfgEmail_Click(sender As Object, e As EventArgs) Handles BtnCfgEmail.Click
        Dim Frm As New FrmEmailSetup
        Frm.Show()
    End Sub
End Class
