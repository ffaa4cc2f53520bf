' Helpers for a desktop program: they stop helper processes and delete extracted resource files,
' append timestamped lines to an error log, export registry keys through regedit, show build
' information, keep email settings under the current user's registry and send mail with them.
' Read_regs_email loads the settings into module fields and calls Create_regs_email to write
' defaults when the key is missing or its stored version is older. Save_regs_email writes the
' fields back. SendMail reads the same fields, so the settings must be loaded before mail is sent.
' Read, create and save all reuse the shared regDat key variable, and several routines report
' failures in a message box instead of throwing.
Imports System.IO
Imports Microsoft.Win32
Imports System.Net
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.Media
Imports System.Net.Mail
Imports System.Reflection

Partial Module VarsSubsFuncs

    Public Sub CleanResources()
        'KILL PROCCESES:
        Dim procList() As Process = Process.GetProcessesByName("z7za")
        ' Every running process with this name is killed, and the loop waits for each one to exit
        ' so it releases its open files before the deletions below.
        For i = 0 To procList.Count - 1
            procList(i).Kill()
            procList(i).WaitForExit()
        Next


        'DELETE ALL FILES:
        For Each strFile As String In mlstResourceFiles
            ' DLLs and setinv.exe stay on disk. The extension check is case-sensitive, so a ".DLL"
            ' file is still deleted, while the file-name check ignores case.
            If File.Exists(strFile) = True AndAlso Path.GetExtension(strFile) <> ".dll" _
                AndAlso Path.GetFileName(strFile).ToLower <> "setinv.exe" Then
                Try
                    ' A file that cannot be deleted, for example because it is still locked, is
                    ' skipped silently and the loop continues.
                    File.Delete(strFile)
                Catch ex As Exception
                End Try
            End If
        Next

        'DELETE ALL FILES NOT IN LIST:
        If File.Exists("C:\Pos\Order1q1.que") Then
            Try
                File.Delete("C:\Pos\Order1q1.que")
            Catch ex As Exception
            End Try
        End If


    End Sub

    Public Function GetListOrderBlank(ByVal size As Integer) As List(Of String)
        Dim lstBlank As New List(Of String)
        Dim strBlank As String = String.Empty
        ' Each placeholder line is 126 copies of character 26.
        strBlank = strBlank.PadRight(126, ChrW(26))
        ' The count rounds size up to the next whole block of 10000, always adding at least one
        ' block. With size 25000 the value is Truncate(2.5)+1 = 3, giving indexes 0 to 29999, so
        ' 30000 lines. A size of 10000 gives 20000 lines and a size of 0 gives 10000.
        For i As Integer = 0 To CInt((Math.Truncate(CDec(size / 10000)) + 1D) * 10000D - 1D)
            lstBlank.Add(strBlank)
        Next
        Return lstBlank
    End Function

    Public Sub SaveErrLog(ByVal str As String, Optional ByVal str2 As String = "")
        Dim strErrLine As String
        Dim strDte As String
        ' The timestamp runs down to ten-thousandths of a second, which keeps entries written in
        ' quick succession ordered.
        strDte = (DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss:ffff"))
        strErrLine = strDte + " - " + str
        If str2 <> "" Then
            ' Optional detail is separated from the message by two tabs.
            strErrLine = strErrLine + vbTab + vbTab + str2
        End If
        Try
            ' Opening in append mode creates the log if it does not exist. Any failure to write is
            ' shown to the user instead of being logged.
            Dim objStreamWriter As New StreamWriter(strErrLogPath, True)
            objStreamWriter.WriteLine(strErrLine)
            objStreamWriter.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Public Sub RegeditExport(ByVal sKey As String, ByVal sFilename As String)
        Try
            If Not IsRunAsAdmin() Then
                ' Verb "runas" needs UseShellExecute to be True. It asks for elevation, and if the
                ' user declines, Process.Start throws and the message box below reports it. /s
                ' suppresses prompts and /e exports, and the quotes let the path and the key
                ' contain spaces.
                Dim startInfo As ProcessStartInfo = _
                    New ProcessStartInfo With {.UseShellExecute = True, _
                                               .WorkingDirectory = Environment.CurrentDirectory, _
                                               .FileName = "C:\Windows\regedit.exe", _
                                               .Arguments = "/s /e """ & sFilename & """ """ & sKey & """", _
                                               .Verb = "runas", _
                                               .WindowStyle = ProcessWindowStyle.Hidden}
                Try
                    ' The call does not wait, so the export file may not exist yet when this
                    ' method returns.
                    Process.Start(startInfo)
                Catch ex As Exception
                    MsgBox("RegEx PsInfo - " & ex.Message)
                End Try
            Else
                Try
                    ' Runs only for an administrator; otherwise the elevated start above exports.
                    ' With Wait False it returns before the export file is written.
                    Shell("regedit.exe /s /e """ & sFilename & """ """ & sKey & """", AppWinStyle.Hide, False, -1)
                Catch ex As Exception
                    MsgBox("RegEx Shell - " & ex.Message)
                End Try
            End If
        Catch e As Exception

        End Try
    End Sub


    Public Function ChkRec1() As Boolean
        Dim blnRes As Boolean = False
        ' The result is True only when the fifth character of the element at index 1 is a dot.
        ' That element must exist and be at least five characters long, or the call throws.
        If listOrderQ(1).Substring(4, 1) = "." Then
            blnRes = True
        End If
        Return blnRes
    End Function

    Private Function FileIsLocked(ByVal filename As String, ByVal file_access As System.IO.FileAccess) As Boolean
        On Error Resume Next

        ' Under Resume Next a failed open leaves fs as Nothing, and the error from fs.Close() is
        ' then ignored too.
        Dim fs As New System.IO.FileStream(filename, System.IO.FileMode.Open, file_access)
        ' The error number is captured right after the open so that an error from Close cannot
        ' replace it.
        Dim errnum As Integer = Err.Number
        fs.Close()

        ' Normal error handling is restored so that Err.Raise below reaches the caller.
        On Error GoTo 0

        If errnum = 0 Then
            Return False
        ElseIf errnum = 57 Then
            ' This error is thrown when the file is already in use.
            Return True
        Else
            ' Other errors may occur, too.
            Err.Raise(errnum)
        End If
    End Function

    Public Sub GetBuildDate()
        Dim strBuildDate As String
        Dim strProductBuildPart As String
        Dim intBuildYearDay As Integer
        Dim intBuildYear As Integer
        Dim strBuildVer As String
        Dim strExePath As String = Assembly.GetExecutingAssembly.Location
        Dim dtmMicroMSN As DateTime
        Dim dtmBuildDate As Date
        Dim dtmBuildVer As DateTime
        strProductBuildPart = CType(FileVersionInfo.GetVersionInfo(strExePath).ProductBuildPart, String)
        ' The product build part is read as YYDDD, meaning a two-digit year followed by a
        ' three-digit day of the year. A build part shorter than five digits makes Substring
        ' throw.
        intBuildYearDay = CInt(strProductBuildPart.Substring(2, 3))
        intBuildYear = CInt(strProductBuildPart.Substring(0, 2))
        ' How the two-digit year is widened to a full year depends on the culture's two-digit-year
        ' setting.
        dtmBuildDate = CDate("1/1/" & intBuildYear)
        ' Only the time of day of the executable's last write is kept. Parsing the long time
        ' string attaches today's date and drops the milliseconds, so the Millisecond used below
        ' is zero.
        dtmBuildVer = DateTime.Parse(File.GetLastWriteTime(strExePath).ToLongTimeString())
        dtmMicroMSN = dtmBuildVer.ToUniversalTime()
        dtmBuildVer = dtmMicroMSN.ToLocalTime()
        ' The build date plus that UTC time of day is treated as UTC and converted to Pacific time
        ' for display.
        strBuildDate = TimeZoneInfo.ConvertTimeFromUtc(dtmBuildDate.AddDays(intBuildYearDay - 1) + New TimeSpan(0, dtmMicroMSN.Hour, dtmMicroMSN.Minute, dtmMicroMSN.Second, dtmMicroMSN.Millisecond), TimeZoneInfo.FindSystemTimeZoneById("Pacific Standard Time")).ToString("yyyy/MM/dd hh:mm:ss tt")
        strBuildVer = FileVersionInfo.GetVersionInfo(strExePath).ProductVersion
        MsgBox(vbCrLf + "v" & strBuildVer & vbCrLf & vbCrLf & strBuildDate & vbCrLf & vbCrLf, MsgBoxStyle.Information, "Build Date & Info")
    End Sub

    Public Sub Read_regs_email()
        Try
            regDat = Registry.CurrentUser.OpenSubKey("Software\Que\EmailCfg", False)
            ' A missing key makes OpenSubKey return Nothing, so defaults are written first and the
            ' key is opened again.
            If regDat Is Nothing Then
                Create_regs_email()
            End If
            regDat = Registry.CurrentUser.OpenSubKey("Software\Que\EmailCfg", False)
            mEmailAccount = CStr(regDat.GetValue("mEmailAccount", ""))
            ' The password is stored encrypted and decrypted with the same key string that
            ' Save_regs_email uses to encrypt it.
            mEmailPassword = CStr(crypt.DecryptStr(CStr(regDat.GetValue("mEmailPassword", 0)), "KEY_PLACEHOLDER_"))
            mEmailServer = CStr(regDat.GetValue("mEmailServer", ""))
            mEmailPort = CStr(regDat.GetValue("mEmailPort", ""))
            mEmailSSL = CStr(regDat.GetValue("mEmailSSL", ""))
            mEmailSendTo = CStr(regDat.GetValue("mEmailSendTo", ""))
            mSendEmail = CStr(regDat.GetValue("mSendEmail", ""))
            mSendDb = CStr(regDat.GetValue("mSendDb", ""))
            mReadRegVer = CStr(regDat.GetValue("mRegVer", ""))

            regDat.Close()
            ' An older stored version replaces all stored settings with the defaults and reads
            ' them again. Create writes mRegVer = regVer, which ends the recursion after one pass.
            If mReadRegVer < regVer Then
                Create_regs_email()
                Read_regs_email()
            End If
        Catch ex As Exception
            MsgBox("Error Reading Registry", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Public Sub Create_regs_email()
        Try
            regDat = Registry.CurrentUser.OpenSubKey("Software", True)
            ' CreateSubKey opens the subkey if it already exists, so this is harmless on repeat
            ' calls.
            regDat.CreateSubKey("Que\EmailCfg")
            regDat.Close()
            regDat = Registry.CurrentUser.OpenSubKey("Software\Que\EmailCfg", True)
            ' Each value is written only when it differs, and afterwards every setting equals its
            ' default, including any saved account and password. The password default is stored in
            ' its already-encrypted form.
            If regDat.GetValue("mEmailAccount", "") <> "support@company.example" Then
                regDat.SetValue("mEmailAccount", "support@company.example")
            End If

            If regDat.GetValue("mEmailPassword", "") <> "ENCRYPTED_PASSWORD_PLACEHOLDER" Then
                regDat.SetValue("mEmailPassword", "ENCRYPTED_PASSWORD_PLACEHOLDER")
            End If

            If regDat.GetValue("mEmailServer", "") <> "mail.company.example" Then
                regDat.SetValue("mEmailServer", "mail.company.example")
            End If

            If regDat.GetValue("mEmailPort", "") <> "26" Then
                regDat.SetValue("mEmailPort", "26")
            End If
            If regDat.GetValue("mEmailSSL", "") <> "True" Then
                regDat.SetValue("mEmailSSL", "True")
            End If
            If regDat.GetValue("mEmailSendTo", "") <> "" Then
                regDat.SetValue("mEmailSendTo", "")
            End If
            If regDat.GetValue("mSendEmail", "") <> "1" Then
                regDat.SetValue("mSendEmail", "1")
            End If
            If regDat.GetValue("mSendDb", "") <> "1" Then
                regDat.SetValue("mSendDb", "1")
            End If

            regDat.SetValue("mRegVer", regVer)
            regDat.Close()
        Catch ex As Exception
            MsgBox("Error Creating Registry", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Public Sub Save_regs_email()
        Try
            ' The key must already exist: if it does not, OpenSubKey returns Nothing, and the
            ' resulting exception shows the error message.
            regDat = Registry.CurrentUser.OpenSubKey("Software\Que\EmailCfg", True)
            regDat.SetValue("mEmailAccount", mEmailAccount)
            regDat.SetValue("mEmailPassword", crypt.EncryptStr(mEmailPassword, "KEY_PLACEHOLDER_"))
            regDat.SetValue("mEmailServer", mEmailServer)
            regDat.SetValue("mEmailPort", mEmailPort)
            regDat.SetValue("mEmailSSL", mEmailSSL)
            regDat.SetValue("mEmailSendTo", mEmailSendTo)
            regDat.SetValue("mSendEmail", mSendEmail)
            regDat.SetValue("mSendDb", mSendDb)
            regDat.SetValue("mRegVer", regVer)
            regDat.Close()
        Catch ex As Exception
            MsgBox("Error Saving Registry", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Public Function SendMail(sendTo As String, subject As String, body As String, Optional attach As String = "") As Boolean
        ' Port and SSL are converted from their stored strings here. Non-numeric or non-Boolean
        ' text throws, and this method does not catch it.
        Dim mail As New GGSMTP_GMAIL(mEmailAccount, mEmailPassword, mEmailServer, CInt(mEmailPort), CBool(mEmailSSL))
        ' Recipients and attachments are kept in module-level fields after the send.
        ToAddressies = CType(PrepStringArray(sendTo), String())
        If attach <> "" Then
            attachs = CType(PrepStringArray(attach), String())
        Else
            attachs = Nothing
        End If
        If mail.SendMail(ToAddressies, subject, body, attachs) = True Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function PrepStringArray(ByVal s As String)
        Dim delimChars() As String = {", ", ","}
        ' Separator ", " is listed first, so the space after a comma is consumed with it. Empty
        ' pieces from doubled commas are dropped.
        Dim words As String() = s.Split(delimChars, StringSplitOptions.RemoveEmptyEntries)
        ' Sorting happens before trimming, so an entry with a leading space can sort ahead of its
        ' trimmed form. For example, "b, a,b" becomes a, b, b and then a, b.
        Array.Sort(words)
        Return RemoveDuplicates(words)
    End Function


    Public Function RemoveDuplicates(ByVal items As String()) As String()
        Dim noDupes As New ArrayList()
        For i As Integer = 0 To items.Length - 1
            ' The comparison is case-sensitive and scans the list linearly for each item. An entry
            ' made only of spaces trims to an empty string and is kept once.
            If Not noDupes.Contains(items(i).Trim()) Then noDupes.Add(items(i).Trim())
        Next
        ' The upper bound is Count - 1, so an empty input yields an empty array.
        Dim uniqueItems As String() = New [String](noDupes.Count - 1) {}
        noDupes.CopyTo(uniqueItems)
        Return uniqueItems
    End Function

    Public Function IsConnectionAvailable() As Boolean
        Dim objUrl As New System.Uri("http://www.google.com/")
        Dim objWebReq As System.Net.WebRequest
        objWebReq = System.Net.WebRequest.Create(objUrl)
        ' Setting Proxy to Nothing bypasses the system proxy, so the request goes straight to the
        ' site.
        objWebReq.Proxy = Nothing
        Dim objResp As System.Net.WebResponse
        Try
            ' Any response counts as connected. A timeout, a DNS failure or an error status raises
            ' an exception, and the function returns False.
            objResp = objWebReq.GetResponse
            objResp.Close()
            objWebReq = Nothing
            Return True
        Catch ex As Exception
            objWebReq = Nothing
            Return False
        End Try
    End Function

    Friend Function IsRunAsAdmin() As Boolean
        Dim wi As WindowsIdentity = WindowsIdentity.GetCurrent()
        Dim wp As New WindowsPrincipal(wi)
        ' Under UAC the filtered token of a non-elevated administrator is not in this role, so the
        ' function returns True only when the process runs elevated.
        Return wp.IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' Password of the backups screen. It changes every day: the date as yyMMdd times 7, last six digits.
    ''' </summary>
    Public Function Calcular_PassJalsanix() As String
        ' The product is reduced to its last six digits and padded with leading zeros, so a
        ' remainder of 12345 becomes "012345".
        Return (CLng(Date.Today.ToString("yyMMdd")) * 7 Mod 1000000).ToString("000000")
    End Function
End Module
