' Lists the rows of the setque table in the grid Dgv. Clicking one of those rows shows that row's
' fields in labels and fills Dgv2 with the cardex rows that share its id. Fill_dgv and LoadData
' each open a fresh SQLiteConnection on the shared connection field, and they run only when the
' database file dbFile exists. FormatoDataGridView1 styles, sizes and sorts both grids. The flag
' bolAlr makes Dgv_CellClick ignore clicks while a load is in progress.
Imports System.Data.Common
Imports System.Data.DataTable
Imports System.Data.SQLite
Imports System.IO.File
Imports System.Windows.Forms.DataGridViewContentAlignment
Public Class FrmCardex
    Dim con As New SQLiteConnection
    Dim cmd As New SQLiteCommand
    ''' <summary>
    ''' Each loader overwrites this text before it runs a query, so the starting value is never
    ''' executed.
    ''' </summary>
    Dim SQLSelect As String = "SELECT date as Fecha FROM backup"
    Private connectionString As String = "Data Source=" + dbFile + ";Version=3;New=False;Compress=True;"
    Private connection As SQLiteConnection
    Dim StrTmpDir As String
    ''' <summary>
    ''' True while Fill_dgv or a click-triggered load runs. Dgv_CellClick does nothing while it is
    ''' set.
    ''' </summary>
    Dim bolAlr As Boolean = False

    Private Sub FrmCardex_Load(sender As Object, e As EventArgs) Handles Me.Load
        Fill_dgv()
    End Sub

    ''' <summary>
    ''' Reads columns 3 to 12 of the setque row with this id into the labels. It then binds that
    ''' id's cardex rows to Dgv2 and sets Lbl9 from the type code read from column 12.
    ''' </summary>
    Sub LoadData(id As Integer)
        ' Only the value "A" from column 12 gives "Automatico". Any other value gives "Manual".
        Dim tipoP As String = "M"

        Lbl0.Text = String.Empty
        Lbl1.Text = String.Empty
        Lbl2.Text = String.Empty
        Lbl3.Text = String.Empty
        lbl4.Text = String.Empty
        lbl5.Text = String.Empty
        lbl6.Text = String.Empty
        lbl7.Text = String.Empty
        lbl8.Text = String.Empty
        ' Lbl9 keeps this bare prefix when the file is missing or no setque row has this id.
        Lbl9.Text = "Proceso:"

        connection = New SQLiteConnection(connectionString)
        'If file exist 
        If Exists(dbFile) Then
            bolAlr = True
            ' validar si la conexion este abierta
            If connection.State <> ConnectionState.Open Then
                connection.Open()
            End If
            SQLSelect = "SELECT * FROM setque WHERE id = " & id
            Dim command As SQLiteCommand = connection.CreateCommand
            command.CommandText = SQLSelect
            Dim sqlite_datareader As SQLiteDataReader = command.ExecuteReader()
            If sqlite_datareader.HasRows Then
                ' If several setque rows share the id, the labels end up holding the last row
                ' read.
                While sqlite_datareader.Read()
                    ' A NULL in any of these columns makes GetString throw. The Try in
                    ' Dgv_CellClick catches it and closes the connection.
                    Lbl0.Text = sqlite_datareader.GetString(3)
                    Lbl1.Text = sqlite_datareader.GetString(4)
                    Lbl2.Text = sqlite_datareader.GetString(5)
                    Lbl3.Text = sqlite_datareader.GetString(6)
                    lbl4.Text = sqlite_datareader.GetString(7)
                    lbl5.Text = sqlite_datareader.GetString(8)
                    lbl6.Text = sqlite_datareader.GetString(9)
                    lbl7.Text = sqlite_datareader.GetString(10)
                    lbl8.Text = sqlite_datareader.GetString(11)
                    tipoP = sqlite_datareader.GetString(12)
                End While
                ' The reader must be closed before the adapter reuses the same command and
                ' connection.
                sqlite_datareader.Close()

                ' printf pads reg to five digits (42 becomes "00042"), so sorting the text column
                ' follows numeric order.
                SQLSelect = "SELECT id, printf('%05d', reg) as reg, folio_ant as ant, folio_nuevo as nuevo " &
                    "FROM cardex WHERE id = " & id

                command.CommandText = SQLSelect
                Dim NameDataTable As New DataTable
                Dim sdaa As New SQLiteDataAdapter(command)
                sdaa.Fill(NameDataTable)
                ' This first call runs before binding, on the grid's old columns. The call after
                ' binding is the one that sizes, hides and sorts the new columns.
                FormatoDataGridView1(Dgv2)
                Dgv2.DataSource = NameDataTable
                connection.Close()
                FormatoDataGridView1(Dgv2)
                ' AllowUserToAddRows is False, so the count has no empty new-row line.
                LblCount2.Text = Dgv2.Rows.Count
                If tipoP = "A" Then Lbl9.Text = "Proceso: Automatico" Else Lbl9.Text = "Proceso: Manual"
            Else
                sqlite_datareader.Close()
            End If
        End If
        connection.Close()
    End Sub

    Sub Fill_dgv()
        connection = New SQLiteConnection(connectionString)
        'If file exist 
        If Exists(dbFile) Then
            bolAlr = True
            ' validar si la conexion este abierta
            If connection.State <> ConnectionState.Open Then
                connection.Open()
            End If

            ' Column 1, Venta, is read by Dgv_CellClick as a yymmdd text. datetime() turns fecha
            ' into "YYYY-MM-DD HH:MM:SS".
            SQLSelect = "SELECT id, fecha_bk as Venta, datetime(fecha) as Fecha FROM setque"

            Dim command As SQLiteCommand = connection.CreateCommand
            command.CommandText = SQLSelect
            Dim NameDataTable As New DataTable
            Dim sdaa As New SQLiteDataAdapter(command)
            sdaa.Fill(NameDataTable)
            FormatoDataGridView1(Dgv)
            Dgv.DataSource = NameDataTable
            connection.Close()
            FormatoDataGridView1(Dgv)
        End If
        connection.Close()
        ' Lowering the flag here lets clicks be handled once the grid is filled.
        LblCount.Text = Dgv.Rows.Count
        bolAlr = False
    End Sub

    ''' <summary>
    ''' Any exception is dropped silently. On a grid with fewer than two columns, Columns(1) throws
    ''' at the Sort step, after the style settings above are already applied.
    ''' </summary>
    Public Sub FormatoDataGridView1(ByVal grid As DataGridView)
        Try
            grid.ReadOnly = True
            grid.AllowUserToAddRows = False
            grid.AllowUserToDeleteRows = True
            grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grid.AllowUserToResizeColumns = True
            grid.AllowUserToResizeRows = False
            grid.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
            grid.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            grid.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            grid.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            grid.RowTemplate.ReadOnly = True
            ' Rows are three pixels taller than the font, and the template stops users from
            ' resizing them.
            grid.RowTemplate.Height = grid.Font.Height + 3
            grid.RowTemplate.Resizable = DataGridViewTriState.False
            grid.RowsDefaultCellStyle.Alignment = MiddleRight
            grid.ColumnHeadersDefaultCellStyle.Alignment = MiddleCenter
            grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            grid.ColumnHeadersVisible = True
            grid.RowHeadersVisible = False
            Dim estiloDGV As New DataGridViewCellStyle
            estiloDGV.BackColor = Drawing.Color.GreenYellow
            grid.AlternatingRowsDefaultCellStyle = estiloDGV
            ' The widths match the aliases used in the queries. The id column is hidden in both
            ' grids, but the click handler still reads it.
            For Each column As DataGridViewColumn In grid.Columns
                If column.Name = "Venta" Then column.Width = 43
                If column.Name = "Fecha" Then column.Width = 125
                If column.Name = "id" Then column.Visible = False
                If column.Name = "reg" Then column.Width = 45
                If column.Name = "ant" Then column.Width = 60
                If column.Name = "nuevo" Then column.Width = 60
            Next
            ' Column 1 is Venta in Dgv and reg in Dgv2. So Dgv is ordered by sale code and Dgv2 by
            ' padded register number.
            grid.Sort(grid.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            grid.ClearSelection()
            grid.Refresh()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Dgv_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellClick
        If bolAlr = False Then
            ' A click with no row selected, or one on the header (RowIndex -1), loads nothing.
            If Dgv.SelectedRows.Count = 0 Then Return
            LblDate.Text = String.Empty
            LblId.Text = String.Empty
            LblCount2.Text = 0
            ' A blank mm/dd/yyyy placeholder, shown until the sale code is parsed.
            LblFechaVenta.Text = "  /  /    "
            If e.RowIndex >= 0 Then
                Dim strTmp As String
                Try
                    bolAlr = True

                    ' Cells are read by row index, so they follow the sorted display order.
                    strTmp = Dgv.Rows(e.RowIndex).Cells(1).Value

                    Dim idx As Integer = Dgv.Rows(e.RowIndex).Cells(0).Value

                    Try
                        ' "240315" gives "03/15/2024". A value that is shorter or Nothing throws,
                        ' and the catch shows "00/00/0000" instead.
                        LblFechaVenta.Text = strTmp.Substring(2, 2) & "/" & strTmp.Substring(4, 2) & "/20" & strTmp.Substring(0, 2)
                    Catch ex As Exception
                        LblFechaVenta.Text = "00/00/0000"
                    End Try

                    If Not IsDBNull(idx) Then
                        LblId.Text = idx
                        LblDate.Text = strTmp
                        LoadData(idx)
                    End If

                    bolAlr = False
                Catch ex As Exception
                    ' A failed load lowers the flag too, so later clicks still load their run.
                    connection.Close()
                    bolAlr = False
                End Try
            End If
        End If

    End Sub

    Private Sub FrmCardex_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Clears the highlight on the initial row, so the grid opens with nothing selected until
        ' the user clicks.
        Dgv.ClearSelection()
    End Sub
End Class
