Imports System.Diagnostics
Imports System.Data.SQLite
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Debian's aiosmtpd on 127.0.0.1, standing in for the SMTP server: it accepts every mail and
''' prints it.
''' </summary>
Public Class SmtpStandIn
    Implements IDisposable
    ''' <summary>
    ''' In the runner this is a free loopback port; in the child it is read back from
    ''' SETQUEW_SMTP_PORT, which the runner sets before InChild starts the child, so the child
    ''' inherits it.
    ''' </summary>
    Public ReadOnly Port As Integer
    ''' <summary>
    ''' Set only in the runner; in the child it stays Nothing, which is why Dispose checks for it
    ''' and Mail must only be called in the runner.
    ''' </summary>
    Private ReadOnly server As Process
    Private ReadOnly printed As Threading.Tasks.Task(Of String)

    ''' <summary>
    ''' Starts the server in the test runner; the child process only learns its port.
    ''' </summary>
    Public Sub New()
        If InChildProcess Then
            Port = CInt(Environment.GetEnvironmentVariable("SETQUEW_SMTP_PORT"))
            Return
        End If
        ' Binding to port 0 lets the system choose a free port; the probe is stopped at once so
        ' the SMTP server can bind that same port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Environment.SetEnvironmentVariable("SETQUEW_SMTP_PORT", Port.ToString())
        ' Python's -u keeps the server's output unbuffered, so each received mail reaches the
        ' redirected pipe as it is printed.
        server = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-u -m aiosmtpd -n -l 127.0.0.1:" & Port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Reading the output asynchronously from the start keeps the pipe drained; the task
        ' completes only once the process exits.
        printed = server.StandardOutput.ReadToEndAsync()
        ' Blocks for up to 20 seconds until a TCP connection succeeds, so no test talks to the
        ' server before it listens.
        WaitFor(Function()
                    Try
                        Using client As New TcpClient("127.0.0.1", Port)
                            Return True
                        End Using
                    Catch ex As SocketException
                        Return False
                    End Try
                End Function, 20)
    End Sub

    ''' <summary>Stops the server and returns what it printed.</summary>
    Public Function Mail() As String
        ' The pause leaves time for the last received mail to be printed before the kill ends the
        ' output.
        Threading.Thread.Sleep(500)
        server.Kill()
        server.WaitForExit()
        Return printed.Result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' After Mail the server has already exited, so this only kills a server left running when
        ' a test fails before calling Mail.
        If server IsNot Nothing AndAlso Not server.HasExited Then server.Kill()
    End Sub
End Class

Public Class MailTests
    ''' <summary>
    ''' Joins every cardex_email row as sendto|setque_proc|status, rows separated by ";", so one
    ''' string can be compared in one assertion.
    ''' </summary>
    Private Shared Function EmailRows() As String
        Using cnn As New SQLiteConnection("Data Source=C:\SierraDocs\SQ.db")
            cnn.Open()
            Return CStr(New SQLiteCommand("SELECT group_concat(sendto || '|' || setque_proc || '|' || status, ';') FROM cardex_email", cnn).ExecuteScalar())
        End Using
    End Function

    <Fact>
    Public Sub EmailSetupSavesReloadsAndSendsATestMail()
        Drive()
        ' The whole test method runs in both processes: the runner starts the server, the child
        ' only learns the port, and the lines after InChild run only in the runner, since InChild
        ' ends the child.
        Using smtp As New SmtpStandIn
            InChild(Sub()
                        Dim backups As New FrmSQLiteList
                        backups.Show()
                        backups.BtnCfgEmail.PerformClick()
                        ' OpenForm returns the last open FrmEmailSetup, the one the email button
                        ' just showed.
                        Dim setup As FrmEmailSetup = OpenForm(Of FrmEmailSetup)()
                        Assert.Equal({"mail.company.example", "26", "True"}, {setup.txbServer.Text, setup.txbPort.Text, setup.cboSSL.Text})
                        setup.txbEmail.Text = "caja@restaurante.example"
                        setup.txbPassword.Text = "clave secreta"
                        setup.txbServer.Text = "127.0.0.1"
                        setup.txbPort.Text = smtp.Port.ToString()
                        setup.cboSSL.Text = "False"
                        For Each address As String In {"gerente@restaurante.example", "contador@restaurante.example"}
                            setup.TxbAddEmail.Text = address
                            ' Button1 adds the address typed in TxbAddEmail to LstBoxEmail.
                            setup.Button1.PerformClick()
                        Next
                        setup.btnSave.PerformClick()
                        ' The password reaches the registry in some form other than the typed
                        ' text, while the reload below still shows it as typed.
                        Assert.NotEqual("clave secreta", Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Que\EmailCfg").GetValue("mEmailPassword"))
                        ' A new instance loads everything from storage, so the assertions below
                        ' check what the save kept rather than what the first form still holds.
                        setup = New FrmEmailSetup
                        setup.Show()
                        Assert.Equal({"caja@restaurante.example", "clave secreta", "127.0.0.1", smtp.Port.ToString(), "False"},
                                     {setup.txbEmail.Text, setup.txbPassword.Text, setup.txbServer.Text, setup.txbPort.Text, setup.cboSSL.Text})
                        Assert.Equal({"gerente@restaurante.example", "contador@restaurante.example"}, setup.LstBoxEmail.Items.Cast(Of String))
                        ' Sends the test mail to the local server through the port and SSL setting
                        ' saved above.
                        setup.BtnTest.PerformClick()
                    End Sub)
            Dim mail As String = smtp.Mail()
            Assert.Contains("Subject: Test", mail)
            ' The header is expected with the second added address first, in a different order
            ' from the list box.
            Assert.Contains("To: contador@restaurante.example, gerente@restaurante.example", mail)
        End Using
    End Sub

    ''' <summary>The day read, fixed and saved, the summary mailed through 127.0.0.1:port.</summary>
    Private Shared Function SaveWithMailTo(port As Integer) As Action
        Directory.CreateDirectory("C:\Pos")
        WriteFile("C:\pos\order1.que", Day())
        Return Sub()
                    ' Stored settings are read, the mail fields overwritten and saved again, so
                    ' the save button's summary goes to this test's port.
                    Read_regs_email()
                    mEmailServer = "127.0.0.1" : mEmailPort = port.ToString() : mEmailSSL = "False" : mEmailAccount = "caja@restaurante.example"
                    mEmailSendTo = "gerente@restaurante.example"
                    Save_regs_email()
                    Dim frm As FrmSetQue = OrderJobsTests.MainWindowAutoAssigned()
                    frm.BtnSave.PerformClick()
                End Sub
    End Function

    <Fact>
    Public Sub SaveMailsTheSummaryWithTheDatabaseAttached()
        Drive()
        Using smtp As New SmtpStandIn
            InChild(SaveWithMailTo(smtp.Port))
            Dim mail As String = smtp.Mail()
            ' The day file's sale date "121426" (month, day, year) appears reordered as "261214";
            ' two bills get new folios and the last folio is 105, as in the automatic assignment
            ' tests.
            Assert.Contains("Subject: SetQue:  Venta: 261214", mail)
            Assert.Contains("Modificados: 2", mail)
            Assert.Contains("Folio Final: 105", mail)
            ' The attached database is named SQ__ followed by two groups of six digits.
            Assert.Matches("filename=.*SQ__\d{6}_\d{6}\.db", mail)
            ' A second recipient the test never configured appears both in the header and in the
            ' stored sendto.
            Assert.Contains("To: gerente@restaurante.example, soporte@correo.example", mail)
        End Using
        ' A sent mail is recorded with setque_proc 1 and status 1.
        Assert.Equal("gerente@restaurante.example,soporte@correo.example|1|1", EmailRows())
    End Sub

    <Fact>
    Public Sub UnreachableServerIsRecordedWithStatusZero()
        Drive()
        ' The port was free and is released again, so nothing listens there and the connection is
        ' refused.
        Dim closed As New TcpListener(IPAddress.Loopback, 0)
        closed.Start()
        Dim port As Integer = CType(closed.LocalEndpoint, IPEndPoint).Port
        closed.Stop()
        InChild(SaveWithMailTo(port))
        ' The failed send is still recorded, with status 0, and the child exits cleanly, since
        ' InChild fails the test on a nonzero exit code.
        Assert.Equal("gerente@restaurante.example,soporte@correo.example|1|0", EmailRows())
    End Sub
End Class
