' Renumbers the folios in an Order .que file, either run by hand or started by a closing batch
' file. CargaOrderQuePosB reads the file into listOrderQ and dtOrderRecs, and LoadOrders filters
' tendered records with a nonzero charge into dtResult, which the grid shows. Folios are then
' filled by AsignarFolios or by the automatic background pass: each writes the number as four
' base-40 characters at offset 94 of the record's line in listOrderQ and logs it through
' SaveFolCdx. SaveChanges writes listOrderQ back, updates the SNC value, stores statistics, emails
' a summary and reloads. Form fields and globals (dtResult, strLastFolio, maxA, listOrderQ, the
' folIni/folFin counters) carry state between steps, so a load must come before assigning,
' verifying or saving.
Imports System.IO
Imports System.ComponentModel

Public Class FrmSetQue
    ''' <summary>
    ''' Result of the last LoadOrderQue call in CargaOrderQuePosB; the rest of the load only runs
    ''' when it is True.
    ''' </summary>
    Dim bolReadOrder As Boolean
    ''' <summary>
    ''' Settings file with five lines in fixed order: server name, ChkLocal state, order file name,
    ''' ChkBK state and backup date as MMddyyyy. LeeSettingsDat and GuardaSettingsDat must agree on
    ''' that order.
    ''' </summary>
    Dim strDatFile As String = "C:\POS\NQue.dat"
    ''' <summary>
    ''' Held as a String but stepped with numeric operators: "000121" += 1 becomes "122", so leading
    ''' zeros are lost and each write pads it back with PadLeft(6, "0").
    ''' </summary>
    Dim strLastFolio As String
    ''' <summary>
    ''' Number of loaded rows whose Folio10 is blank, shown in TxbSinF.
    ''' </summary>
    Dim intTotalSinFolio As Integer
    ''' <summary>
    ''' Columns are Folio, Cuenta, Terminal, Hora, Dia, Mesero, Total, ExtRec, Rec, Pointer in that
    ''' order; the verify workers read cells 0, 6, 7 and 8 by position and depend on it.
    ''' </summary>
    Dim dtResult As New DataTable
    Public idxFol As Dictionary(Of String, DataRow)

    ''' <summary>
    ''' Folios assigned in the current pass, used only to paint matching grid rows light blue.
    ''' </summary>
    Dim lstFolios As New List(Of String)
    ''' <summary>
    ''' Every Folio10 string from the loaded records, blanks included; fill-blanks mode skips these
    ''' numbers and adds each one it hands out.
    ''' </summary>
    Dim lstFoliosOrder As New List(Of String)
    ''' <summary>
    ''' Report lines built by the verify workers; the completed handler opens FrmFoliosF only when
    ''' it holds between 1 and 2499 entries.
    ''' </summary>
    Public lstFoliosErr As New List(Of String)
    Dim errCount As Integer
    ''' <summary>
    ''' Set on a bad unattended date, and by the automatic pass when any row is damaged or has no
    ''' folio; in unattended mode only True makes the completed handler call SaveChanges.
    ''' </summary>
    Dim bolErr As Boolean = False

    ''' <summary>
    ''' Valid folios from 1 to 999999 found by the automatic pass; FixFolio never hands out a number
    ''' in this list.
    ''' </summary>
    Dim existingNumbers As New List(Of Int32)
    Dim existingNumbersM As New List(Of Int32)

    ''' <summary>
    ''' When True, CargaOrderQuePosB asks ChkRec1 whether the file was already modified; SaveChanges
    ''' turns it off while it reloads its own output.
    ''' </summary>
    Dim bolChkRec1 As Boolean = True

    ''' <summary>
    ''' Set by FixFolio when numbering wraps from 999999 back to 1; SaveChanges then updates the SNC
    ''' value even when the last folio is not larger, and clears it.
    ''' </summary>
    Dim bolVuelta As Boolean = False
    ''' <summary>
    ''' Bit mask built by four label double-clicks (1, 2, 4, 8); BtnBkps_Click reads it and resets
    ''' it.
    ''' </summary>
    Dim countDClick As Integer
    ''' <summary>
    ''' At first the command-line date as mmddyy; after each successful load it is rebuilt from myr,
    ''' mmo and mda, the value SaveLastFol and the email subject use.
    ''' </summary>
    Dim bkDate As String

    ''' <summary>
    ''' Automatic-pass bounds: minA is the lowest valid folio, maxA the last folio counted as in use
    ''' (advanced by FixFolio on each assignment), maxAm the highest valid folio.
    ''' </summary>
    Dim minA As Integer = 0
    Dim maxA As Integer = 0
    Dim maxAm As Integer = 0
    ''' <summary>
    ''' Sets up the form, then chooses interactive or unattended mode from the command line; in
    ''' unattended mode it runs load, check and automatic verification and ends the process instead
    ''' of waiting for the user.
    ''' </summary>
    Private Sub FrmSetQue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetResources()
        Create_db()
        Directory.CreateDirectory("C:\Pos")
        BtnYY.Enabled = True

        Dim bolAux1 As String = Environment.Is64BitProcess
        Dim bolAux2 As String = Environment.Is64BitOperatingSystem

        Dim version As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        LblVer.Text = "v" & System.Diagnostics.FileVersionInfo.GetVersionInfo(version).ProductVersion

        ' GetCommandLineArgs includes the executable path, so a count of 1 means no arguments.
        ' With arguments, each must be numeric and the last one becomes bkDate; a non-numeric one
        ' ends the process at once through End.
        If Environment.GetCommandLineArgs().Count = 1 Then
            mSetQuebolAuto = False
        Else
            For intRt As Integer = 1 To Environment.GetCommandLineArgs.Count - 1 Step 1
                bkDate = Environment.GetCommandLineArgs(intRt)
                If IsNumeric(bkDate) = True Then
                    mSetQuebolAuto = True
                Else
                    MsgBox("Parametro de fecha incorrecto: " & bkDate & vbCrLf & "Debe de estar en el formato: mmddaa" & vbCrLf & vbCrLf & "Ejemplo: " & vbCrLf & vbCrLf & "  SetQueW.exe 101518")
                    Application.Exit()
                    End
                End If
            Next
        End If

        ' Items come out as "Order" for 0 (Trim("0") strips the trailing zero of "Order0") and
        ' "Order1" to "Order9"; index 1 is "Order1", the same index ChkBK forces.
        For intCtaOrder As Integer = 0 To 9 Step 1
            CboOrder.Items.Add(("Order" & intCtaOrder).Trim("0"))
        Next
        CboOrder.SelectedIndex = 1
        DtpOrder.Format = DateTimePickerFormat.Custom
        DtpOrder.CustomFormat = "yyyy/MM/dd"
        DtpOrder.Value = Now()

        ' Runs after the defaults above so saved settings override them; setting ChkBK here can
        ' fire ChkBK_CheckedChanged and move the order choice back to index 1.
        LeeSettingsDat()

        TxbServerName.Enabled = (ChkLocal.Checked = False)
        TxbServerName.Text = strServerName

        DtpOrder.Enabled = ChkBK.Checked

        BtnSave.Enabled = False
        BtnCalc.Enabled = False
        BtnVerifica.Enabled = False
        ChkNeg.Checked = True
        BtnAuto.Enabled = False
        BtnAuto.Visible = True
        BtnOrder.Visible = False

        ' ChkModAll is hidden and checked, so interactive AsignarFolios renumbers every row unless
        ' code changes the box.
        ChkModAll.Visible = False

        ChkModAll.Checked = True
        ChkInv.Checked = True

        ' "M" or "A" tags the run in Save_db_log and in the email text.
        proceso = "M"

        If mSetQuebolAuto = True Then
            Me.WindowState = FormWindowState.Minimized
            If bkDate = String.Empty Then
                MsgBox("Parametro de fecha incorrecto: " & bkDate & vbCrLf & "Debe de estar en el formato: MMDDAA" & vbCrLf & vbCrLf & "Ejemplo: " & vbCrLf & vbCrLf & "  SetQueW.exe 101518")
                bolErr = True
                Application.Exit()
                End
            End If
            Try
                ' mmddyy is rearranged into yyyy/MM/dd: "101518" gives "20" & "18" & "/" & "10" &
                ' "/" & "15" = "2018/10/15". Fewer than six characters makes Substring throw,
                ' which lands in the Catch and exits.
                DtpOrder.Value = CDate("20" & bkDate.Substring(4, 2) & "/" & bkDate.Substring(0, 2) & "/" & bkDate.Substring(2, 2))
            Catch ex As Exception
                MsgBox("Parametro de fecha incorrecto: " & bkDate & vbCrLf & "Debe de estar en el formato: MMDDAA" & vbCrLf & vbCrLf & "Ejemplo: " & vbCrLf & vbCrLf & "  SetQueW.exe 082718")
                bolErr = True
                Application.Exit()
                End
            End Try
            If bolErr = False Then
                proceso = "A"
                ' Unattended runs always read the backup for that date from the local disk.
                ChkBK.Checked = True
                ChkLocal.Checked = True
                ChkInv.Checked = True
                ' Unattended chain: load, then AutoVerifica only when ChkRec1 reports the file
                ' untouched. AutoVerifica returns at once and its completed handler saves if
                ' needed and ends the process; any other outcome exits without saving.
                If CargaOrderQuePosB(0) = True Then
                    If ChkRec1() = False Then
                        AutoVerifica()
                    Else
                        Application.Exit()
                        End
                    End If
                Else
                    Application.Exit()
                    End
                End If
            Else
                mSetQuebolAuto = False
                Me.WindowState = FormWindowState.Normal
            End If
        End If

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub FrmSetQue_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        CleanResources()

    End Sub

    ' Lee Order a Que
    Private Sub BtnLeeOrd_Click(sender As Object, e As EventArgs) Handles BtnLeeOrd.Click
        CargaOrderQuePosB()
    End Sub


    ''' <summary>
    ''' Carga Cuentas de Order.que que no esten pagadas y esten negativas.
    ''' </summary>
    Function CargaOrderQuePosB(Optional intR As Integer = 0) As Boolean
        ' Returns True only when the read succeeded, any damage or prior-modification prompt was
        ' answered Yes or not needed, and LoadOrders succeeded; a No answer jumps to Termina so
        ' the read time is still shown.
        CargaOrderQuePosB = False
        Dim myWatch As Stopwatch = New Stopwatch()
        myWatch = Stopwatch.StartNew()

        ' Settings are saved before reading so the next start reopens the same server, file and
        ' date.
        GuardaSettingsDat()
        DGVOrders.DataSource = Nothing
        BtnSave.Enabled = False
        BtnCalc.Enabled = False
        BtnAuto.Enabled = False

        TxbFolNonSet.Clear()
        TxbLastFol.Clear()
        TxbOrdersTotal.Clear()

        bolReadOrder = False
        ' Passes the selected order index, server, local flag, backup flag and the picker date as
        ' MMddyyyy.
        bolReadOrder = LoadOrderQue(CboOrder.SelectedIndex, TxbServerName.Text.Trim, ChkLocal.Checked, ChkBK.Checked, DtpOrder.Value.ToString("MMddyyyy"), True, True)

        If bolReadOrder = True Then
            ' False means CheckOrderPointersLines found damaged records; unattended mode logs
            ' their count and ends the process, interactive mode asks whether to go on.
            If CheckOrderPointersLines(listOrderQ) = False Then
                If mSetQuebolAuto = True Then
                    CargaOrderQuePosB = False
                    Save_db_log(proceso, "Archivo Order con daños en " & ListOrderChkError.Count & " registros: " & mStrOrderChkError)
                    End
                End If
                ' Yes falls through to LoadOrders below; No jumps to Termina without loading the
                ' grid.
                Select Case MessageBox.Show("Archivo Order con daños en registros" & vbCrLf & vbCrLf & mStrOrderChkError & vbCrLf & vbCrLf & "Desea Continuar??", "Error en Lectura!", MessageBoxButtons.YesNo)
                    Case DialogResult.No
                        CargaOrderQuePosB = False
                        GoTo Termina
                    Case DialogResult.Cancel
                        CargaOrderQuePosB = False
                    Case DialogResult.Yes
                        CargaOrderQuePosB = True
                    Case Else
                        CargaOrderQuePosB = False
                End Select
            Else
                ' ChkRec1 True means an earlier run already modified the file; unattended mode
                ' logs and closes, interactive mode asks.
                If bolChkRec1 = True Then
                    If ChkRec1() = True Then
                        If mSetQuebolAuto = True Then
                            CargaOrderQuePosB = False
                            Save_db_log(proceso, "Folios de archivo previamente modificados!! ")
                            Me.Close()
                            GoTo Termina
                        End If
                        Select Case MessageBox.Show("Folios de archivo previamente modificados!!" & vbCrLf & vbCrLf & mStrOrderChkError & vbCrLf & vbCrLf & "Desea Continuar??", "Archivo Modificado!", MessageBoxButtons.YesNo)
                            Case DialogResult.No
                                CargaOrderQuePosB = False
                                GoTo Termina
                            Case DialogResult.Cancel
                                CargaOrderQuePosB = False
                                GoTo Termina
                            Case DialogResult.Yes
                                CargaOrderQuePosB = True
                            Case Else
                                CargaOrderQuePosB = False
                        End Select
                    End If
                Else
                    CargaOrderQuePosB = True
                End If
            End If
            ' LoadOrders decides the final result, replacing the value set by the prompts above.
            If LoadOrders() = False Then
                CargaOrderQuePosB = False
            Else
                CargaOrderQuePosB = True
            End If

            bkDate = myr & mmo & mda
        Else
            CargaOrderQuePosB = False
        End If

Termina:
        myWatch.Stop()
        ' Seconds with three decimals: 1234 ms shows as "1.234".
        LblTimeReadOrder.Text = (myWatch.ElapsedMilliseconds / 1000).ToString("##,##0.000")

    End Function

    ''' <summary>
    ''' Rebuilds dtResult from the loaded records and binds it to the grid; returns False only when
    ''' an exception is caught, after showing its message.
    ''' </summary>
    Function LoadOrders() As Boolean
        Try
            intTotalSinFolio = 0
            dtResult = New DataTable

            dtResult.Columns.Add("Folio", GetType(String))
            dtResult.Columns.Add("Cuenta", GetType(String))
            dtResult.Columns.Add("Terminal", GetType(String))
            dtResult.Columns.Add("Hora", GetType(String))
            dtResult.Columns.Add("Dia", GetType(Integer))
            dtResult.Columns.Add("Mesero", GetType(String))
            dtResult.Columns.Add("Total", GetType(Decimal))
            dtResult.Columns.Add("ExtRec", GetType(String))
            dtResult.Columns.Add("Rec", GetType(String))

            dtResult.Columns.Add("Pointer", GetType(String))


            lstFoliosOrder.Clear()

            Dim foundRows As DataRow()
            If ChkNeg.Checked = True Then
                ' Keeps tendered records with a nonblank LastTransPointer and a nonzero charge
                ' (negative charges included when ChkNeg is checked, only positive ones
                ' otherwise).
                foundRows = dtOrderRecs.Select("Tendered Like '1' and Charges <> 0 and LastTransPointer Not Like '' ")
            Else
                foundRows = dtOrderRecs.Select("Tendered Like '1' and Charges > 0 and LastTransPointer Not Like '' ")
            End If
            ' Matches are imported into a clone of dtOrderRecs, so the loop below reads copies
            ' rather than the source rows.
            Dim dtAux As DataTable = dtOrderRecs.Clone
            For Each row As DataRow In foundRows
                dtAux.ImportRow(row)
            Next

            For Each row In dtAux.Rows
                Dim strTerm As String = String.Empty
                Dim fRows As DataRow()
                ' A record's transactions carry LastTransPointer equal to its RecPointerExt
                ' followed by RecPointer. The terminal comes from the last matching transaction
                ' whose PLU starts with "9"; with none it stays blank.
                fRows = dtOrderTransactions.Select("LastTransPointer = '" & row("RecPointerExt") & row("RecPointer") & "'")
                For Each row3 As DataRow In fRows
                    If row3("PLU").ToString.StartsWith("9") = True Then
                        strTerm = row3("Terminal")
                    End If
                Next

                Dim rowResult As DataRow = dtResult.NewRow()
                rowResult("Folio") = row("Folio10")
                rowResult("Cuenta") = row("Order")
                rowResult("Terminal") = strTerm
                rowResult("Hora") = row("Time")
                ' Dia is the third and fourth characters of Date as a number: a Date of "101518"
                ' gives 15.
                rowResult("Dia") = CInt(row("Date").ToString.Substring(2, 2))

                ' idxEmp maps the server code to a row whose second field is the name; unknown
                ' codes show the raw code. rwPlu is declared outside this method and each lookup
                ' overwrites it.
                If idxEmp.TryGetValue(row("PrimaryServer"), rwPlu) Then
                    rowResult("Mesero") = rwPlu(1).ToString.Trim
                Else
                    rowResult("Mesero") = row("PrimaryServer").ToString
                End If
                rowResult("Total") = row("Charges")
                rowResult("ExtRec") = row("RecPointerExt")
                rowResult("Rec") = row("RecPointer")
                ' Pointer is ExtRec followed by Rec; the same concatenation is the line index into
                ' listOrderQ when a folio is written.
                rowResult("Pointer") = row("RecPointerExt") & row("RecPointer")

                dtResult.Rows.Add(rowResult)
                If row("Folio10") = "" Then
                    intTotalSinFolio += 1
                End If
                lstFoliosOrder.Add(row("Folio10").ToString)
            Next
            ' Ascending text sort puts blank folios first, so the search below starts at the
            ' highest folio: "", "000120", "000121" yields strLastFolio "000121".
            dtResult.DefaultView.Sort = "Folio ASC"
            dtResult = dtResult.DefaultView.ToTable

            If dtResult.Rows.Count > 0 Then
                Dim bolEncontro As Boolean = False
                Dim ctaReg As Integer = dtResult.Rows.Count
                ' Walks back from the last row until a numeric folio turns up. The count drops
                ' before the numeric test, so the first row is read but never tested: if nothing
                ' above it is numeric, strLastFolio keeps the first row's value, blank or not.
                While bolEncontro = False
                    Try
                        strLastFolio = dtResult.Rows(ctaReg - 1).Item("Folio").ToString

                        ctaReg -= 1
                        If ctaReg = 0 Then
                            Exit While
                        End If
                        If IsNumeric(strLastFolio) = True Then
                            bolEncontro = True
                        End If
                    Catch ex As Exception
                    End Try
                End While

                dtResult.DefaultView.Sort = "rec ASC"
                dtResult = dtResult.DefaultView.ToTable

                TxbLastFol.Text = strLastFolio
                TxbFolNonSet.Text = LeeNonSetSNC()
                TxbOrdersTotal.Text = dtResult.Rows.Count.ToString("#,##0")
                TxbSinF.Text = intTotalSinFolio

            End If
            DGVOrders.DataSource = Nothing
            ' The grid always gets dtResult in folio order, whatever sort was applied above.
            dtResult.DefaultView.Sort = "Folio ASC"
            dtResult = dtResult.DefaultView.ToTable

            ' Formatting runs before and after binding: grid-wide settings apply at once, while
            ' column widths and alignments only find their columns once DataSource is set.
            FormatoDgvOrder1(DGVOrders, System.Drawing.Color.GreenYellow)
            DGVOrders.DataSource = dtResult
            FormatoDgvOrder1(DGVOrders, System.Drawing.Color.GreenYellow)

            ' Rows without a folio are painted yellow so they stand out before assignment.
            For i As Integer = 0 To DGVOrders.Rows.Count - 1 Step 1
                If DGVOrders.Rows(i).Cells("Folio").Value = "" Then
                    For z As Integer = 0 To DGVOrders.Rows(i).Cells.Count - 1 Step 1
                        DGVOrders.Rows(i).Cells(z).Style.BackColor = Color.Yellow
                    Next
                End If
            Next
            BtnCalc.Enabled = True
            BtnVerifica.Enabled = True
            BtnAuto.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        LblCount.Text = DGVOrders.Rows.Count
        Return True
    End Function

    ' Lee de NQue.dat los parametros de Order.que
    Function LeeSettingsDat() As Boolean
        ' Returns True after reading all five lines; a missing line or a date not in MMddyyyy
        ' throws and returns False after a message. A missing file is first created with defaults:
        ' host name, "0", "0", "0" and today's date.
        If File.Exists(strDatFile) = True Then
            Try
                Dim arrLines() As String = File.ReadAllLines(strDatFile)
                ' A blank first line falls back to this machine's host name.
                If arrLines(0) = String.Empty Then
                    arrLines(0) = System.Net.Dns.GetHostName
                End If

                strServerName = arrLines(0)
                ' The text lines convert implicitly to CheckState, so "0" is Unchecked and "1"
                ' Checked. CboOrder.Text is set before ChkBK, and a change that checks ChkBK fires
                ' ChkBK_CheckedChanged, which switches the order file back to index 1.
                ChkLocal.CheckState = arrLines(1)
                CboOrder.Text = arrLines(2)
                ChkBK.CheckState = arrLines(3)
                Dim StringFechaB As String = arrLines(4)

                Dim strFormato As String = "MMddyyyy"
                Dim fechaB As DateTime = DateTime.ParseExact(StringFechaB,
                                        strFormato, System.Globalization.CultureInfo.InvariantCulture)
                DtpOrder.Value = fechaB

                LeeSettingsDat = True
            Catch ex As Exception
                MsgBox(ex.Message)
                LeeSettingsDat = False
            End Try
        Else
            Try
                Dim SW As StreamWriter
                SW = New StreamWriter(strDatFile, False)
                SW.WriteLine(System.Net.Dns.GetHostName)
                SW.WriteLine("0")
                SW.WriteLine("0")
                SW.WriteLine("0")
                SW.WriteLine(Date.Now.ToString("MMddyyyy"))
                SW.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
                LeeSettingsDat = False
                Exit Function
            End Try
            ' Reads back the file just written, by the same steps as the branch above.
            Try
                Dim arrLines() As String = File.ReadAllLines(strDatFile)
                If arrLines(0) = String.Empty Then
                    arrLines(0) = System.Net.Dns.GetHostName
                End If

                strServerName = arrLines(0)
                ChkLocal.CheckState = arrLines(1)
                CboOrder.Text = arrLines(2)
                ChkBK.CheckState = arrLines(3)
                Dim StringFechaB As String = arrLines(4)

                Dim strFormato As String = "MMddyyyy"
                Dim fechaB As DateTime = DateTime.ParseExact(StringFechaB,
                                        strFormato, System.Globalization.CultureInfo.InvariantCulture)
                DtpOrder.Value = fechaB

                LeeSettingsDat = True
            Catch ex As Exception
                MsgBox(ex.Message)
                LeeSettingsDat = False
            End Try
        End If
    End Function

    Sub GuardaSettingsDat()
        ' Writes the five lines in the order LeeSettingsDat reads them; an error is shown and
        ' otherwise ignored.
        Try
            Dim SW As StreamWriter
            SW = New StreamWriter(strDatFile, False)

            SW.WriteLine(strServerName)
            SW.WriteLine(ChkLocal.CheckState)
            SW.WriteLine(CboOrder.Text)
            SW.WriteLine(ChkBK.CheckState)
            SW.WriteLine(DtpOrder.Value.ToString("MMddyyyy"))
            SW.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' Formato al DataGridView 
    Sub FormatoDgvOrder1(ByVal dgv1 As DataGridView, ByVal colColor As Color)
        ' Each column setting is guarded by Contains, so columns not yet created are skipped; any
        ' exception, such as a Folio column that is not a text box column, is swallowed.
        Try
            dgv1.ReadOnly = False
            dgv1.AllowUserToAddRows = False
            dgv1.AllowUserToDeleteRows = True

            dgv1.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            dgv1.AllowUserToResizeColumns = True
            dgv1.AllowUserToResizeRows = False

            dgv1.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
            dgv1.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
            dgv1.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            dgv1.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None

            dgv1.RowTemplate.ReadOnly = False
            dgv1.RowTemplate.Height = dgv1.Font.Height + 3
            dgv1.RowTemplate.Resizable = DataGridViewTriState.False

            dgv1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv1.ColumnHeadersHeight = 18
            dgv1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgv1.ColumnHeadersVisible = True


            dgv1.RowHeadersVisible = False

            Dim CellStyle2 As New DataGridViewCellStyle With {.BackColor = colColor}

            dgv1.AlternatingRowsDefaultCellStyle = CellStyle2

            ' Typed folios are capped at six characters, the width every folio is padded to.
            If dgv1.Columns.Contains("Folio") Then DirectCast(dgv1.Columns("Folio"), DataGridViewTextBoxColumn).MaxInputLength = 6

            If dgv1.Columns.Contains("Cuenta") Then dgv1.Columns("Cuenta").Width = 50

            If dgv1.Columns.Contains("Folio") Then dgv1.Columns("Folio").Width = 50

            If dgv1.Columns.Contains("Hora") Then dgv1.Columns("Hora").Width = 38
            If dgv1.Columns.Contains("Dia") Then dgv1.Columns("Dia").Width = 35
            If dgv1.Columns.Contains("Mesero") Then dgv1.Columns("Mesero").Width = 95
            If dgv1.Columns.Contains("Total") Then dgv1.Columns("Total").Width = 95
            If dgv1.Columns.Contains("Terminal") Then dgv1.Columns("Terminal").Width = 30
            If dgv1.Columns.Contains("ExtRec") Then dgv1.Columns("ExtRec").Width = 25
            If dgv1.Columns.Contains("Rec") Then dgv1.Columns("Rec").Width = 38

            If dgv1.Columns.Contains("Dia") Then dgv1.Columns("Dia").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Hora") Then dgv1.Columns("Hora").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Total") Then dgv1.Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Terminal") Then dgv1.Columns("Terminal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            If dgv1.Columns.Contains("Total") Then dgv1.Columns("Total").DefaultCellStyle.Format = "N2"

            dgv1.ClearSelection()

        Catch ex As Exception
        End Try
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim frm As New FrmSetInv
        frm.ShowDialog()
        ' The SNC field is reread once the modal FrmSetInv has closed.
        TxbFolNonSet.Text = LeeNonSetSNC()
    End Sub

    Private Sub BtnCalc_Click(sender As Object, e As EventArgs) Handles BtnCalc.Click
        AsignarFolios()
    End Sub

    ''' <summary>
    ''' Proceso de entrada y sustitucion de numeros de folios.
    ''' </summary>
    Sub AsignarFolios()
        ' Runs only after the user confirms the number in TxbLastFol; a non-numeric value stops
        ' here.
        If IsNumeric(TxbLastFol.Text) = True Then
            Select Case MessageBox.Show("Desea Foliar el archivo iniciando con el numero de folio: " & TxbLastFol.Text & vbCrLf & vbCrLf & "Continuar??", "Modificacion de Archivo", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                Case DialogResult.No
                    Exit Sub
                Case DialogResult.Cancel
                    Exit Sub
                Case DialogResult.Yes
                Case Else
                    Exit Sub
            End Select
        Else
            MsgBox("Folio inicial no valido!!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

20:
        ' The start time and the before/after counters are globals that SendResEmail reads later.
        IniciaProceso = Date.Now.ToString("yyyy/MM/dd HH:mm:ss")

        Dim strError As String = String.Empty
        Dim bolModAll As Boolean = ChkModAll.Checked

        folIni_i = 0
        folFin_i = 0
        fols_i = 0
        folSNC_i = 0
        folMod = 0
        folSNC_f = 0
        folIni_f = 0
        folFin_f = 0
        fols_f = 0

        Dim lst As New List(Of Integer)

        lstFolios.Clear()
        DGVOrders.DataSource = Nothing

        If dtResult.Rows.Count > 0 Then
            If IsNumeric(TxbLastFol.Text) = True Then

                ' Collects the original numeric folios from 1 to 999999 for the before statistics;
                ' zero, blank and larger values are left out.
                For Each row As DataRow In dtResult.Rows
                    If row("Folio").ToString <> "" AndAlso IsNumeric(row("Folio")) Then
                        If CDbl(row("Folio").ToString) = 0 Then
                        Else
                            If CDbl(row("Folio").ToString) > 999999 Then
                            Else
                                If IsNumeric(row("Folio")) = True Then
                                    Dim rec As Integer
                                    Integer.TryParse(row("Folio"), rec)
                                    lst.Add(rec)
                                End If
                            End If
                        End If
                    End If
                Next
                lst.Sort()

                If lst.Count > 0 Then
                    folIni_i = lst.Min
                    folFin_i = lst.Max
                Else
                    folIni_i = 0
                    folFin_i = 0
                End If

                fols_i = lst.Count
                folSNC_i = LeeNonSetSNC()

                Dim OldlastFlx As String
                OldlastFlx = strLastFolio

                ' Renumber-all mode: TxbLastFol is the first folio to use, and rows are numbered
                ' in day and time order. Start 500 with three rows gives 000500, 000501, 000502.
                If ChkModAll.Checked = True Then
                    strLastFolio = TxbLastFol.Text

                    dtResult.DefaultView.Sort = "Dia,Hora"
                    dtResult = dtResult.DefaultView.ToTable

                    For Each row As DataRow In dtResult.Rows
                        Try
                            ' The folio goes into the file as a base-40 value right-aligned with
                            ' spaces in four characters, replacing characters 94 to 97 of the
                            ' record's line in listOrderQ.
                            Dim strNewF As String = ConvertirBase10aBase40(strLastFolio).ToString.PadLeft(4, " ")
                            listOrderQ(row("ExtRec") & row("Rec")) = listOrderQ(row("ExtRec") & row("Rec")).Remove(94, 4).Insert(94, strNewF)
                            OldlastFlx = strLastFolio.PadLeft(6, "0")
                            ' Logs record pointer, old folio, new folio and terminal into
                            ' recCardex before the row is overwritten.
                            SaveFolCdx(row("Pointer"), row("Folio"), OldlastFlx, row("Terminal"))
                            lstFolios.Add(OldlastFlx)
                            folMod += 1

                            row("Folio") = OldlastFlx

                            ' Numeric step on the string; after 999999 the value becomes "1000000"
                            ' and wraps to "000001".
                            strLastFolio += 1
                            If strLastFolio = "1000000" Then
                                strLastFolio = "000001"
                            End If
                        Catch ex As Exception
                            MsgBox(row("ExtRec") & row("Rec") & " - " & ex.Message)
                        End Try
                    Next
                Else
                    ' Fill-blanks mode: TxbLastFol is the last folio in use, so numbering starts
                    ' one above it.
                    strLastFolio = TxbLastFol.Text
                    strLastFolio += 1
                    ' Folios above 999999 are cleared first so the next loop treats them as blank
                    ' and renumbers them; a blank folio parses to 0 and is kept.
                    For Each row As DataRow In dtResult.Rows
                        Dim recc As Integer
                        Try
                            Integer.TryParse(row("Folio"), recc)
                        Catch ex As Exception
                            recc = 0
                        End Try
                        If recc > 999999 Then
                            row("Folio") = ""
                        End If
                    Next
                    For Each row As DataRow In dtResult.Rows
                        Try
                            ' With last folio 120 and "000121" already in the file, the first
                            ' blank row gets 000122 and the next one 000123.
                            If row("Folio").ToString = "" Then

                                ' Numbers already used in the file move the candidate forward. The
                                ' list holds six-digit folios.
                                Do While lstFoliosOrder.Contains(strLastFolio.PadLeft(6, "0"))
                                    strLastFolio += 1
                                Loop
                                Dim strNewF As String = ConvertirBase10aBase40(strLastFolio).ToString.PadLeft(4, " ")
                                listOrderQ(row("ExtRec") & row("Rec")) = listOrderQ(row("ExtRec") & row("Rec")).Remove(94, 4).Insert(94, strNewF)
                                OldlastFlx = strLastFolio.PadLeft(6, "0")

                                SaveFolCdx(row("Pointer"), row("Folio").ToString, OldlastFlx, row("Terminal"))

                                folMod += 1

                                row("Folio") = OldlastFlx
                                strLastFolio += 1
                                If strLastFolio = "1000000" Then
                                    strLastFolio = "000001"
                                End If
                                lstFolios.Add(OldlastFlx)
                                ' Adding the new folio to lstFoliosOrder keeps a later blank row
                                ' from reusing it.
                                lstFoliosOrder.Add(OldlastFlx)

                            End If
                        Catch ex As Exception
                            MsgBox(row("ExtRec") & row("Rec") & " - " & ex.Message)
                        End Try
                    Next
                End If

                FormatoDgvOrder1(DGVOrders, System.Drawing.Color.GreenYellow)
                DGVOrders.DataSource = dtResult
                FormatoDgvOrder1(DGVOrders, System.Drawing.Color.GreenYellow)

                For Each sx As String In lstFolios
                    For Each row As DataGridViewRow In DGVOrders.Rows
                        If row.Cells("Folio").Value = sx Then
                            row.DefaultCellStyle.BackColor = Color.LightSkyBlue
                        End If
                    Next
                Next

                BtnSave.Enabled = True
                ' OldlastFlx holds the last folio handed out, so strLastFolio and TxbLastFol end
                ' on that number rather than the next free one; SaveChanges reads strLastFolio.
                strLastFolio = OldlastFlx
                TxbLastFol.Text = strLastFolio
            Else
                MsgBox("Folio Invalido!")
            End If

            ' Restores the mode captured at the start.
            ChkModAll.Checked = bolModAll
        End If
    End Sub

    '===================================================================================================
    Private Sub ChkBK_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBK.CheckedChanged
        ' Backup mode always reads Order1 and unlocks the date picker; live mode locks the date
        ' and frees the order choice.
        If ChkBK.Checked = True Then
            CboOrder.SelectedIndex = 1
        End If
        CboOrder.Enabled = (ChkBK.Checked = False)
        DtpOrder.Enabled = ChkBK.Checked
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        SaveChanges()
    End Sub

    ''' <summary>
    ''' Proceso de grabar archivo Order y su respaldo a Zip.
    ''' </summary>
    Sub SaveChanges()
        ' Writes every grid folio back into listOrderQ, updates the SNC value, stores the file
        ' (into the dated backup zip in backup mode, over the live file otherwise), archives any
        ' Order1q1.que, saves statistics, emails and reloads.
        Dim bolError As Boolean = False
        Dim listFol As New List(Of Integer)

        '== cierra folio permanente
        Try
            listOrderQ(1) = listOrderQ(1).Remove(4, 1).Insert(4, ".")
        Catch ex As Exception
        End Try

        ' Rewriting every nonblank folio from dtResult carries manual grid edits into the file,
        ' not only numbers assigned by code. listFol takes the integer value; text that does not
        ' parse counts as 0.
        For Each row As DataRow In dtResult.Rows
            If row("Folio").ToString <> "" Then
                Dim IntegerVar As Integer
                Integer.TryParse(row("Folio"), IntegerVar)
                listFol.Add(IntegerVar)
                Dim strNewFol As String = ConvertirBase10aBase40(row("Folio")).ToString.PadLeft(4, " ")
                Try
                    listOrderQ(row("ExtRec") & row("Rec")) = listOrderQ(row("ExtRec") & row("Rec")).Remove(94, 4).Insert(94, strNewFol)
                Catch ex As Exception
                    MsgBox(row("ExtRec") & row("Rec") & " - " & ex.Message)
                End Try
            End If
        Next

        ' SetInv runs when strLastFolio is greater than the value from LeeNonSetSNC, or when
        ' FixFolio wrapped; the SNC file is first copied to its backup path and a failed copy is
        ' ignored.
        If ChkInv.Checked = True Then
            Try
                Dim bolAux As Boolean = False

                If strLastFolio > LeeNonSetSNC() Then
                    bolAux = True
                Else
                    If bolVuelta = True Then
                        bolAux = True
                    Else
                        bolAux = False
                    End If
                End If
                bolVuelta = False
                If bolAux = True Then
                    Try
                        File.Copy(strPathNonSet, strPathNonSetBK, True)
                    Catch ex As Exception
                    End Try
                    SetInv(strLastFolio)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        ' Element 0 is dropped before writing, so the written file starts with element 1, the line
        ' changed at the top of this method.
        listOrderQ.RemoveAt(0)

        ' Stores one less than strLastFolio, together with bkDate, in SQLast.dat.
        SaveLastFol(strLastFolio - 1)

        '==== Aqui actualizamos las lineas que se eliminaron en el ultimo modulo 6 de Order.que

        Dim listAux As New List(Of String)
        ' GetListOrderBlank supplies a list of the needed length; its first listOrderQ.Count
        ' entries are replaced one by one, and any entries past that keep what GetListOrderBlank
        ' put there.
        listAux = GetListOrderBlank(listOrderQ.Count)
        For i = 0 To listOrderQ.Count - 1 Step 1
            listAux.RemoveAt(i)
            listAux.Insert(i, listOrderQ(i))
        Next
        listOrderQ = New List(Of String)(listAux)

        '==== Espacios reservados
        Dim strUid As String
        strUid = System.Guid.NewGuid.ToString()
        ' Work folder with a fresh GUID name, deleted again near the end of this method.
        mStrTmpDir = "C:\Pos\TMP\" & strUid.ToUpper()
        System.IO.Directory.CreateDirectory(mStrTmpDir)
        Dim Folaux As String = DtpOrder.Value.ToString("MMddyyyy")
        Dim prefixDir As String
        ' Remote mode reaches the server's C drive through the \\server\c\ share; local mode uses
        ' C:\.
        If ChkLocal.Checked = False Then
            prefixDir = "\\" & strServerName & "\c\"
        Else
            prefixDir = "C:\"
        End If
        '=== llave Zip BK
        Dim strBKZipFile As String = prefixDir & "BDrive\ZBack\" & "BK" & Folaux.Substring(0, 2) & Folaux.Substring(2, 2) & Folaux.Substring(4, 4) & ".ZIP"
        '=== llave Zip db
        Dim strBKZipFiledb As String = prefixDir & "BDrive\ZBack_SQ\" & "BK" & Folaux.Substring(0, 2) & Folaux.Substring(2, 2) & Folaux.Substring(4, 4) & ".ZIP"
        ' Both archive names are "BK" plus the picker date as MMddyyyy, e.g. BK10152018.ZIP, one
        ' under BDrive\ZBack and one under BDrive\ZBack_SQ.
        If ChkBK.Checked = True Then
            Try
                ' crea directorio y si existe no hay bronca
                Directory.CreateDirectory(mStrTmpDir)
                Directory.CreateDirectory(prefixDir & "BDrive\ZBack_SQ")


                '== Exporta para Zip
                mStrOrdSourceFile = mStrTmpDir & "\" & "Order1.que"
                Try
                    ' Code page 850 with CRLF line ends, written line by line from listOrderQ.
                    Dim swB As New StreamWriter(mStrOrdSourceFile, False, System.Text.Encoding.GetEncoding(850))
                    swB.NewLine = vbCrLf
                    For Each it As String In listOrderQ
                        swB.WriteLine(it)
                    Next
                    swB.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    bolError = True
                End Try

                If bolError = False Then
                    Try
                        ' The archive is copied to ZBack_SQ before AddToZip changes it, keeping
                        ' the earlier archive there. A failed copy sets bolError but does not stop
                        ' the zip update.
                        File.Copy(strBKZipFile, strBKZipFiledb, True)
                    Catch ex As Exception
                        bolError = True
                    End Try


                    If AddToZip(strBKZipFile, mStrOrdSourceFile) = True Then ' Ok
                        ' An mExitCode of 1 is reported as a warning, not a failure.
                        If mExitCode = 1 Then
                            MsgBox("Advertencia en Creacion de Archivo " & System.IO.Path.GetFileName(strBKZipFile) & vbCrLf & vbCrLf & mStr7zMsg, MsgBoxStyle.Exclamation)
                        End If
                    Else
                        MsgBox("Error en Archivo " & System.IO.Path.GetFileName(strBKZipFile) & vbCrLf & vbCrLf & mStr7zMsgError, MsgBoxStyle.Exclamation)
                        bolBKFile = False
                    End If

                End If
            Catch ex As Exception
                MsgBox(ex.Message)
                bolError = True
            End Try
        Else

            '== Exporta para Zip

            Try
                ' Live mode overwrites the source file only if this backup copy succeeded.
                File.Copy(mStrOrdSourceFile, mStrOrdSourceBKFile, True)
            Catch ex As Exception
                MsgBox("Error al Respaldar archivo " & mStrOrdSourceFile & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
                bolError = True
            End Try

            If bolError = False Then
                Try
                    Dim swB As New StreamWriter(mStrOrdSourceFile, False, System.Text.Encoding.GetEncoding(850))
                    swB.NewLine = vbCrLf
                    For Each it As String In listOrderQ
                        swB.WriteLine(it)
                    Next
                    swB.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)

                End Try
            End If
        End If

        Try
            ' If Order1q1.que exists it is moved into TMP as Order1.que, packed into Order plus
            ' myr, mmo, mda and ".7z" in the work folder, and its bytes stored through
            ' Save_db_orderBk; failures in this block are ignored.
            If File.Exists("C:\Pos\Order1q1.que") = True Then
                Try
                    Try
                        File.Delete("C:\Pos\TMP\Order1.que")
                        File.Move("C:\Pos\Order1q1.que", "C:\Pos\TMP\Order1.que")
                    Catch ex As Exception

                    End Try
                    Dim strAddFileName As String = "Order" & myr & mmo & mda & ".7z"
                    If AddTo7z(mStrTmpDir & "\" & strAddFileName, "C:\Pos\TMP\Order1.que") = True Then
                        Erase bkOrder7zFile
                        bkOrder7zFile = System.IO.File.ReadAllBytes(mStrTmpDir & "\" & strAddFileName)
                        Save_db_orderBk()
                    End If

                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
        End Try

        '== eliminar directorio
        Try
            Directory.Delete(mStrTmpDir, True)
        Catch ex As Exception

        End Try
        Try
            File.Delete("C:\Pos\TMP\Order1.que")
        Catch ex As Exception

        End Try

        ' After-statistics come from the folios written by this save.
        listFol.Sort()

        If listFol.Count > 0 Then
            folIni_f = listFol.Min
            folFin_f = listFol.Max
        Else
            folIni_f = 0
            folFin_f = 0
        End If
        fols_f = listFol.Count
        folSNC_f = LeeNonSetSNC()

        ' The id returned by Save_db_SetQue keys the cardex rows and the email record.
        setque_proc = Save_db_SetQue(myr & mmo & mda)
        Save_db_recCardex(setque_proc)
        SendResEmail()

        ' ChkRec1 would report the file just saved as modified, so its check is off for the reload
        ' and turned back on afterwards.
        bolChkRec1 = False

        CargaOrderQuePosB()
        FormatoDgvOrder1(DGVOrders, System.Drawing.Color.GreenYellow)
        DGVOrders.DataSource = dtResult
        FormatoDgvOrder1(DGVOrders, System.Drawing.Color.GreenYellow)

        bolChkRec1 = True

    End Sub

    '===================================================================================================
    Private Sub CboOrder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboOrder.SelectedIndexChanged
        ' Button text follows the chosen file, e.g. "Lee Order1.que".
        BtnLeeOrd.Text = "Lee " & CboOrder.Text & ".que"
    End Sub

    Private Sub ChkLocal_CheckedChanged(sender As Object, e As EventArgs) Handles ChkLocal.CheckedChanged
        TxbServerName.Enabled = (ChkLocal.Checked = False)
    End Sub

    Private Sub TxbServerName_TextChanged(sender As Object, e As EventArgs) Handles TxbServerName.TextChanged
        ' strServerName is the value GuardaSettingsDat stores and SaveChanges uses for the share
        ' path.
        strServerName = TxbServerName.Text
    End Sub

    Private Sub DGVOrders_Sorted(sender As Object, e As EventArgs) Handles DGVOrders.Sorted
        ' Reapplies the light-blue marks for assigned folios after the user sorts a column.
        For Each sx As String In lstFolios
            For Each row As DataGridViewRow In DGVOrders.Rows
                If row.Cells("Folio").Value = sx Then
                    row.DefaultCellStyle.BackColor = Color.LightSkyBlue
                End If
            Next
        Next
    End Sub


    Private Sub ChkModAll_CheckedChanged(sender As Object, e As EventArgs) Handles ChkModAll.CheckedChanged
        ' The label tells which meaning AsignarFolios gives TxbLastFol: first folio to use when
        ' renumbering all, last folio in use when filling blanks.
        If ChkModAll.Checked = True Then
            Label1.Text = "Folio Inicial:"
        Else
            Label1.Text = "Ultimo Folio:"
        End If
    End Sub

    Private Sub BtnVerifica_Click(sender As Object, e As EventArgs) Handles BtnVerifica.Click
        VerificaQue()
    End Sub

    Sub VerificaQue()
        ' RunWorkerAsync throws if BGWVerifica is still busy from an earlier click.
        BGWVerifica.WorkerReportsProgress = True
        BGWVerifica.WorkerSupportsCancellation = True
        BGWVerifica.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Classifies each grid row by its folio and builds the report in lstFoliosErr: damaged,
    ''' without folio, missing and duplicate numbers, in that order. It reads cells by position (0
    ''' Folio, 6 Total, 8 Rec) and changes nothing in the file.
    ''' </summary>
    Private Sub BGWVerifica_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWVerifica.DoWork
        Dim foliox As String = String.Empty
        Dim fNum As Decimal = 0.00
        Dim num As Integer = 0
        Dim lstFolSinFolio As New List(Of Integer)
        Dim lstFolDañado As New List(Of Integer)
        Dim lstFolDuplicado As New List(Of Integer)
        Dim lstFolFaltante As New List(Of Integer)
        lstFoliosErr.Clear()
        Try
            Dim lstFolAux As New List(Of Integer)
            For Each rowAux As DataGridViewRow In DGVOrders.Rows
                fNum = 0.00
                Try
                    foliox = rowAux.Cells(0).Value.ToString
                    Dim aux1 As String = foliox
                    Dim aux2 As Double = num
                    ' TryParse sets aux2 to 0 on failure, so a blank folio counts as 0; the Double
                    ' result is then converted to Integer.
                    Double.TryParse(aux1, aux2)
                    num = aux2
                    foliox = rowAux.Cells(8).Value.ToString
                    fNum = rowAux.Cells(6).Value

                    ' Folios from 1 to 999999 count as valid, as in the automatic pass; above
                    ' that they count as damaged.
                    If num >= 1 Then
                        If num <= 999999 Then
                            lstFolAux.Add(num)
                        Else
                            lstFolDañado.Add(num)
                        End If
                    Else
                        ' A zero folio with a positive total is listed under its Rec number as
                        ' having no folio; zero with no positive total, or a negative number,
                        ' counts as damaged.
                        If num = 0 Then
                            If fNum > 0 Then
                                lstFolSinFolio.Add(foliox)
                            Else
                                lstFolDañado.Add(num)
                            End If
                        Else
                            lstFolDañado.Add(num)
                        End If
                    End If
                Catch ex As Exception
                    If num <> 0 Then
                        lstFoliosErr.Add("***= " & num.ToString.PadLeft(5, "0") & " =***")
                    End If
                End Try
            Next

            If lstFolAux.Count > 0 Then
                Dim Amin As Integer = lstFolAux.Min
                Dim Amax As Integer = lstFolAux.Max
                Dim rng As Integer = (Amax - Amin) + 1

                ' Every number between the lowest and highest valid folio that is absent is
                ' missing: 5, 6, 8 gives 7.
                Dim missing = Enumerable.Range(Amin, rng).Except(lstFolAux)

                For Each i As Integer In missing
                    lstFolFaltante.Add(i)
                Next

                For idx As Integer = 0 To lstFolAux.Count - 1 Step 1
                    ' A value is a duplicate when its last position is not the current one, and it
                    ' is recorded once: [5, 6, 5] records 5 at index 0 and skips it at index 2.
                    If Not (lstFolAux.LastIndexOf(lstFolAux(idx)) = idx) And lstFolDuplicado.LastIndexOf(lstFolAux(idx)) = -1 Then
                        lstFolDuplicado.Add(lstFolAux(idx))
                    End If
                Next
            End If
            If lstFolDañado.Count > 0 Then
                lstFoliosErr.Add("* Dañados: " & lstFolDañado.Count & " *")
                lstFolDañado.Sort()
                For Each frw As Integer In lstFolDañado
                    lstFoliosErr.Add(frw)
                Next
            End If

            If lstFolSinFolio.Count > 0 Then
                lstFoliosErr.Add("* Sin Folio: " & lstFolSinFolio.Count & " *")
                lstFolSinFolio.Sort()
                For Each frw As Integer In lstFolSinFolio
                    ' Rows without a folio are shown by record number, e.g. Rec 234 as "Reg -
                    ' 000234 -".
                    lstFoliosErr.Add("Reg - " & frw.ToString.PadLeft(6, "0") & " -")
                Next
            End If
            If lstFolFaltante.Count > 0 Then
                lstFoliosErr.Add("* Faltantes: " & lstFolFaltante.Count & " *")
                lstFolFaltante.Sort()
                For Each frw As Integer In lstFolFaltante
                    lstFoliosErr.Add(frw.ToString.PadLeft(6, "0"))
                Next
            End If

            If lstFolDuplicado.Count > 0 Then
                lstFoliosErr.Add("* Duplicados: " & lstFolDuplicado.Count & " *")
                lstFolDuplicado.Sort()
                For Each frw As Integer In lstFolDuplicado
                    lstFoliosErr.Add(frw.ToString.PadLeft(6, "0"))
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub BGWVerifica_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWVerifica.RunWorkerCompleted
        ' Fewer than 2500 report lines open FrmFoliosF; more are taken as a sign of a wrong start
        ' or end folio.
        If lstFoliosErr.Count > 0 Then
            If lstFoliosErr.Count < 2500 Then
                Dim frmFol As New FrmFoliosF
                frmFol.Show()
            Else
                MsgBox("Demasiados folios faltantes, revise folio inicial y/o final")
            End If
        Else
            MsgBox("No se encuentra error en consecutivo de folios")
        End If

    End Sub

    Private Sub BtnOrder_Click(sender As Object, e As EventArgs) Handles BtnOrder.Click
        ' Show does not block, so mBolReadQue is False only while NotasQuev3 is created and shown,
        ' then True again.
        mBolReadQue = False
        Dim frm1 As New NotasQuev3
        frm1.Show()
        mBolReadQue = True
    End Sub

    Private Sub BtnAuto_Click(sender As Object, e As EventArgs) Handles BtnAuto.Click
        AutoVerifica()
    End Sub

    Sub AutoVerifica()
        BGWAutoVerifica.WorkerReportsProgress = True
        BGWAutoVerifica.WorkerSupportsCancellation = True
        BGWAutoVerifica.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Automatic counterpart of BGWVerifica: collects valid folios into existingNumbers, finds
    ''' where the unbroken run of folios ends, and gives every damaged or no-folio record the next
    ''' free number through FixFolio, logging each change. Records are listed by Pointer so they can
    ''' be matched to dtResult rows.
    ''' </summary>
    Private Sub BGWAutoVerifica_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWAutoVerifica.DoWork
        Dim foliox As String = String.Empty
        Dim fNum As Decimal = 0.00
        Dim num As Integer = 0
        Dim lstFolSinFolio As New List(Of Integer)
        Dim lstFolDañado As New List(Of Integer)
        Dim lstFolDuplicado As New List(Of Integer)
        Dim lstFolFaltante As New List(Of Integer)
        Dim lstFolAux As New List(Of Integer)

        lstFoliosErr.Clear()
        lstFolios.Clear()
        recCardex.Clear()
        existingNumbers.Clear()
        existingNumbersM.Clear()
        bolErr = False

        folIni_i = 0
        folFin_i = 0
        fols_i = 0
        folSNC_i = 0
        folMod = 0
        folSNC_f = 0
        folIni_f = 0
        folFin_f = 0
        fols_f = 0

        Try
            IniciaProceso = Date.Now.ToString("yyyy/MM/dd HH:mm:ss")
            ReadLastFol()

            For Each rowAux As DataGridViewRow In DGVOrders.Rows
                fNum = 0.00

                Try
                    foliox = rowAux.Cells(0).Value.ToString
                    Dim aux1 As String = foliox
                    Dim aux2 As Double = num
                    Double.TryParse(aux1, aux2)
                    num = aux2
                    ' ExtRec followed by Rec, the same key as the Pointer column.
                    foliox = rowAux.Cells(7).Value.ToString & rowAux.Cells(8).Value.ToString
                    fNum = rowAux.Cells(6).Value

                    If num >= 1 Then
                        If num <= 999999 Then
                            existingNumbers.Add(num)
                        Else
                            lstFolDañado.Add(foliox)
                        End If
                    Else
                        If num = 0 Then
                            If fNum > 0 Then
                                lstFolSinFolio.Add(foliox)
                            Else
                                lstFolDañado.Add(foliox)
                            End If
                        Else
                            lstFolDañado.Add(foliox)
                        End If
                    End If
                Catch ex As Exception
                    If num <> 0 Then
                        lstFoliosErr.Add("***= " & num.ToString.PadLeft(5, "0") & " =***")
                    End If
                End Try
            Next

            maxA = 0
            If existingNumbers.Count > 0 Then
                maxAm = existingNumbers.Max
                minA = existingNumbers.Min
                ' maxA starts as the top of the run if the folios were consecutive from minA: 100,
                ' 101, 102, 105 give minA 100, four folios, maxA 103, maxAm 105.
                maxA = (minA + existingNumbers.Count) - 1

                ' Lists maxAm numbers starting at maxA and keeps the absent ones; for the example
                ' above 103 is the first absent number.
                Dim missing = Enumerable.Range(maxA, maxAm).Except(existingNumbers)

                For Each i As Integer In missing
                    lstFolFaltante.Add(i)
                Next
                lstFolFaltante.Sort()
                ' The run ends just before the first absent number: the example gives maxA 102,
                ' while a complete 100 to 104 finds 105 absent and keeps maxA at 104.
                maxA = lstFolFaltante(0) - 1
                folIni_i = minA
                folFin_i = maxA
                ' The original-file count here is every grid row, not only the valid folios.
                fols_i = DGVOrders.Rows.Count
                folSNC_i = LeeNonSetSNC()
            End If

            ' Any damaged or no-folio record sets bolErr, which in unattended mode makes the
            ' completed handler save.
            If lstFolDañado.Count + lstFolSinFolio.Count > 0 Then
                bolErr = True
            End If

            ' The grid shows dtResult until the completed handler binds it again, so this thread
            ' changes a copy.
            dtResult = dtResult.Copy()
            For Each row As DataRow In dtResult.Rows
                Dim num0 As Integer = row("Pointer")
                Dim strFolio As String = row("Folio").ToString.PadLeft(6, "0")
                ' num0 is the record pointer, which is what these lists hold. The old folio is
                ' logged padded, so a blank one appears as 000000.
                If lstFolDañado.Contains(num0) Or lstFolSinFolio.Contains(num0) Then
                    Dim strFolio10 As String = FixFolio(num0).ToString.PadLeft(6, "0")
                    row("Folio") = strFolio10
                    SaveFolCdx(num0.ToString.PadLeft(5, "0"), strFolio, strFolio10, row("Terminal"))
                    folMod += 1
                    lstFolios.Add(strFolio10)
                End If
            Next

            ' FixFolio advanced maxA to the last number it gave, so this is the next free folio.
            strLastFolio = maxA + 1

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BGWAutoVerifica_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWAutoVerifica.RunWorkerCompleted
        ' Shows the last folio in use; strLastFolio itself stays the next free one for
        ' SaveChanges.
        TxbLastFol.Text = strLastFolio - 1
        BtnSave.Enabled = True

        ' Unattended runs save only when something was fixed; either way the process ends below.
        If bolErr = True AndAlso mSetQuebolAuto = True Then
            SaveChanges()
        End If

        FormatoDgvOrder1(DGVOrders, System.Drawing.Color.GreenYellow)
        DGVOrders.DataSource = dtResult
        FormatoDgvOrder1(DGVOrders, System.Drawing.Color.GreenYellow)

        For Each sx As String In lstFolios
            For Each row As DataGridViewRow In DGVOrders.Rows
                If row.Cells("Folio").Value = sx Then
                    row.DefaultCellStyle.BackColor = Color.LightSkyBlue
                End If
            Next
        Next
        If mSetQuebolAuto = True Then
            Application.Exit()
            End
        End If
    End Sub

    ''' <summary>
    ''' Corrige folio de transcion qye no tiene.
    ''' </summary>
    Function FixFolio(ByVal cta As String) As Integer
        ' Takes the first number after maxA that is not in existingNumbers, wrapping from 999999
        ' to 1 and setting bolVuelta, writes it at offset 94 of the record's line as four base-40
        ' characters and makes it the new maxA, so repeated calls hand out rising numbers. With
        ' maxA 102 and 105 taken, calls return 103, 104, then 106. An exception returns 0.
        Try
            Dim globalFolio As Integer = 999999

            Dim strFolio As String = String.Concat(listOrderQ(cta).Substring(15, 1), listOrderQ(cta).Substring(0, 4))

            globalFolio = maxA + 1
            If globalFolio > 999999 Then
                globalFolio = 1
                bolVuelta = True
            End If
            Dim cont As Integer
            For cont = 1 To 1000000 Step 1
                If Not existingNumbers.Contains(globalFolio) Then
                    Exit For
                End If
                globalFolio += 1
                If globalFolio > 999999 Then
                    globalFolio = 1
                    bolVuelta = True
                End If
            Next
            Dim strNewF As String = ConvertirBase10aBase40(globalFolio).ToString.PadLeft(4, " ")
            listOrderQ(cta) = listOrderQ(cta).Remove(94, 4).Insert(94, strNewF)
            maxA = globalFolio
            Return globalFolio
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Sub SaveFolCdx(ByVal reg As String, ByVal stFolAnt As String, ByVal stFolNew As String, ByVal stTerm As String)
        Try
            ' One CSV entry per change: record number padded to five digits, old and new folio
            ' padded to six, terminal, and the OrdArray element at record number minus one. Record
            ' 234 going from blank to 122 starts "00234,000000,000122,". Any exception drops the
            ' entry silently.
            recCardex.Add(reg.PadLeft(5, "0") & "," & stFolAnt.PadLeft(6, "0") & "," & stFolNew.PadLeft(6, "0") & "," & stTerm & "," & OrdArray(reg - 1))
        Catch ex As Exception
        End Try
    End Sub

    Sub SaveLastFol(ByVal strFol As String)
        Try
            Dim SW As StreamWriter
            SW = New StreamWriter("C:\Pos\SQLast.dat", False)
            ' One line: bkDate, a comma and the folio padded to six digits; ReadLastFol reads the
            ' part after the comma. Write errors are ignored.
            SW.WriteLine(bkDate & "," & strFol.PadLeft(6, "0"))
            SW.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lee ultimo folio BK en SQLAST.DAT
    ''' </summary>
    Function ReadLastFol() As Integer
        ' Returns the number after the comma on the first line, or 0 when the file, the line or a
        ' valid number is absent.
        If File.Exists("C:\Pos\SQLast.dat") = True Then
            Try
                Dim arrLines() As String = File.ReadAllLines("C:\Pos\SQLast.dat")
                If arrLines(0) <> String.Empty Then
                    Try
                        Return CInt(arrLines(0).Split(",")(1))
                    Catch ex As Exception
                        Return 0
                    End Try
                End If
            Catch ex As Exception
            End Try
        End If
        Return 0
    End Function

    Private Sub Btnyy_Click(sender As Object, e As EventArgs) Handles BtnYY.Click
        AgregaryyBat()
    End Sub

    Sub AgregaryyBat()
        Try
            Dim yyf As String = "C:\Pos\yy.bat"
            ' Adds the unattended call right after the last line starting with ":exit";
            ' %mo%%da%%yr% gives the mmddyy form FrmSetQue_Load expects. A line that is exactly
            ' "setquew", or one starting with setquew below the last :exit, means the call is
            ' already there. With no :exit line nothing is added and no message appears.
            If File.Exists(yyf) = True Then
                Dim lstYYLines As List(Of String) = File.ReadAllLines(yyf, System.Text.Encoding.GetEncoding(850)).ToList
                If lstYYLines.Contains("setquew") Then
                    MsgBox("Proceso ya en las rutinas de cierre!!")
                Else
                    For ctr = lstYYLines.Count - 1 To 0 Step -1
                        If lstYYLines(ctr).StartsWith(":exit") Then
                            lstYYLines.Insert(ctr + 1, "SetQueW.exe %mo%%da%%yr%")
                            Dim strExePath As String = System.Reflection.Assembly.GetExecutingAssembly.Location
                            Try
                                ' The running executable is copied into C:\Pos, replacing an older
                                ' copy; copy errors are ignored.
                                File.Copy(strExePath, "C:\Pos\" & Path.GetFileName(strExePath), True)
                            Catch ex As Exception
                            End Try
                            File.WriteAllLines(yyf, lstYYLines.ToArray, System.Text.Encoding.GetEncoding(850))
                            MsgBox("Proceso SetQueW Agregada a las rutinas de cierre.")
                            Exit For
                        Else
                            If lstYYLines(ctr).ToLower.StartsWith("setquew") Then
                                MsgBox("Proceso ya en las rutinas de cierre!")
                                Exit Sub
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub LblVer_DoubleClick(sender As Object, e As EventArgs) Handles LblVer.DoubleClick
        GetBuildDate()
    End Sub

    Private Sub FrmSetQue_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' CleanResources also runs from FormClosing, so a normal close calls it twice.
        CleanResources()
    End Sub

    Private Sub BtnBkps_Click(sender As Object, e As EventArgs) Handles BtnBkps.Click
        Dim strPassChk As String = String.Empty

        ' countDClick is 15 only when all four labels (bits 1, 2, 4, 8) were double-clicked since
        ' the last press; then the input box opens prefilled with the expected value. The mask
        ' resets on every press.
        If countDClick = 15 Then
            strPassChk = Calcular_PassJalsanix()
        End If
        countDClick = 0

        Dim pass1 As String = InputBox("Contraseña:", , strPassChk)

        ' FrmSQLiteList opens only when the entered text equals the result of
        ' Calcular_PassJalsanix.
        If pass1 = Calcular_PassJalsanix() Then
            Dim frm As New FrmSQLiteList
            frm.Show()
        End If
    End Sub

    Private Sub TxbLastFol_TextChanged(sender As Object, e As EventArgs) Handles TxbLastFol.TextChanged
        ToolTip1.SetToolTip(BtnCalc, "Asigna a folios en blanco un folio a partir del ultimo folio en Campo ultimo Folio - " & TxbLastFol.Text)
    End Sub

    Private Sub BtnCardex_Click(sender As Object, e As EventArgs) Handles BtnCardex.Click
        Dim frm As New FrmCardex
        frm.Show()
    End Sub

    Sub SendResEmail()
        Dim strAuto1 As String

        If proceso = "A" Then
            strAuto1 = "Automatica"
        Else
            strAuto1 = "Manual"
        End If

        Dim attachFile As String = String.Empty
        Dim mBodyMsg As String

        ' The body lists the before (_i) and after (_f) counters filled by the assign, verify and
        ' save steps.
        mBodyMsg = "--- " & mNombreEmpresa.Trim & " --- " & vbCrLf & _
                    "=== " & mOrdBussinessName.Trim & " ====" & vbCrLf & vbCrLf & _
                    "====  Archivo Original  ====" & vbCrLf & _
                    " Folio Inicial: " & folIni_i & vbCrLf & _
                    "   Folio Final: " & folFin_i & vbCrLf & _
                    "  Total Folios: " & fols_i & vbCrLf & _
                    "     Folio SNC: " & folSNC_i & vbCrLf & vbCrLf & _
                    "==== Archivo Modificado ====" & vbCrLf & _
                    " Folio Inicial: " & folIni_f & vbCrLf & _
                    "   Folio Final: " & folFin_f & vbCrLf & _
                    "  Total Folios: " & fols_f & vbCrLf & _
                    "     Folio SNC: " & folSNC_f & vbCrLf & vbCrLf & _
                    "   Modificados: " & folMod & vbCrLf & vbCrLf & _
                    "Proceso Inicia: " & IniciaProceso & " de manera " & strAuto1

        Dim subject As String = "SetQue: " & mNombreEmpresa.Trim & " Venta: " & bkDate
        Read_regs_email()

        ' Only a setting of "1" sends; with mSendDb also "1", a timestamped copy of dbFile (name,
        ' company, yyMMdd_HHmmss, extension) is attached and deleted after sending.
        If mSendEmail = "1" Then
            Dim strEnviado As String
            If mSendDb = "1" Then
                Try
                    If File.Exists(dbFile) Then
                        Dim directoryName = Path.GetDirectoryName(dbFile)
                        Dim fileName = Path.GetFileNameWithoutExtension(dbFile)
                        Dim extension = Path.GetExtension(dbFile)
                        Dim strFileNameNew = directoryName & "\" & fileName & "_" & mNombreEmpresa.Trim & "_" & DateTime.Now.ToString("yyMMdd_HHmmss") & extension

                        Try
                            File.Copy(dbFile, strFileNameNew, True)
                        Catch ex As Exception
                        End Try
                        If File.Exists(strFileNameNew) = True Then
                            attachFile = strFileNameNew
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If


            ' A fixed support address is always added; trimming commas covers an empty list, which
            ' leaves just that address.
            mEmailSendTo &= ",soporte@correo.example"
            mEmailSendTo = mEmailSendTo.TrimStart(",")
            mEmailSendTo = mEmailSendTo.TrimEnd(",")

            If SendMail(mEmailSendTo, subject, mBodyMsg, attachFile) = True Then
                ' The 1 or 0 result is stored with the recipients and setque_proc.
                strEnviado = 1
            Else
                strEnviado = 0
            End If
            Save_db_emailCardex(mEmailSendTo, setque_proc, strEnviado)
            Try
                ' With no attachment Delete gets an empty path and its exception is ignored.
                File.Delete(attachFile)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Function YYRead() As Boolean
        Dim yyf As String = "C:\Pos\yy.bat"
        ' True only when yy.bat exists and no line starts with setquew in any case, meaning the
        ' call still needs adding; False when the file is absent.
        If File.Exists(yyf) = True Then
            Dim lstYYLines As List(Of String) = File.ReadAllLines(yyf, System.Text.Encoding.GetEncoding(850)).ToList

            For ctr = lstYYLines.Count - 1 To 0 Step -1
                If lstYYLines(ctr).ToLower.StartsWith("setquew") Then
                    Return False
                End If
            Next
            Return True

        End If
        Return False
    End Function

    Private Sub TxbFolNonSet_DoubleClick(sender As Object, e As EventArgs) Handles TxbFolNonSet.DoubleClick
        TxbFolNonSet.Text = LeeNonSetSNC()
    End Sub

    Private Sub LblTimeReadOrder_DoubleClick(sender As Object, e As EventArgs) Handles LblTimeReadOrder.DoubleClick
        ' Each label sets its own bit, so order and repeats do not matter; all four together give
        ' 15.
        countDClick = countDClick Or 1
    End Sub

    Private Sub LblOrdersTotal_DoubleClick(sender As Object, e As EventArgs) Handles LblOrdersTotal.DoubleClick
        countDClick = countDClick Or 2
    End Sub

    Private Sub LblFolioSNC_DoubleClick(sender As Object, e As EventArgs) Handles LblFolioSNC.DoubleClick
        countDClick = countDClick Or 4
    End Sub

    Private Sub LblCount_DoubleClick(sender As Object, e As EventArgs) Handles LblCount.DoubleClick
        countDClick = countDClick Or 8
    End Sub
End Class
