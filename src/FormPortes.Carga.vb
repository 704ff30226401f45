' Fills the transport-shipment form from a MySQL database through the Conexion wrapper and lets
' the user move a shipment into a new state. On load, the form binds its lookup combos (subjects,
' employees, incident states, agencies, services) and caches state names in tipo_estado. From the
' text in TextBox44 it builds the list of allowed next states, and it fills DataGridView4 with the
' latest revision of every shipment whose current state is still open. Each loader opens cnx if it
' is closed and closes it before returning, so none of them relies on the connection staying open
' after another has run. Double-clicking a grid row picks a shipment and, in the "solicitado"
' case, closes its open state row, inserts a new one and refreshes the grid and combos.
Imports MySqlConnector
Imports System.Data.Common
Imports System.Threading



Partial Public Class FormPortes
    Inherits System.Windows.Forms.Form

    Public destinatarios As ArrayList = New ArrayList
    Public adjuntos As ArrayList = New ArrayList
    Public rel_nombre As Hashtable = New Hashtable

    Dim cnx As Conexion = New Conexion
    Dim cnx2 As Conexion = New Conexion

    Dim frmtransporte As Form = New Form
    Dim combotransp As ComboBox = New ComboBox
    ''' <summary>
    ''' State names keyed by integer state id, filled by precargartablaestados and read by
    ''' cargarnuevoestado when it builds ComboBox7's choices.
    ''' </summary>
    Dim tipo_estado As Hashtable = New Hashtable

    Dim tablaemail As DataTable = New DataTable

    Dim tablaemailorigen As DataTable = New DataTable
    Dim tablaemaildestino As DataTable = New DataTable
    Dim tablaemailestados As DataTable = New DataTable
    Dim tablaemailgenerales As DataTable = New DataTable
    Dim tablaemailcontorigen As DataTable = New DataTable
    Dim tablaemailcontdestino As DataTable = New DataTable
    Dim bultos_nombre As Integer = 0
    Dim posiciontextGB4 As Integer = 0
    Dim incr_posicion As Integer = 40
    Dim orden As Integer = 100

    Dim tabla1 As DataTable = New DataTable
    Dim tabla3 As DataTable = New DataTable

    '------------para la carga de datos en el formulario
    Dim tabla101 As DataTable = New DataTable
    ''' <summary>
    ''' Each agency or service combo gets its own table so that no two combos share a DataSource.
    ''' </summary>
    Dim tabla102 As DataTable = New DataTable
    Dim tabla103 As DataTable = New DataTable
    Dim tabla104 As DataTable = New DataTable
    Dim tabla105 As DataTable = New DataTable
    Dim tabla106 As DataTable = New DataTable
    Dim tabla107 As DataTable = New DataTable
    Dim tabla108 As DataTable = New DataTable
    Dim tabla109 As DataTable = New DataTable
    '-----------------

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub FormPortes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Timer2.Start() 'activamos temporizador para refrescar datos
            ' Binding DataSource below raises SelectedIndexChanged, so the handler stays detached
            ' until the end of the Try. If a MySqlException is thrown first, the handler is never
            ' reattached.
            RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged 'metemos esto para que no se active al cargar el formulario 
            ' Any later change to TextBox11 reloads the shipment grid.
            AddHandler TextBox11.TextChanged, New EventHandler(AddressOf Me.cargarPortesOrigen_Destino)
            cargarasuntos() 'para rellenar los combobox por defecto
            cargarresponsableincidencia()
            cargarsolicitante()
            cargarestadoincidencias()

            ' Separate tables matter here: combos bound to the same DataSource share one binding
            ' position, so choosing an agency in one combo would change all of them.
            cargaAgenciastr(ComboBox2, tabla101)
            cargaAgenciastr(ComboBox13, tabla102)
            cargaAgenciastr(ComboBox3, tabla103)
            cargaAgenciastr(ComboBox4, tabla104)
            cargaAgenciastr(ComboBox8, tabla105)
            cargaAgenciastr(ComboBox9, tabla106)
            cargaAgenciastr(ComboBox10, tabla107)
            cargaAgenciastr(ComboBox11, tabla108)
            cargaservicios(ComboBox12, tabla109)

            ' ComboBox6 must already be bound (cargarsolicitante above) for this value to match an
            ' employee code.
            ComboBox6.SelectedValue = CInt(_auth_id)
            'selección automático del solicitante (usuario modificador detectado en base a obtener_auth_id_registro(), que devuelve el _auth_id_login=identificador usuario, campos usuario password
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            permiso_ver_gestiones()
            permiso_estados()
            ' The handler is attached before the text is set, so the assignment below triggers
            ' permiso_estados again, this time with "abierto".
            AddHandler TextBox44.TextChanged, New EventHandler(AddressOf Me.permiso_estados)
            TextBox44.Text = "abierto" 'elegimos un estado para inicializar porque sino da problemas con la carga de estados inicial
            ' Must run before cargarnuevoestado, which looks up names in tipo_estado. A missing id
            ' returns Nothing from the Hashtable, and the choice then has no display text.
            precargartablaestados() 'cargamos tablas necesarias para cargar estados
            cargarnuevoestado() 'carga elección estados cuando se solicita un nuevo porte
            cargarPortesOrigen_Destino()
            AddHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
        Catch myerror As MySqlException
            MessageBox.Show("Error de Conexión a la Base de Datos: " + myerror.Message)
        End Try

        ' This runs outside the Try, so it also runs after a caught connection error. Exceptions
        ' other than MySqlException are not caught and skip it.
        LimpiarFormulario.VaciarCombo(ComboBox5)
        LimpiarFormulario.VaciarCombo(ComboBox1)
        LimpiarFormulario.VaciarCombo(ComboBox2)
        LimpiarFormulario.VaciarCombo(ComboBox3)
        LimpiarFormulario.VaciarCombo(ComboBox4)
        LimpiarFormulario.VaciarCombo(ComboBox8)
        LimpiarFormulario.VaciarCombo(ComboBox9)
        LimpiarFormulario.VaciarCombo(ComboBox10)
        LimpiarFormulario.VaciarCombo(ComboBox11)
        LimpiarFormulario.VaciarCombo(ComboBox12)
        LimpiarFormulario.VaciarCombo(ComboBox13)
        LimpiarFormulario.VaciarCombo(ComboBoxAsuntoDatosGenerales)
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Closing this form ends the message loop of the UI thread, not just the form.
    ''' </summary>
    Private Sub FormPortes_Closed(sender As System.Object, e As System.EventArgs) Handles MyBase.Closed
        Application.ExitThread()

    End Sub

    'en uso
    Private Sub cargarasuntos()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As DataTable = New DataTable
        ' Only subjects whose book state is neither 'Cerrado' nor 'Terminado' are listed, sorted
        ' by subject name.
        Dim consulta As String = "SELECT asunto, id_asunto from asuntos WHERE estado_asunto_libro <> 'Cerrado' AND estado_asunto_libro <> 'Terminado' ORDER BY asunto" 'las rutas las obtengo en base al asunto existente mediante el dv_ruta.
        Dim cmd As MySqlDataAdapter = New MySqlDataAdapter(consulta, cnx.conexion)
        cmd.Fill(tabla)
        ComboBoxAsuntoDatosGenerales.DataSource = tabla
        ComboBoxAsuntoDatosGenerales.DisplayMember = "asunto"
        ComboBoxAsuntoDatosGenerales.ValueMember = "id_asunto"
        cnx.cerrarConexion()
    End Sub

    'en uso
    Private Sub cargaAgenciastr(sender As ComboBox, tbl As DataTable)
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim consulta As String = "SELECT id_agencia, agencia FROM agencias_de_transporte ORDER BY agencia"
        Dim cmd As MySqlDataAdapter = New MySqlDataAdapter(consulta, cnx.conexion)
        ' The table is cleared before filling, so calling this again for the same combo replaces
        ' rows instead of appending duplicates.
        tbl.Clear()
        cmd.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = "agencia"
        sender.ValueMember = "id_agencia"
        cnx.cerrarConexion()
    End Sub

    'OK
    Private Sub cargaservicios(sender As ComboBox, tbl As DataTable)
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        ' With no ORDER BY, services appear in whatever order the server returns them.
        Dim consulta As String = "SELECT id_servicios, servicio FROM prts_servicios"
        Dim cmd As MySqlDataAdapter = New MySqlDataAdapter(consulta, cnx.conexion)
        tbl.Clear()
        cmd.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = "servicio"
        sender.ValueMember = "id_servicios"
        cnx.cerrarConexion()
    End Sub
    'en uso
    Private Sub cargarestadoincidencias()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As DataTable = New DataTable
        Dim consulta As String = "SELECT * from prts_estados_incidencias"
        Dim cmd As MySqlDataAdapter = New MySqlDataAdapter(consulta, cnx.conexion)
        cmd.Fill(tabla)
        ComboBox1.DataSource = tabla
        ComboBox1.DisplayMember = "estado_incidencia"
        ComboBox1.ValueMember = "id_estado_incidencias"
        cnx.cerrarConexion()
    End Sub



    'en uso
    Private Sub cargarsolicitante()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As DataTable = New DataTable
        Dim consulta As String = "SELECT cod_empleado, nombre_completo, tlf_largo FROM empleados"
        Dim cmd As MySqlDataAdapter = New MySqlDataAdapter(consulta, cnx.conexion)
        cmd.Fill(tabla)
        ComboBox6.DataSource = tabla
        ComboBox6.DisplayMember = "nombre_completo"
        ComboBox6.ValueMember = "cod_empleado"
        cnx.cerrarConexion()
    End Sub


    'en uso
    Private Sub cargarresponsableincidencia()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As DataTable = New DataTable
        ' Same query as cargarsolicitante, but it fills a separate table so the responsible and
        ' requester combos select independently.
        Dim consulta As String = "SELECT cod_empleado, nombre_completo, tlf_largo FROM empleados"
        Dim cmd As MySqlDataAdapter = New MySqlDataAdapter(consulta, cnx.conexion)
        cmd.Fill(tabla)
        ComboBox5.DataSource = tabla
        ComboBox5.DisplayMember = "nombre_completo"
        ComboBox5.ValueMember = "cod_empleado"
        cnx.cerrarConexion()
    End Sub


    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
    End Sub


    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
    End Sub

    ''' <summary>
    ''' Reads every row of prts_tipos_estado through the shared reader lect and stores each id with
    ''' its name in tipo_estado.
    ''' </summary>
    Private Sub precargartablaestados()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        Dim consulta As String = "SELECT * FROM prts_tipos_estado"
        lect = cnx.consulta(consulta)
        While lect.Read
            If Not tipo_estado.ContainsKey(lect.Item("id_tipo_estado") & "") Then
                tipo_estado.Add(Integer.Parse(CStr(lect.Item("id_tipo_estado"))), lect.Item("tipo_estado"))
            End If
        End While
        ' The reader has to be closed before the connection is closed and before cnx runs another
        ' query.
        lect.Close()
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Builds the list of states a shipment may move to, based on the exact current-state text in
    ''' TextBox44, and binds it to ComboBox7. Text that matches no branch, or "con revisión", leaves
    ''' the table empty, so the combo offers no choice. Example: "comunicado agencia" adds ids 6, 7,
    ''' 2 and 9 in that order, each with its name from tipo_estado.
    ''' </summary>
    Sub cargarnuevoestado()
        Dim tabla As DataTable = New DataTable
        tabla.Columns.Add("id", GetType(Integer))
        tabla.Columns.Add("estado", GetType(String))
        If TextBox44.Text = "abierto" Then
            tabla.Rows.Add(2, tipo_estado(2))
            tabla.Rows.Add(9, tipo_estado(9))

        ElseIf TextBox44.Text = "solicitado" Then
            tabla.Rows.Add(4, tipo_estado(4))
            tabla.Rows.Add(1, tipo_estado(1))
            tabla.Rows.Add(9, tipo_estado(9))

        ElseIf TextBox44.Text = "con revisión" Then
        ElseIf TextBox44.Text = "en gestión" Then
            tabla.Rows.Add(5, tipo_estado(5))
            tabla.Rows.Add(2, tipo_estado(2))
            tabla.Rows.Add(9, tipo_estado(9))

        ElseIf TextBox44.Text = "comunicado agencia" Then
            tabla.Rows.Add(6, tipo_estado(6))
            tabla.Rows.Add(7, tipo_estado(7))
            tabla.Rows.Add(2, tipo_estado(2))
            tabla.Rows.Add(9, tipo_estado(9))

        ElseIf TextBox44.Text = "recogido" Then
            tabla.Rows.Add(7, tipo_estado(7))
            tabla.Rows.Add(8, tipo_estado(8))
            tabla.Rows.Add(2, tipo_estado(2))
            tabla.Rows.Add(9, tipo_estado(9))

        ElseIf TextBox44.Text = "seguimiento" Then
            tabla.Rows.Add(8, tipo_estado(8))
            tabla.Rows.Add(11, tipo_estado(11))
            tabla.Rows.Add(9, tipo_estado(9))

        ElseIf TextBox44.Text = "entregado" Then
            tabla.Rows.Add(12, tipo_estado(12))
            tabla.Rows.Add(11, tipo_estado(11))
            tabla.Rows.Add(9, tipo_estado(9))

        ElseIf TextBox44.Text = "incidencia" Then
            tabla.Rows.Add(4, tipo_estado(4))
            tabla.Rows.Add(10, tipo_estado(10))

        ElseIf TextBox44.Text = "solicitada devolución" Then
            tabla.Rows.Add(4, tipo_estado(4))
            tabla.Rows.Add(9, tipo_estado(9))


        ElseIf TextBox44.Text = "devuelto" Then
            tabla.Rows.Add(4, tipo_estado(4))
            tabla.Rows.Add(9, tipo_estado(9))
        ElseIf TextBox44.Text = "cerrado" Then
            tabla.Rows.Add(12, tipo_estado(12))

        End If
        ComboBox7.DataSource = tabla
        ComboBox7.DisplayMember = "estado"
        ComboBox7.ValueMember = "id"

    End Sub

    Sub borrar_filas_datagrid()
        DataGridView4.Rows.Clear()
    End Sub

    'OK
    Public Sub cargarPortesOrigen_Destino()
        borrar_filas_datagrid()
        cargarPortesMisGestiones()
    End Sub

    'OK
    Private Sub cargarPortesMisGestiones()
        DataGridView4.Rows.Clear()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        ' The inner query keeps, for each shipment header, only rows whose revision equals that
        ' header's highest revision. For example, a header with revisions 1, 2 and 3 yields only
        ' its revision-3 row. The bundle subquery groups by route and takes MAX(orden_bulto) as
        ' the bundle total. Because it is an INNER JOIN, shipments whose route has no bundles are
        ' dropped. The WHERE on ep keeps only the state row with no fecha_fin and an id other than
        ' 12, so shipments with no open state row do not appear.
        Dim consulta As String = "SELECT
	dp.id_porte,
	cp.id_propio,
	dp.id_porte_cabecera,
	dp.revision_porte AS revision_portedp,
	MAX( dp.revision_porte ) AS max_revision,
	cp.revision_porte AS revision_porte,
	dp.id_ruta,
	dp.entrega_agencia,
	dp.entrega_servicio,
	ast.asunto,
    r.Fecha_salida,
	ep.id_tipo_estado,
	te.tipo_estado,
	b.id_bulto,
	de_o.nombre_direccion AS nombre_origen,
	de_d.nombre_direccion AS nombre_destino,
	de_o.id_delegacion AS id_origen,
	de_d.id_delegacion AS id_destino,
	b.total_bultos 
