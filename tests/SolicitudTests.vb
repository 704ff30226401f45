' SolicitudPorteBasica (requests form) and the status mail it sends through Funciones.EnvioMail.
Imports System.IO
Imports System.Text
Imports WindowsApp3

Public Class SolicitudTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CerrarTodo()
    End Sub

    ' The requester's login, which opens the requests form.
    Private Function Abrir(Optional usuario As String = "solicitante", Optional clave As String = "Solicitante1") As SolicitudPorteBasica
        Dim p = Login()
        p.email.Text = usuario
        p.password.Text = clave
        Using d As New Dialogos
            p.btn_autenticar.PerformClick()
        End Using
        Dim s = Abierto(Of SolicitudPorteBasica)()
        s.Timer1.Stop()
        Return s
    End Function

    ' Fills a request as a user does: asunto, origin (own delegation), destination (a client with
    ' its external contact), a package of type Paquete, object, observations and time slots.
    Private Sub Rellenar(s As SolicitudPorteBasica, marca As String)
        s.ComboBox3.SelectedValue = 2
        s.ComboBox9.SelectedItem = "Solvirel"
        s.ComboBox5.SelectedValue = 1
        s.ComboBox10.SelectedItem = "Cliente"
        ' The client list has one address, already the current row: the user's pick is a change.
        s.ComboBox14.SelectedIndex = -1
        s.ComboBox14.SelectedValue = 5
        Using d As New Dialogos
            s.Button13.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        Paquete(s, "400", "300", "200", "7")
        s.TextBox18.Text = "Objeto " & marca
        s.TextBox8.Text = "Observaciones " & marca
        s.TextBox31.Text = "08:00" : s.TextBox30.Text = "13:00"
        s.TextBox22.Text = "09:00" : s.TextBox29.Text = "14:00"
    End Sub

    Private Sub Paquete(s As SolicitudPorteBasica, largo As String, ancho As String, alto As String, peso As String)
        s.TextBox21.Text = largo : s.TextBox16.Text = ancho : s.TextBox15.Text = alto : s.TextBox10.Text = peso
        Using d As New Dialogos
            s.Button7.PerformClick()
            Assert.Empty(d.Textos)
        End Using
    End Sub

    ' Button2 with every question answered Yes; returns the messages shown.
    Private Function Guardar(s As SolicitudPorteBasica) As List(Of String)
        Using d As New Dialogos With {.Respuesta = DialogResult.Yes}
            s.Button2.PerformClick()
            Return d.Textos
        End Using
    End Function

    Private Function Marca() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    <Fact>
    Public Sub Guardar_nueva_envia_el_correo_solicitado_con_adjunto()
        Dim m = Marca()
        ' One attachment on the SFTP server, handed on through the form's adjuntos/rel_nombre.
        Dim remoto = "/var/www/html/portalSolvirel/uploads/portes/" & m & ".txt"
        Using c As New Renci.SshNet.SftpClient("127.0.0.1", 222, "usuario_sftp", "<SFTP_PASSWORD>")
            c.Connect()
            c.WriteAllText(remoto, "contenido " & m)
        End Using
        Dim s = Abrir()
        Rellenar(s, m)
        s.adjuntos.Add(remoto)
        s.rel_nombre(m) = "albaran_" & m & ".txt"
        s.TextBox41.Text = "extra" & m & "@empresa.example"
        Dim antes = CuantosCorreos()
        Dim textos = Guardar(s)
        Assert.Equal({"Si el porte pasa por aduana, ¿Ha rellenado el formulario correspondiente? (Si el porte no pasa por aduana pulse directamente SI)", "Su mensaje de correo ha sido enviado."}, textos)
        Dim id = CInt(Consulta("SELECT id_propio FROM prts_cabecera_portes WHERE palabra_clave=@p0", "Objeto " & m))
        Assert.Equal(2, CInt(Consulta("SELECT id_tipo_estado FROM prts_estados_porte WHERE id_propio=@p0 AND fecha_fin IS NULL", id)))

        Dim correo = CorreosNuevos(antes).Single(Function(c) c.Contains("extra" & m))
        Dim mensaje = Mime(correo)
        Assert.Contains("X-Envelope-From: <solicitante@empresa.example>", correo)
        Assert.Contains("solicitante@empresa.example", Cabecera(correo, "From"))
        For Each a In {"extra" & m & "@empresa.example", "portes@empresa.example", "solicitante@empresa.example"}
            Assert.Contains(a, Cabecera(correo, "To"))
        Next
        Assert.Contains("CODIGO PORTE: " & id, mensaje)
        Assert.Contains("(solicitado)", mensaje)
        Assert.Contains("Objeto " & m, mensaje)
        Assert.Contains("Calle Mayor de Triana", mensaje)
        Assert.DoesNotContain("{{", mensaje)
        ' The state image (solicitado) and the logo go inline.
        Assert.Contains("content-type: image/gif" & vbCrLf & "content-transfer-encoding: base64" & vbCrLf & "content-id: <img2>", correo.ToLowerInvariant())
        Assert.Contains("content-id: <img8>", correo.ToLowerInvariant())
        Assert.Contains("albaran_" & m & ".txt", correo)
        Assert.Contains("contenido " & m, mensaje)
        Dim tmp = Path.Combine(Path.GetTempPath(), "tmp_portes")
        Assert.Empty(Directory.GetFiles(tmp))
    End Sub

    ' The value of a header line (first occurrence).
    Private Function Cabecera(correo As String, nombre As String) As String
        Dim linea = correo.Split({vbCrLf, vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith(nombre & ":"))
        Return DecodificarPalabras(linea.Substring(nombre.Length + 1))
    End Function

    Private Function DecodificarPalabras(t As String) As String
        Return Text.RegularExpressions.Regex.Replace(t, "=\?utf-8\?B\?([^?]*)\?=", Function(x) Encoding.UTF8.GetString(Convert.FromBase64String(x.Groups(1).Value)), Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ' The whole message with its subject and its base64 and quoted-printable parts decoded.
    Private Function Mime(correo As String) As String
        Dim sb As New StringBuilder(DecodificarPalabras(correo))
        For Each parte In correo.Split({"--"}, StringSplitOptions.None)
            Dim i = parte.IndexOf(vbCrLf & vbCrLf)
            If i < 0 Then Continue For
            Dim cuerpo = parte.Substring(i + 4)
            If parte.IndexOf("Transfer-Encoding: base64", StringComparison.OrdinalIgnoreCase) >= 0 Then
                Try
                    sb.Append(Encoding.UTF8.GetString(Convert.FromBase64String(cuerpo.Replace(vbCrLf, "").Trim())))
                Catch ex As FormatException
                End Try
            ElseIf parte.IndexOf("Transfer-Encoding: quoted-printable", StringComparison.OrdinalIgnoreCase) >= 0 Then
                Dim bytes As New List(Of Byte)
                Dim t = cuerpo.Replace("=" & vbCrLf, "")
                Dim k = 0
                While k < t.Length
                    If t(k) = "="c AndAlso k + 2 < t.Length Then
                        bytes.Add(Convert.ToByte(t.Substring(k + 1, 2), 16)) : k += 3
                    Else
                        bytes.AddRange(Encoding.UTF8.GetBytes(t(k))) : k += 1
                    End If
                End While
                sb.Append(Encoding.UTF8.GetString(bytes.ToArray()))
            End If
        Next
        Return sb.ToString()
    End Function
End Class
