' Loads a grid of shipment headers with their current state, shows one shipment's state history,
' and fills the route fields for the shipment id held in TextBox45. Timer1 and double-clicks on
' DataGridView2 reload the grid. Users with the "ver_gestiones" permission see the query below,
' and the others see the CargarMisPortes list. A double-click by such a user on a shipment in
' "solicitado" closes its open state row and opens a new one of type 4. The methods share the cnx
' connection wrapper, the lect reader field and TextBox45, so that textbox must hold the id before
' historico_estados_porte or cargar_elementos_ruta runs.
Imports MySqlConnector
Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebinds DataGridView2 to a fresh query result each time it is called, then sets visibility,
    ''' widths and read-only flags on the new columns, and keeps a copy of the data in
    ''' tabla_filtro_portes.
    ''' </summary>
    Private Sub CargarMisGestiones()

        If Not cnx.isOpen() Then
            cnx.abrirConexion()
        End If

        ' The dp subquery keeps one row per header, with its highest revision. The cp join then
        ' matches only the header row of that revision. b1 counts packages per route as the
        ' highest orden_bulto, using only packages of the latest revision for their header. The
        ' WHERE tests ep columns, so a header with no open state row (fecha_fin null) is dropped,
        ' as is any header whose open state is type 12.
        Dim Consulta As String =
            "SELECT
	cp.id_propio,
	de_o.nombre_direccion AS nombre_origen,
	ast.asunto,
	te.tipo_estado,
	de_d.nombre_direccion AS nombre_destino,
	b1.total_bultos,
	dp.entrega_agencia,
	dp.entrega_servicio,
	r.Fecha_salida,
	dp.id_porte,
	dp.id_porte_cabecera,
	dp.max_revision,
	cp.revision_porte AS revision_porte,
	dp.revision_porte AS revision_portedp,
	dp.id_ruta,
	b1.id_bulto,
	ep.id_tipo_estado,
	de_o.id_delegacion AS id_origen,
	de_d.id_delegacion AS id_destino 
FROM
	(
	SELECT
		MAX( dp.revision_porte ) AS max_revision,
		dp.revision_porte,
		dp.id_porte,
		MAX( dp.id_porte_cabecera ) AS id_porte_cabecera,
		dp.id_ruta,
		dp.entrega_agencia,
		dp.entrega_servicio 
	FROM
		prts_datos_porte AS dp 
	GROUP BY
		dp.id_porte_cabecera 
	ORDER BY
		dp.id_porte_cabecera DESC 
	) AS dp
	LEFT JOIN prts_cabecera_portes AS cp ON dp.id_porte_cabecera = cp.id_propio 
	AND dp.max_revision = cp.revision_porte
	LEFT JOIN prts_ruta AS r ON dp.id_ruta = r.id_ruta
	INNER JOIN (
	SELECT
		MAX( b.orden_bulto ) AS total_bultos,
		b.id_bulto,
		b.id_ruta,
		b.Origen,
		b.Destino 
	FROM
		prts_bultos AS b 
	WHERE
		b.revision_porte = ( SELECT MAX( revision_porte ) FROM prts_bultos WHERE id_porte_cabecera = b.id_porte_cabecera ) 
	GROUP BY
		b.id_ruta 
	) AS b1 ON r.id_ruta = b1.id_ruta
	LEFT JOIN asuntos AS ast ON cp.id_asunto = ast.id_asunto
	LEFT JOIN prts_estados_porte AS ep ON cp.id_propio = ep.id_propio
	LEFT JOIN prts_tipos_estado AS te ON ep.id_tipo_estado = te.id_tipo_estado
	LEFT JOIN prts_direcciones_envio AS de_o ON b1.Origen = de_o.id_direccionDelegacion
	LEFT JOIN prts_direcciones_envio AS de_d ON b1.Destino = de_d.id_direccionDelegacion 
WHERE
	ep.fecha_fin IS NULL 
	AND ep.id_tipo_estado <> 12 
GROUP BY
	dp.id_porte_cabecera 
ORDER BY
	dp.id_porte_cabecera DESC"

        Dim conn As String = cnx.conectionString
        Dim dataAdapter As New MySqlDataAdapter
        Dim bSource As New BindingSource

        ' The adapter gets its own connection string, so Fill opens and closes its own connection
        ' and does not depend on the cnx wrapper's state.
        dataAdapter = New MySqlDataAdapter(Consulta, conn)
        Dim commandBuilder As New MySqlCommandBuilder(dataAdapter)
        Dim Tabla As New DataTable()
        Tabla.Reset()
        ' The invariant culture keeps sorting and filtering on this table independent of the
        ' machine's regional settings.
        Tabla.Locale = System.Globalization.CultureInfo.InvariantCulture
        dataAdapter.Fill(Tabla)

        bSource.DataSource = Tabla
        DataGridView2.DataSource = bSource
        cnx.cerrarConexion()

        ' These lookups use the query's aliases, including the exact case of "Fecha_salida", so
        ' renaming a column in the SQL breaks them at run time.
        DataGridView2.Columns("id_propio").Visible = True
        DataGridView2.Columns("nombre_origen").Visible = True
        DataGridView2.Columns("asunto").Visible = True
        DataGridView2.Columns("tipo_estado").Visible = True
        DataGridView2.Columns("nombre_destino").Visible = True
        DataGridView2.Columns("total_bultos").Visible = True
        DataGridView2.Columns("entrega_agencia").Visible = True
        DataGridView2.Columns("entrega_servicio").Visible = True
        DataGridView2.Columns("Fecha_salida").Visible = True
        DataGridView2.Columns("id_bulto").Visible = False
        DataGridView2.Columns("id_porte").Visible = False
        DataGridView2.Columns("id_porte_cabecera").Visible = False
        DataGridView2.Columns("max_revision").Visible = False
        DataGridView2.Columns("revision_porte").Visible = False
        DataGridView2.Columns("revision_portedp").Visible = False
        DataGridView2.Columns("id_ruta").Visible = False
        DataGridView2.Columns("id_tipo_estado").Visible = False
        DataGridView2.Columns("id_origen").Visible = False
        DataGridView2.Columns("id_destino").Visible = False

        ' Widths are written as small sums; for example, 115 - 18 gives 97 pixels and
        ' nombre_destino gets 115 - 18 + 3 = 100.
        DataGridView2.Columns("id_propio").Width = 100
        DataGridView2.Columns("nombre_origen").Width = 115 - 18
        DataGridView2.Columns("asunto").Width = 100 - 7
        DataGridView2.Columns("tipo_estado").Width = 115 - 18
        DataGridView2.Columns("nombre_destino").Width = 115 - 18 + 3
        DataGridView2.Columns("total_bultos").Width = 100 - 7
        DataGridView2.Columns("entrega_agencia").Width = 115 - 18
        DataGridView2.Columns("entrega_servicio").Width = 115 - 18
        DataGridView2.Columns("Fecha_salida").Width = 115 - 18


        DataGridView2.Columns("id_propio").ReadOnly = True
        DataGridView2.Columns("nombre_origen").ReadOnly = True
        DataGridView2.Columns("asunto").ReadOnly = True
        DataGridView2.Columns("tipo_estado").ReadOnly = True
        DataGridView2.Columns("nombre_destino").ReadOnly = True
        DataGridView2.Columns("total_bultos").ReadOnly = True
        DataGridView2.Columns("entrega_agencia").ReadOnly = True
        DataGridView2.Columns("entrega_servicio").ReadOnly = True
        DataGridView2.Columns("Fecha_salida").ReadOnly = True

        DataGridView2.AllowUserToAddRows = False
        cnx.cerrarConexion()
        ' Copy duplicates both the structure and the rows, so filtering on tabla_filtro_portes
        ' later does not touch the table bound to the grid.
        tabla_filtro_portes = Tabla.Copy

    End Sub
    ''' <summary>
    ''' Stopping the timer during the reload keeps a slow query from being re-entered by the next
    ''' tick. It is restarted only after the load returns.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        If _permisos.Contains("ver_gestiones") Then
            CargarMisGestiones()
        Else
            CargarMisPortes()
        End If

        Timer1.Start()
    End Sub
    Private Sub DataGridView2_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        Dim columna1 As Object
        ' The id in column 0 is read before the grid is reloaded below, because the reload rebinds
        ' the grid and the clicked row can then hold another shipment.
        columna1 = DataGridView2.Rows(e.RowIndex).Cells(0).Value
        If _permisos.Contains("ver_gestiones") Then
            CargarMisGestiones()
        Else
            CargarMisPortes()

        End If

        ' Every button in GroupBox13 goes back to the default colour, so no highlight from a
        ' previous selection remains.
        For Each B As Control In GroupBox13.Controls
            If TypeOf B Is Button Then
                B.BackColor = SystemColors.Control
            End If
        Next
        TextBox45.Focus()
        TextBox45.Text = columna1
        TextBox18.Focus()


        If _permisos.Contains("ver_gestiones") Then

            ' The state change happens only when the loaded status text is exactly "solicitado". A
            ' shipment in any other state is just displayed.
            If TextBox44.Text = "solicitado" Then

                Dim id As Integer = TextBox45.Text
                ' The number in TextBox46 is stored in the new state row's revision column.
                Dim id_delegacion As Integer = TextBox46.Text
                Dim id_tipo_estado As Integer = 4
                ' One timestamp is used both to close the old state and to start the new one, so
                ' the history has no gap between them. The format matches a MySQL DATETIME
                ' literal.
                Dim fecha_inicio As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
                Dim id_emp As Integer = ComboBox6.SelectedValue
                Dim consulta As String
                Dim consulta_update As String
                Try

                    If Not cnx.isOpen Then
                        cnx.abrirConexion()
                    End If

                    ' The update runs before the insert. It closes every open row for this
                    ' shipment, and the row inserted next becomes the only one with a null
                    ' fecha_fin, which is the row CargarMisGestiones filters on.
                    consulta_update = "UPDATE prts_estados_porte SET fecha_fin='" & fecha_inicio & "' WHERE id_propio= " & id & " AND fecha_fin is null"
                    consulta = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES (" & id & "," & id_tipo_estado & ", '" & fecha_inicio & "', " & id_delegacion & ", '" & MySqlHelper.EscapeString(_auth_id) & "')"
                    cnx.manipuladorDatos(consulta_update)
                    cnx.manipuladorDatos(consulta)
                    ' The history grid is refreshed from the database after both writes, and the
                    ' status text is then set to match the type-4 row just inserted.
                    historico_estados_porte()
                    TextBox44.Text = "en gestión"
                    cargarnuevoestado()
                    cnx.cerrarConexion()

                Catch ex As Exception
                    ' Any failure in the writes or the refreshes is reported in a message box. The
                    ' row inserted by that point stays in the database.
                    MsgBox("Error numero: " & Err.Number & " - " & Err.Description)

                End Try

            End If

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView3 with every state row of the shipment in TextBox45. Val turns
    ''' non-numeric text into 0, which then matches only state rows with id_propio 0.
    ''' </summary>
    Sub historico_estados_porte()
        DataGridView3.Rows.Clear()
        Dim id_estado_porte As Integer
        Dim id_porte_cabecera As Integer
        Dim id_tipo_estado As Integer
        Dim inicio As Object
        Dim fin As String
        Dim tipo As String
        Dim revision As Integer
        Dim gestion As String
        Dim consulta As String
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        consulta = "SELECT
	ep.*,
	te.tipo_estado,
	em.nombre_completo