FROM
	(
	SELECT
		MAX( dp.revision_porte ) AS max_revision,
		dp.revision_porte,
		dp.id_porte,
		dp.id_porte_cabecera,
		dp.id_ruta,
		dp.entrega_agencia,
		dp.entrega_servicio 
	FROM
		prts_datos_porte AS dp 
	WHERE
		dp.revision_porte = (SELECT MAX( d2.revision_porte ) FROM prts_datos_porte AS d2 WHERE d2.id_porte_cabecera = dp.id_porte_cabecera) 
	GROUP BY
		dp.id_porte_cabecera 
	ORDER BY
		dp.id_porte_cabecera DESC 
	) AS dp
	LEFT JOIN prts_cabecera_portes AS cp ON dp.id_porte_cabecera = cp.id_propio AND dp.revision_porte=cp.revision_porte
	LEFT JOIN prts_ruta AS r ON dp.id_ruta = r.id_ruta
	INNER JOIN (
	SELECT
		MAX( b.orden_bulto ) AS total_bultos,
		id_bulto,
		id_ruta,
		b.Origen,
		b.Destino 
	FROM
		prts_bultos AS b 
	GROUP BY
		b.id_ruta 
	) AS b ON r.id_ruta = b.id_ruta
	LEFT JOIN asuntos AS ast ON cp.id_asunto = ast.id_asunto
	LEFT JOIN prts_estados_porte AS ep ON cp.id_propio = ep.id_propio
	LEFT JOIN prts_tipos_estado AS te ON ep.id_tipo_estado = te.id_tipo_estado
	LEFT JOIN prts_direcciones_envio AS de_o ON b.Origen = de_o.id_direccionDelegacion
	LEFT JOIN prts_direcciones_envio AS de_d ON b.Destino = de_d.id_direccionDelegacion 
