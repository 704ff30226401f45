' SolicitudPorteBasica, manager side: agency, states and tracking, offers, export, route change
' and the dialogs the form opens. Each test makes its own shipment in the database.
Imports System.IO
Imports System.Text.RegularExpressions

Public Class SolicitudGestionTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for every test and disposes it afterwards, so CerrarTodo runs
    ''' after each test and none of them inherits forms that another test left open.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CerrarTodo()
    End Sub

    ' The manager's login through "Entrar": the requests form with ver_gestiones.

    ' A shipment of the requester (1001), Madrid -> Coruña, one package, in state "estado" and
    ' with agency "agencia" (agencias_de_transporte id). Returns its number.
    Private Function NuevoPorte(estado As Integer, agencia As Integer) As Integer
        ' The new number is MAX(id_propio) + 1 over the existing headers. The second statement
        ' reads it back through LAST_INSERT_ID, which gives the auto-increment key of the inserted
        ' row, not id_propio. The GUID keyword tells this header apart from all others.
        Dim id As Integer = CInt(Consulta("INSERT INTO prts_cabecera_portes (id_propio, revision_porte, id_asunto, solicitante, fecha, palabra_clave, clasificacion_envio, observaciones)
            SELECT MAX(id_propio) + 1, 0, 2, 1001, NOW(), @p0, 'Materiales', 'prueba i9' FROM prts_cabecera_portes;
            SELECT id_propio FROM prts_cabecera_portes WHERE id_porte_cabecera = LAST_INSERT_ID()", "i9-" & Guid.NewGuid().ToString("N")))
        ' The route goes from address 1 to address 2, leaving tomorrow and arriving in three days.
        ' LAST_INSERT_ID gives its id_ruta, which the data, stop and package rows below point to.
        Dim ruta As Integer = CInt(Consulta("INSERT INTO prts_ruta (id_porte_cabecera, Creado_por, Fecha_creacion, Origen, Destino, Fecha_salida, Fecha_entrada, Camion, Observaciones)
            VALUES (@p0, 1001, CURDATE(), 1, 2, CURDATE() + INTERVAL 1 DAY, CURDATE() + INTERVAL 3 DAY, '', 'prueba i9'); SELECT LAST_INSERT_ID()", id))
        ' INSERT ... SELECT copies the agency's name and id from agencias_de_transporte, so an
        ' agency id with no row there inserts no shipment data at all. The tests read the names
        ' back: 2 is SEUR, 1 is MRW and 3 is TNT.
        Consulta("INSERT INTO prts_datos_porte (id_porte_cabecera, revision_porte, id_ruta, transporte, entrega_agencia, entrega_servicio, codigo_agencia, prioridad_entrega, otros_destinatarios, numero_seguimiento)
            SELECT @p0, 0, @p1, 'Agencia', agencia, '19:00', id_agencia, '19:00 de 08:00 a 14:00', '', '' FROM agencias_de_transporte WHERE id_agencia = @p2", id, ruta, agencia)
        ' One stop for each end, both from 08:00 to 14:00: the origin with contact 1001, and the
        ' destination with contact 1004 on the arrival day.
        Consulta("INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario, de_o, a_o, de_d, a_d) VALUES
            (@p0, 'Origen', 1, 1001, CURDATE() + INTERVAL 1 DAY, 'de 08:00 a 14:00 y de  a ', '08:00', '14:00', NULL, NULL),
            (@p0, 'Destino', 2, 1004, CURDATE() + INTERVAL 3 DAY, 'de 08:00 a 14:00 y de  a ', '08:00', '14:00', NULL, NULL)", ruta)
        ' The volume is the product of the sides in metres: 0.6 × 0.4 × 0.4 = 0.096.
        Consulta("INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, largo, alto, ancho, peso, dimensiones, volumen, tipo_bulto, apilable, fragil, documentacion, medios_carga, medios_descarga, aereo_maritimo, paletizado, tipo_contenedor, orden_bulto, clasificacion, PersonaDestino, empleado_crear, fecha_crear)
            VALUES (@p0, 0, @p1, 1, 2, 600, 400, 400, 12, 1400, 0.096, 'Paquete', 'Sí', 'No', 'No', '', '', 'No aplica', 'Correcto', 'No aplica', 1, 'Materiales', 'Pedro López Castro', 1001, NOW())", id, ruta)
        ' Starting the state an hour ago lets any state the form records at the current time begin
        ' after this one.
        Consulta("INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES (@p0, @p1, NOW() - INTERVAL 1 HOUR, 0, 1001)", id, estado)
        Return id
    End Function

    ' Types the number into the form and leaves the box, as a user does: the form loads it.
    Private Sub Cargar(s As WindowsApp3.SolicitudPorteBasica, id As Integer)
        ' Focusing the number box first makes the move to TextBox18 a real departure.
        ' SolicitudTests.Cargar reaches the same load by raising OnLostFocus through reflection.
        s.TextBox45.Focus()
        s.TextBox45.Text = id.ToString()
        s.TextBox18.Focus()
    End Sub

    Private Function Estados(id As Integer) As String
        ' The state type ids in the order they were recorded, joined by commas: "4,5" after one
        ' change from 4 to 5.
        Return CStr(Consulta("SELECT GROUP_CONCAT(id_tipo_estado ORDER BY id_estado_porte) FROM prts_estados_porte WHERE id_propio = @p0", id))
    End Function

    ' The subjects of the mails saved since "antes" (the count before), decoded.
    Private Function Asuntos(antes As Integer) As String()
        ' The subject is taken together with its folded lines, those that start with a space or
        ' tab. Each Q-encoded word, with the whitespace after it, becomes text: "=XX" is byte XX
        ' and "_" is a space, and the bytes are read as UTF-8, so "=C3=B3" gives "ó". B-encoded
        ' words and plain text stay as written.
        Return CorreosNuevos(antes).Select(Function(c) Regex.Replace(Regex.Match(c, "^Subject: (.*(\r?\n[ \t].*)*)", RegexOptions.Multiline).Groups(1).Value,
            "=\?utf-8\?Q\?(.*?)\?=\s*", Function(m) Text.Encoding.UTF8.GetString(Regex.Replace(m.Groups(1).Value, "=([0-9A-F]{2})|_", Function(q) If(q.Value = "_", " ", ChrW(Convert.ToInt32(q.Groups(1).Value, 16)))).Select(Function(ch) CByte(AscW(ch))).ToArray()), RegexOptions.IgnoreCase)).ToArray()
    End Function

    Private Function Correo(antes As Integer, texto As String) As String
        Dim todos = CorreosNuevos(antes)
        Dim asu = Asuntos(antes)
        ' Index k pairs each decoded subject with its raw mail, because both arrays come from
        ' CorreosNuevos(antes). The first mail whose subject contains the text is returned, or
        ' Nothing when none does.
        Return Enumerable.Range(0, todos.Length).Where(Function(k) asu(k).Contains(texto)).Select(Function(k) todos(k)).FirstOrDefault()
    End Function

    <Fact>
    Public Sub Agencia_nueva_y_sus_datos()
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        ' A random suffix keeps the name unique, so the lookups by name below find only this
        ' test's row.
        Dim nombre = "Agencia i9 " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' A name typed in the list is a new agency.
        s.ComboBox15.SelectedIndex = -1
        s.ComboBox15.Text = nombre
        s.TextBox37.Text = "911000111"
        s.TextBox36.Text = "i9@agencias.example"
        Using d As New Dialogos
            s.Button3.PerformClick()
        End Using
        ' Filtering on name, phone and mail together checks that all three typed values were
        ' stored.
        Dim id = Consulta("SELECT id_agencia FROM agencias_de_transporte WHERE agencia = @p0 AND telefono = '911000111' AND email_agencia = 'i9@agencias.example'", nombre)
        Assert.NotNull(id)
        ' Choosing it shows its phone and mail; a change is saved on the same row.
        s.ComboBox15.SelectedValue = CInt(id)
        Assert.Equal({"911000111", "i9@agencias.example"}, {s.TextBox37.Text, s.TextBox36.Text})
        s.TextBox37.Text = "911000222"
        Using d As New Dialogos
            s.Button3.PerformClick()
        End Using
        ' A second row would make GROUP_CONCAT read "911000111,911000222". "911000222" alone shows
        ' that the one row was changed in place.
        Assert.Equal("911000222", Consulta("SELECT GROUP_CONCAT(telefono) FROM agencias_de_transporte WHERE agencia = @p0", nombre))
        ' Removing the agency keeps the agency lists of later tests from growing.
        Consulta("DELETE FROM agencias_de_transporte WHERE id_agencia = @p0", id)
    End Sub

    <Fact>
    Public Sub Cambio_de_estado_con_agencia_y_servicio()
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        ' Each next state of a requested shipment carries the id of the state it shows.
        Cargar(s, NuevoPorte(2, 2))
        ' ComboBox18 offers the next states. Each row must pair its "estado" text with the
        ' tipo_estado stored for its "id".
        For Each r As DataRow In CType(s.ComboBox18.DataSource, DataTable).Rows
            Assert.Equal(r("estado"), Consulta("SELECT tipo_estado FROM prts_tipos_estado WHERE id_tipo_estado = @p0", r("id")))
        Next
        Dim id = NuevoPorte(4, 2)
        Cargar(s, id)
        Assert.Equal("en gestión", s.TextBox44.Text)
        ' The same agency as the shipment before is shown again.
        Assert.Equal("SEUR", s.ComboBox15.Text)
        ' State 5 is picked before the agency is cleared, so the cancelled attempt below is a
        ' change to 5 with no agency.
        s.ComboBox18.SelectedValue = 5
        ' With no agency chosen, "Cancel" changes nothing.
        s.ComboBox15.SelectedIndex = -1
        s.ComboBox15.Text = ""
        Using d As New Dialogos With {.Respuesta = DialogResult.Cancel}
            s.Button24.PerformClick()
        End Using
        Assert.Equal("4", Estados(id))
        ' Agency 1, service 2 and RadioButton12 give the "MRW" and "10:00" that are read back from
        ' prts_datos_porte.
        s.ComboBox15.SelectedValue = 1
        s.ComboBox19.SelectedValue = 2
        s.RadioButton12.Checked = True
        ' The mails saved from here on are the ones this change sends.
        Dim antes = CuantosCorreos()
        Using d As New Dialogos
            s.Button24.PerformClick()
            Assert.Equal({"Su mensaje de correo ha sido enviado."}, d.Textos)
        End Using
        ' State 5 is appended after 4 and does not overwrite it.
        Assert.Equal("4,5", Estados(id))
        ' The open state has no fecha_fin. It is recorded under 1002, the id of the manager's
        ' login.
        Assert.Equal(1002, CInt(Consulta("SELECT cod_empleado FROM prts_estados_porte WHERE id_propio = @p0 AND fecha_fin IS NULL AND id_tipo_estado = 5", id)))
        ' transporte/entrega_agencia/entrega_servicio/codigo_agencia, each replaced by the values
        ' picked on the form.
        Assert.Equal("Agencia/MRW/10:00/1", Consulta("SELECT CONCAT_WS('/', transporte, entrega_agencia, entrega_servicio, codigo_agencia) FROM prts_datos_porte WHERE id_porte_cabecera = @p0", id))
        Assert.Equal("comunicado agencia", s.TextBox44.Text)
        Assert.Equal("recogido", s.ComboBox18.Text)
        ' The status mail goes to the agency too.
        Dim m = Correo(antes, "CODIGO PORTE: " & id & " (comunicado agencia) MRW SERVICIO SOLICITADO 10:00")
        Assert.NotNull(m)
        Assert.Contains("mrw@agencias.example", m)
    End Sub

    <Fact>
    Public Sub Recogido_seguimiento_y_entregado()
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        Dim id = NuevoPorte(5, 2)
        ' Its data stands as revision 1, whose mails carry "Rev. 1." before the number.
        Consulta("UPDATE prts_cabecera_portes SET revision_porte = 1 WHERE id_propio = @p0; UPDATE prts_datos_porte SET revision_porte = 1 WHERE id_porte_cabecera = @p0; UPDATE prts_bultos SET revision_porte = 1 WHERE id_porte_cabecera = @p0", id)
        Cargar(s, id)
        Dim antes = CuantosCorreos()
        Using d As New Dialogos
            s.Button18.PerformClick()
            Assert.Equal({"El porte indicado no esta en seguimiento"}, d.Textos)
            ' Button17 adds state 6.
            s.Button17.PerformClick()
            ' Leaving the tracking box empty moves nothing on.
            s.TextBox20.Focus()
            s.TextBox18.Focus()
            Assert.Equal("5,6", Estados(id))
            s.TextBox20.Focus()
            s.TextBox20.Text = "TRK" & id
            s.TextBox18.Focus()
            ' With a tracking number saved, Button18 moves two states on, to 7 and then 8.
            s.Button18.PerformClick()
        End Using
        Assert.Equal("5,6,7,8", Estados(id))
        Assert.Equal("TRK" & id, Consulta("SELECT numero_seguimiento FROM prts_datos_porte WHERE id_porte_cabecera = @p0", id))
        For Each estado In {"recogido", "seguimiento", "entregado"}
            ' Each of the three changes sends its own mail, and every subject carries the revision
            ' prefix.
            Assert.NotNull(Correo(antes, "Rev. 1. CODIGO PORTE: " & id & " (" & estado & ")"))
        Next
    End Sub
    <Fact>
    Public Sub Seguimiento_en_la_web_de_la_agencia()
        ' The address goes through the opener that tools/servers.sh puts on PATH to xdg-open,
        ' which opens it with $BROWSER: here a small program that writes down the address.
        Dim navegador = Path.Combine(Path.GetTempPath(), "navegador-" & Guid.NewGuid().ToString("N"))
        ' The script writes its first argument, the address it is asked to open, to a file beside
        ' itself with ".abierta" added.
        File.WriteAllText(navegador, "#!/bin/sh" & vbLf & "echo ""$1"" > " & navegador & ".abierta" & vbLf)
        ' The script must be executable before it can serve as the browser. WaitForExit makes sure
        ' chmod has finished first.
        Process.Start("chmod", "+x " & navegador).WaitForExit()
        ' The variable is set for this process and passes to the processes it starts later.
        Environment.SetEnvironmentVariable("BROWSER", navegador)
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        Dim id = NuevoPorte(7, 1)
        Consulta("UPDATE prts_datos_porte SET numero_seguimiento = @p1 WHERE id_porte_cabecera = @p0", id, "MRW" & id)
        Cargar(s, id)
        ' OnLinkClicked is protected, so reflection calls it with the first link. This raises
        ' LinkClicked as a click does.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(s.LinkLabel1, {New LinkLabelLinkClickedEventArgs(s.LinkLabel1.Links(0))})
        Assert.Equal("MRW" & id, Clipboard.GetText())
        ' The opener runs as a separate process, so the loop waits up to 50 × 100 ms = 5 seconds
        ' for its file.
        For k = 1 To 50
            If File.Exists(navegador & ".abierta") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' Trim drops the newline that echo adds. If the file never appeared, ReadAllText throws
        ' and the test fails.
        Assert.Equal("http://www.mrw.es/seguimiento_envios/mrw_seguimiento_envios.asp", File.ReadAllText(navegador & ".abierta").Trim())
    End Sub
    ' The offer rows on screen, and one control of a row by the start of its name.
    Private Function Ofertas(s As WindowsApp3.SolicitudPorteBasica) As Panel()
        ' Only panels directly inside Panel2, in the order of its Controls collection.
        Return s.Panel2.Controls.OfType(Of Panel)().ToArray()
    End Function

    Private Function En(Of T As Control)(fila As Panel, nombre As String) As T
        ' The controls of a row are matched by prefix. First throws when no control of that type
        ' starts with the name.
        Return fila.Controls.OfType(Of T)().First(Function(c) c.Name.StartsWith(nombre))
    End Function

    Private Function Oferta(id As Integer) As String
        ' One entry per offer, oldest first: agency, amount, plazo, days from today to
        ' fecha_entrega, declina, observaciones, and 1 once removed. "3/125.50/5/5/0/urgente/0" is
        ' agency 3 at 125.50 in five days, neither declined nor removed.
        Return CStr(Consulta("SELECT GROUP_CONCAT(CONCAT_WS('/', id_agencia, importe, plazo_entrega, DATEDIFF(fecha_entrega, CURDATE()), declina, observaciones, fecha_elimina IS NOT NULL) ORDER BY id_presupuesto) FROM prts_presupuesto WHERE id_porte_cabecera = @p0", id))
    End Function

    <Fact>
    Public Sub Ofertas_alta_cambio_y_baja()
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        Dim id = NuevoPorte(4, 2)
        Cargar(s, id)
        s.Button21.PerformClick()
        Assert.True(s.Panel2.Visible)
        Assert.Empty(Ofertas(s))
        ' Two new rows, TNT and MRW; only the ticked one (TNT) is saved.
        s.ComboBox20.SelectedValue = 3
        ' Button27 adds a row for the agency picked in ComboBox20.
        s.Button27.PerformClick()
        s.ComboBox20.SelectedValue = 1
        s.Button27.PerformClick()
        Dim tnt = Ofertas(s)(0), mrw = Ofertas(s)(1)
        ' The amount is typed with a decimal comma and stored as 125.50.
        En(Of TextBox)(tnt, "Textbox_importe").Text = "125,50"
        ' A lone "-", as typed before a number, counts as today.
        En(Of TextBox)(tnt, "Textbox_plazo").Text = "-"
        Assert.Equal(Date.Today, En(Of DateTimePicker)(tnt, "DateTimePicker_fecha").Value.Date)
        En(Of TextBox)(tnt, "Textbox_plazo").Text = "5"
        Assert.Equal(Date.Today.AddDays(5), En(Of DateTimePicker)(tnt, "DateTimePicker_fecha").Value.Date)
        En(Of TextBox)(tnt, "Textbox_observaciones").Text = "urgente"
        En(Of TextBox)(mrw, "Textbox_importe").Text = "99"
        ' The MRW row is left unticked, so its 99 is never stored.
        En(Of CheckBox)(mrw, "checkbox_agencia").Checked = False
        En(Of Button)(tnt, "Button_Guardar").PerformClick()
        ' Only the ticked row is stored, and after the save the panel shows only stored rows.
        Assert.Equal("3/125.50/5/5/0/urgente/0", Oferta(id))
        Assert.Single(Ofertas(s))
        ' A change is saved on the same row; opening the offers again shows it once.
        Dim fila = Ofertas(s)(0)
        Assert.Equal("125,50", En(Of TextBox)(fila, "Textbox_importe").Text)
        En(Of TextBox)(fila, "Textbox_importe").Text = "130"
        En(Of CheckBox)(fila, "checkbox_declina").Checked = True
        En(Of Button)(fila, "Button_Guardar").PerformClick()
        ' There is still one entry: the amount and declina changed on the same row.
        Assert.Equal("3/130.00/5/5/1/urgente/0", Oferta(id))
        s.Button21.PerformClick()
        Assert.Single(Ofertas(s))
        ' "-" takes the offer away.
        En(Of Button)(Ofertas(s)(0), "Button_Eliminar").PerformClick()
        Assert.Empty(Ofertas(s))
        ' The row stays in prts_presupuesto with fecha_elimina set. Its last flag reads 1 while
        ' the row no longer shows.
        Assert.Equal("3/130.00/5/5/1/urgente/1", Oferta(id))
        Assert.Equal(1002, CInt(Consulta("SELECT id_empleado_elimina FROM prts_presupuesto WHERE id_porte_cabecera = @p0", id)))
    End Sub
    <Fact>
    Public Sub Exportar_a_excel()
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        ' Two shipments created today: the first with agency 2, the second with agency 1.
        Dim uno = NuevoPorte(4, 2), dos = NuevoPorte(2, 1)
        ' A second package for "dos", copied from its first with weight 8 and order 2. That makes
        ' 2 packages and 12 + 8 = 20 of weight.
        Consulta("INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, peso, tipo_bulto, orden_bulto) SELECT id_porte_cabecera, 0, id_ruta, 1, 2, 8, 'Paquete', 2 FROM prts_bultos WHERE id_porte_cabecera = @p0", dos)
        s.DateTimePicker4.Value = Date.Today
        s.DateTimePicker5.Value = Date.Today
        ' One second back allows for the resolution of file write times.
        Dim desde = Date.Now.AddSeconds(-1)
        s.Button26.PerformClick()
        ' The newest Libro*.xlsx in the temp "excel" folder written since the click. Last throws
        ' if there is none.
        Dim libro = New DirectoryInfo(Path.Combine(Path.GetTempPath(), "excel")).GetFiles("Libro*.xlsx").Where(Function(f) f.LastWriteTime >= desde).OrderBy(Function(f) f.LastWriteTime).Last()
        Using paquete As New OfficeOpenXml.ExcelPackage(libro)
            Dim hoja = paquete.Workbook.Worksheets("Hoja1")
            Assert.Equal({"asunto", "id_propio", "fecha_solicitud", "palabra_clave", "agencia", "entrega_servicio", "Fecha_salida", "origen", "destino", "Tipo_Bulto", "transporte", "bultos", "peso", "clasificacion_envio", "Observaciones"},
                         Enumerable.Range(1, 15).Select(Function(c) CStr(hoja.Cells(1, c).Value)))
            ' Keys join the number in column 2 with the row index, so repeated numbers do not
            ' collide. A blank number cell counts as 0.
            Dim filas = Enumerable.Range(2, hoja.Dimension.End.Row - 1).ToDictionary(Function(f) CInt(If(hoja.Cells(f, 2).Value, 0)) & "-" & f, Function(f) f)
            ' Single fails when a shipment is missing and also when it fills more than one row, so
            ' "dos" with two packages must still be one row.
            Dim fila = Function(id As Integer) filas.Single(Function(k) k.Key.StartsWith(id & "-")).Value
            ' Columns asunto, agencia, origen, bultos and peso of the first shipment: one package
            ' of 12.
            Assert.Equal({"Obra Hospital Norte", "SEUR", "Delegación Madrid, 28009, Madrid, Madrid", "1", "12"},
                         {hoja.Cells(fila(uno), 1).Text, hoja.Cells(fila(uno), 5).Text, hoja.Cells(fila(uno), 8).Text, hoja.Cells(fila(uno), 12).Text, hoja.Cells(fila(uno), 13).Text})
            ' Agencia, destino, bultos and peso of the second: its two packages summed to 20.
            Assert.Equal({"MRW", "Delegación Coruña, 15003, A Coruña, A Coruña", "2", "20"},
                         {hoja.Cells(fila(dos), 5).Text, hoja.Cells(fila(dos), 9).Text, hoja.Cells(fila(dos), 12).Text, hoja.Cells(fila(dos), 13).Text})
        End Using
    End Sub
    <Fact>
    Public Sub Cambio_de_ruta()
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        Dim id = NuevoPorte(4, 3)
        Cargar(s, id)
        Dim ruta = CInt(s.TextBox28.Text)
        ' New origin 2 and destination 3, contacts 1003 and 1001, and dates two and four days
        ' ahead.
        s.ComboBox5.SelectedValue = 2
        s.ComboBox14.SelectedValue = 3
        s.ComboBox2.SelectedValue = 1003
        s.ComboBox13.SelectedValue = 1001
        s.DateTimePicker2.Value = Date.Today.AddDays(2)
        s.DateTimePicker1.Value = Date.Today.AddDays(4)
        Dim antes = CuantosCorreos()
        Using d As New Dialogos With {.Respuesta = DialogResult.Yes}
            s.Button32.PerformClick()
            ' The confirmation questions are dropped by their opening words. That leaves the
            ' result and the mail confirmation, in order.
            Assert.Equal({"ha modificado el porte", "Su mensaje de correo ha sido enviado."}, d.Textos.Where(Function(t) Not t.StartsWith("va a modificar") AndAlso Not t.StartsWith("¿Quieres")))
        End Using
        ' The same route row is updated: origin, destination, days to departure and arrival, and
        ' the employee who changed it.
        Assert.Equal("2/3/2/4/1002", Consulta("SELECT CONCAT_WS('/', Origen, Destino, DATEDIFF(Fecha_salida, CURDATE()), DATEDIFF(Fecha_entrada, CURDATE()), empleado_modificar) FROM prts_ruta WHERE id_ruta = @p0", ruta))
        Assert.Equal("Origen/2/1003/2,Destino/3/1001/4", Consulta("SELECT GROUP_CONCAT(CONCAT_WS('/', odp, id_direccionDelegacion, Persona_contacto, DATEDIFF(Fecha_llegada, CURDATE())) ORDER BY id_elemento_ruta) FROM prts_elementos_ruta WHERE id_ruta = @p0", ruta))
        ' The packages of the route take the new ends as well.
        Assert.Equal("2/3", Consulta("SELECT CONCAT_WS('/', origen, destino) FROM prts_bultos WHERE id_ruta = @p0", ruta))
        Dim m = Correo(antes, "CODIGO PORTE: " & id & " DIRECCIÓN Y/O FECHAS MODIFICADAS")
        Assert.NotNull(m)
        ' The change mail also reaches the address of the shipment's agency 3.
        Assert.Contains("tnt@agencias.example", m)
    End Sub
    ' Runs "cerrar" on the program's dialog of type T as soon as it is shown (ShowDialog waits).
    Private Sub AlAbrir(Of T As Form)(cerrar As Action(Of T), accion As Action)
        ' A Windows Forms timer ticks on the UI thread. ShowDialog keeps pumping messages while it
        ' waits, so the tick runs while accion is still blocked in the dialog.
        Using reloj As New Timer With {.Interval = 50}
            AddHandler reloj.Tick, Sub()
                                       Dim f = Abierto(Of T)()
                                       If f IsNot Nothing AndAlso f.Visible Then
                                           ' Stopping first keeps the timer from firing again
                                           ' while cerrar works on the dialog.
                                           reloj.Stop()
                                           cerrar(f)
                                           ' Closing the dialog ends ShowDialog and lets accion
                                           ' return.
                                           f.Close()
                                       End If
                                   End Sub
            reloj.Start()
            Using d As New Dialogos
                accion()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Destinatarios_adicionales()
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        Dim id = NuevoPorte(4, 2)
        Cargar(s, id)
        Dim visto As String = Nothing
        ' Sara is the list's first employee: picked first, in row 1 and in an added row.
        Dim fila = Function(f As WindowsApp3.DestinatariosAdicionales) f.GroupBox1.Controls.OfType(Of GroupBox)().Last()
        AlAbrir(Of WindowsApp3.DestinatariosAdicionales)(Sub(f)
                                                            visto = f.id_propio_ & "/" & f.revision_
                                                            f.ComboBox1.SelectedIndex = 0
                                                            ' Button3 adds a row, which the next line fills.
                                                            f.Button3.PerformClick()
                                                            Dim combo = fila(f).Controls.OfType(Of ComboBox)().Single()
                                                            combo.SelectedIndex = combo.FindStringExact("Pedro López Castro")
                                                            f.Button3.PerformClick()
                                                            fila(f).Controls.OfType(Of ComboBox)().Single().SelectedIndex = 0
                                                            ' Button1 accepts the dialog. TextBox41 then holds
                                                            ' the addresses of the rows in row order.
                                                            f.Button1.PerformClick()
                                                        End Sub, Sub() s.Button20.PerformClick())
        Assert.Equal(id & "/0", visto)
        ' Sara, Pedro, then Sara again: a repeated employee keeps its repeated address.
        Assert.Equal("solicitante@empresa.example;pedro.lopez@empresa.example;solicitante@empresa.example", s.TextBox41.Text)
        ' Opened again, the list holds each employee once, the rows keep their addresses and the
        ' last row is removed: the list saved is the one shown.
        Dim empleados As Integer = 0
        Dim nombres As String() = Nothing
        AlAbrir(Of WindowsApp3.DestinatariosAdicionales)(Sub(f)
                                                            empleados = f.ComboBox1.Items.Count
                                                            ' Skip(1) leaves out the first GroupBox, so these
                                                            ' are the names of the two added rows.
                                                            nombres = f.GroupBox1.Controls.OfType(Of GroupBox)().Skip(1).Select(Function(g) g.Controls.OfType(Of ComboBox)().Single().Text).ToArray()
                                                            ' The Button of the last row removes that row.
                                                            fila(f).Controls.OfType(Of Button)().Single().PerformClick()
                                                            f.Button1.PerformClick()
                                                        End Sub, Sub() s.Button20.PerformClick())
        ' COUNT(*) comes back as a Long, so the item count is widened before comparing.
        Assert.Equal(Consulta("SELECT COUNT(*) FROM empleados"), CLng(empleados))
        Assert.Equal({"Pedro López Castro", "Sara Solicitante Ruiz"}, nombres)
        Assert.Equal("solicitante@empresa.example;pedro.lopez@empresa.example", s.TextBox41.Text)
    End Sub

    <Fact>
    Public Sub Vista_de_impresion()
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        Dim id = NuevoPorte(4, 2)
        Cargar(s, id)
        Using d As New Dialogos
            s.Button14.PerformClick()
        End Using
        Dim i = Abierto(Of WindowsApp3.Imprimir)()
        ' The print form receives the number, revision 0 and the route id shown in TextBox28.
        Assert.Equal({id, 0, CInt(s.TextBox28.Text)}, {i.codporteimpr, i.revisionimpr, i.rutaimpr})
    End Sub

    <Fact>
    Public Sub Certificar_facturas_de_agencia()
        Dim s = Entrar("gestor@empresa.example", "Gestor1")
        Using d As New Dialogos
            s.Button25.PerformClick()
        End Using
        Dim c = Abierto(Of WindowsApp3.Certificar_Agencia)()
        ' The dialog receives the logged-in id as text, "1002" for the manager.
        Assert.Equal("1002", c._auth_id)
        ' Assert.Same requires the form's own permissions object, not an equal one.
        Assert.Same(s._permisos, c._permisos)
    End Sub
    <Fact>
    Public Sub Subir_archivos()
        Dim p = Login()
        p.email.Text = "usuario5647@empresa.example"
        p.password.Text = "Usuario5647"
        Using d As New Dialogos
            p.btn_autenticar.PerformClick()
        End Using
        Dim s = Abierto(Of WindowsApp3.SolicitudPorteBasica)()
        Assert.True(s.Button29.Visible)
        Dim visto As String = Nothing
        ' The upload dialog must receive the logged-in id of this user.
        AlAbrir(Of WindowsApp3.SubirArchivos)(Sub(f) visto = f._auth_id, Sub() s.Button29.PerformClick())
        Assert.Equal("5647", visto)
    End Sub
End Class
