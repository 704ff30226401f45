' Bultos and Bulto_en_Espera: packages priced per carrier, waiting packages, shipments and attachments.
Imports System.Reflection
Imports WindowsApp3

Public Class BultosTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CerrarTodo()
        WindowsApp3.My.MyProject.Forms.Bultos = Nothing
        WindowsApp3.My.MyProject.Forms.Bulto_en_Espera = Nothing
    End Sub

    ' The manager's board, reached from the login window.

    ' FormPortes Button9, the transport type chosen in its small window, Aceptar.
    Private Function NuevoBultoEnEspera(tipo As String) As Bultos
        Dim g = Gestor()
        Using d As New Dialogos
            g.Button9.PerformClick()
            Dim f = Application.OpenForms.Cast(Of Form)().First(Function(x) x.Controls.ContainsKey("botontr"))
            f.Controls.OfType(Of ComboBox)().First().Text = tipo
            CType(f.Controls("botontr"), Button).PerformClick()
        End Using
        Return Abierto(Of Bultos)()
    End Function

    Private Shared Sub Disparar(c As Control, metodo As String)
        c.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ' Dimensions (mm) and weight (kg) typed in, then the weight box is left: prices and totals.
    Private Shared Sub Medidas(b As Bultos, largo As String, alto As String, ancho As String, peso As String)
        b.TextBox4.Text = largo
        b.TextBox5.Text = alto
        b.TextBox6.Text = ancho
        b.TextBox8.Text = peso
        Disparar(b.TextBox8, "OnLeave")
        Disparar(b.TextBox8, "OnLostFocus")
    End Sub

    Private Shared Function Num(t As TextBox) As Double
        Return If(t.Text = "", 0, CDbl(t.Text))
    End Function

    <Fact>
    Public Sub Button9_abre_Bultos_para_un_bulto_en_espera()
        Dim b = NuevoBultoEnEspera("Agencia")
        Assert.NotNull(b)
        Assert.Equal(1, b.bulto_espera)
        Assert.Equal("Agencia", b.Label46.Text)
        Assert.Equal("1002", b._auth_id)
        Assert.True(b.ComboBox1.Items.Count >= 5)
        Assert.True(b.ComboBoxAsuntoDatosGenerales.Items.Count >= 3)
    End Sub

    ' The price rows of tools/sample.sql, Madrid (28) to Coruña (15): MRW by size bracket and
    ' 5 kg steps with the 40-60 kg surcharge, SEUR by zone with 5% fuel, NACEX by zone with the
    ' oversize charge above 1000 mm, TNT by zone.
    <Fact>
    Public Sub Precios_por_agencia_tramos_y_recargos()
        Dim b = NuevoBultoEnEspera("Agencia")
        b.ComboBox1.Text = "Delegación Madrid"
        b.ComboBox2.Text = "Delegación Coruña"
        Using d As New Dialogos
            Medidas(b, "400", "300", "200", "10")
            Assert.Empty(d.Textos)
        End Using
        Assert.Equal("900,00", b.TextBox1.Text)
        Assert.Equal({8.5, 8.5}, {Num(b.TextBox15), Num(b.TextBox37)})       ' MRW 19:00: 6 + 10 * 0,25, bracket 100
        Assert.Equal({16.5, 16.5}, {Num(b.TextBox11), Num(b.TextBox41)})     ' MRW 08:30
        Assert.Equal({10.5, 11.03}, {Num(b.TextBox69), Math.Round(Num(b.TextBox42), 2)}) ' SEUR 19:00 + 5%
        Assert.Equal({11.3, 11.3}, {Num(b.TextBox107), Num(b.TextBox115)})   ' NACEX 19:00, no oversize
        Assert.Equal({12.7, 12.7}, {Num(b.TextBox111), Num(b.TextBox110)})   ' TNT 19:00
        Using d As New Dialogos
            Medidas(b, "1200", "800", "600", "45")
            Assert.Empty(d.Textos)
        End Using
        ' MRW: 2600 mm is bracket 300; 40 kg row + one 5 kg step (1,60) + 9,00 for 40-60 kg.
        Assert.Equal({23.6, 9.0, 32.6}, {Num(b.TextBox15), Num(b.TextBox16), Num(b.TextBox37)})
        Assert.Equal({21.0, 1.05, 22.05}, {Num(b.TextBox69), Num(b.TextBox82), Num(b.TextBox42)})
        ' NACEX: 40 kg row + one 5 kg step, and the 6,00 oversize of zone 2.
        Assert.Equal({21.3, 6.0, 27.3}, {Num(b.TextBox107), Num(b.TextBox125), Num(b.TextBox115)})
        Assert.True(b.CheckBox3.Enabled)
        ' 25 kg is a 5 kg step of its own (TNT 19:00: 7 + 2,5 + 25 * 0,32), and a package of
        ' 900 mm after the oversize one has no oversize charge.
        Using d As New Dialogos
            Medidas(b, "400", "300", "200", "25")
            Assert.Empty(d.Textos)
        End Using
        Assert.Equal({17.5, 0.0}, {Num(b.TextBox111), Num(b.TextBox125)})
    End Sub

    ' A package typed in and saved as an independent waiting package (Button16, answer No),
    ' then listed in Bulto_en_Espera from the manager's Button10.
    <Fact>
    Public Sub Button16_guarda_un_bulto_en_espera_y_se_lista()
        Dim b = NuevoBultoEnEspera("Agencia")
        Dim marca = "carga " & Guid.NewGuid().ToString("N")
        b.ComboBox1.Text = "Delegación Madrid"
        b.ComboBox2.Text = "Delegación Coruña"
        b.ComboBox3.Text = "Pedro López Castro"
        b.ComboBoxAsuntoDatosGenerales.SelectedValue = 2
        b.RadioButtonPaqueteBultos.Checked = True
        b.RadioButton3.Checked = True
        b.RadioButton5.Checked = True
        b.RadioButtonMaterialesDatosGenerales.Checked = True
        b.DateTimePicker1.Value = New Date(2031, 3, 4)
        Using d As New Dialogos
            Medidas(b, "400", "300", "200", "10")
            b.TextBox9.Text = marca
            d.Respuesta = DialogResult.No
            b.Button16.PerformClick()
            Assert.Equal("Este paquete será enviado como un bulto independiente", d.Textos.Last())
        End Using
        Dim id = CInt(Consulta("SELECT id_bulto_espera FROM prts_bulto_espera WHERE medios_carga = @p0", marca))
        Assert.Equal("1|2|400|300|200|10|900.00|Paquete|Sí|Sí|1002|1004|2|2031-03-04|SI|Materiales|" & marca,
                     CStr(Consulta("SELECT CONCAT_WS('|', origen, destino, largo, alto, ancho, peso, dimensiones, tipo_bulto, apilable, fragil, persona_contacto_origen, persona_contacto_destino, asunto, fecha_entrega, bulto_independiente, clasificacion, medios_descarga) FROM prts_bulto_espera WHERE id_bulto_espera = @p0", id)))
        BultoEnEspera(marca & " antes", "SI")
        Abierto(Of FormPortes)().Button10.PerformClick()
        Dim be = Abierto(Of Bulto_en_Espera)()
        Dim fila = be.DataGridView1.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = CStr(id))
        ' The latest delivery date comes first.
        Dim fechas = be.DataGridView1.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CDate(r.Cells(4).Value)).ToList()
        Assert.Equal(fechas.OrderByDescending(Function(x) x), fechas)
        Assert.Equal({"Obra Hospital Norte", "Delegación Madrid", "Delegación Coruña", "SI"}, {fila.Cells(1).Value, fila.Cells(2).Value, fila.Cells(3).Value, fila.Cells(5).Value})
    End Sub

    ' A shipment of its own, Madrid -> Coruña by agency, open (state 1): {porte, route}.
    Private Shared Function NuevoPorte() As Integer()
        Dim porte = CInt(Consulta("SELECT GREATEST(COALESCE(MAX(id_propio), 0), 700000) + 1 + FLOOR(RAND() * 1000) FROM prts_cabecera_portes"))
        Consulta("INSERT INTO prts_cabecera_portes (id_propio, revision_porte, id_asunto, solicitante, fecha, palabra_clave, clasificacion_envio) VALUES (@p0, 0, 2, 1001, NOW(), 'Prueba bultos', 'Materiales')", porte)
        Dim ruta = CInt(Consulta("INSERT INTO prts_ruta (id_porte_cabecera, Creado_por, Fecha_creacion, Origen, Destino, Fecha_salida, Fecha_entrada) VALUES (@p0, 1002, CURDATE(), 1, 2, CURDATE() + INTERVAL 1 DAY, CURDATE() + INTERVAL 3 DAY); SELECT LAST_INSERT_ID()", porte))
        Consulta("INSERT INTO prts_datos_porte (id_porte_cabecera, revision_porte, id_ruta, transporte) VALUES (@p0, 0, @p1, 'Agencia')", porte, ruta)
        Consulta("INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada) VALUES (@p0, 'Origen', 1, 1001, CURDATE() + INTERVAL 1 DAY), (@p0, 'Destino', 2, 1004, CURDATE() + INTERVAL 3 DAY)", ruta)
        Consulta("INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES (@p0, 1, NOW(), 0, 1002)", porte)
        Return {porte, ruta}
    End Function

    Private Shared Function BultoEnEspera(marca As String, independiente As String) As Integer
        Return CInt(Consulta("INSERT INTO prts_bulto_espera (origen, destino, largo, alto, ancho, peso, tipo_bulto, apilable, fragil, persona_contacto_origen, persona_contacto_destino, asunto, fecha_entrega, bulto_independiente, clasificacion, medios_carga, medios_descarga) VALUES (1, 2, 500, 400, 300, 20, 'Caja', 'No', 'No', 1002, 1004, 3, CURDATE() + INTERVAL 5 DAY, @p1, 'Materiales', @p0, 'Sin especificar'); SELECT LAST_INSERT_ID()", marca, independiente))
    End Function

    ' Bulto_en_Espera as the route editor leaves it for the shipment; the waiting packages are
    ' ticked and "Incluir" opens Bultos on the shipment.
    Private Function Incluir(p As Integer(), ParamArray ids() As Integer) As Bultos
        Gestor()
        Dim be = WindowsApp3.My.MyProject.Forms.Bulto_en_Espera
        be.idportebl_es = p(0) : be.rutabl_es = p(1)
        be.revisionbl_es = CInt(Consulta("SELECT MAX(revision_porte) FROM prts_cabecera_portes WHERE id_propio = @p0", p(0)))
        be.origenbl_es = "Delegación Madrid" : be.destinobl_es = "Delegación Coruña"
        be.fechabl_es = Date.Today.AddDays(1) : be.totalbl_es = ids.Length : be._auth_id = "1002"
        be.Show()
        For Each r As DataGridViewRow In be.DataGridView2.Rows
            If ids.Contains(CInt(If(r.Cells(3).Value, 0))) Then r.Cells(0).Value = True
        Next
        Using d As New Dialogos
            be.Button1.PerformClick()
            Assert.Equal({"Su mensaje de correo ha sido enviado."}, d.Textos)
        End Using
        Return Abierto(Of Bultos)()
    End Function

    <Fact>
    Public Sub Incluir_abre_Bultos_con_el_porte_del_bulto_en_espera()
        Dim p = NuevoPorte()
        Dim marca = "incluir " & Guid.NewGuid().ToString("N")
        Dim id = BultoEnEspera(marca, "NO")
        ' A package as the requests form saves it, with no documentacion, is listed.
        Consulta("INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, largo, alto, ancho, peso, tipo_bulto, apilable, fragil, medios_carga, medios_descarga, aereo_maritimo, paletizado, tipo_contenedor, orden_bulto, clasificacion, PersonaDestino)
            VALUES (@p0, 0, @p1, 1, 2, 600, 400, 400, 12, 'Paquete', 'Sí', 'No', 'Sin especificar', 'Sin especificar', 'No aplica', 'Correcto', 'No aplica', 1, 'Materiales', 'Laura Martín Vega')", p(0), p(1))
        Dim antes = CuantosCorreos()
        Dim b = Incluir(p, id)
        Assert.Equal(1, b.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal({CStr(p(0)), "0", CStr(p(1)), "Agencia"}, {b.TextBox45.Text, b.TextBox46.Text, b.TextBox86.Text, b.Label46.Text})
        Assert.True(b.Button1.Enabled)
        Assert.Equal("Delegación Madrid", b.ComboBox1.Text)
        Assert.Equal(p(0) & "|0|" & p(1), CStr(Consulta("SELECT CONCAT_WS('|', id_porte_propio, revision, id_ruta) FROM prts_bulto_espera WHERE id_bulto_espera = @p0", id)))
        Assert.Equal(CStr(id), CStr(Consulta("SELECT incluye_BEE FROM prts_datos_porte WHERE id_porte_cabecera = @p0", p(0))))
        Assert.Contains(CorreosNuevos(antes), Function(m) m.Contains("Subject: Bulto en espera") AndAlso m.Contains("gestor@empresa.example") AndAlso m.Contains("porte numero " & p(0)))
    End Sub

    ' Button1 adds the package with its costs per agency and concept and its split, and the
    ' independent waiting package of the shipment once, with its own options; the one that
    ' travels inside goes with the added package; a second package does not add them again.
    <Fact>
    Public Sub Button1_anade_el_bulto_sus_costes_y_el_bulto_en_espera()
        Dim p = NuevoPorte()
        Dim marca = "anadir " & Guid.NewGuid().ToString("N")
        Dim espera = BultoEnEspera(marca, "SI")
        Dim dentro = BultoEnEspera(marca, "NO")
        Dim b = Incluir(p, espera, dentro)
        b.RadioButtonPaqueteBultos.Checked = True
        b.RadioButton3.Checked = True
        b.RadioButton5.Checked = True
        b.RadioButtonEnvioClienteDatosGenerales.Checked = True
        Using d As New Dialogos
            Medidas(b, "400", "300", "200", "10")
            b.Button3.PerformClick()
            Dim linea = b.GroupBox1.Controls.OfType(Of GroupBox)().Last()
            linea.Controls.OfType(Of ComboBox)().First().SelectedValue = 3
            linea.Controls.OfType(Of TextBox)().First().Text = "30"
            b.Button1.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        Dim primero = CInt(Consulta("SELECT MIN(id_bulto) FROM prts_bultos WHERE id_porte_cabecera = @p0", p(0)))
        Assert.Equal("1|2|400|300|200|10|8.50|1", CStr(Consulta("SELECT CONCAT_WS('|', origen, destino, largo, alto, ancho, peso, MRW_1900pb, orden_bulto) FROM prts_bultos WHERE id_bulto = @p0", primero)))
        Assert.Equal("8.5|11.3|0.53", CStr(Consulta("SELECT CONCAT_WS('|', (SELECT importe FROM prts_coste_bulto_ag WHERE id_bulto = @p0 AND id_agencia = 1 AND servicio = '19:00' AND concepto = 'Total'), (SELECT importe FROM prts_coste_bulto_ag WHERE id_bulto = @p0 AND id_agencia = 4 AND servicio = '19:00' AND concepto = 'Total'), (SELECT importe FROM prts_coste_bulto_ag WHERE id_bulto = @p0 AND id_agencia = 2 AND servicio = '19:00' AND concepto = 'Combustible'))", primero)))
        Assert.Equal("2:70,3:30", CStr(Consulta("SELECT GROUP_CONCAT(CONCAT(id_asunto, ':', porcentaje) ORDER BY id_asunto) FROM prts_porcentajecostebulto WHERE id_bulto = @p0", primero)))
        ' The waiting package went in as the second package, with its own measures, its own
        ' prices (as the form gives them for its sizes) and its own subject alone.
        Dim incluido = CInt(Consulta("SELECT id_bulto FROM prts_bulto_espera WHERE id_bulto_espera = @p0", espera))
        Assert.Equal("500|400|300|20|Caja|No|No|Materiales", CStr(Consulta("SELECT CONCAT_WS('|', largo, alto, ancho, peso, tipo_bulto, apilable, fragil, clasificacion) FROM prts_bultos WHERE id_bulto = @p0", incluido)))
        Assert.Equal(primero, CInt(Consulta("SELECT id_bulto FROM prts_bulto_espera WHERE id_bulto_espera = @p0", dentro)))
        Assert.Equal("3:100", CStr(Consulta("SELECT GROUP_CONCAT(CONCAT(id_asunto, ':', porcentaje)) FROM prts_porcentajecostebulto WHERE id_bulto = @p0", incluido)))
        Dim precio = CDbl(Consulta("SELECT MRW_0830pb FROM prts_bultos WHERE id_bulto = @p0", incluido))
        Using d As New Dialogos
            Medidas(b, "500", "400", "300", "20")
        End Using
        Assert.Equal(Num(b.TextBox11), precio)
        ' Loading means with a quote, the first no-pallet box alone, and SEUR's 10:00 no-pallet price
        ' of its own are saved as given.
        Using d As New Dialogos
            Medidas(b, "1200", "800", "600", "45")
            b.TextBox9.Text = "Grúa d'obra"
            b.CheckBox3.Checked = True
            b.TextBox52.Text = "3,25"
            b.Button1.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        Assert.Equal(3, CInt(Consulta("SELECT COUNT(*) FROM prts_bultos WHERE id_porte_cabecera = @p0", p(0))))
        Assert.Equal(1, CInt(Consulta("SELECT COUNT(*) FROM prts_bultos WHERE id_porte_cabecera = @p0 AND peso = 45", p(0))))
        Assert.Equal("Grúa d'obra|Grúa d'obra|No paletizado A|3.25", CStr(Consulta("SELECT CONCAT_WS('|', medios_carga, medios_descarga, paletizado, SEUR_1000snpal) FROM prts_bultos WHERE id_porte_cabecera = @p0 AND peso = 45", p(0))))
    End Sub

    ' ButtonSubir uploads the listed file by SFTP and records it for the shipment; the form's
    ' later queries still work (a package is added after it).
    <Fact>
    Public Sub ButtonSubir_sube_y_registra_el_adjunto()
        Dim p = NuevoPorte()
        Dim nombre = "adjunto_" & Guid.NewGuid().ToString("N")
        Dim b = Incluir(p, BultoEnEspera(nombre, "NO"))
        ' A file that is not there is reported, and nothing is recorded.
        b.ListBox1.Items.Add(IO.Path.Combine(IO.Path.GetTempPath(), "no_esta_" & nombre & ".txt"))
        Using d As New Dialogos
            b.ButtonSubir.PerformClick()
            Assert.Contains("no_esta_" & nombre, Assert.Single(d.Textos))
        End Using
        Assert.Equal(0L, Consulta("SELECT COUNT(*) FROM prts_uploads_portes WHERE id_propio = @p0", p(0)))
        b.ListBox1.Items.Clear()
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), nombre & ".txt")
        IO.File.WriteAllText(ruta, "contenido " & nombre)
        b.ListBox1.Items.Add(ruta)
        Using d As New Dialogos
            b.ButtonSubir.PerformClick()
            Assert.Equal({"Los archivos seleccionados han sido subidos"}, d.Textos)
        End Using
        Dim id = CInt(Consulta("SELECT u.id_upload FROM uploads u JOIN prts_uploads_portes pu ON pu.id_upload = u.id_upload WHERE pu.id_propio = @p0 AND u.extension = 'txt'", p(0)))
        Assert.Equal("contenido " & nombre, IO.File.ReadAllText("/var/www/html/portalSolvirel/uploads/portes/" & id & ".txt"))
        Assert.Equal(nombre, Consulta("SELECT nombre_fichero FROM uploads WHERE id_upload = @p0", id))
        b.RadioButtonPaqueteBultos.Checked = True
        b.RadioButton3.Checked = True
        b.RadioButton5.Checked = True
        Using d As New Dialogos
            Medidas(b, "400", "300", "200", "10")
            b.Button1.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        Assert.Equal(1, CInt(Consulta("SELECT COUNT(*) FROM prts_bultos WHERE id_porte_cabecera = @p0", p(0))))
    End Sub

    ' Button4 finishes the shipment with the chosen carrier and service: state 1 -> 2 by the
    ' manager, and the "(Solicitado)" status mail with the data of the shipment's revision.
    <Fact>
    Public Sub Button4_solicita_el_porte_y_manda_el_correo()
        Dim p = NuevoPorte()
        Consulta("INSERT INTO prts_cabecera_portes (id_propio, revision_porte, id_asunto, solicitante, fecha, palabra_clave, clasificacion_envio) VALUES (@p0, 1, 2, 1001, NOW(), 'Prueba revisada', 'Materiales');
            INSERT INTO prts_datos_porte (id_porte_cabecera, revision_porte, id_ruta, transporte) VALUES (@p0, 1, @p1, 'Agencia')", p(0), p(1))
        ' The requester (1001) is not a contact of the route, yet gets the mail.
        Consulta("UPDATE prts_elementos_ruta SET Persona_contacto = 1003 WHERE id_ruta = @p0", p(1))
        Dim b = Incluir(p, BultoEnEspera("solicitar " & Guid.NewGuid().ToString("N"), "NO"))
        b.RadioButtonPaqueteBultos.Checked = True
        b.RadioButton3.Checked = True
        b.RadioButton5.Checked = True
        Dim antes = CuantosCorreos()
        Using d As New Dialogos
            Medidas(b, "400", "300", "200", "10")
            b.Button1.PerformClick()
            b.ComboBox5.Text = "19:00"
            b.ComboBox4.Text = "MRW"
            b.Button4.PerformClick()
            Assert.Equal({"Su mensaje de correo ha sido enviado."}, d.Textos)
        End Using
        Assert.Equal("MRW|19:00", CStr(Consulta("SELECT CONCAT_WS('|', entrega_agencia, entrega_servicio) FROM prts_datos_porte WHERE id_porte_cabecera = @p0 AND revision_porte = 1", p(0))))
        Assert.Equal("2|1002", CStr(Consulta("SELECT CONCAT_WS('|', id_tipo_estado, cod_empleado) FROM prts_estados_porte WHERE id_propio = @p0 AND fecha_fin IS NULL", p(0))))
        Assert.Contains(CorreosNuevos(antes), Function(m) m.Contains("(Solicitado)") AndAlso m.Contains("portes@") AndAlso m.Contains("<solicitante@empresa.example>") AndAlso m.Contains(">Prueba revisada<"))
    End Sub

    ' The uploaded file goes with the shipment's status mail (Button4), under its own name.
    <Fact>
    Public Sub Button4_adjunta_el_fichero_subido_al_correo()
        Dim p = NuevoPorte()
        Dim nombre = "adjunto_" & Guid.NewGuid().ToString("N")
        Dim b = Incluir(p, BultoEnEspera(nombre, "NO"))
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), nombre & ".txt")
        IO.File.WriteAllText(ruta, "contenido " & nombre)
        b.ListBox1.Items.Add(ruta)
        b.RadioButtonPaqueteBultos.Checked = True
        b.RadioButton3.Checked = True
        b.RadioButton5.Checked = True
        Dim antes = CuantosCorreos()
        Using d As New Dialogos
            b.ButtonSubir.PerformClick()
            Medidas(b, "400", "300", "200", "10")
            b.Button1.PerformClick()
            b.ComboBox5.Text = "19:00"
            b.ComboBox4.Text = "MRW"
            b.Button4.PerformClick()
            Assert.Equal({"Los archivos seleccionados han sido subidos", "Su mensaje de correo ha sido enviado."}, d.Textos)
        End Using
        Dim correo = CorreosNuevos(antes).Single(Function(m) m.Contains("(Solicitado)") AndAlso m.Contains(nombre))
        Assert.Contains("name=" & nombre & ".txt", correo)
        Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("contenido " & nombre)), correo)
    End Sub

    ' The chosen carrier and service against the cheapest total, and the package's cost split
    ' between the shipment's subject and a second one added with Button3.
    <Fact>
    Public Sub Eleccion_frente_al_mas_barato_y_reparto_por_asuntos()
        Dim p = NuevoPorte()
        Dim b = Incluir(p, BultoEnEspera("reparto " & Guid.NewGuid().ToString("N"), "NO"))
        b.RadioButtonPaqueteBultos.Checked = True
        b.RadioButton3.Checked = True
        b.RadioButton5.Checked = True
        Using d As New Dialogos
            Medidas(b, "400", "300", "200", "10")
            ' 08:30 and MRW are the combos' first rows: the form opens with no row selected.
            b.ComboBox5.SelectedIndex = b.ComboBox5.FindStringExact("08:30")
            b.ComboBox4.SelectedIndex = b.ComboBox4.FindStringExact("MRW")
            Assert.Equal("MRW 19:00", b.GroupBox11.Text)
            Assert.Equal({8.0, 94.12}, {Num(b.TextBox87), Num(b.TextBox88)})  ' 16,50 against 8,50
            ' MRW has no 13:30: refused once, and another service can be chosen next.
            b.ComboBox5.SelectedIndex = b.ComboBox5.FindStringExact("13:30")
            Assert.Equal({"Opcion no disponible"}, d.Textos)
            d.Textos.Clear()
            b.ComboBox5.SelectedIndex = b.ComboBox5.FindStringExact("08:30")
            Assert.Equal(8.0, Num(b.TextBox87))
            b.Button3.PerformClick()
            Assert.Equal("50", b.TextBox2.Text)
            Dim linea = b.GroupBox1.Controls.OfType(Of GroupBox)().Last()
            linea.Controls.OfType(Of ComboBox)().First().SelectedValue = 3
            linea.Controls.OfType(Of TextBox)().First().Text = "30"
            Assert.Equal("70", b.TextBox2.Text)
            b.Button1.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        Assert.Equal("2:70,3:30", CStr(Consulta("SELECT GROUP_CONCAT(CONCAT(c.id_asunto, ':', c.porcentaje) ORDER BY c.id_asunto) FROM prts_porcentajecostebulto c JOIN prts_bultos b ON b.id_bulto = c.id_bulto WHERE b.id_porte_cabecera = @p0", p(0))))
    End Sub

    ' Preset "1 Paquete/Caja" (Button9) and a typed package; a grid click shows the first one's
    ' saved costs, leaving the grid shows the shipment totals, Button5 deletes the ticked one.
    <Fact>
    Public Sub Presets_costes_guardados_totales_y_borrado()
        Dim p = NuevoPorte()
        Dim b = Incluir(p, BultoEnEspera("preset " & Guid.NewGuid().ToString("N"), "NO"))
        b.RadioButtonPaqueteBultos.Checked = True
        b.RadioButton3.Checked = True
        b.RadioButton5.Checked = True
        Using d As New Dialogos
            b.Button9.PerformClick()
            Medidas(b, "400", "300", "200", "10")
            b.Button1.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        Const total = "SELECT SUM(c.importe) FROM prts_coste_bulto_ag c JOIN prts_bultos b ON b.id_bulto = c.id_bulto WHERE b.id_porte_cabecera = @p0 AND c.id_agencia = 1 AND c.servicio = '19:00' AND c.concepto = 'Total' AND b.largo = @p1"
        Assert.Equal("235|175|10|1", CStr(Consulta("SELECT CONCAT_WS('|', largo, alto, ancho, peso) FROM prts_bultos WHERE id_porte_cabecera = @p0 AND orden_bulto = 1", p(0))))
        b.DataGridView1.CurrentCell = b.DataGridView1.Rows(0).Cells(1)
        Disparar(b.DataGridView1, "OnClick")
        Assert.Equal({"235", "175", "10", "1"}, {b.TextBox4.Text, b.TextBox5.Text, b.TextBox6.Text, b.TextBox8.Text})
        Assert.Equal(CDbl(Consulta(total, p(0), 235)), Num(b.TextBox37))
        Disparar(b.DataGridView1, "OnLostFocus")
        Assert.Equal(CDbl(Consulta(total, p(0), 235)) + 8.5, Num(b.TextBox37))
        b.DataGridView1.Rows(0).Cells(0).Value = True
        Using d As New Dialogos
            b.Button5.PerformClick()
            Assert.Empty(d.Textos)
        End Using
        Assert.Equal("400|1", CStr(Consulta("SELECT GROUP_CONCAT(CONCAT_WS('|', largo, orden_bulto)) FROM prts_bultos WHERE id_porte_cabecera = @p0", p(0))))
        Assert.Equal("1", b.TextBox3.Text)
        ' The shipment totals no longer count the deleted package.
        Disparar(b.DataGridView1, "OnLostFocus")
        Assert.Equal(8.5, Num(b.TextBox37))
    End Sub

    ' A shipment by truck: the carrier's costs (Button8) are saved for the shipment, and only
    ' then can Button4 request it from that carrier.
    <Fact>
    Public Sub Camion_costes_del_transportista_y_solicitud()
        Dim p = NuevoPorte()
        Consulta("UPDATE prts_datos_porte SET transporte = 'Camión' WHERE id_porte_cabecera = @p0", p(0))
        Dim b = Incluir(p, BultoEnEspera("camion " & Guid.NewGuid().ToString("N"), "NO"))
        Assert.Equal("Camión", b.Label46.Text)
        b.RadioButtonPaqueteBultos.Checked = True
        b.RadioButton3.Checked = True
        b.RadioButton5.Checked = True
        Using d As New Dialogos
            Medidas(b, "6000", "2600", "2450", "1000")
            b.Button1.PerformClick()
            b.ComboBox4.SelectedIndex = b.ComboBox4.FindStringExact("TNT")
            b.Button4.PerformClick()
            b.ComboBox6.SelectedIndex = b.ComboBox6.FindStringExact("TNT")
            ' A price that is not a number is reported and nothing is saved.
            b.TextBox79.Text = "abc"
            b.Button8.PerformClick()
            b.TextBox79.Text = "450,5"
            b.TextBox78.Text = "20"
            b.TextBox77.Text = "30"
            b.Button8.PerformClick()
            ' Loaded again, the saved price keeps its decimals.
            b.TextBox79.Text = ""
            b.GetType().GetMethod("recuperar_costes_transportistas", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, Nothing)
            Assert.Equal("450,50", b.TextBox79.Text)
            b.Button4.PerformClick()
            Assert.Equal(3, d.Textos.Count)
            Assert.StartsWith("Error numero: 13 ", d.Textos(1))
            Assert.Equal({"grabar primero los costes de transportista", "Su mensaje de correo ha sido enviado."}, {d.Textos(0), d.Textos(2)})
        End Using
        Assert.Equal("3|450,50|20,00|30,00", CStr(Consulta("SELECT CONCAT_WS('|', id_agencia, precio_base, disponibilidad, suplemento) FROM prts_coste_transportistas WHERE id_propio = @p0", p(0))))
        Assert.Equal("TNT|19:00", CStr(Consulta("SELECT CONCAT_WS('|', entrega_agencia, entrega_servicio) FROM prts_datos_porte WHERE id_porte_cabecera = @p0", p(0))))
    End Sub
End Class
