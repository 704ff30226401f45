' FormPortes, the shipment manager, from the manager's login: each test makes its own shipment.
Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>
''' Each test writes its own shipment rows straight into the database under a random number, then
''' drives the manager window that Gestor opens through the real login. xUnit disposes each instance
''' after its test.
''' </summary>
Public Class GestorTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' CerrarTodo also clears the default form instances, so the next test's Gestor or Cargado
        ' gets a newly built FormPortes and not one still holding this shipment.
        CerrarTodo()
    End Sub

    ' ---- the shipments of the tests and the manager on screen ----

    Private Shared ReadOnly azar As New Random()

    ' Header (revisions 0..revision), data, a route Delegación Madrid -> Delegación Coruña with one
    ' package priced at 19:00 per courier, and the open state.
    Friend Shared Function NuevoPorte(estado As Integer, Optional revision As Integer = 0, Optional agencia As Object = "SEUR",
                                      Optional mrw As Decimal = 9, Optional seur As Decimal = 7, Optional dias As Integer = 0) As Integer
        ' Random.Next excludes its upper bound, so numbers run from 100000 to 999998. Nothing
        ' checks that the number is unused. The same value serves as asunto id, as header
        ' id_propio and as route id_porte_cabecera.
        Dim id As Integer = azar.Next(100000, 999999)
        Consulta("INSERT INTO asuntos (id_asunto, asunto, estado_asunto_libro) VALUES (@p0, @p1, 'En curso')", id, "Asunto " & id)
        ' The batch inserts the route and then selects LAST_INSERT_ID. ExecuteScalar returns that
        ' id because the INSERT yields no result set. The route runs from address 1 to address 2,
        ' leaving tomorrow and arriving in three days.
        Dim ruta = Consulta("INSERT INTO prts_ruta (id_porte_cabecera, Creado_por, Fecha_creacion, Origen, Destino, Fecha_salida, Fecha_entrada, Camion, Observaciones) VALUES (@p0, 1001, CURDATE(), 1, 2, CURDATE() + INTERVAL 1 DAY, CURDATE() + INTERVAL 3 DAY, '', ''); SELECT LAST_INSERT_ID()", id)
        ' Revisions run from 0 to revision inclusive, so revision:=1 writes two header rows and
        ' two data rows, all on the same route. The tracking-number test counts those two data
        ' rows.
        For r = 0 To revision
            Consulta("INSERT INTO prts_cabecera_portes (id_propio, revision_porte, id_asunto, solicitante, fecha, palabra_clave, clasificacion_envio, observaciones) VALUES (@p0, @p1, @p0, 1001, NOW(), 'Objeto', 'Materiales', '')", id, r)
            ' A DBNull agencia reaches the database as NULL, which is the no-agency case of the
            ' cheapest-courier test.
            Consulta("INSERT INTO prts_datos_porte (id_porte_cabecera, revision_porte, id_ruta, transporte, entrega_agencia, entrega_servicio, numero_seguimiento) VALUES (@p0, @p1, @p2, 'Agencia', @p3, '19:00', '')", id, r, ruta, agencia)
        Next
        Consulta("INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario) VALUES (@p0, 'Origen', 1, 1001, CURDATE() + INTERVAL 1 DAY, '08:00 - 14:00'), (@p0, 'Destino', 2, 1004, CURDATE() + INTERVAL 3 DAY, '08:00 - 14:00')", ruta)
        ' Only the latest revision gets a package. Each courier's base price is stored one below
        ' its argument, plus a surcharge of 1, so the totals equal the arguments: the defaults
        ' give 8 + 1 = 9 and 6 + 1 = 7, and mrw:=5.5 gives 4.5 + 1.
        Consulta("INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, largo, alto, ancho, peso, tipo_bulto, apilable, fragil, orden_bulto, PersonaDestino, MRW_1900pb, MRW_1900s40_60, MRW_1900s60_80, MRW_1900sa_m, MRW_1900sotros, SEUR_1900pb, SEUR_1900sfijo) VALUES (@p0, @p1, @p2, 1, 2, 600, 400, 400, 12, 'Paquete', 'Sí', 'No', 1, 'Pedro López Castro', @p3, 0, 0, 0, 1, @p4, 1)", id, revision, ruta, mrw - 1, seur - 1)
        ' The open state has no end date and began dias days plus one hour ago, so dias:=10 dates
        ' it ten days and an hour back. It carries the last revision and the requester's code
        ' 1001.
        Consulta("INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, fecha_fin, revision, cod_empleado) VALUES (@p0, @p1, NOW() - INTERVAL @p2 DAY - INTERVAL 1 HOUR, NULL, @p3, 1001)", id, estado, dias, revision)
        Return id
    End Function

    Friend Shared Function EstadoAbierto(id As Integer) As Object
        ' The state with a NULL fecha_fin is the current one. ExecuteScalar gives its
        ' id_tipo_estado, or Nothing when no state is open.
        Return Consulta("SELECT id_tipo_estado FROM prts_estados_porte WHERE id_propio = @p0 AND fecha_fin IS NULL", id)
    End Function


    ' The manager loads a shipment when its number is written in TextBox45 (as FormBuscar does).
    Friend Shared Function Cargado(id As Integer) As WindowsApp3.FormPortes
        Dim g = Gestor()
        g.TextBox45.Text = CStr(id)
        Return g
    End Function

    ' Raises a control's event as a user would (click, double-click, leaving it).
    Friend Shared Sub Lanzar(c As Object, metodo As String, e As EventArgs)
        ' GetMethod matches the parameter type exactly against e.GetType(), so e must be the very
        ' EventArgs type the protected On… method declares, such as DataGridViewCellEventArgs for
        ' OnCellDoubleClick. Otherwise GetMethod returns Nothing and Invoke fails.
        c.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ' Mails saved since "antes", with their subjects decoded, that went to "para".
    Friend Shared Function Correos(antes As Integer, para As String) As String()
        ' The first replacement joins an encoded subject folded over several lines into one
        ' encoded word. The second decodes each word: =XX becomes a byte, _ becomes a space and
        ' any other character becomes its own code, and the bytes are then read as UTF-8, so
        ' caf=C3=A9 gives café.
        Return CorreosNuevos(antes).Where(Function(m) m.Contains("<" & para & ">")).Select(
            Function(m) Regex.Replace(Regex.Replace(m, "\?=\r?\n[ \t]+=\?utf-8\?Q\?", "", RegexOptions.IgnoreCase), "=\?utf-8\?Q\?([^?]*)\?=", Function(x) Text.Encoding.UTF8.GetString(
                Regex.Matches(x.Groups(1).Value, "=([0-9A-F]{2})|.").Cast(Of Match).Select(Function(c) If(c.Groups(1).Success, Convert.ToByte(c.Groups(1).Value, 16), CByte(AscW(If(c.Value = "_", " ", c.Value))))).ToArray()), RegexOptions.IgnoreCase)).ToArray()
    End Function

    ' ---- the jobs ----

    <Fact>
    Public Sub Tablero_muestra_los_portes_abiertos_coloreados()
        ' Both shipments are written before Gestor opens the window whose board is read next.
        ' State 5 shows as "comunicado agencia" and state 1 stays off the board.
        Dim comunicado = NuevoPorte(5)
        Dim abierto = NuevoPorte(1)
        Dim g = Gestor()
        Dim filas = g.DataGridView4.Rows.Cast(Of DataGridViewRow)()
        Dim fila = filas.Single(Function(f) CStr(f.Cells(6).Value) = CStr(comunicado))
        Assert.Equal("comunicado agencia", fila.Cells(3).Value)
        Assert.Equal(Drawing.Color.Green, fila.DefaultCellStyle.BackColor)
        Assert.DoesNotContain(filas, Function(f) CStr(f.Cells(6).Value) = CStr(abierto))
        ' A double-click on the column headers (row -1, as .NET reports it) opens nothing.
        g.GetType().GetMethod("DataGridView4_CellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {g.DataGridView4, New DataGridViewCellEventArgs(0, -1)})
        ' TextBox45 is the field that loads a shipment, so its staying empty shows that the header
        ' double-click loaded nothing.
        Assert.Equal("", g.TextBox45.Text)
    End Sub

    <Fact>
    Public Sub Doble_clic_toma_un_porte_solicitado_en_su_revision()
        Dim id = NuevoPorte(2, revision:=1)
        ' Each header revision gets its own keyword, Objeto rev0 and Objeto rev1, so the mail
        ' reveals which revision it was built from.
        Consulta("UPDATE prts_cabecera_portes SET palabra_clave = CONCAT('Objeto rev', revision_porte) WHERE id_propio = @p0", id)
        ' Only revision 1 gets a carrier different from the default, so the board's carrier column
        ' shows which revision it reads.
        Consulta("UPDATE prts_datos_porte SET entrega_agencia = 'MRW' WHERE id_porte_cabecera = @p0 AND revision_porte = 1", id)
        Dim g = Gestor()
        Dim fila = g.DataGridView4.Rows.Cast(Of DataGridViewRow)().Single(Function(f) CStr(f.Cells(6).Value) = CStr(id))
        ' The board shows the latest revision's carrier.
        Assert.Equal("MRW", fila.Cells(8).Value)
        ' Correos later skips this many files in name order, so new mail files must sort after the
        ' existing ones.
        Dim antes = CuantosCorreos()
        Using d As New Dialogos
            ' The double-click raises a mail-sent message box. Dialogos closes it and records its
            ' text, which lets the handler return.
            Lanzar(g.DataGridView4, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, fila.Index))
            Assert.Contains("Su mensaje de correo ha sido enviado.", d.Textos)
        End Using
        Assert.Equal("1", g.TextBox46.Text)
        Assert.Equal("en gestión", g.TextBox44.Text)
        ' The shipment moves from state 2 to state 4, "en gestión". The new open state keeps
        ' revision 1 and is recorded under 1002, the manager's code.
        Assert.Equal(4, EstadoAbierto(id))
        Assert.Equal(1, Consulta("SELECT revision FROM prts_estados_porte WHERE id_propio = @p0 AND fecha_fin IS NULL", id))
        ' The manager is recorded as the employee who took it.
        Assert.Equal(1002, Consulta("SELECT cod_empleado FROM prts_estados_porte WHERE id_propio = @p0 AND fecha_fin IS NULL", id))
        ' The mail folder is shared by every test, so the mail is picked by this shipment's asunto
        ' as well as by address.
        Dim m = Correos(antes, "portes@empresa.example").Single(Function(x) x.Contains("Asunto " & id))
        Assert.Contains("Rev. 1. PORTE: Asunto " & id & " (en gestión)", m)
        Assert.Contains("Objeto rev1", m)
    End Sub

    <Fact>
    Public Sub Cambiar_estado_copia_agencia_y_avisa_a_la_agencia()
        Dim id = NuevoPorte(4)
        Dim g = Cargado(id)
        g.ComboBox7.SelectedValue = 5
        g.ComboBox11.Text = "MRW"
        g.ComboBox12.Text = "10:00"
        Dim antes = CuantosCorreos()
        Using d As New Dialogos
            g.Button1.PerformClick()
            ' Exactly one message box appears, the mail-sent notice.
            Assert.Equal({"Su mensaje de correo ha sido enviado."}, d.Textos)
        End Using
        Assert.Equal(5, EstadoAbierto(id))
        Assert.Equal("comunicado agencia", g.TextBox44.Text)
        ' Only revision 0 exists here, so CONCAT reads one data row, with the courier and the
        ' service joined by a space.
        Assert.Equal("MRW 10:00", Consulta("SELECT CONCAT(entrega_agencia, ' ', entrega_servicio) FROM prts_datos_porte WHERE id_porte_cabecera = @p0", id))
        Dim m = Correos(antes, "mrw@agencias.example").Single(Function(x) x.Contains("Asunto " & id))
        ' The mail goes to the chosen courier's address, is HTML and contains no "{{" sequence.
        Assert.Contains("(comunicado agencia) MRW SERVICIO SOLICITADO 10:00", m)
        Assert.Contains("text/html", m)
        Assert.DoesNotContain("{{", m)
    End Sub

    <Fact>
    Public Sub Siguientes_estados_de_un_porte_recogido()
        Dim id = NuevoPorte(6)
        ' A closed state 2 row, begun on a fixed past date and ended yesterday, gives the history
        ' an entry older than the open state 6.
        Consulta("INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, fecha_fin, revision, cod_empleado) VALUES (@p0, 2, '2020-12-31 10:00:00', NOW() - INTERVAL 1 DAY, 0, 1001)", id)
        Dim g = Cargado(id)
        ' The history is newest first by date.
        Assert.Equal({"recogido", "solicitado"}, g.DataGridView5.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
        ' These are the states offered after state 6, in the DataTable's order, and their ids
        ' follow in the same order.
        Dim estados = CType(g.ComboBox7.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r("estado")).ToArray()
        Assert.Equal({"seguimiento", "entregado", "solicitado", "incidencia"}, estados)
        ' Each row carries the id of the state it shows.
        Assert.Equal({7, 8, 2, 9}, CType(g.ComboBox7.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("id"))).ToArray())
    End Sub

    <Fact>
    Public Sub Buscar_encuentra_un_porte_cerrado_y_lo_carga()
        ' State 12 shows as "cerrado". Button3 opens FormBuscar, and a double-click on the found
        ' row writes its number into the manager's TextBox45, which loads it.
        Dim id = NuevoPorte(12)
        Dim g = Gestor()
        g.Button3.PerformClick()
        Dim b = Abierto(Of WindowsApp3.FormBuscar)()
        b.TextBox1.Text = CStr(id)
        b.Button1.PerformClick()
        Assert.Equal(1, b.DataGridView1.Rows.Count)
        Assert.Equal("cerrado", b.DataGridView1.Rows(0).Cells("Estado").Value)
        Lanzar(b.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Assert.Equal(CStr(id), g.TextBox45.Text)
        Assert.Equal("cerrado", g.TextBox44.Text)
    End Sub

    <Fact>
    Public Sub Costes_de_la_ruta_eligen_la_agencia_mas_barata()
        ' No agency stored yet: the cheaper 19:00 courier is chosen (MRW 5,50 against SEUR 7).
        Dim id = NuevoPorte(4, agencia:=DBNull.Value, mrw:=5.5D, seur:=7)
        Dim g = Cargado(id)
        ' TextBox11 holds the route id, and clicking it works out the route's costs. TextBox12 and
        ' TextBox4 then show 4.5 + 1 and 6 + 1.
        Lanzar(g.TextBox11, "OnClick", EventArgs.Empty)
        Assert.Equal(5.5D, Decimal.Parse(g.TextBox12.Text))
        Assert.Equal(7D, Decimal.Parse(g.TextBox4.Text))
        Assert.True(g.RadioButton2.Checked)
        Assert.True(g.RadioButton7.Checked)
        ' The route's packages are listed with the chosen courier's base price and surcharges.
        Assert.Equal({4.5D, 1D}, {CDec(g.DataGridView1.Rows(0).Cells(4).Value), CDec(g.DataGridView1.Rows(0).Cells(5).Value)})
        Lanzar(g.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(0, 0))
        Assert.Equal(4.5D, CDec(g.DataGridView1.Rows(0).Cells(4).Value))
        Assert.Equal(1D, CDec(g.DataGridView1.Rows(0).Cells(5).Value))
        ' SEUR at 19:00, stored with the shipment: the surcharges its package has no price for
        ' count 0.
        g.TextBox45.Text = CStr(NuevoPorte(4))
        Lanzar(g.DataGridView1, "OnCellContentClick", New DataGridViewCellEventArgs(0, 0))
        Assert.Equal({6D, 1D}, {CDec(g.DataGridView1.Rows(0).Cells(4).Value), CDec(g.DataGridView1.Rows(0).Cells(5).Value)})
    End Sub

    <Fact>
    Public Sub Costes_de_transportistas_se_guardan_y_se_leen()
        Dim id = NuevoPorte(4, agencia:="Nacex")
        Dim g = Cargado(id)
        ' Agency 4 is selected. The GroupBox7 text boxes lined up with ComboBox3 are its cost
        ' fields: the one at Y = 156 gets 20 and the rest are cleared.
        g.ComboBox3.SelectedValue = 4
        For Each t In g.GroupBox7.Controls.OfType(Of TextBox).Where(Function(x) x.Location.X = g.ComboBox3.Location.X)
            t.Text = If(t.Location.Y = 156, "20", "")
        Next
        g.Button7.PerformClick()
        ' The comparison is with a string, so the total comes back as text with a comma separator.
        Assert.Equal("20,00", Consulta("SELECT total FROM prts_coste_transportistas WHERE id_propio = @p0 AND id_agencia = 4", id))
        ' Reading the costs again brings the stored total back and checks that agency's radio
        ' button.
        Lanzar(g.TextBox11, "OnClick", EventArgs.Empty)
        Assert.True(g.RadioButton13.Checked)
        Assert.Equal("20,00", g.TextBox30.Text)
    End Sub

    <Fact>
    Public Sub Pedir_presupuesto_a_una_agencia()
        Dim id = NuevoPorte(4)
        Dim g = Cargado(id)
        g.Button13.PerformClick()
        Dim s = Abierto(Of WindowsApp3.Solicitud_Presupuesto)()
        Assert.Equal("Asunto " & id, s.TextBox3.Text)
        Assert.Equal(1, s.DataGridView1.Rows.Count)
        ' FindIndex gives −1 when no item has the prefix, and SetItemChecked then throws.
        s.CheckedListBox1.SetItemChecked(s.CheckedListBox1.Items.Cast(Of String).ToList().FindIndex(Function(x) x.StartsWith("TNT")), True)
        Dim antes = CuantosCorreos()
        Using d As New Dialogos
            s.Button1.PerformClick()
        End Using
        Assert.Contains("PORTE: " & id & " Asunto " & id & " (SOLICITUD DE PRESUPUESTO)", Correos(antes, "tnt@agencias.example").Single())
    End Sub

    <Fact>
    Public Sub Nueva_agencia_de_transporte()
        Dim g = Gestor()
        Dim nombre = "Agencia " & azar.Next(100000, 999999)
        ' The list's first agency shows its phone: the form opens with no row selected.
        g.ComboBox13.SelectedIndex = 0
        ' SelectedValue is the agency id, so the phone box must match that agency's stored phone.
        Assert.Equal(Consulta("SELECT telefono FROM agencias_de_transporte WHERE id_agencia = @p0", g.ComboBox13.SelectedValue), g.TextBox19.Text)
        ' With nothing selected, the typed name, phone and address are saved as a new agency row,
        ' which is looked up by name below.
        g.ComboBox13.SelectedIndex = -1
        g.ComboBox13.Text = nombre
        g.TextBox19.Text = "900000000"
        g.TextBox18.Text = "nueva@agencias.example"
        Using d As New Dialogos
            g.Button12.PerformClick()
        End Using
        Assert.Equal("nueva@agencias.example", Consulta("SELECT email_agencia FROM agencias_de_transporte WHERE agencia = @p0", nombre))
        ' COUNT returns a Long. An existing agency still has a single row after the save.
        Assert.Equal(1L, Consulta("SELECT COUNT(*) FROM agencias_de_transporte WHERE agencia = 'MRW'"))
    End Sub

    <Fact>
    Public Sub Numero_de_seguimiento_se_guarda_al_salir()
        ' Revision 1 gives two data rows, and leaving TextBox15 writes the tracking number into
        ' both.
        Dim id = NuevoPorte(5, revision:=1)
        Dim g = Cargado(id)
        g.TextBox15.Text = "TRK" & id
        Lanzar(g.TextBox15, "OnLostFocus", EventArgs.Empty)
        Assert.Equal(2L, Consulta("SELECT COUNT(*) FROM prts_datos_porte WHERE id_porte_cabecera = @p0 AND numero_seguimiento = @p1", id, "TRK" & id))
    End Sub

    <Fact>
    Public Sub Incidencia_con_su_estado()
        ' State 9 is the one listed as "incidencia". ComboBox1 sets the incident's own state, 2,
        ' which is what gets stored.
        Dim id = NuevoPorte(9)
        Dim g = Cargado(id)
        g.ComboBox5.SelectedValue = 1003
        g.ComboBox1.SelectedValue = 2
        g.TextBox47.Text = "Caja golpeada"
        g.Button5.PerformClick()
        Assert.Equal(2, Consulta("SELECT estado_incidencia FROM prts_incidencias WHERE id_propio = @p0", id))
        Assert.Equal(g.DateTimePicker1.Value.Date, CDate(Consulta("SELECT fecha_inicio FROM prts_incidencias WHERE id_propio = @p0", id)).Date)
        ' The incident grid shows the text once, so one save adds one row.
        Assert.Equal(1, g.DataGridView6.Rows.Cast(Of DataGridViewRow).Count(Function(f) CStr(f.Cells(2).Value) = "Caja golpeada"))
    End Sub

    <Fact>
    Public Sub Observaciones_se_guardan_con_doble_clic()
        Dim id = NuevoPorte(4, revision:=1)
        Dim g = Cargado(id)
        g.TextBox1.Text = "Muelle " & id
        ' The label double-click writes into the header of revision 1, the latest one, and not
        ' revision 0.
        Lanzar(g.LabelObservacionesDatosOpcionales, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("Muelle " & id, Consulta("SELECT observaciones FROM prts_cabecera_portes WHERE id_propio = @p0 AND revision_porte = 1", id))
    End Sub

    <Fact>
    Public Sub Bulto_en_espera_se_pide_dos_veces()
        Dim g = Gestor()
        For vez = 1 To 2
            g.Button9.PerformClick()
            ' The chooser is found by its control named botontr. Single throws if an earlier pass
            ' left one open.
            Dim f = Application.OpenForms.Cast(Of Form).Single(Function(x) x.Controls.ContainsKey("botontr"))
            CType(f.Controls("botontr"), Button).PerformClick()
            Dim b = Abierto(Of WindowsApp3.Bultos)()
            Assert.Equal("Agencia", b.Label46.Text)
            Assert.Equal(1, b.bulto_espera)
            ' Disposing this Bultos makes Abierto find the newly opened one on the next pass.
            b.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub Imprimir_destinatarios_y_bultos_en_espera_reciben_el_porte()
        Dim id = NuevoPorte(5, revision:=1)
        Dim g = Cargado(id)
        ' Button4 passes the number and the revision as strings. Button2 and Button10 open the
        ' print and waiting-package forms.
        g.Button4.PerformClick()
        Assert.Equal(CStr(id), Abierto(Of WindowsApp3.DestinatariosAdicionales)().id_propio_)
        Assert.Equal("1", Abierto(Of WindowsApp3.DestinatariosAdicionales)().revision_)
        g.Button2.PerformClick()
        Assert.Equal(CStr(id), Abierto(Of WindowsApp3.Imprimir)().TextBox45.Text)
        g.Button10.PerformClick()
        Assert.NotNull(Abierto(Of WindowsApp3.Bulto_en_Espera)())
    End Sub

    <Fact>
    Public Sub Avanza_los_portes_atrasados_en_cada_pasada()
        ' Both shipments start in state 6, "recogido", aged ten days and one day.
        Dim viejo = NuevoPorte(6, dias:=10)
        Dim reciente = NuevoPorte(6, dias:=1)
        Dim g = Gestor()
        ' One pass moves the ten-day shipment to state 7, "seguimiento", and leaves the one-day
        ' shipment at 6.
        g.Button11.PerformClick()
        Assert.Equal(7, EstadoAbierto(viejo))
        Assert.Equal(6, EstadoAbierto(reciente))
        ' A state 8 shipment, "entregado", six days old goes to state 12, "cerrado", on the next
        ' pass.
        Dim otro = NuevoPorte(8, dias:=6)
        g.Button11.PerformClick()
        Assert.Equal(12, EstadoAbierto(otro))
    End Sub

    <Fact>
    Public Sub Establecer_ruta_abre_el_editor_del_porte()
        Dim id = NuevoPorte(1, revision:=1)
        Dim g = Cargado(id)
        Dim anterior = CInt(g.TextBox11.Text)
        ' An intermediate point with address 3 and contact 1003 is added to the existing route. It
        ' reappears in the new route below.
        Consulta("INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario) VALUES (@p0, 'Puntos Intermedios1', 3, 1003, CURDATE() + INTERVAL 2 DAY, '10:00')", anterior)
        g.Button8.PerformClick()
        Dim r = Abierto(Of WindowsApp3.EstablecerRuta)()
        Assert.Equal(CStr(id), r.TextBox45.Text)
        Assert.Equal("1", r.TextBox46.Text)
        Assert.Equal(g.TextBox11.Text, r.TextBox7.Text)
        Assert.Equal("Delegación Madrid", r.TextBox1.Text)
        ' With another destination dragged in, the route is generated again and the loaded
        ' elements keep their contacts.
        r.GroupBox2.Controls.Remove(r.GroupBox2.Controls.OfType(Of CheckBox)().Single())
        ' These fields stand in for what a drag start sets: the name, the contact and the source
        ' group box. Each entry is split at the colon into field name and value.
        For Each c In {"nombre_check_arrastrado:Hospital Las Palmas", "persona_arrastrada:-1003", "groupbox_origen:GroupBox4"}
            GetType(WindowsApp3.EstablecerRuta).GetField(c.Split(":")(0), BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(r, c.Split(":")(1))
        Next
        ' The drop handler reads the fields just set, so the event carries no data.
        Lanzar(r.GroupBox2, "OnDragDrop", New DragEventArgs(Nothing, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
        r.ComboBox1.SelectedValue = 4
        r.ComboBox1.SelectedValue = 5
        r.RadioButton2.Checked = True
        Using d As New Dialogos With {.Respuesta = DialogResult.Yes}
            r.Button2.PerformClick()
        End Using
        Dim ruta = CInt(Consulta("SELECT id_ruta FROM prts_datos_porte WHERE id_porte_cabecera = @p0 AND revision_porte = 1", id))
        Assert.NotEqual(anterior, ruta)
        ' Rows come back in insertion order. The destination took address 5 and contact 1003, and
        ' the intermediate point kept its contact 1003.
        Assert.Equal("Origen 1 1001,Destino 5 1003,Puntos Intermedios1 3 1003", Consulta("SELECT GROUP_CONCAT(CONCAT_WS(' ', odp, id_direccionDelegacion, Persona_contacto) ORDER BY id_elemento_ruta) FROM prts_elementos_ruta WHERE id_ruta = @p0", ruta))
    End Sub
End Class