FROM
	prts_estados_porte AS ep
	LEFT JOIN prts_cabecera_portes AS cp ON cp.id_porte_cabecera = ep.id_propio
    LEFT JOIN prts_tipos_estado AS te ON te.id_tipo_estado = ep.id_tipo_estado 
    LEFT JOIN empleados AS em ON em.cod_empleado=ep.cod_empleado
WHERE
	ep.id_propio = " & Val(TextBox45.Text)
        lect = cnx.consulta(consulta)
        While lect.Read
            id_estado_porte = lect("id_estado_porte")
            id_porte_cabecera = lect("id_propio")
            id_tipo_estado = lect("id_tipo_estado")
            ' The start date stays an Object, so a null date becomes an empty cell instead of a
            ' default date. The other nullable columns fall back to "" or 0.
            inicio = IIf(IsDBNull(lect("fecha_inicio")), Nothing, lect("fecha_inicio"))
            fin = IIf(IsDBNull(lect("fecha_fin")), "", lect("fecha_fin"))
            tipo = IIf(IsDBNull(lect("tipo_estado")), "", lect("tipo_estado"))
            revision = IIf(IsDBNull(lect("revision")), 0, lect("revision"))
            gestion = IIf(IsDBNull(lect("nombre_completo")), "", lect("nombre_completo"))
            ' Rows.Add returns the new row's index, and that index is used at once, before the
            ' sort below moves rows around.
            Dim fila_estado As Integer = DataGridView3.Rows.Add(New Object() {tipo, inicio, gestion, revision})
            ' Mono compares a cell as a date only when the cell's own ValueType says so.
            DataGridView3.Rows(fila_estado).Cells(1).ValueType = GetType(Date)

            ' The sort is descending on column 1, which holds the start date as a date.
            DataGridView3.Sort(DataGridView3.Columns(1), System.ComponentModel.ListSortDirection.Descending)
            ' Sorting inside the loop re-sorts after each added row, so the grid stays
            ' newest-first while it fills.
            DataGridView3.AllowUserToAddRows = False
        End While

        ' The reader is closed before the connection, because cnx is reused for the next query on
        ' this form.
        lect.Close()
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Reads the route of the shipment in TextBox45, then its Origen and Destino elements, and
    ''' copies places, contacts, arrival dates and the de/a text fields into the form's controls.
    ''' </summary>
    Private Sub cargar_elementos_ruta()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim id As Integer
        Dim id_ruta As Integer
        Dim consulta As String
        id = Val(TextBox45.Text)
        consulta = "SELECT dp.id_ruta FROM prts_datos_porte AS dp
