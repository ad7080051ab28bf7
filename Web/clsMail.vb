Public Class clsMail
    Private c_ErrorPOP3 As String
    Public Enum Servidor As Integer
        Hotmail = 1
        Gmail = 2
        Velvanor = 3
    End Enum
    Public Property ErrorPOP3() As String
        Get
            Return c_ErrorPOP3
        End Get
        Set(ByVal Value As String)
            c_ErrorPOP3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Envia un email a traves de Gmail
    ''' </summary>
    ''' <param name="CorreoRemitente">Correo de Gmail desde el que se envia el email. (Ej: prueba@gmail.com)</param>
    ''' <param name="ContraseñaCorreoRemitente">Contraseña del correo de Gmail desde el que se envia el email.</param>
    ''' <param name="NombreRemitente">Nombre del remitente que se mostrara en el mail recibido.</param>
    ''' <param name="CorreoDestinatario">Correo al que se envia el email.</param>
    ''' <param name="CorreoDestinatarioCopia">Otros destinatarios que recibiran el mismo email.</param>
    ''' <param name="Asunto">Asunto del email.</param>
    ''' <param name="Cuerpo">Mensaje del email.</param>
    ''' <param name="PrioridadAlta">Indica si la prioridad del email es alta.</param>
    ''' <param name="CuerpoHTML">Indica si el cuerpo posee sintaxis HTML para definir los estilos.</param>
    ''' <param name="RutasArchivosAdjuntos">Archivos adjuntos del email. Este parametro puede enviarse como nothing.</param>
    Public Sub EnviarMailGMail(ByVal CorreoRemitente As String, _
                         ByVal ContraseñaCorreoRemitente As String, _
                         ByVal NombreRemitente As String, _
                         ByVal CorreoDestinatario As List(Of String), _
                         ByVal CorreoDestinatarioCopia As List(Of String), _
                         ByVal Asunto As String, _
                         ByVal Cuerpo As String, _
                         ByVal PrioridadAlta As Boolean, _
                         ByVal CuerpoHTML As Boolean, _
                         ByVal RutasArchivosAdjuntos As List(Of System.Net.Mail.Attachment))

        EnviarMail(CorreoRemitente, ContraseñaCorreoRemitente, NombreRemitente, CorreoDestinatario, CorreoDestinatarioCopia, Asunto, Cuerpo, PrioridadAlta, Servidor.Gmail, CuerpoHTML, RutasArchivosAdjuntos)
    End Sub

    ''' <summary>
    ''' Envia un email a traves de Hotmail
    ''' </summary>
    ''' <param name="CorreoRemitente">Correo de Hotmail desde el que se envia el email. (Ej: prueba@hotmail.com)</param>
    ''' <param name="ContraseñaCorreoRemitente">Contraseña del correo de Hotmail desde el que se envia el email.</param>
    ''' <param name="NombreRemitente">Nombre del remitente que se mostrara en el mail recibido.</param>
    ''' <param name="CorreoDestinatario">Correo de hotmail al que se envia el email.</param>
    ''' <param name="CorreoDestinatarioCopia">Otros destinatarios que recibiran el mismo email.</param>
    ''' <param name="Asunto">Asunto del email.</param>
    ''' <param name="Cuerpo">Mensaje del email.</param>
    ''' <param name="PrioridadAlta">Indica si la prioridad del email es alta.</param>
    ''' <param name="CuerpoHTML">Indica si el cuerpo posee sintaxis HTML para definir los estilos.</param>
    ''' <param name="RutasArchivosAdjuntos">Archivos adjuntos del email. Este parametro puede enviarse como nothing.</param>
    Public Sub EnviarMailHotmail(ByVal CorreoRemitente As String, _
                         ByVal ContraseñaCorreoRemitente As String, _
                         ByVal NombreRemitente As String, _
                         ByVal CorreoDestinatario As List(Of String), _
                         ByVal CorreoDestinatarioCopia As List(Of String), _
                         ByVal Asunto As String, _
                         ByVal Cuerpo As String, _
                         ByVal PrioridadAlta As Boolean, _
                         ByVal CuerpoHTML As Boolean, _
                         ByVal RutasArchivosAdjuntos As List(Of System.Net.Mail.Attachment))

        EnviarMail(CorreoRemitente, ContraseñaCorreoRemitente, NombreRemitente, CorreoDestinatario, CorreoDestinatarioCopia, Asunto, Cuerpo, PrioridadAlta, Servidor.Hotmail, CuerpoHTML, RutasArchivosAdjuntos)
    End Sub

    ''' <summary>
    ''' Envia un email a traves de Velvanor
    ''' </summary>
    ''' <param name="CorreoRemitente">Correo de "Club Velvanor" desde el que se envia el email.</param>
    ''' <param name="ContraseñaCorreoRemitente">Contraseña del correo de "Club Velvanor" desde el que se envia el email.</param>
    ''' <param name="NombreRemitente">Nombre del remitente que se mostrara en el mail recibido.</param>
    ''' <param name="CorreoDestinatario">Correo de "Club Velvanor" al que se envia el email.</param>
    ''' <param name="CorreoDestinatarioCopia">Otros destinatarios que recibiran el mismo email.</param>
    ''' <param name="Asunto">Asunto del email.</param>
    ''' <param name="Cuerpo">Mensaje del email.</param>
    ''' <param name="PrioridadAlta">Indica si la prioridad del email es alta.</param>
    ''' <param name="CuerpoHTML">Indica si el cuerpo posee sintaxis HTML para definir los estilos.</param>
    ''' <param name="RutasArchivosAdjuntos">Archivos adjuntos del email. Este parametro puede enviarse como nothing.</param>
    Public Sub EnviarMailVelvanor(ByVal CorreoRemitente As String, _
                         ByVal ContraseñaCorreoRemitente As String, _
                         ByVal NombreRemitente As String, _
                         ByVal CorreoDestinatario As List(Of String), _
                         ByVal CorreoDestinatarioCopia As List(Of String), _
                         ByVal Asunto As String, _
                         ByVal Cuerpo As String, _
                         ByVal PrioridadAlta As Boolean, _
                         ByVal CuerpoHTML As Boolean, _
                         ByVal RutasArchivosAdjuntos As List(Of System.Net.Mail.Attachment))

        EnviarMail(CorreoRemitente, ContraseñaCorreoRemitente, NombreRemitente, CorreoDestinatario, CorreoDestinatarioCopia, Asunto, Cuerpo, PrioridadAlta, Servidor.Velvanor, CuerpoHTML, RutasArchivosAdjuntos)
    End Sub

    ''' <summary>
    ''' Envia un email a traves de Gmail, Hotmail o Velvanor (Debido a que las tres son cuentas gratuitas).
    ''' </summary>
    ''' <param name="CorreoRemitente">Correo desde el que se envia el email. (Ej: prueba@gmail.com)</param>
    ''' <param name="ContraseñaCorreoRemitente">Contraseña del correo desde el que se envia el email.</param>
    ''' <param name="NombreRemitente">Nombre del remitente que se mostrara en el mail recibido.</param>
    ''' <param name="CorreoDestinatario">Correo al que se envia el email.</param>
    ''' <param name="CorreoDestinatarioCopia">En este parametro se puede especificar otros destinatarios que recibiran el mismo email.</param>
    ''' <param name="Asunto">Asunto del email.</param>
    ''' <param name="Cuerpo">Mensaje del email.</param>
    ''' <param name="PrioridadAlta">Indica si la prioridad del email es alta.</param>
    ''' <param name="ServidorMail">Indica el servidor. 1 = Hotmail. 2 = Gmail. 3 = Velvanor</param>
    ''' <param name="CuerpoHTML">Indica si el cuerpo posee sintaxis HTML para definir los estilos.</param>
    ''' <param name="ArchivosAdjuntos">Archivos adjuntos del email. Este parametro puede enviarse como nothing.</param>
    Private Sub EnviarMail(ByVal CorreoRemitente As String, _
                         ByVal ContraseñaCorreoRemitente As String, _
                         ByVal NombreRemitente As String, _
                         ByVal CorreoDestinatario As List(Of String), _
                         ByVal CorreoDestinatarioCopia As List(Of String), _
                         ByVal Asunto As String, _
                         ByVal Cuerpo As String, _
                         ByVal PrioridadAlta As Boolean, _
                         ByVal ServidorMail As Servidor, _
                         ByVal CuerpoHTML As Boolean, _
                         ByVal ArchivosAdjuntos As List(Of System.Net.Mail.Attachment))

        Dim Mail As New System.Net.Mail.MailMessage
        Dim Smtp As New System.Net.Mail.SmtpClient

        Mail.From = New System.Net.Mail.MailAddress(CorreoRemitente, NombreRemitente, System.Text.Encoding.UTF8)

        For Each Destinatario As String In CorreoDestinatario
            Mail.To.Add(Destinatario)
        Next
        For Each Copia As String In CorreoDestinatarioCopia
            Mail.CC.Add(Copia)
        Next

        Mail.SubjectEncoding = System.Text.Encoding.UTF8
        Mail.Subject = Asunto
        Mail.Body = Cuerpo
        Mail.BodyEncoding = System.Text.Encoding.UTF8
        Mail.IsBodyHtml = CuerpoHTML

        If PrioridadAlta = True Then
            Mail.Priority = System.Net.Mail.MailPriority.High
        Else
            Mail.Priority = System.Net.Mail.MailPriority.Normal
        End If

        Smtp.Credentials = New System.Net.NetworkCredential(CorreoRemitente, ContraseñaCorreoRemitente)

        Select Case ServidorMail
            Case Servidor.Gmail
                Smtp.Port = 587
                Smtp.Host = "smtp.gmail.com"
                Smtp.EnableSsl = True
            Case Servidor.Hotmail
                Smtp.Port = 587
                Smtp.Host = "smtp.live.com"
                Smtp.EnableSsl = True
            Case Servidor.Velvanor
                Smtp.Port = 25
                Smtp.Host = My.Settings.ServidorVelvanor
                Smtp.EnableSsl = True
        End Select

        If ArchivosAdjuntos IsNot Nothing Then
            For Each Adjunto As System.Net.Mail.Attachment In ArchivosAdjuntos
                Mail.Attachments.Add(Adjunto)
            Next
        End If

        Smtp.Send(Mail)
    End Sub

    ''' <summary>
    ''' Envia un email a traves de cualquier servidor SMTP
    ''' </summary>
    ''' <param name="CorreoRemitente">Correo desde el que se envia el email. (Ej: prueba@gmail.com)</param>
    ''' <param name="ContraseñaCorreoRemitente">Contraseña del correo desde el que se envia el email.</param>
    ''' <param name="NombreRemitente">Nombre del remitente que se mostrara en el mail recibido.</param>
    ''' <param name="CorreoDestinatario">Correo al que se envia el email.</param>
    ''' <param name="CorreoDestinatarioCopia">En este parametro se puede especificar otros destinatarios que recibiran el mismo email.</param>
    ''' <param name="Asunto">Asunto del email.</param>
    ''' <param name="Cuerpo">Mensaje del email.</param>
    ''' <param name="PrioridadAlta">Indica si la prioridad del email es alta.</param>
    ''' <param name="CuerpoHTML">Indica si el cuerpo posee sintaxis HTML para definir los estilos.</param>
    ''' <param name="Puerto">Puerto del servidor SMTP.</param>
    ''' <param name="Host">Host del servidor SMTP.</param>
    ''' <param name="HabilitarSSL">Indica si requiere comunicacion cifrada en su servidor SMTP.</param>
    ''' <param name="RutasArchivosAdjuntos">Ruta completa y nombre del archivo adjunto. (Ej: C:/tmp/a.txt) Este parametro puede enviarse como nothing.</param>
    Public Sub EnviarMail(ByVal CorreoRemitente As String, _
                         ByVal ContraseñaCorreoRemitente As String, _
                         ByVal NombreRemitente As String, _
                         ByVal CorreoDestinatario As List(Of String), _
                         ByVal CorreoDestinatarioCopia As List(Of String), _
                         ByVal Asunto As String, _
                         ByVal Cuerpo As String, _
                         ByVal PrioridadAlta As Boolean, _
                         ByVal CuerpoHTML As Boolean, _
                         ByVal Puerto As Integer, _
                         ByVal Host As String, _
                         ByVal HabilitarSSL As Boolean, _
                         ByVal RutasArchivosAdjuntos As List(Of String))

        Dim Mail As New System.Net.Mail.MailMessage
        Dim Smtp As New System.Net.Mail.SmtpClient

        Mail.From = New System.Net.Mail.MailAddress(CorreoRemitente, NombreRemitente, System.Text.Encoding.UTF8)

        For Each Destinatario As String In CorreoDestinatario
            Mail.To.Add(Destinatario)
        Next
        For Each Copia As String In CorreoDestinatarioCopia
            Mail.CC.Add(Copia)
        Next

        Mail.SubjectEncoding = System.Text.Encoding.UTF8
        Mail.Subject = Asunto
        Mail.Body = Cuerpo
        Mail.BodyEncoding = System.Text.Encoding.UTF8
        Mail.IsBodyHtml = CuerpoHTML

        If PrioridadAlta = True Then
            Mail.Priority = System.Net.Mail.MailPriority.High
        Else
            Mail.Priority = System.Net.Mail.MailPriority.Normal
        End If

        Smtp.Credentials = New System.Net.NetworkCredential(CorreoRemitente, ContraseñaCorreoRemitente)
        Smtp.Port = Puerto
        Smtp.Host = Host
        Smtp.EnableSsl = HabilitarSSL

        If RutasArchivosAdjuntos IsNot Nothing Then
            For Each Adjunto As String In RutasArchivosAdjuntos
                Dim mensajeAdjunto As System.Net.Mail.Attachment = New System.Net.Mail.Attachment(Adjunto)
                Mail.Attachments.Add(mensajeAdjunto)
            Next
        End If

        Try
            Smtp.Send(Mail)
        Finally
            Mail.Dispose()
            Smtp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Recibe todos los emails de una cuenta POP3. Simplemente pasamos el correo y su contraseña.
    ''' </summary>
    ''' <param name="Usuario">Correo de gmail.</param>
    ''' <param name="Contraseña">Contraseña de la cuenta de gmail.</param>
    Public Function RecibirMailsGMail(ByVal Usuario As String, ByVal Contraseña As String) As List(Of clsMail.Mail)
        Return RecibirMails(Usuario, Contraseña, "pop.gmail.com", 995)
    End Function

    ''' <summary>
    ''' Recibe todos los emails de una cuenta POP3. Simplemente pasamos el correo y su contraseña.
    ''' </summary>
    ''' <param name="Usuario">Correo de hotmail.</param>
    ''' <param name="Contraseña">Contraseña de la cuenta de hotmail.</param>
    Public Function RecibirMailsHotmail(ByVal Usuario As String, ByVal Contraseña As String) As List(Of clsMail.Mail)
        Return RecibirMails(Usuario, Contraseña, "pop3.live.com", 995)
    End Function

    ''' <summary>
    ''' Recibe todos los emails de una cuenta POP3. Simplemente pasamos el correo y su contraseña.
    ''' </summary>
    ''' <param name="Usuario">Correo de mail.</param>
    ''' <param name="Contraseña">Contraseña de la cuenta de mail.</param>
    ''' <param name="Servidor">Servidor Pop. Ejemplos: pop3.live.com | pop.gmail.com</param>
    ''' <param name="Puerto">Puerto Pop del servidor.</param>
    Public Function RecibirMails(ByVal Usuario As String, ByVal Contraseña As String, ByVal Servidor As String, ByVal Puerto As Integer) As List(Of clsMail.Mail)
        Dim numMail As Integer

        Dim pop3 As New POP3()
        Dim cont As String
        Dim MailRecibido As clsMail.Mail
        Dim analizador As New Mensaje()

        Dim ListMail As New List(Of clsMail.Mail)


        If pop3.Conectar(Servidor, Usuario, Contraseña, Puerto) Then


            numMail = pop3.ObtenerNumeroMails


            For msgNumber As Integer = 1 To numMail


                cont = pop3.ObtenerMensajeMail(msgNumber)

                MailRecibido = New clsMail.Mail()

                MailRecibido.Remitente = analizador.ParsearEmail(cont, "From:")

                MailRecibido.Asunto = analizador.ParsearEmail(cont, "Subject:")

                MailRecibido.Destinatario = analizador.ParsearEmail(cont, "To:")

                MailRecibido.Cuerpo = (analizador.ParsearBody)

                Dim Fecha As String = ""
                Fecha = analizador.ParsearEmail(cont, "Date:")
                Fecha = Replace(Fecha, "Date:", "")
                Fecha = Replace(Fecha, "-0300", "")

                Fecha = Replace(Fecha, "(GMT+3)", "")

                Fecha = Trim(Fecha)

                If Not DateTime.TryParse(Fecha, MailRecibido.Fecha) Then
                    MailRecibido.Fecha = Nothing
                End If

                MailRecibido.Contenido = cont

                ListMail.Add(MailRecibido)

            Next msgNumber
        End If
        ErrorPOP3 = pop3.ErrorServidor
        pop3.Desconectar()

        Return ListMail
    End Function
    Private Class POP3
        Private TCP As System.Net.Sockets.TcpClient
        Private POP3Stream As System.IO.Stream
        Private inStream As System.IO.StreamReader

        Private RespuestaNumeroMails(2) As String

        Private DatosEntrada As String
        Private NumeroMails As Integer

        Private c_ErrorServidor As String
        Public Property ErrorServidor() As String
            Get
                Return c_ErrorServidor
            End Get
            Set(ByVal Value As String)
                c_ErrorServidor = Value
            End Set
        End Property

        ' ---------------------------------------------
        ' c'tors
        ' ---------------------------------------------

        Public Sub New()

        End Sub


        Public Function Conectar(ByVal Servidor As String, ByVal Usuario As String, ByVal Contraseña As String, ByVal Puerto As Integer) As Boolean
            ErrorServidor = ""

            Try
                TCP = New System.Net.Sockets.TcpClient()
                TCP.Connect(Servidor, Puerto)
                If Puerto = 995 Then
                    Dim SslPOP3 As New System.Net.Security.SslStream(TCP.GetStream, False)
                    SslPOP3.AuthenticateAsClient(Servidor)
                    POP3Stream = SslPOP3
                Else
                    POP3Stream = TCP.GetStream
                End If

                inStream = New System.IO.StreamReader(POP3Stream)

                If Not RespuestaServidor("+OK") Then
                    ErrorServidor = "Respuesta inesperada del servidor de mail cuando se intento establecer la conexion" & vbCrLf & DatosEntrada
                    Return False
                End If

                EnviarDatos("USER " & Usuario)

                If Not RespuestaServidor("+OK") Then
                    ErrorServidor = "Respuesta inesperada del servidor de mail cuando se intento enviar el usuario" & vbCrLf & DatosEntrada
                    Return False
                End If

                EnviarDatos("PASS " & Contraseña)

                If Not RespuestaServidor("+OK") Then
                    ErrorServidor = "Respuesta inesperada del servidor de mail cuando se intento enviar la contraseña" & vbCrLf & DatosEntrada
                    Return False
                End If

                Return True
            Catch ex As Exception
                ErrorServidor = ex.Message
                Return False
            End Try
        End Function

        Public Function ObtenerNumeroMails() As Integer
            ErrorServidor = ""
            Try
                EnviarDatos("STAT")


                If Not RespuestaServidor("+OK") Then
                    ErrorServidor = "Respuesta inesperada del servidor de mail cuando se intento recuperar el numero de mails" & vbCrLf & DatosEntrada
                    Return -1
                End If

                RespuestaNumeroMails = Split(DatosEntrada, " ")

                NumeroMails = RespuestaNumeroMails(1)

                Return RespuestaNumeroMails(1)
            Catch ex As Exception
                ErrorServidor = "Error inesperado cuando se intento recuperar el numero de mails" & vbCrLf & ex.Message
                NumeroMails = 0
                Return 0
            End Try
        End Function

        Public Function ObtenerMensajeMail(ByVal NumeroMail As Integer) As String
            Dim ContenidoMail As String = ""
            Try
                EnviarDatos("RETR " & Str(NumeroMail))

                If Not RespuestaServidor("+OK") Then
                    ErrorServidor = "Respuesta inesperada del servidor de mail cuando se intento obtener el cuerpo del mensaje" & vbCrLf & DatosEntrada
                    Return "No se recibio ningun mail"
                End If

                Dim LineaMail As String = inStream.ReadLine

                Do While LineaMail IsNot Nothing AndAlso LineaMail <> "."
                    ContenidoMail = ContenidoMail & LineaMail & vbCrLf
                    LineaMail = inStream.ReadLine
                Loop

                Return ContenidoMail
            Catch ex As Exception
                ErrorServidor = ex.Message
                Return "No se recibio ningun mail. " & ex.Message
            End Try

        End Function

        Public Sub MarcarParaEliminar(ByVal MailItem As Integer)
            Try
                EnviarDatos("DELE " & Str(MailItem))

                If Not RespuestaServidor("+OK") Then
                    ErrorServidor = "Respuesta inesperada del servidor de mail cuando se intento marcar el mail para eliminar" & vbCrLf & DatosEntrada
                End If
            Catch ex As Exception
                ErrorServidor = ex.Message
            End Try
        End Sub

        Public Function Desconectar() As Boolean
            Try
                EnviarDatos("QUIT")

                inStream.Close()
                POP3Stream.Close()
                Return True
            Catch ex As Exception
                ErrorServidor = ex.Message
                Return False
            End Try
        End Function

        Public Function RespuestaServidor(ByVal RespuestaEsperada As String) As Boolean
            DatosEntrada = inStream.ReadLine()

            If (InStr(DatosEntrada, RespuestaEsperada)) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Sub EnviarDatos(ByVal Comando As String)
            Dim BufferSalida As Byte() = ConvertirStringAByteArray(Comando & vbCrLf)

            POP3Stream.Write(BufferSalida, 0, Comando.Length + 2)
        End Sub

        Public Shared Function ConvertirStringAByteArray(ByVal CadenaAConvertir As String) As Byte()
            Dim Encoder As New System.Text.ASCIIEncoding()

            Return Encoder.GetBytes(CadenaAConvertir)
        End Function

    End Class

    Private Class Mensaje
        Private FuenteMensaje As String

        Public Function ParsearEmail(ByVal Mensaje As String, ByVal Tipo As String) As String
            FuenteMensaje = Mensaje

            Return ParsearHeader(Tipo)
        End Function

        Private Function ParsearHeader(ByVal Encabezado As String) As String
            Dim PosicionEncabezado As Integer = InStr(vbCrLf & FuenteMensaje, vbCrLf & Encabezado) - 1

            If PosicionEncabezado <> -1 Then
                Dim PosicionFinLinea As Integer = InStr(Mid(FuenteMensaje, PosicionEncabezado + 1), vbCrLf) + 1
                Dim RetornoBruto As String = FuenteMensaje.Substring(PosicionEncabezado, PosicionFinLinea)

                Return (Replace(RetornoBruto, vbCrLf, ""))
            Else
                Return ""
            End If
        End Function

        Public Function ParsearBody() As String
            Dim RetornoBruto As String = FuenteMensaje.Substring(Math.Max(FuenteMensaje.IndexOf(vbCrLf & vbCrLf), 0))

            If InStr(Left(FuenteMensaje, FuenteMensaje.Length - RetornoBruto.Length), "Content-Transfer-Encoding: base64") Then
                RetornoBruto = DecodeBase64(RetornoBruto)
            End If

            If InStr(RetornoBruto, "------_=_NextPart_") Then
                RetornoBruto = RetornoBruto.Substring(1, RetornoBruto.IndexOf(vbCrLf & vbCrLf & vbCrLf & "------_=_NextPart_"))
            End If

            RetornoBruto = Replace(RetornoBruto, vbLf & vbTab, "")
            RetornoBruto = Replace(RetornoBruto, vbCr, "")

            Return Trim(RetornoBruto)
        End Function

        Private Function DecodeBase64(ByVal Cuerpo As String)
            Try
                Dim encoding As New System.Text.UTF8Encoding

                Dim contentByte As Byte() = Convert.FromBase64String(Cuerpo)
                Dim finalString As String = encoding.GetString(contentByte)

                Return finalString
            Catch ex As Exception
                Return "Se produjo un error decodificando a base64"
            End Try
        End Function
    End Class

    Public Class Mail
        Private c_Remitente As String
        Private c_Destinatario As String
        Private c_Asunto As String
        Private c_Cuerpo As String
        Private c_Fecha As Date
        Private c_Contenido As String

        Public Property Remitente() As String
            Get
                Return c_Remitente
            End Get
            Set(ByVal Value As String)
                If Value <> "" Then
                    c_Remitente = Value.Substring(5, Value.Length - 5)
                Else
                    c_Remitente = Value
                End If

            End Set
        End Property

        Public Property Destinatario() As String
            Get
                Return c_Destinatario
            End Get
            Set(ByVal Value As String)
                If Trim(Value) <> "" Then
                    c_Destinatario = Value.Substring(3, Value.Length - 3)
                Else
                    c_Destinatario = Value
                End If
            End Set
        End Property

        Public Property Asunto() As String
            Get
                Return c_Asunto
            End Get
            Set(ByVal Value As String)
                If Trim(Value) <> "" Then
                    c_Asunto = Value.Substring(8, Value.Length - 8)
                Else
                    c_Asunto = Value
                End If

            End Set
        End Property

        Public Property Cuerpo() As String
            Get
                Return c_Cuerpo
            End Get
            Set(ByVal Value As String)
                c_Cuerpo = Value
            End Set
        End Property

        Public Property Fecha() As Date
            Get
                Return c_Fecha
            End Get
            Set(ByVal Value As Date)
                c_Fecha = Value
            End Set
        End Property

        Public Property Contenido() As String
            Get
                Return c_Contenido
            End Get
            Set(ByVal Value As String)
                c_Contenido = Value
            End Set
        End Property
    End Class

End Class
