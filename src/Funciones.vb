Imports System.IO
Imports Renci.SshNet
Imports MySqlConnector
Imports System
Imports System.Text
Imports System.Net
Imports System.Net.Mail


Public Class Funciones
    Dim img As Integer
    Dim cnx As New Conexion
    Dim lect As MySqlDataReader
    Dim adjuntos As ArrayList
    Dim rel_nombres As Hashtable
    Shared ReadOnly tmp_portes As String = Path.Combine(Path.GetTempPath(), "tmp_portes")


    Public Sub New(adjuntos As ArrayList, rel_nombres As Hashtable, img As Integer)
        Me.adjuntos = adjuntos
        Me.rel_nombres = rel_nombres
        Me.img = img
    End Sub


    ''' <summary>
    ''' Rounds up to the next step of the given decimals and leaves a number on a step as it is:
    ''' Redondeo(5.2, 0) gives 6 and Redondeo(5, 0) gives 5.
    ''' </summary>
    Function Redondeo(Numero, Decimales)
        Return Math.Ceiling(Numero * 10 ^ Decimales) / 10 ^ Decimales

    End Function


    Public Function EnvioMail(cD As String, ast As String, cp As System.Net.Mail.AlternateView)
        Dim usuario As String
        Dim usermail As String
        Dim passwd As String
        Dim mensaje As System.Net.Mail.MailMessage
        Dim mISMTP As System.Net.Mail.SmtpClient
        usermail = Panelinicio.usuario
        ' A bare user name gets the company domain, and the same address is used for the SMTP
        ' login.
        If usermail.Contains("@") Then
            usermail = Panelinicio.usuario
        Else
            usermail = Panelinicio.usuario & "@empresa.example"
        End If
        usuario = Panelinicio.usuario
        passwd = Panelinicio.contraseña
        mensaje = New System.Net.Mail.MailMessage
        mISMTP = New System.Net.Mail.SmtpClient
        mensaje.From = New System.Net.Mail.MailAddress(usermail, usuario, Encoding.UTF8)
        Dim miFK As String = "destinatario@empresa.example"
        Dim swTO As Integer = 1
        Dim delimiter As String = ";"
        ' Each ';'-separated piece of cD is handed to To.Add as its own address; blank pieces are
        ' skipped.
        Dim arTO As Array = cD.Split(delimiter)
        Select Case swTO
            Case 1 ' Nueva refacturable
                For Each SD As String In arTO
                    If SD.Trim() <> "" Then mensaje.To.Add(SD)
                Next
            Case 2 ' Material de Solvirel disponible
                mensaje.To.Add(miFK)
        End Select

        mensaje.SubjectEncoding = Encoding.UTF8
        mensaje.Subject = ast
        mensaje.AlternateViews.Add(cp)
        ' Mono's SmtpClient leaves out the view's inline images when the message has no body.
        mensaje.Body = ""

        '' Creating an instance of Sftpclient with host,
        '' port, username and password
        Dim client As SftpClient = New SftpClient(My.Settings.Servidor, 222, "usuario_sftp", "<SFTP_PASSWORD>")


        '' Connecting to the server
        client.Connect()
        '' Declare an ArrayList containing the paths of the files
        Dim adj_doraemon As New ArrayList
        ' The folder has to exist before File.OpenWrite can create files in it.
        crear_directorio()
        For Each fichero As String In adjuntos
            ' The file id is the last path segment before the first dot, e.g. "/docs/123.pdf"
            ' gives "123", which is then looked up in rel_nombres.
            Dim s() As String = fichero.Split(".")
            Dim fi() As String = s(0).Split("/")
            Dim fi_count As Integer = fi.Count
            Dim idFile As String = fi(fi_count - 1)
            ' A failed download only shows its message; that file is left out and the mail is
            ' still sent.
            Try
                Dim tmp_file As String = Path.Combine(tmp_portes, rel_nombres(idFile))
                '' Downloading the file from the server
                Using fs = File.OpenWrite(tmp_file)
                    client.DownloadFile(fichero, fs)
                    fs.Close()
                    fs.Dispose()
                End Using
                adj_doraemon.Add(tmp_file)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        Next
        mensaje.BodyEncoding = Encoding.UTF8
        mensaje.IsBodyHtml = True
        mensaje.Priority = MailPriority.Normal

        mISMTP.Credentials = New System.Net.NetworkCredential(usermail, passwd)
        mISMTP.Port = 587
        mISMTP.Host = "mail.empresa.example"
        mISMTP.EnableSsl = True


        '' Mandamos todos los archivos que esten en tmp_portes
        If adj_doraemon.Count > 0 Then
            For Each archivo As String In adj_doraemon
                Dim cAdj As Attachment = New Attachment(archivo)

                mensaje.Attachments.Add(cAdj)
            Next
        End If
        Dim a As Object
        Try
            mISMTP.Send(mensaje)
            ' Disposing the attachments releases the open downloaded files, so the loop below can
            ' delete them from tmp_portes.
            mensaje.Attachments.Dispose()
            mensaje = Nothing
            mISMTP = Nothing
            a = Nothing

            MessageBox.Show("Su mensaje de correo ha sido enviado.", "Correo enviado", MessageBoxButtons.OK)

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message, "Error al enviar correo", MessageBoxButtons.OK)
        End Try


        ' This empties the whole folder, including files that earlier calls left behind.
        Dim CopyTo As String = tmp_portes
        For Each archivo As String In System.IO.Directory.GetFiles(CopyTo, "*")
            System.IO.File.Delete(archivo)
        Next
    End Function

    Private Sub crear_directorio()
        Dim dirPath As String = tmp_portes

        If Not Directory.Exists(dirPath) Then
            Directory.CreateDirectory(dirPath)
        End If

    End Sub


End Class
