' SolicitudPorteBasica (requests form) and the status mail it sends through Funciones.EnvioMail.
Imports System.IO
Imports System.Text
Imports WindowsApp3

Public Class SolicitudTests
    Implements IDisposable

    ''' <summary>
    ''' Each test's instance is disposed, so forms opened by one test are closed before the next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CerrarTodo()
    End Sub

    ' The requester's login, which opens the requests form.
    Private Function Abrir(Optional usuario As String = "solicitante", Optional clave As String = "Solicitante1") As SolicitudPorteBasica
        Dim s = Entrar(usuario, clave)
        ' The timer reloads the list. Stopping it keeps the list still while it is read, and tests
        ' that need a reload raise Tick by hand.
        s.Timer1.Stop()
        Return s
    End Function

    ' Fills a request as a user does: asunto, origin (own delegation), destination (a client with
    ' its external contact), a package of type Paquete, object, observations and time slots.
    Private Sub Rellenar(s As SolicitudPorteBasica, marca As String)
        ' Asunto 2 ("Obra Hospital Norte"), origin 1 ("Delegación Madrid"), destination 2
        ' ("Delegación Coruña") and contact 1004, as Cargar_un_porte_por_su_numero reads back.
        s.ComboBox3.SelectedValue = 2
        s.ComboBox9.SelectedItem = "Solvirel"
        s.ComboBox5.SelectedValue = 1
        s.ComboBox10.SelectedItem = "Solvirel"
        s.ComboBox14.SelectedValue = 2
        s.ComboBox13.SelectedValue = 1004
        Using d As New Dialogos
            ' Button13 takes the route data, and any message shown here fails the test.
            s.Button13.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        ' Every request filled here starts with this 400 × 300 × 200 package of 7.
        Paquete(s, "400", "300", "200", "7")
        s.TextBox18.Text = "Objeto " & marca
        s.TextBox8.Text = "Observaciones " & marca
        ' Pickup and delivery slots. Rechaza_sin_bultos_o_sin_objeto empties TextBox22 to get the
        ' time-slot message.
        s.TextBox31.Text = "08:00" : s.TextBox30.Text = "13:00"
        s.TextBox22.Text = "09:00" : s.TextBox29.Text = "14:00"
    End Sub

    Private Sub Paquete(s As SolicitudPorteBasica, largo As String, ancho As String, alto As String, peso As String)
        ' The boxes take largo, ancho, alto and peso in that order, and Button7 adds them as a row
        ' of DataGridView1.
        s.TextBox21.Text = largo : s.TextBox16.Text = ancho : s.TextBox15.Text = alto : s.TextBox10.Text = peso
        Using d As New Dialogos
            s.Button7.PerformClick()
            ' Any message here means the package was refused.
            Assert.Empty(d.Textos)
        End Using
    End Sub

    ' Button2 with every question answered Yes; returns the messages shown.
    Private Function Guardar(s As SolicitudPorteBasica) As List(Of String)
        Using d As New Dialogos With {.Respuesta = DialogResult.Yes}
            s.Button2.PerformClick()
            ' The messages in the order they were shown, questions included.
            Return d.Textos
        End Using
    End Function

    Private Function Marca() As String
        ' Ten hex characters of a new GUID, enough to tell this test's rows and mails apart.
        Return Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    <Fact>
    Public Sub Guardar_nueva_envia_el_correo_solicitado_con_adjunto()
        Dim m = Marca()
        ' One file uploaded for the number the shipment gets: its row and its file on the SFTP server.
        Dim id = CInt(Consulta("SELECT IFNULL(MAX(id_propio), 0) + 1 FROM prts_cabecera_portes"))
        Dim subido = CInt(Consulta("INSERT INTO uploads (nombre_fichero, extension, id_empleado_upload, fh_upload) VALUES (@p0, 'txt', 1001, NOW()); SELECT LAST_INSERT_ID()", "albaran_" & m))
        ' The upload is linked to that number before the request exists, so the save finds it once
        ' it numbers the request.
        Consulta("INSERT INTO prts_uploads_portes (id_upload, id_propio) VALUES (@p0, @p1)", subido, id)
        ' The file is stored on the SFTP server under the upload's id and extension.
        Using c As New Renci.SshNet.SftpClient("127.0.0.1", 222, "usuario_sftp", "<SFTP_PASSWORD>")
            c.Connect()
            c.WriteAllText("/var/www/html/portalSolvirel/uploads/portes/" & subido & ".txt", "contenido " & m)
        End Using
        Dim s = Abrir()
        Rellenar(s, m)
        ' With no delivery time chosen nothing is saved, and the request can be saved after.
        s.RadioButton1900.Checked = False
        Assert.Contains("Es necesario indicar la prioridad de entrega", Guardar(s))
        ' The refused save wrote no header with this Objeto.
        Assert.Equal(0L, Consulta("SELECT COUNT(*) FROM prts_cabecera_portes WHERE palabra_clave=@p0", "Objeto " & m))
        s.RadioButton1900.Checked = True
        ' The blank piece after the trailing separator is left out.
        s.TextBox41.Text = "extra" & m & "@empresa.example; "
        Dim antes = CuantosCorreos()
        Dim textos = Guardar(s)
        ' Exactly two messages, in order: the customs question answered Yes and the mail
        ' confirmation.
        Assert.Equal({"Si el porte pasa por aduana, ¿Ha rellenado el formulario correspondiente? (Si el porte no pasa por aduana pulse directamente SI)", "Su mensaje de correo ha sido enviado."}, textos)
        ' The saved request took the predicted number.
        Assert.Equal(id, CInt(Consulta("SELECT id_propio FROM prts_cabecera_portes WHERE palabra_clave=@p0", "Objeto " & m)))
        ' The open state of the new request is type 2, the "solicitado" of its subject.
        Assert.Equal(2, CInt(Consulta("SELECT id_tipo_estado FROM prts_estados_porte WHERE id_propio=@p0 AND fecha_fin IS NULL", id)))
        Assert.Equal("Observaciones " & m, Consulta("SELECT observaciones FROM prts_cabecera_portes WHERE id_propio=@p0", id))

        ' Single fails unless exactly one new mail names the extra address.
        Dim correo = CorreosNuevos(antes).Single(Function(c) c.Contains("extra" & m))
        Dim mensaje = Mime(correo)
        Assert.Contains("X-Envelope-From: <solicitante@empresa.example>", correo)
        Assert.Contains("solicitante@empresa.example", Cabecera(correo, "From"))
        ' The extra address, the shipments mailbox, the requester and the destination contact are
        ' all recipients.
        For Each a In {"extra" & m & "@empresa.example", "portes@empresa.example", "solicitante@empresa.example", "pedro.lopez@empresa.example"}
            Assert.Contains(a, Cabecera(correo, "To"))
        Next
        ' The subject joins number, delivery time, asunto, state and the two cities.
        Assert.Contains("CODIGO PORTE: " & id & ", 19:00 h , Obra Hospital Norte (solicitado) Madrid a A Coruña", Cabecera(correo, "Subject"))
        Assert.Contains("Objeto " & m, mensaje)
        ' The body is HTML, so entities are decoded before accented text is looked for.
        Assert.Contains("Rúa Real, 20", Net.WebUtility.HtmlDecode(mensaje))
        Assert.Contains("Pedro López Castro", Net.WebUtility.HtmlDecode(mensaje))
        ' No "{{" left means every placeholder of the template was filled.
        Assert.DoesNotContain("{{", mensaje)
        ' The state image (solicitado) and the logo go inline.
        Assert.Contains("content-type: image/gif" & vbCrLf & "content-transfer-encoding: base64" & vbCrLf & "content-id: <img2>", correo.ToLowerInvariant())
        Assert.Contains("content-id: <img8>", correo.ToLowerInvariant())
        ' The attachment is named from nombre_fichero and extension.
        Assert.Contains("albaran_" & m & ".txt", correo)
        Assert.Contains("contenido " & m, mensaje)
        Dim tmp = Path.Combine(Path.GetTempPath(), "tmp_portes")
        ' The temporary folder used for attachments must be empty after sending. GetFiles throws
        ' if the folder does not exist.
        Assert.Empty(Directory.GetFiles(tmp))
    End Sub


    ' Raises a control's event as the user's action does (OnLostFocus, OnDoubleClick...).
    Private Sub Evento(c As Object, metodo As String, e As EventArgs)
        ' DeclaredOnly finds a method only in the class that declares it, so the loop climbs
        ' through the base classes until one does. A name that no class declares leaves t as
        ' Nothing and throws NullReferenceException.
        Dim t = c.GetType()
        Dim m As Reflection.MethodInfo = Nothing
        While m Is Nothing
            m = t.GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly)
            t = t.BaseType
        End While
        ' Invoking the protected On method raises the control's event as the user's action would.
        m.Invoke(c, {e})
    End Sub

    ' A new request with two packages saved by the requester; returns its number.
    Private Function NuevoPorte(m As String) As Integer
        Dim s = Abrir()
        Rellenar(s, m)
        ' A second package, 1200 long, after the 400 one from Rellenar.
        Paquete(s, "1200", "800", "1000", "40")
        Guardar(s)
        ' The form used to create the request is closed, so the calling test opens its own.
        CerrarTodo()
        Return CInt(Consulta("SELECT id_propio FROM prts_cabecera_portes WHERE palabra_clave=@p0", "Objeto " & m))
    End Function

    Private Sub Cargar(s As SolicitudPorteBasica, id As Integer)
        s.TextBox45.Text = id.ToString()
        ' Raising OnLostFocus directly loads the number without moving focus.
        Evento(s.TextBox45, "OnLostFocus", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Abrir_muestra_la_lista_del_grupo_y_al_solicitante()
        Dim id = NuevoPorte(Marca())
        ' A shipment whose revision 1 names another carrier is listed with that one.
        Dim otro = GestorTests.NuevoPorte(2, revision:=1)
        ' Only revision 1 changes, so the list shows MRW only if it reads the latest revision.
        Consulta("UPDATE prts_datos_porte SET entrega_agencia = 'MRW' WHERE id_porte_cabecera = @p0 AND revision_porte = 1", otro)
        Dim s = Abrir()
        Assert.Contains(s.DataGridView2.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("id_propio").Value) = id.ToString() AndAlso CStr(r.Cells("tipo_estado").Value) = "solicitado")
        Assert.Contains(s.DataGridView2.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("id_propio").Value) = otro.ToString() AndAlso CStr(r.Cells("entrega_agencia").Value) = "MRW")
        ' Both employee combos start on the logged-in requester 1001, with that requester's mail
        ' and phone.
        Assert.Equal(1001, s.ComboBox4.SelectedValue)
        Assert.Equal(1001, s.ComboBox2.SelectedValue)
        Assert.Equal("solicitante@empresa.example", s.TextBox6.Text)
        Assert.Equal("600100101", s.TextBox17.Text)
        Assert.True(s.ComboBox3.Items.Count >= 4, "ComboBox3")
        Assert.True(s.ComboBox15.Items.Count >= 4, "ComboBox15")
        Assert.True(s.ComboBox1.Items.Count >= 4, "ComboBox1")
        ' The timer's refresh reloads the list.
        Consulta("UPDATE prts_estados_porte SET id_tipo_estado=1 WHERE id_propio=@p0 AND fecha_fin IS NULL", id)
        ' OnTick raises Tick as the timer would.
        Evento(s.Timer1, "OnTick", EventArgs.Empty)
        s.Timer1.Stop()
        ' After the tick, the row shows state 1 as "abierto".
        Assert.Contains(s.DataGridView2.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("id_propio").Value) = id.ToString() AndAlso CStr(r.Cells("tipo_estado").Value) = "abierto")
    End Sub

    <Fact>
    Public Sub Filtrar_la_lista_por_columna()
        Dim id = NuevoPorte(Marca())
        Consulta("UPDATE prts_cabecera_portes SET id_asunto=3 WHERE id_propio=@p0", id)
        Dim s = Abrir()
        Dim todas = s.DataGridView2.Rows.Count
        ' The filter is typed in lowercase and still matches "Almacén central", so it ignores
        ' case.
        s.TextBox40.Text = "almacén central"
        Dim filas = s.DataGridView2.Rows.Cast(Of DataGridViewRow).ToList()
        Assert.Contains(id.ToString(), filas.Select(Function(r) CStr(r.Cells("id_propio").Value)))
        ' Every remaining row has that asunto, not only the new one.
        Assert.All(filas, Sub(r) Assert.Equal("Almacén central", CStr(r.Cells("asunto").Value)))
        Assert.False(s.Timer1.Enabled)
        s.TextBox40.Text = ""
        ' Clearing the filter restores the full row count.
        Assert.Equal(todas, s.DataGridView2.Rows.Count)
        s.Timer1.Stop()
    End Sub

    <Fact>
    Public Sub Doble_clic_del_gestor_toma_el_porte_en_gestion()
        Dim id = NuevoPorte(Marca())
        NuevoPorte(Marca())
        Dim s = Abrir("gestor@empresa.example", "Gestor1")
        ' Filtered by its number under id_propio, the older shipment is the only row; the newer
        ' one comes first again once the list is reloaded.
        s.TextBox38.Text = id.ToString()
        Assert.Equal({id.ToString()}, s.DataGridView2.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("id_propio").Value)))
        Using d As New Dialogos
            ' Row 0 is the only row left by the filter.
            Evento(s.DataGridView2, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        End Using
        ' The shipment is loaded into the form, and its open state becomes 4 ("en gestión") under
        ' employee 1002.
        Assert.Equal(id.ToString(), s.TextBox45.Text)
        Assert.Equal("en gestión", s.TextBox44.Text)
        Assert.Equal(4, CInt(Consulta("SELECT id_tipo_estado FROM prts_estados_porte WHERE id_propio=@p0 AND fecha_fin IS NULL", id)))
        Assert.Equal(1002, CInt(Consulta("SELECT cod_empleado FROM prts_estados_porte WHERE id_propio=@p0 AND fecha_fin IS NULL", id)))
    End Sub

    <Fact>
    Public Sub Cargar_un_porte_por_su_numero()
        Dim m = Marca()
        ' Saved in the same form, which the save clears for the next request.
        Dim s = Abrir()
        Rellenar(s, m)
        Paquete(s, "1200", "800", "1000", "40")
        Guardar(s)
        ' The save leaves the asunto and address combos with nothing selected.
        Assert.Equal({-1, -1, -1}, {s.ComboBox3.SelectedIndex, s.ComboBox6.SelectedIndex, s.ComboBox12.SelectedIndex})
        Dim id = CInt(Consulta("SELECT id_propio FROM prts_cabecera_portes WHERE palabra_clave=@p0", "Objeto " & m))
        ' A number that does not exist loads nothing.
        Cargar(s, 9999999)
        Assert.Equal("", s.TextBox44.Text)
        ' The type 1 state is given an earlier start, so in the date-sorted history it comes after
        ' solicitado.
        Consulta("UPDATE prts_estados_porte SET fecha_inicio = '2020-12-31 10:00:00' WHERE id_propio = @p0 AND id_tipo_estado = 1", id)
        Using d As New Dialogos
            Cargar(s, id)
            Assert.Empty(d.Textos)
        End Using
        ' TextBox46 shows revision 0.
        Assert.Equal("0", s.TextBox46.Text)
        Assert.Equal("solicitado", s.TextBox44.Text)
        Assert.Equal("Objeto " & m, s.TextBox18.Text)
        Assert.Equal(2, s.ComboBox3.SelectedValue)
        Assert.Equal(1, s.ComboBox5.SelectedValue)
        Assert.Equal(2, s.ComboBox14.SelectedValue)
        Assert.Equal({"Obra Hospital Norte", "Delegación Madrid", "Delegación Coruña", "Rúa Real"}, {s.ComboBox3.Text, s.ComboBox5.Text, s.ComboBox14.Text, s.TextBox7.Text})
        Assert.Equal(1004, s.ComboBox13.SelectedValue)
        Assert.Equal("08:00", s.TextBox31.Text)
        Assert.True(s.RadioButton1900.Checked)
        ' Column 1 holds largo: the two packages in the order they were added.
        Assert.Equal({"400", "1200"}, s.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
        Assert.Equal("2", s.TextBox19.Text)
        ' The history is newest first by date.
        Assert.Equal({"solicitado", "abierto"}, s.DataGridView3.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        Assert.True(s.ComboBox18.Items.Count > 0)
        ' A new form loads it whole when its destination is the first row of its list.
        Consulta("UPDATE prts_elementos_ruta SET id_direccionDelegacion = 3 WHERE odp = 'Destino' AND id_ruta = (SELECT id_ruta FROM prts_datos_porte WHERE id_porte_cabecera = @p0)", id)
        CerrarTodo()
        Dim f = Abrir()
        Using d As New Dialogos
            Cargar(f, id)
            Assert.Empty(d.Textos)
        End Using
        Assert.Equal({"Almacén Sevilla", "Avenida de la Palmera"}, {f.ComboBox14.Text, f.TextBox7.Text})
    End Sub

    <Fact>
    Public Sub Cambiar_el_asunto_de_una_revision()
        Dim id = NuevoPorte(Marca())
        Dim s = Abrir()
        ' With no shipment loaded there is nothing to change.
        s.ComboBox3.SelectedValue = 3
        Using d As New Dialogos
            Evento(s.Label7, "OnDoubleClick", EventArgs.Empty)
            Assert.Empty(d.Textos)
        End Using
        Cargar(s, id)
        s.ComboBox3.SelectedValue = 3
        Assert.Equal("", s.ComboBox21.Text)
        s.ComboBox3.SelectedValue = 2
        ' Back on asunto 2, ComboBox21 offers two entries.
        Assert.Equal(2, s.ComboBox21.Items.Count)
        ' Its text is empty exactly when nothing is selected.
        Assert.Equal(s.ComboBox21.Text = "", s.ComboBox21.SelectedValue Is Nothing)
        s.ComboBox3.SelectedValue = 3
        Using d As New Dialogos
            ' With a shipment loaded, the double-click saves the asunto chosen in ComboBox3.
            Evento(s.Label7, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal({"El asunto se ha modificado"}, d.Textos)
        End Using
        ' The change is written on revision 0 itself, and no revision is added.
        Assert.Equal(3, CInt(Consulta("SELECT id_asunto FROM prts_cabecera_portes WHERE id_propio=@p0 AND revision_porte=0", id)))
    End Sub

    <Fact>
    Public Sub Crear_y_actualizar_una_direccion_y_un_contacto_externo()
        Dim m = Marca()
        Dim s = Abrir()
        s.ComboBox10.SelectedItem = "Proveedor"
        s.ComboBox14.Text = "Proveedor " & m
        s.ComboBox12.SelectedValue = 4
        s.TextBox7.Text = "Calle " & m : s.TextBox5.Text = "Sevilla" : s.ComboBox11.Text = "Sevilla" : s.TextBox4.Text = "41001" : s.TextBox2.Text = "España"
        ' Button8 saves the typed address and selects it in the combo.
        s.Button8.PerformClick()
        ' Looking the row up by name, type, delegation and street checks that each typed value was
        ' stored.
        Dim dir = CInt(Consulta("SELECT id_direccionDelegacion FROM prts_direcciones_envio WHERE nombre_direccion=@p0 AND tipo='Proveedor' AND id_delegacion=4 AND calle=@p1", "Proveedor " & m, "Calle " & m))
        Assert.Equal(dir, s.ComboBox14.SelectedValue)
        ' Chosen again from the list, its data is shown; an update keeps the row and its street.
        s.ComboBox14.SelectedValue = 1
        s.ComboBox14.SelectedValue = dir
        Assert.Equal("41001", s.TextBox4.Text)
        s.TextBox4.Text = "41002"
        ' The second save updates the row with that id and leaves its street as it was.
        s.Button8.PerformClick()
        Assert.Equal("41002", Consulta("SELECT cod_postal FROM prts_direcciones_envio WHERE id_direccionDelegacion=@p0", dir))
        Assert.Equal("Calle " & m, Consulta("SELECT calle FROM prts_direcciones_envio WHERE id_direccionDelegacion=@p0", dir))
        ' A new external contact at that address.
        s.ComboBox13.SelectedIndex = -1
        s.ComboBox13.Text = "Contacto " & m
        s.TextBox3.Text = "955000000" : s.TextBox1.Text = m & "@proveedor.example"
        Using d As New Dialogos
            ' Button4 saves the contact, linked to the address selected in ComboBox14.
            s.Button4.PerformClick()
        End Using
        Dim c = CInt(Consulta("SELECT id_contacto_externo FROM prts_contactos_externos WHERE nombre_completo=@p0 AND id_direccionDelegacion=@p1 AND email=@p2", "Contacto " & m, dir, m & "@proveedor.example"))
        Assert.Equal(c, s.ComboBox13.SelectedValue)
        ' Found again by a word of its name (Label25) and picked, it shows its phone and e-mail.
        s.ComboBox13.Text = m : s.TextBox3.Text = "" : s.TextBox1.Text = ""
        GestorTests.Lanzar(s.Label25, "OnClick", EventArgs.Empty)
        ' Passing through -1 forces a selection change even if index 0 was already chosen.
        s.ComboBox13.SelectedIndex = -1 : s.ComboBox13.SelectedIndex = 0
        Assert.Equal(c, s.ComboBox13.SelectedValue)
        Assert.Equal("955000000 " & m & "@proveedor.example", s.TextBox3.Text & " " & s.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub Tipos_de_bulto_filas_y_franja_horaria()
        Dim s = Abrir()
        Rellenar(s, Marca())
        Using d As New Dialogos
            s.Button10.PerformClick()
        End Using
        Assert.True(s.GroupBox12.Visible And s.GroupBox14.Visible)
        Paquete(s, "1200", "800", "150", "30")
        ' With CheckBox3 ticked, the next package is a Palet marked "Carga/descarga manual".
        s.CheckBox3.Checked = True
        Paquete(s, "1200", "800", "160", "31")
        ' Column 0 numbers the rows: the package from Rellenar plus the two added.
        Assert.Equal({"1", "2", "3"}, s.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        Assert.Equal("Palet", CStr(s.DataGridView1.Rows(2).Cells(7).Value))
        Assert.Equal({"Correcto", "Carga/descarga manual"}, {CStr(s.DataGridView1.Rows(1).Cells(13).Value), CStr(s.DataGridView1.Rows(2).Cells(13).Value)})
        ' Removing the first row renumbers the rest from 1 and updates the count in TextBox19.
        s.DataGridView1.Rows.RemoveAt(0)
        Assert.Equal({"1", "2"}, s.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        Assert.Equal("2", s.TextBox19.Text)
        Using d As New Dialogos
            s.Button12.PerformClick()
        End Using
        s.RadioButton10.Checked = True
        Assert.True(s.GroupBox11.Visible)
        s.TextBox24.Text = "antes de las 8"
        ' Picking 14:00 clears the free-text slot in TextBox24.
        s.RadioButton1400.Checked = True
        Assert.Equal("", s.TextBox24.Text)
    End Sub

    <Fact>
    Public Sub Guardar_un_cambio_crea_una_revision_con_los_bultos_diferenciados()
        Dim m = Marca()
        Dim id = NuevoPorte(m)
        Dim s = Abrir("gestor@empresa.example", "Gestor1")
        ' The index of this shipment's row, wherever it falls in the manager's list.
        Dim fila = s.DataGridView2.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("id_propio").Value) = id.ToString()).Index
        Using d As New Dialogos
            Evento(s.DataGridView2, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, fila))
        End Using
        ' Column 16 holds each package's id_bulto, which the queries below follow.
        Dim primero = CInt(s.DataGridView1.Rows(0).Cells(16).Value)
        Dim segundo = CInt(s.DataGridView1.Rows(1).Cells(16).Value)
        ' The first package changes its weight, the second goes, and a new one comes.
        s.DataGridView1.Rows(0).Cells(4).Value = "9"
        s.DataGridView1.Rows.RemoveAt(1)
        Using d As New Dialogos
            s.Button13.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        Paquete(s, "500", "500", "500", "12")
        s.TextBox18.Text = "Objeto revisado " & m
        Dim antes = CuantosCorreos()
        Dim textos = Guardar(s)
        Assert.DoesNotContain(textos, Function(t) t.StartsWith("Error"))
        ' The status mail shows the revision's own Objeto.
        Assert.Contains(CorreosNuevos(antes), Function(c) Mime(c).Contains("Objeto revisado " & m))
        Assert.Equal(1, CInt(Consulta("SELECT MAX(revision_porte) FROM prts_cabecera_portes WHERE id_propio=@p0", id)))
        ' The first package keeps its id_bulto, now with weight 9 and revision 1.
        Assert.Equal("9|1", CStr(Consulta("SELECT CONCAT(peso,'|',revision_porte) FROM prts_bultos WHERE id_bulto=@p0 AND fecha_elimina IS NULL", primero)))
        ' The removed package keeps its row, with fecha_elimina set.
        Assert.NotNull(Consulta("SELECT fecha_elimina FROM prts_bultos WHERE id_bulto=@p0", segundo))
        ' The live packages are the first (400) and the new one (500). The removed 1200 is not
        ' counted.
        Assert.Equal("400,500", CStr(Consulta("SELECT GROUP_CONCAT(largo ORDER BY largo) FROM prts_bultos WHERE id_porte_cabecera=@p0 AND fecha_elimina IS NULL", id)))
        ' The manager's edit of a "en gestión" request passes through solicitado and stays en gestión.
        Assert.Equal(4, CInt(Consulta("SELECT id_tipo_estado FROM prts_estados_porte WHERE id_propio=@p0 AND fecha_fin IS NULL", id)))
        ' No state ends before it starts.
        Assert.Equal(0L, CLng(Consulta("SELECT COUNT(*) FROM prts_estados_porte WHERE id_propio=@p0 AND fecha_fin < fecha_inicio", id)))
    End Sub

    <Fact>
    Public Sub El_solicitante_no_modifica_un_porte_solicitado()
        Dim id = NuevoPorte(Marca())
        Dim s = Abrir()
        Cargar(s, id)
        ' This request is solicitado, and the requester may only change one in state abierto.
        Assert.Contains("Solo puede modificar el porte en estado abierto", Guardar(s))
        Assert.Equal(0, CInt(Consulta("SELECT MAX(revision_porte) FROM prts_cabecera_portes WHERE id_propio=@p0", id)))
    End Sub

    <Fact>
    Public Sub Rechaza_sin_bultos_o_sin_objeto()
        Dim m = Marca()
        Dim s = Abrir()
        s.TextBox18.Text = "Objeto " & m
        ' Only the Objeto is filled, so the package check is the one that fails.
        Assert.Contains("No ha incluido ningun bulto", Guardar(s))
        Rellenar(s, m)
        s.TextBox18.Text = ""
        Assert.Contains("Es necesario indicar el objeto a transportar", Guardar(s))
        s.TextBox18.Text = "Objeto " & m
        ' An empty pickup slot gives the time-slot message.
        s.TextBox22.Text = ""
        Assert.Contains("Es necesario indicar un horario de recogida y entrega", Guardar(s))
        ' None of the refused saves assigned a number.
        Assert.Equal("", s.TextBox45.Text)
        Assert.Equal(0L, CLng(Consulta("SELECT COUNT(*) FROM prts_cabecera_portes WHERE palabra_clave=@p0", "Objeto " & m)))
    End Sub

    <Fact>
    Public Sub Nuevo_vacia_el_formulario()
        Dim id = NuevoPorte(Marca())
        Dim s = Abrir()
        Cargar(s, id)
        ' Button15 clears the form for a new request.
        s.Button15.PerformClick()
        Assert.Equal("", s.TextBox45.Text)
        Assert.Equal("", s.TextBox18.Text)
        Assert.Equal(0, s.DataGridView1.Rows.Count)
        Assert.Equal("", s.ComboBox14.Text)
        Assert.Equal({-1, -1, -1}, {s.ComboBox3.SelectedIndex, s.ComboBox6.SelectedIndex, s.ComboBox12.SelectedIndex})
        ' The requester stays selected and 19:00 is chosen again.
        Assert.Equal(1001, s.ComboBox2.SelectedValue)
        Assert.True(s.RadioButton1900.Checked)
        ' Almacén Sevilla, the first row of each list of the Tipo, fills its fields when chosen.
        s.ComboBox9.SelectedItem = "Solvirel"
        s.ComboBox5.SelectedValue = 3
        s.ComboBox10.SelectedItem = "Solvirel"
        ' Address 3, chosen as both origin and destination, fills both street boxes.
        s.ComboBox14.SelectedValue = 3
        Assert.Equal({"Avenida de la Palmera", "Avenida de la Palmera"}, {s.TextBox12.Text, s.TextBox7.Text})
        ' Opened again, the same shipment fills its boxes once more.
        Using d As New Dialogos
            Cargar(s, id)
            Assert.Empty(d.Textos)
        End Using
        Assert.Equal({"Obra Hospital Norte", "Delegación Madrid", "Delegación Coruña", "Rúa Real"}, {s.ComboBox3.Text, s.ComboBox5.Text, s.ComboBox14.Text, s.TextBox7.Text})
    End Sub

    ' The value of a header (with its folded lines), its encoded words decoded together.
    Private Function Cabecera(correo As String, nombre As String) As String
        Dim lineas = correo.Split({vbCrLf}, StringSplitOptions.None)
        ' FindIndex gives -1 when the header is missing, and lineas(-1) then throws.
        Dim i = Array.FindIndex(lineas, Function(l) l.StartsWith(nombre & ":"))
        Dim valor = lineas(i).Substring(nombre.Length + 1)
        ' Folded lines start with a space or tab. They are joined with that whitespace kept.
        While lineas(i + 1).StartsWith(" ") OrElse lineas(i + 1).StartsWith(vbTab)
            i += 1 : valor &= lineas(i)
        End While
        Dim palabras = Text.RegularExpressions.Regex.Matches(valor, "=\?utf-8\?([BQ])\?([^?]*)\?=", Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Without encoded words, the raw value is returned.
        If palabras.Count = 0 Then Return valor
        ' All words are decoded into one byte sequence before it is read as UTF-8, so a character
        ' split across two words comes out whole. Text between the words is dropped.
        Return Encoding.UTF8.GetString(palabras.Cast(Of Text.RegularExpressions.Match).SelectMany(Function(x) If(x.Groups(1).Value.ToUpper() = "B", Convert.FromBase64String(x.Groups(2).Value), Qp(x.Groups(2).Value.Replace("_", " ")))).ToArray())
    End Function

    ' The whole message with its subject and its base64 and quoted-printable parts decoded.
    Private Function Mime(correo As String) As String
        Dim sb As New StringBuilder(correo)
        ' Boundary lines start with "--", so each piece after the split is roughly one MIME part:
        ' headers, a blank line, then the body.
        For Each parte In correo.Split({"--"}, StringSplitOptions.None)
            Dim i = parte.IndexOf(vbCrLf & vbCrLf)
            If i < 0 Then Continue For
            Dim cuerpo = parte.Substring(i + 4)
            If parte.IndexOf("Transfer-Encoding: base64", StringComparison.OrdinalIgnoreCase) >= 0 Then
                Try
                    ' Line breaks are removed before decoding. A body that is not valid base64 is
                    ' skipped.
                    sb.Append(Encoding.UTF8.GetString(Convert.FromBase64String(cuerpo.Replace(vbCrLf, "").Trim())))
                Catch ex As FormatException
                End Try
            ElseIf parte.IndexOf("Transfer-Encoding: quoted-printable", StringComparison.OrdinalIgnoreCase) >= 0 Then
                ' Soft line breaks ("=" at a line end) are removed first, so wrapped lines join.
                sb.Append(Encoding.UTF8.GetString(Qp(cuerpo.Replace("=" & vbCrLf, ""))))
            End If
        Next
        ' The raw message followed by every decoded body.
        Return sb.ToString()
    End Function

    Private Function Qp(t As String) As Byte()
        Dim bytes As New List(Of Byte)
        Dim k = 0
        While k < t.Length
            ' "=" followed by two more characters is a hex byte, and any other character adds its
            ' own UTF-8 bytes. "caf=C3=A9" gives 63 61 66 C3 A9, which reads as "café".
            If t(k) = "="c AndAlso k + 2 < t.Length Then
                bytes.Add(Convert.ToByte(t.Substring(k + 1, 2), 16)) : k += 3
            Else
                bytes.AddRange(Encoding.UTF8.GetBytes(t(k))) : k += 1
            End If
        End While
        Return bytes.ToArray()
    End Function
End Class
