' Stand-in for the company's mail server, which cannot be had here. It speaks the part of SMTP
' that the program's SmtpClient uses (EHLO, STARTTLS, AUTH LOGIN/PLAIN, MAIL, RCPT, DATA) on
' 127.0.0.1 and saves each accepted message, as sent, to a .eml file in a folder.
' The login is taken as given: the directory checks the user's password at the program's login.
' Use: mono Correo.exe <port> <certificate.pfx> <folder>
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Module Correo
    Private certificado As X509Certificate2
    Private carpeta As String
    Private contador As Integer

    Sub Main(args As String())
        certificado = New X509Certificate2(args(1), "")
        carpeta = args(2)
        Directory.CreateDirectory(carpeta)
        Dim escucha As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        escucha.Start()
        Do
            Dim cliente As TcpClient = escucha.AcceptTcpClient()
            Dim hilo As New Thread(Sub() Atender(cliente)) With {.IsBackground = True}
            hilo.Start()
        Loop
    End Sub

    Private Sub Atender(cliente As TcpClient)
        Try
            Using cliente
                Dim flujo As Stream = cliente.GetStream()
                Dim lector As New StreamReader(flujo, Encoding.ASCII)
                Dim escritor As New StreamWriter(flujo, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                Dim cifrado As Boolean = False
                Dim remitente As String = Nothing
                Dim destinatarios As New List(Of String)
                escritor.WriteLine("220 mail.empresa.example ESMTP")
                Do
                    Dim linea As String = lector.ReadLine()
                    If linea Is Nothing Then Exit Do
                    Dim orden As String = linea.Split(" "c)(0).ToUpperInvariant()
                    Select Case orden
                        Case "EHLO", "HELO"
                            escritor.WriteLine("250-mail.empresa.example")
                            If Not cifrado Then escritor.WriteLine("250-STARTTLS")
                            escritor.WriteLine("250 AUTH LOGIN PLAIN")
                        Case "STARTTLS"
                            escritor.WriteLine("220 Ready to start TLS")
                            Dim ssl As New SslStream(flujo, False)
                            ssl.AuthenticateAsServer(certificado, False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
                            flujo = ssl
                            lector = New StreamReader(flujo, Encoding.ASCII)
                            escritor = New StreamWriter(flujo, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                            cifrado = True
                        ' Any AUTH is answered 235 whatever the client sends. An SMTP server would
                        ' answer 535 for a wrong password.
                        Case "AUTH"
                            Dim partes As String() = linea.Split(" "c)
                            If partes(1).ToUpperInvariant() = "LOGIN" Then
                                If partes.Length < 3 Then
                                    escritor.WriteLine("334 VXNlcm5hbWU6")
                                    lector.ReadLine()
                                End If
                                escritor.WriteLine("334 UGFzc3dvcmQ6")
                                lector.ReadLine()
                            ElseIf partes.Length < 3 Then
                                escritor.WriteLine("334 ")
                                lector.ReadLine()
                            End If
                            escritor.WriteLine("235 Authentication successful")
                        ' Commands are accepted in any order. MAIL, RCPT and DATA work without
                        ' EHLO or AUTH, where an SMTP server that requires login would answer 530.
                        Case "MAIL"
                            remitente = linea.Substring(linea.IndexOf(":"c) + 1).Trim()
                            destinatarios.Clear()
                            escritor.WriteLine("250 OK")
                        Case "RCPT"
                            destinatarios.Add(linea.Substring(linea.IndexOf(":"c) + 1).Trim())
                            escritor.WriteLine("250 OK")
                        Case "DATA"
                            escritor.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                            Dim mensaje As New StringBuilder()
                            Do
                                Dim l As String = lector.ReadLine()
                                If l Is Nothing OrElse l = "." Then Exit Do
                                If l.StartsWith("..") Then l = l.Substring(1)
                                mensaje.Append(l).Append(vbCrLf)
                            Loop
                            Guardar(remitente, destinatarios, mensaje.ToString())
                            escritor.WriteLine("250 OK")
                        ' Both commands only answer 250. Unlike an SMTP server, RSET here keeps
                        ' the sender and recipients; only the next MAIL clears them.
                        Case "RSET", "NOOP"
                            escritor.WriteLine("250 OK")
                        Case "QUIT"
                            escritor.WriteLine("221 Bye")
                            Exit Do
                        Case Else
                            escritor.WriteLine("502 Command not implemented")
                    End Select
                Loop
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        End Try
    End Sub

    ' The envelope goes first, as X-Envelope lines, then the message as it came.
    Private Sub Guardar(remitente As String, destinatarios As List(Of String), mensaje As String)
        Dim n As Integer = Interlocked.Increment(contador)
        Dim nombre As String = Path.Combine(carpeta, Date.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & n & ".eml")
        Dim cabecera As String = "X-Envelope-From: " & remitente & vbCrLf & "X-Envelope-To: " & String.Join(", ", destinatarios) & vbCrLf
        File.WriteAllText(nombre & ".part", cabecera & mensaje, Encoding.ASCII)
        File.Move(nombre & ".part", nombre)
    End Sub
End Module
