Imports System.IO
Imports System.Text
Imports MimeKit
Imports Xunit

''' <summary>
''' Against the mail servers that tests/run.sh starts on this machine: SMTP servers on port 25
''' (127.0.0.2 takes mail only after STARTTLS, with the certificate SMTP_CERTIFICADO) that store what
''' they receive in the Maildir SMTP_MAILDIR, and a POP3 server on POP3_PUERTO that serves the
''' Maildir POP3_MAILDIR to the user factura.
''' </summary>
Public Class clsMailTests

    ''' <summary>
    ''' Looks only in the new subfolder of the Maildir and returns the first message whose subject
    ''' matches exactly. There is no waiting or retry, so delivery must be complete when the send
    ''' call returns.
    ''' </summary>
    Private Shared Function Recibido(ByVal Asunto As String) As MimeMessage
        For Each Archivo As String In Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("SMTP_MAILDIR"), "new"))
            Dim Mensaje As MimeMessage = MimeMessage.Load(Archivo)
            If Mensaje.Subject = Asunto Then
                Return Mensaje
            End If
        Next
        Throw New FileNotFoundException("No llego el mail " & Asunto)
    End Function

    <Fact>
    Public Sub EnviarMail_LlegaConDestinatariosCopiaAdjuntoYPrioridad()
        ' The GUID keeps the subject unique, so mail left from earlier runs cannot match.
        Dim Asunto As String = "Factura 0001-00001234 " & Guid.NewGuid().ToString()
        Dim Adjunto As String = Path.Combine(Path.GetTempPath(), "factura-" & Guid.NewGuid().ToString() & ".txt")
        File.WriteAllText(Adjunto, "Comprobante adjunto")

        Dim Mail As New clsMail
        Mail.EnviarMail("ventas@ejemplo.com.ar", "clave", "Empresa de Ejemplo", New List(Of String) From {"ana@delsur.com.ar", "luis@delsur.com.ar"},
                        New List(Of String) From {"pagos@delsur.com.ar"}, Asunto, "Adjuntamos la factura de diciembre, ¡gracias!", True, False, 25, "127.0.0.1", False,
                        New List(Of String) From {Adjunto})

        Dim Mensaje As MimeMessage = Recibido(Asunto)
        Assert.Equal("Empresa de Ejemplo", Mensaje.From.Mailboxes.Single().Name)
        ' Recipients must arrive in the order they were given.
        Assert.Equal({"ana@delsur.com.ar", "luis@delsur.com.ar"}, Mensaje.To.Mailboxes.Select(Function(M) M.Address))
        Assert.Equal("pagos@delsur.com.ar", Mensaje.Cc.Mailboxes.Single().Address)
        Assert.Equal(MessageImportance.High, Mensaje.Importance)
        ' Mono's SmtpClient writes a byte order mark before a UTF-8 body.
        Assert.Equal("Adjuntamos la factura de diciembre, ¡gracias!", Mensaje.TextBody.Trim().TrimStart(ChrW(&HFEFF)))
        ' Exactly one attachment, named after the file without its folder.
        Dim Parte As MimePart = Mensaje.Attachments.OfType(Of MimePart).Single()
        Assert.Equal(Path.GetFileName(Adjunto), Parte.FileName)
        Using Contenido As New MemoryStream
            ' DecodeTo undoes the transfer encoding so the text can be compared.
            Parte.Content.DecodeTo(Contenido)
            Assert.Equal("Comprobante adjunto", Encoding.UTF8.GetString(Contenido.ToArray()))
        End Using
    End Sub

    <Fact>
    Public Sub EnviarMailVelvanor_VaAlServidorDeLaConfiguracionConSTARTTLS()
        Dim Asunto As String = "Velvanor " & Guid.NewGuid().ToString()
        ' A host program's config points My.Settings.ServidorVelvanor at this machine; Mono reads the
        ' setting only from the entry program's config, and the test host has none.
        Dim Configuracion As System.Configuration.ApplicationSettingsBase = CType(GetType(clsMail).Assembly.GetType("Web.My.MySettings").GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
        Configuracion("ServidorVelvanor") = "127.0.0.2"
        ' Only the test certificate is accepted, by comparing thumbprints; the callback is
        ' process-wide, so the Finally clears it whether or not sending succeeds.
        Dim Certificado As String = New X509Certificate2(Environment.GetEnvironmentVariable("SMTP_CERTIFICADO")).GetCertHashString()
        Net.ServicePointManager.ServerCertificateValidationCallback = Function(Emisor, Recibido, Cadena, Errores) Recibido.GetCertHashString() = Certificado

        Dim Mail As New clsMail
        Try
            Mail.EnviarMailVelvanor("socio@velvanor.com.ar", "clave", "Club", New List(Of String) From {"tesoreria@velvanor.com.ar"}, New List(Of String),
                                    Asunto, "<b>Cuota</b> de diciembre", False, True, Nothing)
        Finally
            Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
        End Try

        Dim Mensaje As MimeMessage = Recibido(Asunto)
        Assert.Equal("tesoreria@velvanor.com.ar", Mensaje.To.Mailboxes.Single().Address)
        ' This message must arrive as HTML at normal importance.
        Assert.Equal(MessageImportance.Normal, Mensaje.Importance)
        Assert.Equal("<b>Cuota</b> de diciembre", Mensaje.HtmlBody.Trim().TrimStart(ChrW(&HFEFF)))
    End Sub

    Private Shared Sub Guardar(ByVal Nombre As String, ByVal Mensaje As String)
        ' The messages are built with vbLf, so they are stored with CRLF line ends, the line
        ' ending POP3 sends.
        File.WriteAllText(Path.Combine(Environment.GetEnvironmentVariable("POP3_MAILDIR"), "new", Nombre), Mensaje.Replace(vbLf, vbCrLf))
    End Sub

    <Fact>
    Public Sub RecibirMails_LeeYAnalizaCadaMensaje()
        ' Clears earlier messages from every subfolder but keeps the server's own files, whose
        ' names start with that prefix, so exactly three messages remain.
        For Each Viejo As String In Directory.GetFiles(Environment.GetEnvironmentVariable("POP3_MAILDIR"), "*", SearchOption.AllDirectories).Where(Function(A) Not Path.GetFileName(A).StartsWith("dovecot"))
            File.Delete(Viejo)
        Next
        Guardar("1.mensaje", "Date: Tue, 15 Dec 2026 10:30:00 -0300" & vbLf & "From: Ana <ana@delsur.com.ar>" & vbLf & "Reply-To: pagos@delsur.com.ar" & vbLf & "To: factura@localhost" & vbLf &
                "Subject: Pago de la factura 1234" & vbLf & vbLf & "Adjunto el comprobante." & vbLf)
        ' The body is base64-encoded UTF-8, which RecibirMails must decode to get the accented
        ' text.
        Guardar("2.mensaje", "Return-Path: <luis@delsur.com.ar>" & vbLf & "From: Luis <luis@delsur.com.ar>" & vbLf & "To: factura@localhost" & vbLf &
                "Subject: Consulta" & vbLf & "Date: Wed, 16 Dec 2026 09:00:00 -0300" & vbLf & "Content-Transfer-Encoding: base64" & vbLf & vbLf &
                Convert.ToBase64String(Encoding.UTF8.GetBytes("¿Llegó la factura?")) & vbLf)
        ' Multipart message with a text part and a base64 PDF part; Cuerpo must contain the text
        ' part.
        Guardar("3.mensaje", "From: Ana <ana@delsur.com.ar>" & vbLf & "To: factura@localhost" & vbLf & "Subject: Comprobante" & vbLf &
                "Content-Type: multipart/mixed; boundary=limite" & vbLf & vbLf & "--limite" & vbLf & "Content-Type: text/plain" & vbLf & vbLf &
                "Va el comprobante." & vbLf & "--limite" & vbLf & "Content-Type: application/pdf" & vbLf & "Content-Transfer-Encoding: base64" & vbLf & vbLf &
                "JVBERi0xLjQK" & vbLf & "--limite--" & vbLf)

        Dim Mail As New clsMail
        Dim Mails As List(Of clsMail.Mail) = Mail.RecibirMails("factura", "clave123", "127.0.0.1", CInt(Environment.GetEnvironmentVariable("POP3_PUERTO")))

        Assert.Equal("", Mail.ErrorPOP3)
        Assert.Equal(3, Mails.Count)
        Dim Pago As clsMail.Mail = Mails.Single(Function(M) M.Asunto.Trim() = "Pago de la factura 1234")
        Assert.Equal("Ana <ana@delsur.com.ar>", Pago.Remitente.Trim())
        Assert.Equal("factura@localhost", Pago.Destinatario.Trim())
        ' The -0300 offset is not applied: Fecha holds the clock time as written in the header.
        Assert.Equal(New Date(2026, 12, 15, 10, 30, 0), Pago.Fecha)
        Assert.Equal("Adjunto el comprobante.", Pago.Cuerpo.Trim())
        ' Contenido holds the raw message from its first header on, with the CRLF line ends it was
        ' stored with.
        Assert.StartsWith("Date: Tue, 15 Dec 2026 10:30:00 -0300" & vbCrLf, Pago.Contenido)
        Assert.Equal("¿Llegó la factura?", Mails.Single(Function(M) M.Asunto.Trim() = "Consulta").Cuerpo)
        Assert.Contains("Va el comprobante.", Mails.Single(Function(M) M.Asunto.Trim() = "Comprobante").Cuerpo)
    End Sub

    ''' <summary>
    ''' A POP3 peer on a free port of this machine, for what dovecot does not do: it greets, answers
    ''' each command with the next of Respuestas, ends its side of the connection and gives back
    ''' every command read until the client closed its own.
    ''' </summary>
    Private Shared Function ServidorPOP3(ByVal Respuestas As String(), ByRef Puerto As Integer) As Task(Of List(Of String))
        ' Port 0 lets the system pick a free port, which is read into the ByRef Puerto before the
        ' task starts, so the caller can connect.
        Dim Escucha As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Escucha.Start()
        Puerto = CType(Escucha.LocalEndpoint, Net.IPEndPoint).Port
        Return Task.Run(Function()
                            Dim Comandos As New List(Of String)
                            ' Accepts a single client only.
                            Using Cliente As Net.Sockets.TcpClient = Escucha.AcceptTcpClient()
                                Dim Lector As New StreamReader(Cliente.GetStream(), Encoding.ASCII)
                                Dim Escritor As New StreamWriter(Cliente.GetStream(), Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                                Escritor.WriteLine("+OK listo")
                                ' Reads one command per scripted reply, strictly in turn.
                                For Each Respuesta As String In Respuestas
                                    Comandos.Add(Lector.ReadLine())
                                    Escritor.WriteLine(Respuesta)
                                Next
                                ' Closing the send side tells the client no more data will come,
                                ' which cuts a message short. The loop then reads until the client
                                ' closes, collecting a QUIT if one is sent.
                                Cliente.Client.Shutdown(Net.Sockets.SocketShutdown.Send)
                                Dim Comando As String = Lector.ReadLine()
                                Do While Comando IsNot Nothing
                                    Comandos.Add(Comando)
                                    Comando = Lector.ReadLine()
                                Loop
                            End Using
                            Escucha.Stop()
                            Return Comandos
                        End Function)
    End Function

    <Theory>
    <InlineData("-ERR no existe", "No se recibio ningun mail")>
    <InlineData("+OK" & vbCrLf & "Subject: Cortado" & vbCrLf & vbCrLf & "Primera linea", "Primera linea")>
    Public Sub RecibirMails_ConUnMensajeQueNoLlegaEnteroDevuelveLoQueHayYCierraLaSesion(ByVal RespuestaRetr As String, ByVal Cuerpo As String)
        Dim Puerto As Integer
        ' USER, PASS and STAT get +OK, with STAT reporting one message of 120 octets; RETR then
        ' gets either an error or a message with no closing dot line.
        Dim Servidor As Task(Of List(Of String)) = ServidorPOP3({"+OK", "+OK", "+OK 1 120", RespuestaRetr}, Puerto)

        ' Runs on its own task so a hang shows up as a failed Wait instead of a stuck test run.
        Dim Recibir As Task(Of List(Of clsMail.Mail)) = Task.Run(Function() New clsMail().RecibirMails("factura", "clave123", "127.0.0.1", Puerto))

        Assert.True(Recibir.Wait(10000), "RecibirMails no termino")
        ' An error reply still yields one Mail carrying the error text as its body, and a cut
        ' message yields the lines that arrived.
        Assert.Equal(Cuerpo, Recibir.Result.Single().Cuerpo.Trim())
        Assert.True(Servidor.Wait(10000), "La sesion POP3 quedo abierta")
        ' QUIT must be the client's last command even after the server stopped sending.
        Assert.Equal("QUIT", Servidor.Result.Last())
    End Sub

    <Fact>
    Public Sub RecibirMails_ConClaveErroneaNoDevuelveMailsYDaElError()
        Dim Mail As New clsMail
        Dim Mails As List(Of clsMail.Mail) = Mail.RecibirMails("factura", "equivocada", "127.0.0.1", CInt(Environment.GetEnvironmentVariable("POP3_PUERTO")))

        ' A failed log-in gives an empty list rather than an exception, and the reason is left in
        ' ErrorPOP3.
        Assert.Empty(Mails)
        Assert.Contains("contraseña", Mail.ErrorPOP3)
    End Sub

End Class
