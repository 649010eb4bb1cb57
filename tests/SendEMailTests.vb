Imports System.IO
Imports System.Net
Imports netDumbster.smtp

''' <summary>clsValviria's mail, as AlmeRio's EnvioCoperados sends an invoice: a message with its
''' attachment delivered to a local SMTP server (netDumbster on 127.0.0.1, a free port).</summary>
Public Class SendEMailTests
    ''' <summary>Passes one SMTP conversation on to Puerto and keeps what the client sent. Under Mono
    ''' netDumbster 3.1.1 cannot store a message that has an attachment (Mono leaves the attachment's
    ''' ContentId empty where its parser reads it, and it drops the connection), so it only answers
    ''' here, with its store off, and the test reads the message it was sent.</summary>
    Private Shared Function Relevo(ByVal Puerto As Integer, ByVal Enviado As MemoryStream, ByRef Hilo As Threading.Thread) As Integer
        Dim Escucha As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Escucha.Start()
        Hilo = New Threading.Thread(Sub()
                                             Using Cliente As Sockets.TcpClient = Escucha.AcceptTcpClient(), Servidor As New Sockets.TcpClient("127.0.0.1", Puerto)
                                                 Servidor.GetStream().CopyToAsync(Cliente.GetStream())
                                                 Dim b(4095) As Byte
                                                 Dim n As Integer = Cliente.GetStream().Read(b, 0, b.Length)
                                                 While n > 0
                                                     Enviado.Write(b, 0, n)
                                                     Servidor.GetStream().Write(b, 0, n)
                                                     n = Cliente.GetStream().Read(b, 0, b.Length)
                                                 End While
                                             End Using
                                             Escucha.Stop()
                                         End Sub) With {.IsBackground = True}
        Hilo.Start()
        Return CType(Escucha.LocalEndpoint, IPEndPoint).Port
    End Function

    <Fact>
    Public Sub EnviaMensajeConAdjunto()
        Dim Smtp As SimpleSmtpServer = netDumbster.smtp.Configuration.Configure().WithAddress(IPAddress.Loopback).WithRandomPort().EnableMessageStore(False).Build()
        Dim Adjunto As String = Path.Combine(Path.GetTempPath(), "FacturaLeche-" & Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllText(Adjunto, "Factura 1001")
        Dim Enviado As New MemoryStream
        Dim Hilo As Threading.Thread = Nothing
        Dim Correo As New clsValviria.Send_eMail With {.Server = "127.0.0.1", .User = "envio@lecheria.example", .Password = "clave", .Port = CStr(Relevo(Smtp.Configuration.Port, Enviado, Hilo)), .SSL = "False"}
        Try
            Assert.True(Correo.Send("envio@lecheria.example", "socio@correo.example;;otro@correo.example;", "copia@correo.example", "Factura de leche", "Adjuntamos su factura.", Adjunto))
            Assert.True(Hilo.Join(5000))
        Finally
            Smtp.Stop()
            File.Delete(Adjunto)
        End Try
        Dim Conversacion As String = Text.Encoding.ASCII.GetString(Enviado.ToArray())
        Dim Datos As String = Conversacion.Substring(Conversacion.IndexOf("DATA" & vbCrLf) + 6)
        Dim Mensaje = MimeKit.MimeMessage.Load(New MemoryStream(Text.Encoding.ASCII.GetBytes(Datos.Substring(0, Datos.IndexOf(vbCrLf & "." & vbCrLf)))))
        Assert.Equal("Factura de leche", Mensaje.Subject)
        Assert.Equal("envio@lecheria.example", Mensaje.From.Mailboxes.Single().Address)
        Assert.Equal({"socio@correo.example", "otro@correo.example"}, Mensaje.To.Mailboxes.Select(Function(d) d.Address))
        Assert.Equal("copia@correo.example", Mensaje.Cc.Mailboxes.Single().Address)
        Assert.Equal("Adjuntamos su factura.", Mensaje.TextBody.Trim())
        Dim Parte As MimeKit.MimePart = Assert.Single(Mensaje.Attachments.OfType(Of MimeKit.MimePart))
        Assert.Equal(Path.GetFileName(Adjunto), Parte.FileName)
        Dim Contenido As New MemoryStream
        Parte.Content.DecodeTo(Contenido)
        Assert.Equal("Factura 1001", Text.Encoding.UTF8.GetString(Contenido.ToArray()))

        'No server: Send raises, with the failure's message only
        Assert.Throws(Of Exception)(Function() Correo.Send("envio@lecheria.example", "socio@correo.example", "", "Factura de leche", "", ""))
    End Sub
End Class
