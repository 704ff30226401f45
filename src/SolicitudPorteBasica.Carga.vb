' Builds the shipping-request form at load time: it decides which list to show from the user's
' permissions, fills the form's combo boxes from the MySQL database, and adds the columns of the
' package grid. Each loader follows the same pattern. It opens the shared connection `cnx` if
' needed, fills a DataTable with `MySqlDataAdapter`, binds that table to a ComboBox through
' DataSource, DisplayMember and ValueMember, then closes `cnx`. Load runs the loaders with the
' selection handlers detached and attaches them again afterwards. Only then are the defaults
' selected, so any handler logic runs just for those final values.
Imports System.Data.SqlClient
Imports System.Net.Mail

Imports MySqlConnector

Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' User id kept as text. Load compares it with numbers and passes it through CInt, so it must
    ''' hold a numeric string or those lines throw.
    ''' </summary>
    Public _auth_id As String

    ''' <summary>
    ''' Permission names checked with Contains in Load. It must be assigned before the form loads,
    ''' because calling Contains on Nothing throws NullReferenceException.
    ''' </summary>
    Public _permisos As ArrayList


    Private Sub SolicitudPorteBasica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Timer1.Start()
        ' Both panels start hidden and become visible only in the "ver_gestiones" branch, so users
        ' without that permission never see them.
        Panel1.Visible = False
        GroupBox16.Visible = False

        ' Users with "ver_gestiones" get CargarMisGestiones; everyone else gets CargarMisPortes.
        ' Exactly one of the two runs.
        If _permisos.Contains("ver_gestiones") Then
            CargarMisGestiones()
            Panel1.Visible = True
            GroupBox16.Visible = True
        Else
            CargarMisPortes()
        End If

        'ACTIVAR o DESACTIVAR ESTA OPCIÓN
        If _auth_id = 5647 Or _auth_id = 5043 Then
            ' Button29 is only ever made visible here, for two specific user ids. Its default
            ' state is whatever the designer sets.
            Button29.Visible = True
        End If

        ComboBox9.Items.Add("Solvirel")
        ComboBox9.Items.Add("Proveedor")
        ComboBox9.Items.Add("Cliente")

        ComboBox10.Items.Add("Solvirel")
        ComboBox10.Items.Add("Proveedor")
        ComboBox10.Items.Add("Cliente")

        ' Assigning a DataSource to a bound ComboBox raises SelectedIndexChanged. These handlers
        ' are detached so that the loaders and VaciarCombo below don't trigger them with
        ' half-loaded data.
        RemoveHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        RemoveHandler ComboBox12.SelectedIndexChanged, AddressOf ComboBox12_SelectedIndexChanged
        RemoveHandler ComboBox5.SelectedIndexChanged, AddressOf ComboBox5_SelectedIndexChanged
        RemoveHandler ComboBox14.SelectedIndexChanged, AddressOf ComboBox14_SelectedIndexChanged
        RemoveHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
        RemoveHandler ComboBox15.SelectedIndexChanged, AddressOf ComboBox15_SelectedIndexChanged
        RemoveHandler ComboBox3.SelectedIndexChanged, AddressOf ComboBox3_SelectedIndexChanged


        ' cargarasuntos must run before anything reads ComboBox3.SelectedValue, because
        ' cargarsubasuntos and cargaralbaranes both filter on it. Each table passed in is reused,
        ' so a later call with the same table replaces its rows.
        cargarasuntos(ComboBox3, tabla_17)
        cargarsolicitante()
        cargardireccionenvio(ComboBox5, tabla_01)
        cargardireccionenvio(ComboBox14, tabla_02)
        cargarcontactoorigen(ComboBox2, tabla_03)
        cargarcontactoorigen(ComboBox13, tabla_04)
        cargardelegacion(ComboBox1, tabla_05)
        cargardelegacion(ComboBox12, tabla_06)
        cargarprovincias(ComboBox6, tabla_07)
        cargarprovincias(ComboBox11, tabla_08)
        cargaAgenciastr(ComboBox15, tabla_18)
        cargaservicios(ComboBox19, tabla_19)

        LimpiarFormulario.VaciarCombo(ComboBox5)
        LimpiarFormulario.VaciarCombo(ComboBox14)
        LimpiarFormulario.VaciarCombo(ComboBox2)
        LimpiarFormulario.VaciarCombo(ComboBox3)
        LimpiarFormulario.VaciarCombo(ComboBox13)
        LimpiarFormulario.VaciarCombo(ComboBox1)
        LimpiarFormulario.VaciarCombo(ComboBox12)
        LimpiarFormulario.VaciarCombo(ComboBox6)
        LimpiarFormulario.VaciarCombo(ComboBox11)
        LimpiarFormulario.VaciarCombo(ComboBox15)
        LimpiarFormulario.VaciarCombo(ComboBox19)

        ' Reattached only after every combo has been filled and emptied. From here on, user
        ' selections and the defaults set below reach the handlers.
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        AddHandler ComboBox12.SelectedIndexChanged, AddressOf ComboBox12_SelectedIndexChanged
        AddHandler ComboBox5.SelectedIndexChanged, AddressOf ComboBox5_SelectedIndexChanged
        AddHandler ComboBox14.SelectedIndexChanged, AddressOf ComboBox14_SelectedIndexChanged
        AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        AddHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
        AddHandler ComboBox15.SelectedIndexChanged, AddressOf ComboBox15_SelectedIndexChanged
        AddHandler ComboBox3.SelectedIndexChanged, AddressOf ComboBox3_SelectedIndexChanged

        array_bultos.Clear()

        ' Preselects the current user as the requester. ComboBox2's handler is attached again at
        ' this point, so setting its SelectedValue can run that handler. If the id is not in the
        ' bound table, SelectedValue leaves the selection unchanged.
        ComboBox4.SelectedValue = CInt(_auth_id)
        ComboBox2.SelectedValue = CInt(_auth_id)

        ' A formatted string is assigned to a Date property and converted implicitly. The time
        ' part is lost, so the first picker becomes tomorrow at midnight and the second becomes
        ' today at midnight.
        DateTimePicker1.Value = DateTime.Now.AddDays(1).ToString("yyyy/MM/dd")
        DateTimePicker2.Value = DateTime.Now.ToString("yyyy/MM/dd")
        '-----------------------------------------------------------------------------------------------
        'bultos
        Dim nueva_columna3 As New DataGridViewTextBoxColumn()
        ' Columns are added first and named afterwards. Other code can reach cells by these names,
        ' for example Cells("peso"). Only the first five columns are visible; the rest hold
        ' package attributes out of view.
        DataGridView1.Columns.Add(nueva_columna3)
        nueva_columna3.Name = "orden_bulto"
        nueva_columna3.Width = 75

        Dim nueva_columna4 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna4)
        nueva_columna4.Name = "largo"
        nueva_columna4.Width = 45

        Dim nueva_columna5 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna5)
        nueva_columna5.Name = "ancho"
        nueva_columna5.Width = 45

        Dim nueva_columna6 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna6)
        nueva_columna6.Name = "alto"
        nueva_columna6.Width = 45

        Dim nueva_columna7 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna7)
        nueva_columna7.Name = "peso"
        nueva_columna7.Width = 45

        Dim nueva_columna8 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna8)
        nueva_columna8.Name = "dimensiones"
        nueva_columna8.Visible = False

        Dim nueva_columna9 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna9)
        nueva_columna9.Name = "volumen"
        nueva_columna9.Visible = False

        Dim nueva_columna10 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna10)
        nueva_columna10.Name = "tipo_bulto"
        nueva_columna10.Visible = False
        Dim nueva_columna11 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna11)
        nueva_columna11.Name = "apilable"
        nueva_columna11.Visible = False
        Dim nueva_columna12 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna12)
        nueva_columna12.Name = "fragil"
        nueva_columna12.Visible = False
        Dim nueva_columna13 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna13)
        nueva_columna13.Name = "medios_carga"
        nueva_columna13.Visible = False
        Dim nueva_columna14 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna14)
        nueva_columna14.Name = "medios_descarga"
        nueva_columna14.Visible = False
        Dim nueva_columna15 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna15)
        nueva_columna15.Name = "aereo_maritimo"
        nueva_columna15.Visible = False
        Dim nueva_columna16 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna16)
        nueva_columna16.Name = "paletizado"
        nueva_columna16.Visible = False
        Dim nueva_columna17 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna17)
        nueva_columna17.Name = "tipo_contenedor"
        nueva_columna17.Visible = False
        Dim nueva_columna18 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna18)
        nueva_columna18.Name = "clasificacion"
        nueva_columna18.Visible = False

        Dim nueva_columna19 As New DataGridViewTextBoxColumn()
        DataGridView1.Columns.Add(nueva_columna19)
        ' Hidden key column for each package row. It is last, so adding a column above it changes
        ' its position index but not its name.
        nueva_columna19.Name = "id_bulto"
        nueva_columna19.Visible = False
        '----------------------------------------------------------------------------------------------------------------------
        precargartablaestados()
        ' permiso_estados runs once with the initial state, then again on every text change of
        ' TextBox44 through the handler added next.
        permiso_estados()
        AddHandler TextBox44.TextChanged, AddressOf permiso_estados

    End Sub
    Private Sub SolicitudPorteBasica_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' ExitThread ends the message loop of the UI thread, so closing this form closes the
        ' application's interface, not just the window.
        Application.ExitThread()
    End Sub


    ''' <summary>
    ''' The shared pattern: open `cnx` if it is closed, Clear the caller's table (rows go, columns
    ''' stay), Fill it, bind it, close `cnx`. The connection is closed even when it was already open
    ''' on entry. If Fill throws, the exception propagates and the close is never reached.
    ''' </summary>
    Private Sub cargardireccionenvio(ByVal sender As ComboBox, ByVal tbl As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        consultasql = "SELECT * from prts_direcciones_envio ORDER BY nombre_direccion"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("nombre_direccion")
        ' SelectedValue for these combos is the delegation-address id, not an address id of its
        ' own.
        sender.ValueMember = "id_direccionDelegacion"
        cnx.cerrarConexion()

    End Sub

    ''' <summary>
    ''' Unordered, so delegations appear in whatever order the server returns them.
    ''' </summary>
    Private Sub cargardelegacion(ByVal sender As ComboBox, ByVal tbl As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        consultasql = "SELECT * from delegaciones"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("delegacion")
        sender.ValueMember = "id_delegacion"
        cnx.cerrarConexion()

    End Sub

    Private Sub cargarprovincias(ByVal sender As ComboBox, ByVal tbl As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        ' Combo value is the province code, cod_prov.
        consultasql = "SELECT * from provincias2 ORDER BY provincia"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("provincia")
        sender.ValueMember = "cod_prov"
        cnx.cerrarConexion()

    End Sub

    Private Sub cargarcontactoorigen(ByVal sender As ComboBox, ByVal tbl As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        ' Only two columns are fetched, so code reading this table can use just the id and the
        ' full name.
        consultasql = "SELECT cod_empleado, nombre_completo from empleados ORDER BY nombre_completo"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("nombre_completo")
        sender.ValueMember = "cod_empleado"
        cnx.cerrarConexion()

    End Sub


    ''' <summary>
    ''' Same shape as cargarcontactoorigen, but reads external contacts keyed by
    ''' id_contacto_externo.
    ''' </summary>
    Private Sub cargarcontactoexterno(ByVal sender As ComboBox, ByVal tbl As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        consultasql = "SELECT id_contacto_externo, nombre_completo from prts_contactos_externos ORDER BY nombre_completo"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("nombre_completo")
        sender.ValueMember = "id_contacto_externo"
        cnx.cerrarConexion()

    End Sub


    Private Sub cargaralbaranes(ByVal sender As ComboBox, ByVal tbl As DataTable)
        ' The cutoff is 15 days before now, written as yyyy-MM-dd and compared as text inside the
        ' SQL. For example, on the 20th of a month only delivery notes created after the 5th of
        ' that month are returned.
        Dim fecha10dias As String = Format(Now.AddDays(-15), "yyyy-MM-dd")

        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        ' SUBSTRING_INDEX keeps the text before the first space of fh_creacion, so each item reads
        ' "code - creation date". A note matches if the selected location is its origin or its
        ' destination.
        consultasql = "SELECT id_albaran AS codigo, CONCAT(cod_albaran, ' - ', SUBSTRING_INDEX(fh_creacion, ' ', 1)) AS nombre FROM albaranes WHERE fh_creacion > '" + fecha10dias + "' AND (id_ubicacion_orig = @id_ubicacion OR id_ubicacion_dest = @id_ubicacion)"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)
        ' The filter comes from ComboBox3.SelectedValue, whatever `sender` is. If nothing is
        ' selected the parameter is empty and no rows come back.
        da.SelectCommand.Parameters.AddWithValue("@id_ubicacion", ComboBox3.SelectedValue)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("nombre")
        sender.ValueMember = "codigo"
        cnx.cerrarConexion()

    End Sub
    Private Sub cargarinventario(ByVal sender As ComboBox, ByVal tbl As DataTable)
        Dim fecha10dias As String = Format(Now.AddDays(-15), "yyyy-MM-d")

        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        ' The whole inventory is loaded with no filter. Items show as "inventory number - old
        ' name".
        consultasql = "SELECT idProducto AS codigo, CONCAT(num_inv, ' - ', nombre_old) AS nombre FROM inventario"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("nombre")
        sender.ValueMember = "codigo"
        cnx.cerrarConexion()

    End Sub

    Private Sub cargarempleado(ByVal sender As ComboBox, ByVal tbl As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        ' The condition f_fin IS NULL sits in the join, not in WHERE. Employees with no open phone
        ' line are still listed, with tlf_largo set to NULL. An employee with two open lines
        ' appears twice.
        consultasql = "SELECT e.cod_empleado, e.nombre_completo, lt.num_largo as tlf_largo FROM empleados as e LEFT JOIN historico_lineas_empleados as hl on hl.id_empleado=e.cod_empleado AND hl.f_fin IS NULL
                            LEFT JOIN lineas_telefonicas as lt on lt.id_linea=hl.id_linea"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("nombre_completo")
        sender.ValueMember = "cod_empleado"
        cnx.cerrarConexion()

    End Sub

    ''' <summary>
    ''' Loads only subjects whose status is in the listed set, sorted by name.
    ''' </summary>
    Private Sub cargarasuntos(ByVal sender As ComboBox, ByVal tbl As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        consultasql = "SELECT asunto, id_asunto from asuntos WHERE estado_asunto_libro" & " IN ('Abierto', 'Gastos Delegacion' , 'Gastos Generales', 'En curso', 'Proveedor', 'Almacen', 'Ropa Usada', 'Terminado') ORDER BY asunto"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        ' The result is bound to ComboBox3 directly; the `sender` parameter is not used for
        ' binding. Load passes ComboBox3, so the outcome is the same there.
        ComboBox3.DataSource = tbl
        ComboBox3.DisplayMember = ("asunto")
        ComboBox3.ValueMember = "id_asunto"
        cnx.cerrarConexion()

    End Sub

    Private Sub cargarsubasuntos(ByVal sender As ComboBox, ByVal tbl1 As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        ' Sub-subjects of the subject currently selected in ComboBox3, each shown as "code-name".
        consultasql = "SELECT CONCAT(subasunto, '-', nombre_subasunto) as subasunto, id_subasunto from subasuntos WHERE id_asunto= @id_asunto ORDER BY subasunto"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)
        ' Reads ComboBox3 at call time. It must be called after a subject is selected, otherwise
        ' the list comes back empty.
        da.SelectCommand.Parameters.AddWithValue("@id_asunto", ComboBox3.SelectedValue)

        tbl1.Clear()
        da.Fill(tbl1)
        sender.DataSource = tbl1
        sender.DisplayMember = ("subasunto")
        sender.ValueMember = "id_subasunto"
        cnx.cerrarConexion()

    End Sub

    Private Sub cargarsolicitante()
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        ' Uses a new local table on every call instead of a caller's table. The Clear below
        ' therefore has nothing to remove.
        Dim tabla As DataTable
        tabla = New DataTable
        Dim consultasql As String


        ' Same query as cargarempleado, so the same duplicate and NULL-phone rules apply to the
        ' requester list.
        consultasql = "SELECT e.cod_empleado, e.nombre_completo, lt.num_largo as tlf_largo FROM empleados as e LEFT JOIN historico_lineas_empleados as hl on hl.id_empleado=e.cod_empleado AND hl.f_fin IS NULL
                            LEFT JOIN lineas_telefonicas as lt on lt.id_linea=hl.id_linea"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tabla.Clear()
        da.Fill(tabla)
        ' Always binds to ComboBox4. Load relies on this when it preselects the current user in
        ' that combo.
        ComboBox4.DataSource = tabla
        ComboBox4.DisplayMember = ("nombre_completo")
        ComboBox4.ValueMember = "cod_empleado"
        cnx.cerrarConexion()
    End Sub

    Private Sub cargaAgenciastr(ByVal sender As ComboBox, ByVal tbl As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        ' Transport agencies, sorted by name and keyed by id_agencia.
        consultasql = "SELECT id_agencia, agencia FROM agencias_de_transporte ORDER BY agencia"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("agencia")
        sender.ValueMember = "id_agencia"
        cnx.cerrarConexion()
    End Sub

    Private Sub cargaservicios(ByVal sender As ComboBox, ByVal tbl As DataTable)
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim consultasql As String

        ' Services are read with no ORDER BY, keyed by id_servicios.
        consultasql = "SELECT id_servicios, servicio FROM prts_servicios"

        Dim da As New MySqlDataAdapter(consultasql, cnx.conexion)

        tbl.Clear()
        da.Fill(tbl)
        sender.DataSource = tbl
        sender.DisplayMember = ("servicio")
        sender.ValueMember = "id_servicios"
        cnx.cerrarConexion()
    End Sub


End Class
