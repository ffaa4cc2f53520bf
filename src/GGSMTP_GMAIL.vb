Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Sends one message through an SMTP account to every address of the list, with the attachments.
''' </summary>
Public Class GGSMTP_GMAIL
    ''' <summary>
    ''' The account is used twice: as the From address and as the user name of the SMTP credentials,
    ''' so the two must match.
    ''' </summary>
    Private ReadOnly mAccount As String
    Private ReadOnly mPassword As String
    Private ReadOnly mServer As String
    Private ReadOnly mPort As Integer
    Private ReadOnly mSSL As Boolean

    Public Sub New(account As String, password As String, server As String, port As Integer, ssl As Boolean)
        mAccount = account
        mPassword = password
        mServer = server
        mPort = port
        mSSL = ssl
    End Sub

    ''' <summary>
    ''' False when the server refuses the message or can't be reached.
    ''' </summary>
    Public Function SendMail(sendTo() As String, subject As String, body As String, attachments() As String) As Boolean
        ' Any exception on the way, from address parsing through attachment loading to sending,
        ' ends in Catch and returns False, and the exception is discarded.
        Try
            Using msg As New MailMessage()
                msg.From = New MailAddress(mAccount)
                ' Each entry is added to the To list in order. A Nothing sendTo throws here and
                ' the method returns False.
                For Each address As String In sendTo
                    msg.To.Add(address)
                Next
                msg.Subject = subject
                msg.Body = body
                If attachments IsNot Nothing Then
                    For Each attachFile As String In attachments
                        ' An Attachment built from a path opens that file, so a missing path
                        ' throws and the method returns False. Disposing the message at End Using
                        ' also disposes its attachments.
                        msg.Attachments.Add(New Attachment(attachFile))
                    Next
                End If
                Using client As New SmtpClient(mServer, mPort)
                    client.EnableSsl = mSSL
                    client.Credentials = New NetworkCredential(mAccount, mPassword)
                    client.Send(msg)
                End Using
            End Using
            ' Reached only when Send returned without throwing.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
