' Loads a shipment chosen by its number into the form, moves it forward between specific state
' codes, changes its subject, lists the logged-in employee's open shipments in a grid, and colours
' that grid by state. TextBox45 holds the shipment number and TextBox46 its revision. The
' LostFocus handler fills both, then fills the general tab from the header of that revision and
' calls the route, package and state loaders. The state buttons and the subject update read those
' two boxes. Every step opens the shared cnx connection if it is closed, and most read through the
' shared lect reader, closing it before the next query.
Imports MySqlConnector
Imports System.Globalization
Imports Renci.SshNet
Imports System.Text.RegularExpressions

Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the number box loses focus. The steps are ordered: the revision must be in
    ''' TextBox46 before the header query is built, because that query reads the revision back from
    ''' the box.
    ''' </summary>
    Private Sub TextBox45_LostFocus(sender As Object, e As EventArgs) Handles TextBox45.LostFocus
        ' An empty number (the form being cleared) has no shipment to load.
        If TextBox45.Text = "" Then Exit Sub
        If Not cnx.isOpen Then cnx.abrirConexion()
        ' Val reads only leading digits, so "12ab" gives 12 and text with no leading digit gives
        ' 0, which then looks up shipment 0.
        Dim id_porte As Integer = Val(TextBox45.Text)
        ' ifnull turns "no header rows" into 0, so TextBox46 shows "0" instead of staying blank.
        Dim sql As String = "Select ifnull(Max(revision_porte),0) As m FROM prts_cabecera_portes As cp WHERE cp.id_propio=" & id_porte ' seleccionamos el numero maximo de revisiones para el id_propio del porte descrito anteriormente
        ' max_rev is typed Object, so Read and the ("m") lookup below are late-bound calls on
        ' whatever cnx.consulta returns.
        Dim max_rev As Object = cnx.consulta(sql)
        Do While max_rev.Read <> False
            TextBox46.Text = max_rev("m")
        Loop
        max_rev.Close()

        Dim sql_porte As String = "SELECT dp.id_ruta, dp.numero_seguimiento, revision_porte FROM prts_datos_porte AS dp
WHERE dp.id_porte_cabecera= " & id_porte

        ' If this shipment has no data row, the handler stops here, and the general tab, route,
        ' packages and state history keep whatever they showed before.
        lect = cnx.consulta(sql_porte)
        If lect.HasRows = False Then ' if para controlar que se ha encontrado un elemento
            lect.Close()
            Exit Sub
        End If
        While lect.Read()
            ' IsDBNull guards the assignment because a DBNull value cannot become Text; IIf
            ' returns Object, and VB converts it to String implicitly.
            TextBox28.Text = IIf(IsDBNull(lect("id_ruta")), "", lect("id_ruta"))
            TextBox20.Text = IIf(IsDBNull(lect("numero_seguimiento")), "", lect("numero_seguimiento"))
            ' This overwrites the maximum revision from the first query with the revision of the
            ' last row read, and whatever revision is left in TextBox46 picks the header and data
            ' row the next query loads.
            TextBox46.Text = IIf(IsDBNull(lect("revision_porte")), "", lect("revision_porte"))
        End While
        lect.Close()
        cnx.cerrarConexion()

        'PESTAÑA GENERAL
        'Buscamos la informacion sobre el porte cargado y el asunto seleccionado, si es que hay alguno
        If Not cnx.isOpen Then cnx.abrirConexion()
        ' The header is joined to its subject, requesting employee, open state and the data row of
        ' the same revision. Because ep.fecha_fin is null sits in WHERE, a header with no open
        ' state returns no row at all, despite the LEFT JOIN.
        Dim sql_asunto As String = "SELECT
	ast.asunto,
    cp.id_asunto,
	cp.clasificacion_envio,
	cp.palabra_clave,
	em.nombre_completo,
	te.tipo_estado,
	dp.numero_seguimiento,
    cp.observaciones,
    cp.id_albaran,
    cp.id_inventario,
    dp.codigo_agencia,
    dp.entrega_servicio,
    dp.otros_destinatarios,
    cp.id_subasunto,
    dp.prioridad_entrega
FROM
	prts_cabecera_portes AS cp
	LEFT JOIN asuntos AS ast ON ast.id_asunto = cp.id_asunto
	LEFT JOIN empleados AS em ON em.cod_empleado = cp.solicitante
	LEFT JOIN prts_estados_porte AS ep ON ep.id_propio = cp.id_propio
	LEFT JOIN prts_tipos_estado AS te ON te.id_tipo_estado = ep.id_tipo_estado
	LEFT JOIN prts_datos_porte AS dp ON dp.id_porte_cabecera = cp.id_propio AND dp.revision_porte = cp.revision_porte
WHERE
	cp.id_propio = " & id_porte & " and cp.revision_porte = " & CInt(Val(TextBox46.Text)) & " and ep.fecha_fin is null
	GROUP BY ast.asunto"

        ' If the query returns several rows, one per subject group, the loop below keeps the
        ' values of the last one.
        lect = cnx.consulta(sql_asunto)
        Dim cliente_solicitante As String = ""

        ' The Integer locals start at 0, not -1, so -1 only marks a NULL column in a row that was
        ' read. With no row, the checks against -1 below pass with 0.
        Dim id_asunto As Integer
        Dim clasificacion_envio As String = ""
        Dim palabra_clave As String = ""
        Dim nombre_completo As String = ""
        Dim tipo_estado As String = ""
        Dim numero_seguimiento As String = ""
        Dim observaciones As String = ""
        Dim albaran As Integer
        Dim inventario As Integer
        Dim codigo_agencia As Integer
        ' These String locals start as Nothing, and VB compares Nothing equal to "", so the later
        ' checks against "" treat a missing row like an empty column.
        Dim entrega_servicio As String
        Dim otros_destinatarios As String
        Dim id_subasunto As Integer
        Dim prioridad_entrega As String

        While lect.Read()
            clasificacion_envio = IIf(IsDBNull(lect("clasificacion_envio")), "", lect("clasificacion_envio"))
            cliente_solicitante = IIf(IsDBNull(lect("asunto")), "", lect("asunto"))
            id_asunto = IIf(IsDBNull(lect("id_asunto")), -1, lect("id_asunto"))
            palabra_clave = IIf(IsDBNull(lect("palabra_clave")), "", lect("palabra_clave"))
            nombre_completo = IIf(IsDBNull(lect("nombre_completo")), "", lect("nombre_completo"))
            tipo_estado = IIf(IsDBNull(lect("tipo_estado")), "", lect("tipo_estado"))
            numero_seguimiento = IIf(IsDBNull(lect("numero_seguimiento")), "", lect("numero_seguimiento"))
            observaciones = IIf(IsDBNull(lect("observaciones")), "", lect("observaciones"))
            albaran = IIf(IsDBNull(lect("id_albaran")), -1, lect("id_albaran"))
            inventario = IIf(IsDBNull(lect("id_inventario")), -1, lect("id_inventario"))
            codigo_agencia = IIf(IsDBNull(lect("codigo_agencia")), -1, lect("codigo_agencia"))
            entrega_servicio = IIf(IsDBNull(lect("entrega_servicio")), "", lect("entrega_servicio"))
            otros_destinatarios = IIf(IsDBNull(lect("otros_destinatarios")), "", lect("otros_destinatarios"))
            id_subasunto = IIf(IsDBNull(lect("id_subasunto")), -1, lect("id_subasunto"))
            prioridad_entrega = IIf(IsDBNull(lect("prioridad_entrega")), "", lect("prioridad_entrega"))

        End While
        lect.Close()
        ' Every radio button in GroupBox4 is set explicitly, so a button left checked by a
        ' previous shipment is cleared when it does not match.
        For Each ctrl As Control In GroupBox4.Controls 'por cada elemento de la GroupBox donde están los tipos de servicio elegidos
            If TypeOf ctrl Is RadioButton Then
                Dim auxRadioButton As RadioButton = CType(ctrl, RadioButton)

                ' Only the first five characters of prioridad_entrega are matched against each
                ' button's text. A shipment without it (none found) leaves the buttons as they are.
                If prioridad_entrega = "" Then
                ElseIf auxRadioButton.Text.Contains(prioridad_entrega.Substring(0, 5)) Then
                    auxRadioButton.Checked = True
                Else
                    auxRadioButton.Checked = False
                End If
            End If
        Next

        '2.Identificar y cargar asunto/subsunto
        If id_asunto <> -1 Then
            ' Changing ComboBox3's selection raises ComboBox3_SelectedIndexChanged, which reloads
            ' ComboBox21's list. The subsubject is therefore set afterwards, so it is chosen from
            ' the reloaded list.
            ComboBox3.SelectedValue = id_asunto
        End If
        If Not id_subasunto = -1 Then
            ComboBox21.SelectedValue = id_subasunto
        End If

        ' The agency combo and its two text boxes are reset first, so a shipment without an agency
        ' does not keep the previous shipment's agency.
        LimpiarFormulario.VaciarCombo(ComboBox15)
        TextBox37.ResetText()
        TextBox36.ResetText()


        If Not codigo_agencia = -1 Then
            ComboBox15.SelectedValue = codigo_agencia
        End If

        LimpiarFormulario.VaciarCombo(ComboBox19)

        If Not entrega_servicio = "" Then
            ' SelectedText writes into the combo's editable text rather than choosing a list item
            ' by value, unlike the other combos here.
            ComboBox19.SelectedText = entrega_servicio
        End If
        ' Both combos go through VaciarCombo before their values are set. The subject change at
        ' 125 also passed ComboBox7 to it, so the albaran is set only after that.
        LimpiarFormulario.VaciarCombo(ComboBox7)
        LimpiarFormulario.VaciarCombo(ComboBox8)
        If Not albaran = -1 Then ComboBox7.SelectedValue = albaran

        If Not inventario = -1 Then ComboBox8.SelectedValue = inventario

        TextBox18.Text = palabra_clave

        TextBox41.Text = otros_destinatarios

        TextBox44.Text = tipo_estado

        TextBox20.Text = numero_seguimiento

        TextBox8.Text = observaciones

        ' Matching is on the exact button text. When nothing matches, no button is changed, so the
        ' previous shipment's choice stays checked.
        For Each ctrl As Control In GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls 'por cada elemento de la GroupBox donde están los tipos de servicio elegidos
            If TypeOf ctrl Is RadioButton Then
                If ctrl.Text = clasificacion_envio Then
                    Dim radio_c As RadioButton
                    radio_c = ctrl
                    radio_c.Checked = True
                End If

            End If

        Next

        ' These loaders run only when a data row was found, since the handler exits earlier
        ' otherwise.
        cargar_elementos_ruta()
        Cargar_bultos()
        historico_estados_porte()
        cargarnuevoestado()
    End Sub

    ''' <summary>
    ''' Moves the shipment from open state 5 to state 6. It reads the open state row, closes it and
    ''' inserts the new one under the same revision and _auth_id, then sets nuevo_estadoTexto to
    ''' "recogido" and calls mandar_email_solicitado.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        If Not cnx.isOpen Then cnx.abrirConexion()
        Dim estado_actual As Integer
        Dim fecha_cambio As String
        ' The timestamp is formatted as MySQL datetime text. The same value both ends the old
        ' state and starts the new one, so the history has no gap between them.
        fecha_cambio = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim sql_estado As String = "SELECT
	id_tipo_estado FROM prts_estados_porte 
    WHERE id_propio = " & CInt(Val(TextBox45.Text)) & " And fecha_fin Is NULL"
        lect = cnx.consulta(sql_estado)
        ' With no open state row, estado_actual stays 0 and the else branch shows the message.
        ' With several open rows, the last one read decides.
        While lect.Read()
            estado_actual = lect("id_tipo_estado")
        End While
        lect.Close()
        cnx.cerrarConexion()

        If estado_actual = 5 Then
            If Not cnx.isOpen Then cnx.abrirConexion()
            Dim sql_borrado As String = "UPDATE prts_estados_porte SET fecha_fin='" & fecha_cambio & "' WHERE id_propio= " & CInt(Val(TextBox45.Text)) & " and fecha_fin is null" 'cerramos el borrado del estado com la fecha actual
            Dim sqlBusquedaCambioPremium As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES (" & CInt(Val(TextBox45.Text)) & ", 6, '" & fecha_cambio & "', " & CInt(Val(TextBox46.Text)) & ", " & _auth_id & ")"
            ' The UPDATE must run before the INSERT, because it closes every open row of this
            ' shipment. Run afterwards, it would also close the state just inserted.
            cnx.manipuladorDatos(sql_borrado)
            cnx.manipuladorDatos(sqlBusquedaCambioPremium)
            cnx.cerrarConexion()
            nuevo_estadoTexto = "recogido"
            mandar_email_solicitado(0)
        Else
            MsgBox("El porte indicado no esta en estado de recoger por la agencia")
        End If
    End Sub

    ''' <summary>
    ''' Same flow as Button17_Click, but from open state 7 to state 8, with nuevo_estadoTexto set to
    ''' "entregado".
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        If Not cnx.isOpen Then cnx.abrirConexion()
        Dim estado_actual As Integer
        Dim fecha_cambio As String
        fecha_cambio = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim sql_estado As String = "SELECT
	id_tipo_estado FROM prts_estados_porte 
    WHERE id_propio = " & CInt(Val(TextBox45.Text)) & " And fecha_fin Is NULL"
        lect = cnx.consulta(sql_estado)
        While lect.Read()
            estado_actual = lect("id_tipo_estado")
        End While
        lect.Close()
        cnx.cerrarConexion()

        If estado_actual = 7 Then
            If Not cnx.isOpen Then cnx.abrirConexion()
            Dim sql_borrado As String = "UPDATE prts_estados_porte SET fecha_fin='" & fecha_cambio & "' WHERE id_propio= " & CInt(Val(TextBox45.Text)) & " and fecha_fin is null" 'cerramos el borrado del estado com la fecha actual
            Dim sqlBusquedaCambioPremium As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES (" & CInt(Val(TextBox45.Text)) & ", 8, '" & fecha_cambio & "', " & CInt(Val(TextBox46.Text)) & ", " & _auth_id & ")"
            cnx.manipuladorDatos(sql_borrado)
            cnx.manipuladorDatos(sqlBusquedaCambioPremium)
            cnx.cerrarConexion()
            nuevo_estadoTexto = "entregado"
            mandar_email_solicitado(0)
        Else
            MsgBox("El porte indicado no esta en seguimiento")
        End If
    End Sub

    ''' <summary>
    ''' Writes the subject and subsubject chosen in ComboBox3 and ComboBox21 into the header row of
    ''' the loaded number and revision.
    ''' </summary>
    Private Sub Label7_DoubleClick(sender As Object, e As EventArgs) Handles Label7.DoubleClick
        ' With no shipment loaded there is nothing to change.
        If TextBox45.Text = "" Or TextBox46.Text = "" Then Exit Sub
        ' Both boxes must hold whole numbers, because the implicit String-to-Integer conversion
        ' throws on non-numeric text, unlike the Val calls in the other handlers.
        Dim id_porte As Integer = TextBox45.Text
        Dim revision_porte As Integer = TextBox46.Text
        If Not cnx.isOpen Then cnx.abrirConexion()
        If ComboBox3.Text = "" Then
            MsgBox("No ha indicado ningun asunto")
        Else
            ' Both ids are written as quoted literals. An unselected ComboBox21 has a
            ' SelectedValue of Nothing, which concatenates as an empty string.
            Dim sql_asunto As String = "UPDATE prts_cabecera_portes SET id_asunto = '" & ComboBox3.SelectedValue & "', id_subasunto = '" & ComboBox21.SelectedValue & "' WHERE id_propio = " & id_porte & " AND revision_porte = " & revision_porte
            cnx.manipuladorDatos(sql_asunto)
            cnx.cerrarConexion()
            MsgBox("El asunto se ha modificado")
        End If
    End Sub

    ''' <summary>
    ''' After rows are deleted, it renumbers the first column from 1 and shows the row count.
    ''' Example: removing row 2 of 4 leaves 1, 3, 4, which become 1, 2, 3, and TextBox19 shows 3.
    ''' When no rows remain, neither is updated, so TextBox19 keeps the old count.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        If DataGridView1.Rows.Count > 0 Then
            Dim index As Integer = 1
            For Each fila In DataGridView1.Rows
                DataGridView1.Rows(fila.index).Cells(0).Value = index
                index += 1
            Next
            TextBox19.Text = DataGridView1.Rows.Count
        End If
    End Sub

    ''' <summary>
    ''' A new subject reloads both dependent lists from tabla_15 and tabla_21, then passes ComboBox7
    ''' to VaciarCombo so no albaran from the old subject stays chosen.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        'ASUNTO
        cargaralbaranes(ComboBox7, tabla_15)
        cargarsubasuntos(ComboBox21, tabla_21)
        LimpiarFormulario.VaciarCombo(ComboBox7)
    End Sub

    ''' <summary>
    ''' The inventory list is loaded only when the box becomes checked. Unchecking leaves
    ''' ComboBox8's list as it is.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs)
        If CheckBox5.Checked = True Then
            cargarinventario(ComboBox8, tabla_16)
        End If
    End Sub

    ''' <summary>
    ''' Fills DataGridView2 with shipments where the employee group from obtener_grupo_empleados is
    ''' a route contact or the requester. ids_empleado is placed inside SQL IN lists, so it must be
    ''' a comma-separated list of ids.
    ''' </summary>
    Private Sub CargarMisPortes()
        'PARA FILTRAR CUANDO EL EMPLEADO LOGADO TENGA UN ESTADO CONCRETO DEL PORTE (Definir en el if los estados que tendran acceso restringido)
        Dim ids_empleado As String = obtener_grupo_empleados(_auth_id)
        If Not cnx.isOpen Then cnx.abrirConexion()
        ' The inner query keeps each header's latest data revision, limited to open state types
        ' below 8 or equal to 9. b1 counts packages as the highest orden_bulto per route at the
        ' latest package revision; orders 1, 2, 3 give total_bultos 3. The INNER JOIN on b1 drops
        ' shipments whose route has no packages, and the outer WHERE drops open state 12.
        Dim Consulta2 As String = "SELECT
	cp.id_propio,
	de_o.nombre_direccion AS nombre_origen,
	ast.asunto,
	te.tipo_estado,
	de_d.nombre_direccion AS nombre_destino,
	b1.total_bultos,
	dp.entrega_agencia,
	dp.entrega_servicio,
	r.Fecha_salida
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
	LEFT JOIN prts_cabecera_portes as cp ON cp.id_propio=dp.id_porte_cabecera 
	LEFT JOIN prts_elementos_ruta as er ON er.id_ruta=dp.id_ruta
	LEFT JOIN prts_estados_porte as e ON e.id_propio=dp.id_porte_cabecera AND e.fecha_fin IS NULL 
	WHERE
		dp.revision_porte = (SELECT MAX( d2.revision_porte ) FROM prts_datos_porte AS d2 WHERE d2.id_porte_cabecera = dp.id_porte_cabecera) AND
		((er.Persona_contacto IN (" & ids_empleado & ") AND (e.id_tipo_estado < 8 or e.id_tipo_estado = 9)) OR (cp.solicitante IN (" & ids_empleado & ") AND (e.id_tipo_estado < 8 or e.id_tipo_estado = 9)))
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
        Dim MyConString As String = cnx.conectionString
        Dim dataAdapter As New MySqlDataAdapter()
        Dim bSource As New BindingSource()

        'aquí generaríamos el código para rellenar el dataTable
        dataAdapter = New MySqlDataAdapter(Consulta2, MyConString)
        Dim commandBuilder As New MySqlCommandBuilder(dataAdapter)
        Dim elTable As New DataTable

        ' Populate the DataTable
        elTable.Reset()
        ' The invariant locale sets how the table compares strings when sorting and filtering.
        elTable.Locale = CultureInfo.InvariantCulture
        dataAdapter.Fill(elTable)
        bSource.DataSource = elTable ' Just binding BindingSource with DataTable.
        DataGridView2.DataSource = bSource  ' bind DataGridView with BindingSource and here you got displaying Data.

        cnx.cerrarConexion()

        ' Columns are looked up by the aliases in Consulta2. Renaming an alias there makes these
        ' lookups return nothing and fail.
        DataGridView2.Columns("id_propio").Visible = True
        DataGridView2.Columns("nombre_origen").Visible = True
        DataGridView2.Columns("asunto").Visible = True
        DataGridView2.Columns("tipo_estado").Visible = True
        DataGridView2.Columns("nombre_destino").Visible = True
        DataGridView2.Columns("total_bultos").Visible = True
        DataGridView2.Columns("entrega_agencia").Visible = True
        DataGridView2.Columns("entrega_servicio").Visible = True
        DataGridView2.Columns("Fecha_salida").Visible = True

        DataGridView2.Columns("id_propio").Width = 100
        DataGridView2.Columns("nombre_origen").Width = 97
        DataGridView2.Columns("asunto").Width = 93
        DataGridView2.Columns("tipo_estado").Width = 97
        DataGridView2.Columns("nombre_destino").Width = 100
        DataGridView2.Columns("total_bultos").Width = 93
        DataGridView2.Columns("entrega_agencia").Width = 97
        DataGridView2.Columns("entrega_servicio").Width = 97
        DataGridView2.Columns("Fecha_salida").Width = 97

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
        'ahora necesitamos copiar un dataTable mio para poder aplicar luego el filtro de busqueda en la tabla
        tabla_filtro_portes = elTable.Copy()

    End Sub

    ''' <summary>
    ''' Column index 3 is tipo_estado, from the column order of Consulta2 (id_propio, nombre_origen,
    ''' asunto, tipo_estado). Every row is recoloured on each formatting event. Matching is exact,
    ''' accent included. NULL and "abierto" share grey, and any other text keeps the row's current
    ''' colour.
    ''' </summary>
    Private Sub dgv_CellFormatting(ByVal sender As System.Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles DataGridView2.CellFormatting
        For Each filaActual As DataGridViewRow In DataGridView2.Rows 'funciona poniendo en el evento el DataGridView en el dataGridView1.CellFormatting
            If IsDBNull(filaActual.Cells(3).Value) Then
                filaActual.DefaultCellStyle.BackColor = Color.Gray
            ElseIf filaActual.Cells(3).Value = "abierto" Then
                filaActual.DefaultCellStyle.BackColor = Color.Gray
            ElseIf filaActual.Cells(3).Value = "solicitado" Then
                filaActual.DefaultCellStyle.BackColor = Color.IndianRed
            ElseIf filaActual.Cells(3).Value = "en gestión" Then
                filaActual.DefaultCellStyle.BackColor = Color.DeepSkyBlue
            ElseIf filaActual.Cells(3).Value = "comunicado agencia" Then
                filaActual.DefaultCellStyle.BackColor = Color.Green
            ElseIf filaActual.Cells(3).Value = "recogido" Then
                filaActual.DefaultCellStyle.BackColor = Color.Gold
            ElseIf filaActual.Cells(3).Value = "entregado" Then
                filaActual.DefaultCellStyle.BackColor = Color.Chartreuse
            ElseIf filaActual.Cells(3).Value = "incidencia" Then
                filaActual.DefaultCellStyle.BackColor = Color.Red
            End If
        Next

    End Sub

    ''' <summary>
    ''' Button1 is always enabled for holders of "cambiar_estados". Everyone else gets it disabled
    ''' only while TextBox44 shows "solicitado" or "en gestión". TextBox44 gets the state text from
    ''' the LostFocus handler, so the result follows the shipment loaded last.
    ''' </summary>
    Private Sub permiso_estados()
        'Si tiene permiso para cambiarlos cualquier estado, siempre podrà
        If _permisos.Contains("cambiar_estados") Then

            Button1.Enabled = True
        Else
            'Si no es el solicitante comprobaremos que no estè ni solicitado ni en gestion para poder cambiar los estados
            If TextBox44.Text = "solicitado" Or TextBox44.Text = "en gestión" Then
                Button1.Enabled = False
            Else
                Button1.Enabled = True
            End If
        End If

    End Sub
End Class
