' Sends one email over SMTP using the server, credentials, port and SSL settings stored on the
' instance. The properties must be set first, because Send builds a new SmtpClient and MailMessage
' from them on every call. Send adds semicolon-separated To and CC addresses and an optional
' single attachment. It then either returns True or throws.
Option Explicit On

Imports System.Net.Mail

Public Class Send_eMail

    Private _Server As String
    Private _User As String
    Private _Password As String
    ''' <summary>
    ''' Stored as text and converted with CInt only when Send runs, so a non-numeric value fails at
    ''' send time.
    ''' </summary>
    Private _Port As String
    Private _SSL As Boolean

    Public Property Server() As String

        Get
            Return _Server
        End Get
        Set(ByVal value As String)
            _Server = value
        End Set

    End Property

    Public Property User() As String

        Get
            Return _User
        End Get
        Set(ByVal value As String)
            _User = value
        End Set

    End Property

    Public Property Password() As String

        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set

    End Property

    Public Property Port() As String

        Get
            Return _Port
        End Get
        Set(ByVal value As String)
            _Port = value
        End Set

    End Property

    ''' <summary>
    ''' Exposed as a string but stored as a Boolean. The setter uses CBool, so text such as "True"
    ''' or "False" is expected.
    ''' </summary>
    Public Property SSL() As String

        Get
            Return CStr(_SSL)
        End Get
        Set(ByVal value As String)
            _SSL = CBool(value)
        End Set

    End Property

    Public Function Send(ByVal strFrom As String, ByVal strTo As String, ByVal strCC As String, ByVal strSubject As String, ByVal strBody As String, ByVal strFileAtach As String, Optional ByVal IsHtml As Boolean = False) As Boolean

        Dim objMail As New System.Net.Mail.MailMessage
        Dim SmtpMail As New System.Net.Mail.SmtpClient

        SmtpMail.UseDefaultCredentials = False
        ' Default credentials are turned off so that the stored user and password are the ones
        ' sent.
        SmtpMail.Credentials = New System.Net.NetworkCredential(_User, _Password)
        SmtpMail.Host = _Server
        SmtpMail.Port = CInt(_Port)
        SmtpMail.EnableSsl = _SSL

        ' Empty entries from doubled or trailing semicolons are skipped; for example, "x;;y;" adds
        ' only x and y.
        For i As Integer = 0 To strTo.Split(";"c).Length - 1
            If strTo.Split(";"c)(i) <> "" Then
                objMail.To.Add(strTo.Split(";"c)(i))
            End If
        Next

        ' The sender address also serves as its display name, encoded as UTF-8.
        objMail.From = New System.Net.Mail.MailAddress(strFrom, strFrom, System.Text.Encoding.UTF8)

        ' strCC must be a string, possibly empty, because Split is called on it directly.
        For i As Integer = 0 To strCC.Split(";"c).Length - 1
            If strCC.Split(";"c)(i) <> "" Then
                objMail.CC.Add(strCC.Split(";"c)(i))
            End If
        Next

        objMail.Subject = strSubject
        objMail.Body = strBody
        objMail.Priority = MailPriority.Normal
        objMail.IsBodyHtml = IsHtml

        ' Only one file path is supported, and an empty string means no attachment.
        If strFileAtach <> "" Then
            objMail.Attachments.Add(New System.Net.Mail.Attachment(strFileAtach))
        End If

        Try

            SmtpMail.Send(objMail)
            Send = True

        Catch ex As Exception

            Send = False
            ' The new Exception carries only the original message, so callers do not see the SMTP
            ' exception type.
            Throw New Exception(ex.Message)

        Finally
            ' Disposing the attachments releases the attached file whether or not sending
            ' succeeded.
            objMail.Attachments.Dispose()
        End Try

    End Function

End Class
