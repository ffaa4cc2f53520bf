Imports System.Data.SqlClient
Imports System.IO
Imports System.Data
Imports System.Runtime.InteropServices
Public Class CatPOSB

    Dim sqlstr As String
    Dim adapter As SqlDataAdapter

    ''' <summary>
    ''' This start value lasts only until the form loads, when CatPOSB_Load replaces it with the
    ''' current directory; every CSV export and import below builds its path from it.
    ''' </summary>
    Dim strPath As String = VarsSubsFuncs.strPathReps
    ''' <summary>
    ''' Scratch fields for one decoded SKU record. GetSKUValues overwrites them on each call and the
    ''' fill routines read them straight away, so they only ever hold the most recent record.
    ''' </summary>
    Dim strUPC, strLongDesc, strPlu, strTabIva, strUnidad, strShortDes, strUPCAlt As String
    Dim strPrecio, strDept, strInPack, strUnits As String
    Dim strPrice2, strPrice3, strPrice4, strPrice2Q, strPrice3Q, strPrice4Q As String

    ''' <summary>
    ''' Result of the last BtnQryRecs query; Button4_Click exports this table even after the grid
    ''' has moved on to another view.
    ''' </summary>
    Dim dtRes1 As New DataTable
    Private Sub CatPOSB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When this changes the index, SelectedIndexChanged fires and getSKU loads the first
        ' entry, but the PLU table bound below replaces that view.
        cboSKU.SelectedIndex = 0
        strPath = CurDir() & "\"
        ' The first call sets grid-wide properties, including the row template, before any rows
        ' exist. The second call, after binding, reaches the bound table's columns and autosizes
        ' them.
        FormatoDataGridView()
        DgvPosB.DataSource = dtPOSBPlus
        FormatoDataGridView(True, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPlus.Click
        ' Unbinding first drops the columns generated for the previous table, so the formatting
        ' after binding sees only the PLU table's columns.
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dtPOSBPlus
        FormatoDataGridView(True, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnEmpleados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEmpleados.Click
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dtPOSBEmp
        FormatoDataGridView(True, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub btnIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIVA.Click
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dtPOSBTax
        FormatoDataGridView(True, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnFlash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFlash.Click
        ' Without the autosize used by the other views, so the fixed widths stay.
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, False)
        ' Clone copies only the sales schema, so the combined table starts empty and the three
        ' sources are stacked into it in a fixed order.
        Dim dtGral As DataTable = dtPOSBFlashSales.Clone
        ' The section markers fill two columns, so they are only added when the schema has more
        ' than one; otherwise the empty clone is shown.
        If dtGral.Columns.Count > 1 Then
            dtGral.Rows.Add("---SALES---", "-----")
            If dtPOSBFlashSales.Rows.Count > 0 Then
                ' Merge appends the source rows under the marker just added. Example: 3 sales
                ' rows, 2 adjustments and 0 receipts give 1+3+1+1+2+1+1 = 10 grid rows, so
                ' LblCount also counts markers and blank rows.
                dtGral.Merge(dtPOSBFlashSales)
            End If
            dtGral.Rows.Add("", "")
            dtGral.Rows.Add("-ADJUSTMENTS-", "-----")
            If dtPOSBFlashAdjustments.Rows.Count > 0 Then
                dtGral.Merge(dtPOSBFlashAdjustments)
            End If
            dtGral.Rows.Add("", "")
            dtGral.Rows.Add("-RECEIPTS-", "-----")
            If dtPOSBFlashReceipts.Rows.Count > 0 Then
                dtGral.Merge(dtPOSBFlashReceipts)
            End If
        End If
        DgvPosB.DataSource = dtGral
        FormatoDataGridView(False, False)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnLAN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLAN.Click
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dtPOSBLAN
        FormatoDataGridView(True, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnTerminales_Click(sender As System.Object, e As System.EventArgs) Handles BtnTerminales.Click
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dtPOSBTerminales
        FormatoDataGridView(True, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnGrupos_Click(sender As System.Object, e As System.EventArgs) Handles BtnGrupos.Click
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dtPOSBGrupos
        FormatoDataGridView(True, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnPuertos_Click(sender As System.Object, e As System.EventArgs) Handles BtnPuertos.Click
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dtPOSBRemotos
        FormatoDataGridView(True, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnPLUsToCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPLUsToCsv.Click
        ' Written with a header row to the folder chosen at load; BtnCsvToPlu_Click reads this
        ' same file name back.
        DataTable_To_Text(dtPOSBPlus, strPath & "PosBPlus.csv", True, ",")
    End Sub
    Private Sub BtnEmpToCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEmpToCsv.Click
        DataTable_To_Text(dtPOSBEmp, strPath & "PosBEmp.csv", True, ",")
    End Sub
    Private Sub BtnTaxToCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTaxToCsv.Click
        DataTable_To_Text(dtPOSBTax, strPath & "PosBTax.csv", True, ",")
    End Sub
    Private Sub BtnCsvToPlu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCsvToPlu.Click
        ' Reads the exported file into a new table that is only shown, so dtPOSBPlus itself is not
        ' replaced by the file contents.
        Dim dt As New DataTable
        dt = Text_To_DataTable(strPath & "PosBPlus.csv", ","c, True)
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dt
        FormatoDataGridView(False, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnCsvToEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCsvToEmp.Click
        Dim dt As New DataTable
        dt = Text_To_DataTable(strPath & "PosBEmp.csv", ","c, True)
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dt
        FormatoDataGridView(False, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub BtnCsvToTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCsvToTax.Click
        Dim dt As New DataTable
        dt = Text_To_DataTable(strPath & "PosBTax.csv", ","c, True)
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dt
        FormatoDataGridView(False, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Starts the external reader with the current POS file path as its argument; a failure
            ' to start is swallowed and nothing is shown.
            Process.Start("LeePOSRHex.exe", strPOSBFile)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtnQryRecs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnQryRecs.Click
        Dim dtSel As New DataTable
        Dim arrSel() As DataRow
        Dim Filtro As String

        ' Any later failure is shown in a message and an empty table is shown. That covers a bad
        ' filter expression and a grid not bound to a DataTable, where dtSel is Nothing.
        dtSel = TryCast(DgvPosB.DataSource, DataTable)
        Try
            ' Reset before the query, so a failed or empty query leaves an empty table rather than
            ' the previous result, both in the grid and for Button4_Click.
            dtRes1 = New DataTable
            Filtro = TxbQryRecs.Text.Trim

            ' Filtro is a DataTable.Select expression over the bound columns, such as
            ' "Departamento = '12'"; an empty expression returns every row.
            arrSel = dtSel.Select(Filtro, Nothing)
            ' CopyToDataTable throws on an empty row array, so with no matches dtRes1 stays an
            ' empty table with no columns.
            If arrSel.Length > 0 Then
                dtRes1 = arrSel.CopyToDataTable()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        DgvPosB.DataSource = Nothing
        FormatoDataGridView(False, True)
        DgvPosB.DataSource = dtRes1
        FormatoDataGridView(False, True)
        LblCount.Text = DgvPosB.Rows.Count
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        DataTable_To_Text(dtRes1, strPath & "SelectQ.csv", True, ",")
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Opens the current directory. strPath was taken from it at load, so this shows where the
        ' CSV files went as long as the directory has not changed since.
        Process.Start("explorer.exe", CurDir())
    End Sub
    Sub FormatoDataGridView(Optional ByVal bolarc As Boolean = False, Optional ByVal bolSort As Boolean = True)
        ' Any failure ends formatting at that point with no message, and the settings after it are
        ' not applied.
        Try

            Me.DgvPosB.ReadOnly = True
            Me.DgvPosB.AllowUserToAddRows = False
            Me.DgvPosB.AllowUserToDeleteRows = True
            Me.DgvPosB.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Me.DgvPosB.AllowUserToResizeColumns = True
            Me.DgvPosB.AllowUserToResizeRows = False
            Me.DgvPosB.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
            Me.DgvPosB.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            Me.DgvPosB.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            Me.DgvPosB.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            Me.DgvPosB.RowTemplate.ReadOnly = True
            ' The row template only affects rows created later, which is why callers format once
            ' before binding.
            Me.DgvPosB.RowTemplate.Height = Me.DgvPosB.Font.Height + 3
            Me.DgvPosB.RowTemplate.Resizable = DataGridViewTriState.False
            Me.DgvPosB.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.DgvPosB.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.DgvPosB.ColumnHeadersVisible = True
            Me.DgvPosB.RowHeadersVisible = False
            Dim newEstilo As New DataGridViewCellStyle

            newEstilo.BackColor = Color.GreenYellow
            Me.DgvPosB.AlternatingRowsDefaultCellStyle = newEstilo
            ' Each column setting is guarded by Contains, so one routine serves every table shown
            ' here and skips names a table lacks.
            If DgvPosB.Columns.Contains("Price1") Then
                DgvPosB.Columns("Price1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            ' Format strings change display only for numeric cell values. In dtSKUDec only Precio
            ' is Decimal, so its other columns show their text unchanged.
            If DgvPosB.Columns.Contains("Price1") Then DgvPosB.Columns("Price1").DefaultCellStyle.Format = "N2"

            If DgvPosB.Columns.Contains("Price2") Then
                DgvPosB.Columns("Price2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("Price2") Then DgvPosB.Columns("Price2").DefaultCellStyle.Format = "N2"
            If DgvPosB.Columns.Contains("Price3") Then
                DgvPosB.Columns("Price3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("Price3") Then DgvPosB.Columns("Price3").DefaultCellStyle.Format = "N2"
            If DgvPosB.Columns.Contains("Price4") Then
                DgvPosB.Columns("Price4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("Price4") Then DgvPosB.Columns("Price4").DefaultCellStyle.Format = "N2"

            If DgvPosB.Columns.Contains("Tax") Then
                DgvPosB.Columns("Tax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("Tax") Then DgvPosB.Columns("Tax").DefaultCellStyle.Format = "N2"

            If DgvPosB.Columns.Contains("Class") Then
                DgvPosB.Columns("Class").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("Dept") Then
                DgvPosB.Columns("Dept").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            If DgvPosB.Columns.Contains("Call") Then
                DgvPosB.Columns("Call").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If


            ' These fixed widths last only while bolarc is False; the AutoResizeColumns call below
            ' replaces them with widths that fit the displayed cells.
            If DgvPosB.Columns.Contains("UPC") Then DgvPosB.Columns("UPC").Width = 90
            If DgvPosB.Columns.Contains("Nombre Largo") Then DgvPosB.Columns("Nombre Largo").Width = 160
            If DgvPosB.Columns.Contains("Nombre Corto") Then DgvPosB.Columns("Nombre Corto").Width = 90
            If DgvPosB.Columns.Contains("PLU") Then DgvPosB.Columns("PLU").Width = 60
            If DgvPosB.Columns.Contains("Precio") Then DgvPosB.Columns("Precio").Width = 70
            If DgvPosB.Columns.Contains("UPC Alterno") Then DgvPosB.Columns("UPC Alterno").Width = 90
            If DgvPosB.Columns.Contains("Tabla IVA") Then DgvPosB.Columns("Tabla IVA").Width = 22
            If DgvPosB.Columns.Contains("Unidad") Then DgvPosB.Columns("Unidad").Width = 60
            If DgvPosB.Columns.Contains("Departamento") Then DgvPosB.Columns("Departamento").Width = 40
            If DgvPosB.Columns.Contains("InPack") Then DgvPosB.Columns("InPack").Width = 22
            If DgvPosB.Columns.Contains("Units") Then DgvPosB.Columns("Units").Width = 22

            If DgvPosB.Columns.Contains("Short") Then DgvPosB.Columns("Short").Width = 95
            If DgvPosB.Columns.Contains("Long") Then DgvPosB.Columns("Long").Width = 165
            If DgvPosB.Columns.Contains("Price1") Then DgvPosB.Columns("Price1").Width = 70
            If DgvPosB.Columns.Contains("Tax") Then DgvPosB.Columns("Tax").Width = 20

            If DgvPosB.Columns.Contains("Precio") Then
                DgvPosB.Columns("Precio").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("UPC") Then
                DgvPosB.Columns("UPC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("UPC Alterno") Then
                DgvPosB.Columns("UPC Alterno").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("Price1") Then
                DgvPosB.Columns("Price1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("Tabla IVA") Then
                DgvPosB.Columns("Tabla IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("InPack") Then
                DgvPosB.Columns("InPack").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("Units") Then
                DgvPosB.Columns("Units").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("UPC") Then
                DgvPosB.Columns("UPC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If DgvPosB.Columns.Contains("UPC Alterno") Then
                DgvPosB.Columns("UPC Alterno").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            ' Three decimals match GetSKUValues dividing the stored price by 1000: a stored 12345
            ' shows as 12.345.
            If DgvPosB.Columns.Contains("Precio") Then DgvPosB.Columns("Precio").DefaultCellStyle.Format = "N3"
            If DgvPosB.Columns.Contains("Price1") Then DgvPosB.Columns("Price1").DefaultCellStyle.Format = "N2"

            If bolarc = True Then
                Me.DgvPosB.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
            End If
            Me.DgvPosB.ClearSelection()
            ' Runs on every format call. readSQL writes its own elapsed time after its last format
            ' call, so its value stands until the next view change.
            LblTimePOSR.Text = mTimeReadPOS
        Catch ex As Exception
        End Try
    End Sub
    Private Sub BtnSKU_Click(sender As System.Object, e As System.EventArgs) Handles BtnSKU.Click
        ' Reloads the selected source on demand; changing the combo selection does the same.
        getSKU(cboSKU.Text)
    End Sub
    Sub getSKU(ByVal strF As String)
        ' "SQL" loads records from the database. Any other entry is taken as a file name under the
        ' pos folder.
        If strF = "SQL" Then
            readSQL()
            Exit Sub
        End If
        Dim strTemp As String = strPOSBFile
        ' The shared file path and record array are saved and POSRArray is emptied, so loading
        ' this file leaves the main POS data untouched once they are restored below.
        Dim arrTemp() As String = POSRArray
        POSRArray = New String() {}

        Dim strPath As String
        If mBolLocal = True Then
            ' Example: with mBolLocal True, server "SRV" and entry "X", the file read is
            ' \\SRV\c\pos\X, through its copy \\SRV\c\pos\X_bk.
            strPath = "\\" & strServerName & "\c\"
        Else
            strPath = "C:\"
        End If

        strPOSBFile = strPath & "pos\" & strF

        Try
            ' The copy, not the live file, is parsed. Overwrite is on, so a _bk left by an earlier
            ' failed delete is replaced.
            System.IO.File.Copy(strPOSBFile, strPath & "pos\" & strF & "_bk", True)
            strPOSBFile = strPOSBFile & "_bk"
            CargaPOSBArray(strPOSBFile)
            fillDatatableFromArray(POSRArray)
            DgvPosB.DataSource = Nothing
            FormatoDataGridView()
            DgvPosB.DataSource = dtSKUDec
            FormatoDataGridView()
            Try
                ' A failed delete is ignored; the leftover copy is overwritten on the next load.
                File.Delete(strPOSBFile)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' The grid is emptied, so the table shown before does not pass for the chosen file.
            DgvPosB.DataSource = Nothing
        End Try
        ' These run after both the success and the failure path, so the shared path and array are
        ' always put back.
        strPOSBFile = strTemp
        POSRArray = arrTemp
        LblCount.Text = DgvPosB.Rows.Count
    End Sub

    Public Sub fillDatatableFromArray(ByVal Array As String())
        ' Rebuilds dtSKUDec from scratch with one text column per field and a Decimal Precio. An
        ' empty array leaves the table with its columns and no rows.
        dtSKUDec = New DataTable
        dtSKUDec.Columns.Add("UPC")
        dtSKUDec.Columns.Add("Nombre Largo")
        dtSKUDec.Columns.Add("Nombre Corto")
        dtSKUDec.Columns.Add("PLU")
        dtSKUDec.Columns.Add("Unidad")
        dtSKUDec.Columns.Add("Precio", GetType(System.Decimal))
        dtSKUDec.Columns.Add("UPC Alterno")
        dtSKUDec.Columns.Add("Departamento")
        dtSKUDec.Columns.Add("Tabla IVA")
        dtSKUDec.Columns.Add("InPack")
        dtSKUDec.Columns.Add("Units")

        If Array.Length = 0 Then Exit Sub

        For Each Item As String In Array
            ' Only items beginning with "3132" are decoded; every other item is skipped.
            If Item.StartsWith("3132") = False Then Continue For
            ' GetSKUValues leaves its results in the shared fields and the row below copies them,
            ' so nothing may run between the two.
            Call GetSKUValues(Item)

            Dim dtr As DataRow = dtSKUDec.NewRow
            dtr.Item("UPC") = strUPC
            dtr.Item("Nombre Largo") = strLongDesc
            dtr.Item("Nombre Corto") = strShortDes
            dtr.Item("PLU") = strPlu
            dtr.Item("Unidad") = strUnidad
            dtr.Item("Precio") = strPrecio
            dtr.Item("UPC Alterno") = strUPCAlt
            dtr.Item("Departamento") = strDept
            dtr.Item("Tabla IVA") = strTabIva
            dtr.Item("InPack") = strInPack
            dtr.Item("Units") = strUnits
            dtSKUDec.Rows.Add(dtr)
        Next

        If dtSKUDec.Rows.Count > 0 Then
            ' UPC is a text column, so the sort compares text. ToTable produces a new table in
            ' that order, and dtSKUDec is replaced by it so readers get rows already sorted.
            dtSKUDec.DefaultView.Sort = "UPC ASC"
            Dim newdt As DataTable
            newdt = dtSKUDec.DefaultView.ToTable
            dtSKUDec = New DataTable
            dtSKUDec = newdt
        End If

    End Sub

    Sub GetSKUValues(ByVal strD As String, Optional ByVal strS As String = "")
        ' Field offsets are relative to iAdd. File records put every field 22 places further on
        ' than database records; the case is chosen from cboSKU.Text, not from the caller, so the
        ' combo text must match the record source.
        Dim iAdd As Integer = 22
        Select Case cboSKU.Text
            Case "SQL"
                iAdd = 0
                ' Database records take the UPC from the index column: characters 2 to 13, so
                ' "AB123456789012" gives "123456789012".
                strUPC = strS.Substring(2, 12)
            Case Else
                iAdd = 22
                strUPC = HexToStr(LeerPOStringHex(strD, 3, 12))
        End Select
        strLongDesc = HexToStr(LeerPOStringHex(strD, iAdd + 1, 24)).Trim
        strPlu = HexToStr(LeerPOStringHex(strD, iAdd + 37, 5)).Trim
        strUnidad = HexToStr(LeerPOStringHex(strD, iAdd + 49, 6)).Trim
        strShortDes = HexToStr(LeerPOStringHex(strD, iAdd + 73, 12)).Trim
        strUPCAlt = HexToStr(LeerPOStringHex(strD, iAdd + 85, 12)).Trim

        ' The raw price is scaled down by 1000, so 12345 becomes 12.345. The result is stored as
        ' text and converted when it reaches the Decimal Precio column.
        strPrecio = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 97, 4), 4, False) / 1000
        strTabIva = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 179, 1), 4, False).Trim
        strDept = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 187, 2), 4, False).Trim
        strPrice2 = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 193, 2), 4, False).Trim
        strPrice3 = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 197, 2), 4, False).Trim
        strPrice4 = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 201, 2), 4, False).Trim
        strPrice2Q = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 205, 1), 4, False).Trim
        strPrice3Q = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 207, 1), 4, False).Trim
        strPrice4Q = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 209, 1), 4, False).Trim
        strInPack = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 231, 1), 4, False).Trim
        strUnits = ConvertPOSRHextoDec(LeerPOStringHex(strD, iAdd + 233, 1), 4, False).Trim

        ' Fields that must be numbers are blanked when they are not. A trimmed " 12" stays "12",
        ' "AB" becomes empty, and an empty field stays empty. Unidad and Tabla IVA are kept as
        ' read.
        If IsNumeric(strPlu) = False Then strPlu = String.Empty
        If IsNumeric(strUPCAlt) = False Then strUPCAlt = String.Empty
        If IsNumeric(strDept) = False Then strDept = String.Empty
        If IsNumeric(strInPack) = False Then strInPack = String.Empty
        If IsNumeric(strUnits) = False Then strUnits = String.Empty

    End Sub
    Sub readSQL()
        Dim cn As New SqlClient.SqlConnection
        Dim cm As New SqlClient.SqlCommand
        Dim cm2 As New SqlClient.SqlCommand
        Dim regPOSB As String = "SOFTWARE\ODBC\ODBC.INI\SKUdb"

        ' Without the per-user ODBC data source the method returns silently and the grid keeps
        ' what it showed.
        If My.Computer.Registry.CurrentUser.OpenSubKey(regPOSB) Is Nothing Then Exit Sub

        ' Times the open, fill, decode and binding together; the result is shown in seconds, with
        ' 1234 ms giving "1.234".
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim conn As New Odbc.OdbcConnection("dsn=SKUdb;uid=<user>;pwd=<password>;")
        ' CONVERT style 2 turns the binary SKU_Record into hex text without a 0x prefix, the same
        ' hex text that GetSKUValues decodes on the file path.
        Dim sqlSKUs As String = "SELECT [SKU_INDEX],CONVERT(VARCHAR(MAX),SKU_Record,2),[ID_INDEX] FROM dbo.SKU2"
        Dim cm4 As New Odbc.OdbcCommand(sqlSKUs)

        Try
            conn.Open()

            Dim adapter4 As New Odbc.OdbcDataAdapter(sqlSKUs, conn)
            ' Fill adds rows to whatever dtSKUdb already holds, so it is emptied first.
            dtSKUdb.Clear()
            adapter4.Fill(dtSKUdb)
            conn.Close()
            fillDatatable(dtSKUdb)
            DgvPosB.DataSource = Nothing
            FormatoDataGridView()
            DgvPosB.DataSource = dtSKUDec
            FormatoDataGridView()
            LblCount.Text = DgvPosB.Rows.Count
            LblTimePOSR.Text = (sw.ElapsedMilliseconds / 1000).ToString("##,##0.000")
        Catch myerror As Odbc.OdbcException
            MsgBox(myerror.Message.ToString)
        Finally
            conn.Close()
            conn.Dispose()
        End Try
    End Sub
    Public Sub fillDatatable(ByVal dt As DataTable)
        ' Same layout as fillDatatableFromArray, but every database row is decoded with no prefix
        ' filter.
        dtSKUDec = New DataTable
        dtSKUDec.Columns.Add("UPC")
        dtSKUDec.Columns.Add("Nombre Largo")
        dtSKUDec.Columns.Add("Nombre Corto")
        dtSKUDec.Columns.Add("PLU")
        dtSKUDec.Columns.Add("Unidad")
        dtSKUDec.Columns.Add("Precio", GetType(System.Decimal))
        dtSKUDec.Columns.Add("UPC Alterno")
        dtSKUDec.Columns.Add("Departamento")
        dtSKUDec.Columns.Add("Tabla IVA")
        dtSKUDec.Columns.Add("InPack")
        dtSKUDec.Columns.Add("Units")

        For Each raw In dt.Rows
            ' Column 1 holds the hex record and column 0 the SKU_INDEX text from which the UPC is
            ' cut.
            Call GetSKUValues(raw(1), raw(0))
            Dim dtr As DataRow = dtSKUDec.NewRow
            dtr.Item("UPC") = strUPC
            dtr.Item("Nombre Largo") = strLongDesc
            dtr.Item("Nombre Corto") = strShortDes
            dtr.Item("PLU") = strPlu
            dtr.Item("Unidad") = strUnidad
            dtr.Item("Precio") = strPrecio
            dtr.Item("UPC Alterno") = strUPCAlt
            dtr.Item("Departamento") = strDept
            dtr.Item("Tabla IVA") = strTabIva
            dtr.Item("InPack") = strInPack
            dtr.Item("Units") = strUnits
            dtSKUDec.Rows.Add(dtr)
        Next
        If dtSKUDec.Rows.Count > 0 Then
            dtSKUDec.DefaultView.Sort = "UPC ASC"
            Dim newdt As DataTable
            newdt = dtSKUDec.DefaultView.ToTable
            dtSKUDec = New DataTable
            dtSKUDec = newdt
        End If
    End Sub

    Private Sub cboSKU_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboSKU.SelectedIndexChanged
        ' Picking an entry loads it straight away, so choosing "SQL" queries the database at once.
        getSKU(cboSKU.Text)
    End Sub


End Class
