' Catches any exception the application leaves unhandled, appends its full text with a timestamp
' to a log file, then shows it in a message box.
Namespace My
    Partial Friend Class MyApplication

        Public Sub Save_Err_Log_AppEv(ByVal msgErr As String)
            ' Any failure while writing the log is swallowed, so logging never raises a second
            ' error.
            Try
                ' Appends to a log named after the executable in the current directory, e.g.
                ' App.exe gives App.log.
                Dim objWriter As New System.IO.StreamWriter(CurDir() & "\" & System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".log", True)
                objWriter.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss:ffff") & " --- Error:" & msgErr)
                objWriter.Close()
            Catch ex As Exception
            End Try
        End Sub

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Save_Err_Log_AppEv(e.Exception.ToString)
            MessageBox.Show(e.Exception.ToString)
        End Sub
    End Class


End Namespace