WHERE
	ep.fecha_fin IS NULL AND ep.id_tipo_estado <> 12
GROUP BY
	dp.id_porte_cabecera 
ORDER BY
	dp.id_porte_cabecera DESC"
        lect = cnx.consulta(consulta)

        Dim num_porte As Integer = 0
        Dim revision_activa As Integer = 0
        Dim num_bultos As Integer = 0
        Dim str_origen_nombre As String = ""
        Dim str_destino_nombre As String = ""
        Dim delegacion_origen As String = ""
        Dim delegacion_destino As String = ""
        Dim asuntostr As String = ""
        Dim fecha_salidastr As String = ""
        Dim estado_portestr As String = ""
        Dim id_estado_portestr As Integer = 0
        Dim id_delegacion_origen As Integer = -1
        Dim id_delegacion_destino As Integer = -1
        Dim entrega_agencia As String = ""
        Dim entrega_servicio As String = ""
        While lect.Read

            ' id_porte_cabecera, id_propio, asunto, Fecha_salida, tipo_estado and id_tipo_estado
            ' are read without a DBNull check, so each of these must be non-null for every
            ' returned row. Bundle count, names, delivery fields and delegation ids fall back to 0
            ' or "".
            num_porte = CInt(lect.Item("id_porte_cabecera"))
            revision_activa = CInt(lect.Item("id_propio"))
            num_bultos = CInt(IIf(IsDBNull(lect.Item("total_bultos")), 0, lect.Item("total_bultos")))
            str_origen_nombre = IIf(IsDBNull(lect.Item("nombre_origen")), "", lect.Item("nombre_origen"))
            delegacion_origen = IIf(IsDBNull(lect.Item("nombre_origen")), "", lect.Item("nombre_origen"))
            delegacion_destino = IIf(IsDBNull(lect.Item("nombre_destino")), "", lect.Item("nombre_destino"))
            str_destino_nombre = IIf(IsDBNull(lect.Item("nombre_destino")), "", lect.Item("nombre_destino"))
            asuntostr = lect.Item("asunto")
            fecha_salidastr = lect.Item("Fecha_salida")
            estado_portestr = lect.Item("tipo_estado")

            entrega_agencia = IIf(IsDBNull(lect.Item("entrega_agencia")), "", lect.Item("entrega_agencia"))
            entrega_servicio = IIf(IsDBNull(lect.Item("entrega_servicio")), "", lect.Item("entrega_servicio"))
            id_estado_portestr = lect.Item("id_tipo_estado")
            id_delegacion_origen = IIf(IsDBNull(lect.Item("id_origen")), 0, lect.Item("id_origen"))
            id_delegacion_destino = IIf(IsDBNull(lect.Item("id_destino")), 0, lect.Item("id_destino"))
            If id_estado_portestr = 1 Or id_estado_portestr = 12 Or id_estado_portestr = 13 Then   'Cerrado y devuelto, no salen en la pestaña general, aunque si en busquedas porte
            Else

                ' Column layout: 0 and 6 both hold id_propio, 3 holds the state name, and 7 holds
                ' the header number. The double-click handler reads column 6, and the colouring
                ' loop reads column 3.
                DataGridView4.Rows.Add(revision_activa, str_origen_nombre, asuntostr, estado_portestr, str_destino_nombre, num_bultos, revision_activa, num_porte, entrega_agencia, entrega_servicio, fecha_salidastr)
                ' Sorting after each add leaves the grid ordered by state-name text, not by the
                ' query's descending header order.
                DataGridView4.Sort(DataGridView4.Columns.Item(3), System.ComponentModel.ListSortDirection.Ascending)
            End If

        End While
        lect.Close()

        ' Colour depends on an exact match of the state text. States not listed, such as
        ' "seguimiento", keep the default row style.
        For Each row As DataGridViewRow In DataGridView4.Rows

            If row.Cells(3).Value = "abierto" Then
                row.DefaultCellStyle.BackColor = Color.Gray
            ElseIf row.Cells(3).Value = "solicitado" Then
                row.DefaultCellStyle.BackColor = Color.IndianRed
            ElseIf row.Cells(3).Value = "en gestión" Then
                row.DefaultCellStyle.BackColor = Color.DeepSkyBlue
            ElseIf row.Cells(3).Value = "comunicado agencia" Then
                row.DefaultCellStyle.BackColor = Color.Green
            ElseIf row.Cells(3).Value = "recogido" Then
                row.DefaultCellStyle.BackColor = Color.Gold
            ElseIf row.Cells(3).Value = "entregado" Then
                row.DefaultCellStyle.BackColor = Color.Chartreuse
            ElseIf row.Cells(3).Value = "incidencia" Then
                row.DefaultCellStyle.BackColor = Color.Red
            End If

        Next
        ' Closed only after the reader is closed and the grid is fully built.
        cnx.cerrarConexion()

    End Sub


    Private Sub DataGridView4_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellDoubleClick
        ' A double-click on the column headers has no row.
        If e.RowIndex < 0 Then Exit Sub
        TextBox45.Enabled = True
        ' Column 6 holds the id_propio value, which becomes the selected shipment and is shown in
        ' TextBox45.
        porte_seleccionado = CStr(DataGridView4.Rows(e.RowIndex).Cells.Item(6).Value)   'esta es la revision
        TextBox45.Text = porte_seleccionado
        ' The database is written only when the current state text is "solicitado". In any other
        ' case the double-click just selects the shipment.
        If TextBox44.Text = "solicitado" Then
            Dim num_porte As Integer = CInt(TextBox45.Text)
            ' The revision written is the latest one, loaded into TextBox46 just above.
            Dim revision As Integer = CInt(TextBox46.Text)
            ' The state id recorded for the move out of "solicitado", which is one of the choices
            ' cargarnuevoestado lists for that state.
            Dim id_estado As Integer = 4
            ' This format is a literal that MySQL accepts for DATETIME columns, and the same
            ' timestamp both closes the old state and opens the new one.
            Dim fechastr As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            Dim cod_empleado As Integer = CInt(ComboBox6.SelectedValue)


            Try
                If Not cnx.isOpen Then
                    cnx.abrirConexion()
                End If

                Dim consulta_cierre As String = "UPDATE prts_estados_porte SET fecha_fin='" & fechastr & "' WHERE id_propio= " & num_porte & " AND fecha_fin is null"


                Dim consulta As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES (" &
                    num_porte & "," & id_estado & ", '" & fechastr & "', " & revision & ", " & cod_empleado & ")"
                ' The closing UPDATE must run before the INSERT. Otherwise the new row, which also
                ' has a null fecha_fin, would be stamped closed too. Run in this order, the
                ' shipment keeps only the new row open.
                cnx.manipuladorDatos(consulta_cierre)
                cnx.manipuladorDatos(consulta)
                ' After the refresh the shipment appears with its new state, since the grid only
                ' shows each shipment's open state row.
                cargarPortesOrigen_Destino() 'refresca el GB4
                historico_estados_porte() 'refresca el GB5
                mandar_email(0)
                ' Setting the text fires permiso_estados through the handler attached in Load.
                ' cargarnuevoestado then lists the choices for "en gestión": ids 5, 2 and 9.
                TextBox44.Text = "en gestión"
                cargarnuevoestado() 'prepara las siguientes opciones de estado
                cnx.cerrarConexion()


            Catch ex As Exception
                ' The VB Err object carries the number and description of the caught exception. On
                ' this path cerrarConexion is not reached, so cnx stays open until the next loader
                ' closes it.
                MsgBox("Error numero: " & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical)
            End Try

        End If

    End Sub

End Class