WHERE dp.id_porte_cabecera= " & id
        lect = cnx.consulta(consulta)
        While (lect.Read())
            ' If several data rows exist for the header, the last one read gives the route. A null
            ' route gives -1, and no rows at all leaves 0, so the element queries below then find
            ' nothing.
            id_ruta = IIf(IsDBNull(lect("id_ruta")), -1, lect("id_ruta"))
        End While
        lect.Close()

        Dim Origen As Integer
        Dim origen_pc As Integer

        ' tipo becomes 1 only when the route element's contact is found in
        ' prts_contactos_externos. That choice decides which contact list ComboBox2 is loaded from
        ' below.
        Dim tipo As Integer = 0
        consulta = "Select er.id_direccionDelegacion AS origen, er.Persona_contacto AS origen_pc, ce.id_contacto_externo As tipo, er.Fecha_llegada, de.tipo as tipo_, er.de_o, er.a_o, er.de_d, er.a_d FROM prts_elementos_ruta AS er
        LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo=er.Persona_contacto
        LEFT JOIN prts_direcciones_envio AS de ON de.id_direccionDelegacion=er.id_direccionDelegacion
        WHERE odp= 'Origen' AND id_ruta=" & id_ruta

        lect = cnx.consulta(consulta)
        Dim fecha_origen As DateTime
        Dim nombre_origen As String
        Dim de_o_origen As String
        Dim a_o_origen As String
        Dim de_d_origen As String
        Dim a_d_origen As String
        While lect.Read

            ' The address, contact, arrival date and tipo_ columns are assigned without a DBNull
            ' check, so a null in any of them throws here. Only the de/a columns fall back to "".
            Origen = lect("origen")
            origen_pc = lect("origen_pc")
            tipo = IIf(IsDBNull(lect("tipo")), 0, 1)
            fecha_origen = lect("Fecha_llegada")
            nombre_origen = lect("tipo_")
            de_o_origen = IIf(IsDBNull(lect("de_o")), "", lect("de_o"))
            a_o_origen = IIf(IsDBNull(lect("a_o")), "", lect("a_o"))
            de_d_origen = IIf(IsDBNull(lect("de_d")), "", lect("de_d"))
            a_d_origen = IIf(IsDBNull(lect("a_d")), "", lect("a_d"))
        End While
        lect.Close()

        Dim Destino As Integer
        Dim destino_pc As Integer
        Dim Tipo_d As Integer = 0
        consulta = "Select er.id_direccionDelegacion AS destino, er.Persona_contacto AS destino_pc, ce.id_contacto_externo As tipo, er.Fecha_llegada, de.tipo as tipo_, er.de_o, er.a_o, er.de_d, er.a_d FROM prts_elementos_ruta AS er
        LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo=er.Persona_contacto
        LEFT JOIN prts_direcciones_envio AS de ON de.id_direccionDelegacion=er.id_direccionDelegacion
        WHERE odp= 'Destino' AND id_ruta=" & id_ruta
        lect = cnx.consulta(consulta)
        Dim fecha_destino As DateTime
        Dim nombre_desinto As String
        Dim de_o_destino As String
        Dim a_o_destino As String
        Dim de_d_destino As String
        Dim a_d_destino As String
        While lect.Read

            Destino = lect("destino")
            destino_pc = lect("destino_pc")
            Tipo_d = IIf(IsDBNull(lect("tipo")), 0, 1)
            fecha_destino = lect("Fecha_llegada")
            nombre_desinto = lect("tipo_")
            de_o_destino = IIf(IsDBNull(lect("de_o")), "", lect("de_o"))
            a_o_destino = IIf(IsDBNull(lect("a_o")), "", lect("a_o"))
            de_d_destino = IIf(IsDBNull(lect("de_d")), "", lect("de_d"))
            a_d_destino = IIf(IsDBNull(lect("a_d")), "", lect("a_d"))
        End While
        lect.Close()

        TextBox1.ResetText()
        TextBox3.ResetText()
        TextBox6.ResetText()
        TextBox17.ResetText()

        ' Origen is an Integer, so it is turned into text and parsed back. A route with no Origen
        ' row leaves the value at 0.
        ComboBox5.SelectedValue = Integer.Parse(Origen)
        ComboBox2.SelectedValue = Integer.Parse(origen_pc)



        ComboBox9.Text = nombre_origen
        ComboBox14.SelectedValue = Integer.Parse(Destino)
        ComboBox13.SelectedValue = Integer.Parse(destino_pc)

        ComboBox10.Text = nombre_desinto
        DateTimePicker2.Value = fecha_origen
        DateTimePicker1.Value = fecha_destino

        TextBox31.ResetText()
        TextBox30.ResetText()
        TextBox33.ResetText()
        TextBox32.ResetText()

        TextBox31.Text = de_o_origen
        TextBox30.Text = a_o_origen
        TextBox33.Text = de_d_origen
        TextBox32.Text = a_d_origen


        TextBox22.ResetText()
        TextBox29.ResetText()
        TextBox35.ResetText()
        TextBox34.ResetText()

        TextBox22.Text = de_o_destino
        TextBox29.Text = a_o_destino
        TextBox35.Text = de_d_destino
        TextBox34.Text = a_d_destino

        ' The handler is detached while the contact list is rebuilt, so loading the items does not
        ' run ComboBox2_SelectedIndexChanged. The saved contact is selected again afterwards,
        ' because rebuilding the list replaces the items.
        If tipo = 1 Then
            CheckBox1.Checked = True
            RemoveHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
            cargarcontactoexterno(ComboBox2, tabla_03)
            AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
            ComboBox2.SelectedValue = Integer.Parse(origen_pc)
        Else
            CheckBox1.Checked = False
            RemoveHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
            cargarcontactoorigen(ComboBox2, tabla_03)
            AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
            ComboBox2.SelectedValue = Integer.Parse(origen_pc)
        End If
        tipo = 0

        'cargar elemento destino tipo
        If Tipo_d = 1 Then
            CheckBox2.Checked = True
            RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
            cargarcontactoexterno(ComboBox13, tabla_04)
            AddHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
            ComboBox13.SelectedValue = Integer.Parse(destino_pc)
        Else
            CheckBox2.Checked = False
            RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
            cargarcontactoorigen(ComboBox13, tabla_04)
            AddHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
            ComboBox13.SelectedValue = Integer.Parse(destino_pc)
        End If
        Tipo_d = 0

        ' The address combos are assigned again last, so whatever the checkbox and contact-list
        ' changes above did to them, they end on the loaded addresses.
        ComboBox5.SelectedValue = Integer.Parse(Origen)

        ComboBox14.SelectedValue = Integer.Parse(Destino)
        cnx.cerrarConexion()

    End Sub

End Class
