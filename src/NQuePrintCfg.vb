' Printer-connection settings form: on load it fills the serial port, parity and stop-bit lists,
' applies serial defaults, reads saved settings through VarsSendToPrinter.LeeSettingsPrn and shows
' the controls for the saved port kind. The type combo index (0 serial, 1 parallel, 2 network)
' decides which controls are visible, with ComConf toggling the serial fields. Saving clears the
' shared mPrn values, fills only those of the chosen kind and persists them. The test button opens
' the configured port and prints a width ruler and alignment samples.
Imports System.IO.Ports

Public Class NQuePrintCfg
    Dim port As String
    Dim bauds As Integer

    Private Sub NQuePrintCfg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ShowIcon = False
        ' Serial fields stay hidden until a port kind is chosen.
        ComConf(False)
        Dim ports() As String = SerialPort.GetPortNames()
        Dim port As String
        For Each port In ports
            cboPort.Items.Add(port)
        Next
        Dim Parities() As String = [Enum].GetNames(GetType(Parity))
        Dim SingleParity As String
        For Each SingleParity In Parities
            cboParity.Items.Add(SingleParity)
        Next
        Dim Stops() As String = [Enum].GetNames(GetType(StopBits))
        Dim stopBit As String
        For Each stopBit In Stops
            cboStop.Items.Add(stopBit)
        Next

        ' Defaults are set before the saved settings are read, so only a saved COM configuration
        ' overwrites them.
        cboParity.Text = "Even"
        cboStop.Text = "One"
        cboData.Text = "8"
        cboBaud.Text = "9600"

        VarsSendToPrinter.LeeSettingsPrn()

        ' The first matching prefix wins, so "COM3" selects index 0; an empty or unknown saved
        ' port leaves no kind selected and hides all connection fields.
        Select Case True
            Case mPrnPort.StartsWith("COM")
                ' Setting SelectedIndex raises CboType_SelectedIndexChanged, which makes the
                ' serial fields visible before the saved values are copied in.
                CboType.SelectedIndex = 0
                cboPort.Text = mPrnPort
                cboBaud.Text = mPrnBaud
                cboData.Text = mPrnData
                cboParity.Text = mPrnPari
                cboStop.Text = mPrnStop
            Case mPrnPort.StartsWith("LPT")
                CboType.SelectedIndex = 1
            Case mPrnPort.StartsWith("LAN")
                CboType.SelectedIndex = 2
                txbIP.Text = mPrnTCPIP
                txbTCPPort.Text = mPrnTCPPort
            Case Else
                ComConf(False)
                txbIP.Visible = False
                txbTCPPort.Visible = False
                LblTcpPort.Visible = False
                lblPort.Text = String.Empty
        End Select

    End Sub

    Private Sub CboType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboType.SelectedIndexChanged
        ' Index -1, when nothing is selected, reaches Case Else and leaves the controls unchanged.
        Select Case CboType.SelectedIndex
            Case 0
                lblPort.Text = "Puerto COM"
                txbIP.Visible = False
                txbTCPPort.Visible = False
                LblTcpPort.Visible = False
                ComConf(True)
            Case 1
                lblPort.Text = "Puerto LPT"
                txbIP.Visible = False
                txbTCPPort.Visible = False
                LblTcpPort.Visible = False
                ComConf(False)
            Case 2
                lblPort.Text = "IP"
                LblTcpPort.Visible = True
                txbIP.Visible = True
                txbTCPPort.Visible = True
                ComConf(False)
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' cboPort is included, so the port list is hidden for parallel and network; lblPort is not,
    ''' and callers retitle it.
    ''' </summary>
    Public Sub ComConf(Optional bol As Boolean = True)
        lblBaud.Visible = bol
        lblData.Visible = bol
        lblPar.Visible = bol
        lblStop.Visible = bol
        cboBaud.Visible = bol
        cboData.Visible = bol
        cboParity.Visible = bol
        cboPort.Visible = bol
        cboStop.Visible = bol
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GuardarSetts()
        Me.Close()
    End Sub

    Public Sub GuardarSetts()
        ' Clearing first means fields of other kinds are stored empty, so switching from serial to
        ' network saves an empty baud rate.
        mPrnPort = String.Empty
        mPrnTCPIP = String.Empty
        mPrnTCPPort = String.Empty
        mPrnBaud = String.Empty
        mPrnPari = String.Empty
        mPrnStop = String.Empty
        mPrnData = String.Empty

        Select Case CboType.SelectedIndex
            Case 0
                mPrnPort = cboPort.Text
                mPrnBaud = cboBaud.Text
                mPrnPari = cboParity.Text
                mPrnStop = cboStop.Text
                mPrnData = cboData.Text
            Case 1
                ' A parallel port is always saved as LPT1, whatever cboPort shows.
                mPrnPort = "LPT1"
            Case 2
                mPrnPort = "LAN"
                mPrnTCPIP = txbIP.Text.Trim
                mPrnTCPPort = txbTCPPort.Text.Trim
        End Select
        VarsSendToPrinter.GuardaSettingsPrn()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The port is defined from the saved settings before opening; if opening fails, nothing is
        ' sent.
        VarsSendToPrinter.DefinePuerto()
        If VarsSendToPrinter.PreparePort() = False Then Exit Sub

        VarsSendToPrinter.Corte()
        ' Forty-two columns: the second line marks every tenth column, so wrapping shows the
        ' printer's real line width.
        VarsSendToPrinter.PrintEnter("123456789012345678901234567890123456789012")
        VarsSendToPrinter.PrintEnter("         1         2         3         4  ")
        VarsSendToPrinter.Izquierda()
        VarsSendToPrinter.PrintEnter("IZQUIERDA")
        VarsSendToPrinter.Centro()
        VarsSendToPrinter.PrintEnter("CENTRO")
        VarsSendToPrinter.Derecha()
        VarsSendToPrinter.PrintEnter("DERECHA")
        VarsSendToPrinter.Centro()
        VarsSendToPrinter.PrintEnter("CENTRO")
        VarsSendToPrinter.Corte()
        VarsSendToPrinter.Closeport()
    End Sub

    Private Sub groupBox2_Enter(sender As Object, e As EventArgs)

    End Sub
End Class
