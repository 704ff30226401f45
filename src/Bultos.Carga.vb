' Loads and prepares the form that edits the prts_bultos rows of a porte, and keeps the derived
' sums and totals current while the user types. On load it takes one of two paths. When
' bulto_espera = 1 it fills the lookup combos and leaves them empty. Otherwise it opens the porte
' given by idportebl/revisionbl: it restores the shipment classification, transport mode, open
' state, existing rows, row count and destination contact, then wires handlers that depend on the
' transport mode. All queries share the connection in cnx, and consultaParametros returns a reader
' on it, so each reader is closed before the next query runs. Afterwards, dimension edits
' recompute sum and volume, and in agency mode cost edits recompute column totals through
' ejecutar_sumas and sumaagenciaservicio.
Partial Public Class Bultos
    Inherits Form

    ''' <summary>
    ''' cargaPersonaDestino runs first on both paths, so ComboBox3 is already bound when the
    ''' existing-porte path later selects the destination contact in it.
    ''' </summary>
    Private Sub Bultos_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        cargaPersonaDestino()

        If bulto_espera = 1 Then

            ' These loaders fill tabla23, tabla21 and tabla22 and bind them directly; the lines
            ' below rebind the same tables through new BindingSources, and those bindings are the
            ' ones the combos keep.
            cargarasuntosbl_es()
            cargardireccionorigenbl_es()
            cargardirecciondestinobl_es()
            ComboBox1.DataSource = New BindingSource With {.DataSource = tabla21}
            ComboBox1.DisplayMember = "nombre_direccion"
            ComboBox1.ValueMember = "id_direccionDelegacion"

            ' Only the existing-porte branch attaches ComboBox2's Validated handler, so it is
            ' inactive on this path.
            RemoveHandler ComboBox2.Validated, AddressOf ComboBox2_Validated
            ComboBox2.DataSource = New BindingSource With {.DataSource = tabla22}
            ComboBox2.DisplayMember = "nombre_direccion"
            ComboBox2.ValueMember = "id_direccionDelegacion"

            ComboBoxAsuntoDatosGenerales.DataSource = New BindingSource With {.DataSource = tabla23}
            ComboBoxAsuntoDatosGenerales.DisplayMember = "asunto"
            ComboBoxAsuntoDatosGenerales.ValueMember = "id_asunto"

            ' sumadimensiones_volumenes takes no parameters; VB's relaxed delegate conversion lets
            ' it serve as a TextChanged handler, so every keystroke in a dimension box recomputes
            ' sum and volume.
            AddHandler TextBox4.TextChanged, AddressOf sumadimensiones_volumenes
            AddHandler TextBox5.TextChanged, AddressOf sumadimensiones_volumenes
            AddHandler TextBox6.TextChanged, AddressOf sumadimensiones_volumenes

            LimpiarFormulario.VaciarCombo(ComboBox1)
            LimpiarFormulario.VaciarCombo(ComboBox2)
            LimpiarFormulario.VaciarCombo(ComboBox3)
            TextBox2.Text = 100
            TextBox86.Text = 0
            LimpiarFormulario.VaciarCombo(ComboBoxAsuntoDatosGenerales)

        Else
            AddHandler ComboBox2.Validated, AddressOf ComboBox2_Validated
            ' Porte id, revision and route are copied into TextBox45, TextBox46 and TextBox86, and
            ' every query below reads its parameters back from these boxes rather than from the
            ' variables.
            TextBox45.Text = idportebl
            TextBox46.Text = revisionbl
            TextBox86.Text = rutabl
            cargar_asuntos()
            cargar_origen()
            cargar_destino()

            ComboBox1.DataSource = New BindingSource With {.DataSource = tabla1}
            ComboBox1.DisplayMember = "nombre_direccion"
            ComboBox1.ValueMember = "id_direccionDelegacion"

            ComboBox2.DataSource = New BindingSource With {.DataSource = tabla2}
            ComboBox2.DisplayMember = "nombre_direccion"
            ComboBox2.ValueMember = "id_direccionDelegacion"

            ComboBoxAsuntoDatosGenerales.DataSource = New BindingSource With {.DataSource = tabla}
            ComboBoxAsuntoDatosGenerales.DisplayMember = "asunto"
            ComboBoxAsuntoDatosGenerales.ValueMember = "id_asunto"

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If
            LimpiarFormulario.VaciarCombo(ComboBox3)

            'añadido 05/03/2024
            Dim clas As String = Nothing
            ' If several rows match, the last one read wins; with no row, clas stays Nothing and
            ' no radio button gets checked.
            Dim query_clas As String = "SELECT clasificacion_envio FROM prts_cabecera_portes WHERE  id_propio=@p0 and revision_porte=@p1"
            lect = consultaParametros(query_clas, TextBox45.Text, TextBox46.Text)
            While lect.Read
                clas = lect.Item("clasificacion_envio")
            End While
            lect.Close()

            'añadido 05/03/2024
            For Each ctrl As Control In GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls
                ' Matching uses the button's visible Text, so the stored clasificacion_envio must
                ' equal a caption exactly; CType expects every control in the group to be a
                ' RadioButton.
                Dim rbtn = CType(ctrl, RadioButton)
                If rbtn.Text = clas Then
                    rbtn.Checked = True
                End If
            Next

            ' Label46 receives the transport mode, and its text chooses the branch below:
            ' "Agencia", "Camión"/"Furgón" or "Portacontenedor". Any other value runs none of
            ' them.
            Dim medio_envio As String = "SELECT
	dp.transporte 
FROM
	prts_datos_porte AS dp
WHERE
	dp.id_porte_cabecera=@p0 and dp.revision_porte=@p1"


            lect = consultaParametros(medio_envio, TextBox45.Text, TextBox46.Text)
            While lect.Read
                Label46.Text = lect.Item("transporte")
            End While
            lect.Close()
            ' Runs before extraer_bultos, so it judges the input boxes as they stand at this
            ' point.
            activar_añadir()

            AddHandler TextBox4.TextChanged, AddressOf sumadimensiones_volumenes
            AddHandler TextBox5.TextChanged, AddressOf sumadimensiones_volumenes
            AddHandler TextBox6.TextChanged, AddressOf sumadimensiones_volumenes

            ' Assigning a DataSource changes the selection, so the handler is detached while
            ' binding and reattached only after the combo is cleared; the same pattern is used for
            ' ComboBox5 below.
            RemoveHandler ComboBox4.SelectedIndexChanged, AddressOf ComboBox4_SelectedIndexChanged
            cargaAgencias()
            LimpiarFormulario.VaciarCombo(ComboBox4)
            AddHandler ComboBox4.SelectedIndexChanged, AddressOf ComboBox4_SelectedIndexChanged




            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            ' The open state is the row with fecha_fin IS NULL; if several match, id_estado keeps
            ' the last one read.
            Dim estado_det_lea As String = "SELECT
	id_tipo_estado 
FROM
	prts_estados_porte 
WHERE
	id_propio = @p0 AND fecha_fin IS NULL"


            Dim id_estado As String = Nothing
            lect = consultaParametros(estado_det_lea, TextBox45.Text)

            While lect.Read
                id_estado = lect.Item("id_tipo_estado")
            End While
            lect.Close()

            If Label46.Text = "Agencia" Then
                RemoveHandler ComboBox5.SelectedIndexChanged, AddressOf ComboBox5_SelectedIndexChanged
                cargaservicios()
                LimpiarFormulario.VaciarCombo(ComboBox5)
                AddHandler ComboBox5.SelectedIndexChanged, AddressOf ComboBox5_SelectedIndexChanged

                ' In agency mode the dimension boxes also get ejecutar_sumas, so they carry two
                ' TextChanged handlers.
                AddHandler TextBox4.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox5.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox6.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox36.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox35.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox34.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox33.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox32.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox75.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox74.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox70.TextChanged, AddressOf ejecutar_sumas
                AddHandler TextBox65.TextChanged, AddressOf ejecutar_sumas

                ' Agency portes allow editing only in state 1, whereas the truck and container
                ' branches allow it below 5; for example, state 4 enables the buttons and 5
                ' disables them.
                If id_estado = 1 Then
                    Button1.Enabled = True
                    Button2.Enabled = True
                    Button3.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                Else
                    Button1.Enabled = False
                    Button2.Enabled = False
                    Button3.Enabled = False
                    Button4.Enabled = False
                    Button5.Enabled = False
                End If
                desactivar_agencia()
            ElseIf Label46.Text = "Camión" Or Label46.Text = "Furgón" Then
                cargaAgenciastr01()
                cargaAgenciastr02()
                cargaAgenciastr03()
                cargaAgenciastr04()
                AddHandler TextBox104.TextChanged, AddressOf calcularpreciokm
                LimpiarFormulario.VaciarCombo(ComboBox6)
                LimpiarFormulario.VaciarCombo(ComboBox7)
                LimpiarFormulario.VaciarCombo(ComboBox8)
                LimpiarFormulario.VaciarCombo(ComboBox9)

                If id_estado < 5 Then
                    Button1.Enabled = True
                    Button2.Enabled = True
                    Button3.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                Else
                    Button1.Enabled = False
                    Button2.Enabled = False
                    Button3.Enabled = False
                    Button4.Enabled = False
                    Button5.Enabled = False
                End If
                activar_agencia()
                recuperar_costes_transportistas()
            ElseIf Label46.Text = "Portacontenedor" Then
                cargaAgenciastr01()
                cargaAgenciastr02()
                cargaAgenciastr03()
                cargaAgenciastr04()
                ' Only this branch enables CheckBox2 and TextBox106; otherwise it repeats the
                ' Camión/Furgón setup.
                CheckBox2.Enabled = True
                TextBox106.Enabled = True
                AddHandler TextBox104.TextChanged, AddressOf calcularpreciokm
                LimpiarFormulario.VaciarCombo(ComboBox6)
                LimpiarFormulario.VaciarCombo(ComboBox7)
                LimpiarFormulario.VaciarCombo(ComboBox8)
                LimpiarFormulario.VaciarCombo(ComboBox9)

                If id_estado < 5 Then
                    Button1.Enabled = True
                    Button2.Enabled = True
                    Button3.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                Else
                    Button1.Enabled = False
                    Button2.Enabled = False
                    Button3.Enabled = False
                    Button4.Enabled = False
                    Button5.Enabled = False
                End If
                activar_agencia()
                recuperar_costes_transportistas()


            End If

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            ' Disabled here whatever the state checks above decided, so those checks effectively
            ' govern only Button1, 3, 4 and 5.
            Button2.Enabled = False
            TextBox2.Text = 100
            ComboBoxAsuntoDatosGenerales.Text = asunto

            Dim existe_bulto As Integer = 0
            ' existe_bulto stays 0 when the porte has no prts_bultos rows, and extraer_bultos is
            ' then skipped.
            Dim query_exi_bulto As String = "SELECT id_porte_cabecera FROM prts_bultos WHERE prts_bultos.id_porte_cabecera=@p0"
            lect = consultaParametros(query_exi_bulto, TextBox45.Text)
            While lect.Read
                existe_bulto = lect.Item("id_porte_cabecera")
            End While
            lect.Close()

            If existe_bulto <> 0 Then
                extraer_bultos()
            End If

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If
            ' The value is read under the name MySQL gives the unaliased aggregate,
            ' "COUNT(orden_bulto)"; a porte without rows yields 0.
            Dim query_cont_bultos As String = "SELECT COUNT(orden_bulto) FROM prts_bultos WHERE id_porte_cabecera=@p0"
            lect = consultaParametros(query_cont_bultos, TextBox45.Text)
            While lect.Read
                TextBox3.Text = lect.Item("COUNT(orden_bulto)")
            End While
            lect.Close()
            cnx.cerrarConexion()

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If
            Dim dest_query As String = "SELECT
	Persona_contacto 
FROM
	prts_elementos_ruta 
WHERE
	id_ruta= @p0 AND odp = 'Destino'"

            ' The route's Destino element supplies Persona_contacto, which selects an item only if
            ' it equals a cod_empleado value in ComboBox3; after the UNION in cargaPersonaDestino,
            ' that column also holds external contact ids.
            lect = consultaParametros(dest_query, rutabl)
            While lect.Read
                ComboBox3.SelectedValue = lect.Item("Persona_contacto")
            End While
            lect.Close()
            cnx.cerrarConexion()
        End If

        ' This method fills TextBox45 only on the existing-porte path, so on the other path the
        ' incluye_BEE step depends on whatever the box already holds.
        If TextBox45.Text = "" Then
            Exit Sub
        End If


        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        ' "a" marks absence: it stays when there is no prts_datos_porte row or incluye_BEE is
        ' NULL, leaving CheckBox5 unchecked, and any other stored value checks it.
        Dim incluye_BEE As String = "a"
        Dim sql_gen As String = "SELECT
	incluye_BEE
FROM
	prts_datos_porte
	WHERE id_porte_cabecera= @p0 AND revision_porte = @p1"
        lect = consultaParametros(sql_gen, TextBox45.Text, TextBox46.Text)
        While lect.Read
            incluye_BEE = IIf(IsDBNull(lect.Item("incluye_BEE")), "a", lect.Item("incluye_BEE"))
        End While
        lect.Close()

        If incluye_BEE <> "a" Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If

        cnx.cerrarConexion()

    End Sub

    Private Function consultaParametros(sql As String, ParamArray valores() As Object) As MySqlConnector.MySqlDataReader
        Dim cmd As New MySqlConnector.MySqlCommand(sql, cnx.conexion)
        For i As Integer = 0 To valores.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Return cmd.ExecuteReader()
    End Function

    ''' <summary>
    ''' DataAdapter.Fill adds the rows to whatever tabla21 already holds, and the direct binding set
    ''' here is replaced by the BindingSource that Bultos_Load assigns afterwards.
    ''' </summary>
    Private Sub cargardireccionorigenbl_es()
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim sql As String = "SELECT * from prts_direcciones_envio"
        Dim da As New MySqlConnector.MySqlDataAdapter(sql, cnx.conexion)

        da.Fill(tabla21)
        ComboBox1.DataSource = tabla21
        ComboBox1.DisplayMember = "nombre_direccion"
        ComboBox1.ValueMember = "id_direccionDelegacion"
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Same steps as the origin loader, but into tabla22 for ComboBox2.
    ''' </summary>
    Private Sub cargardirecciondestinobl_es()
        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        Dim sql As String = "SELECT * from prts_direcciones_envio"
        Dim da As New MySqlConnector.MySqlDataAdapter(sql, cnx.conexion)

        da.Fill(tabla22)
        ComboBox2.DataSource = tabla22
        ComboBox2.DisplayMember = "nombre_direccion"
        ComboBox2.ValueMember = "id_direccionDelegacion"
        cnx.cerrarConexion()
    End Sub

    Private Sub cargarasuntosbl_es()

        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If
        ' A row whose estado_asunto_libro is NULL is also excluded, because a comparison with NULL
        ' using <> is never true in SQL.
        Dim sql_asunto As String = "SELECT * from asuntos WHERE estado_asunto_libro <> 'Cerrado' AND estado_asunto_libro <> 'Terminado'"
        Dim da As New MySqlConnector.MySqlDataAdapter(sql_asunto, cnx.conexion)
        da.Fill(tabla23)
        ComboBoxAsuntoDatosGenerales.DataSource = tabla23
        ComboBoxAsuntoDatosGenerales.DisplayMember = "asunto"
        ComboBoxAsuntoDatosGenerales.ValueMember = "id_asunto"
        cnx.cerrarConexion()
    End Sub

    Private Sub cargaPersonaDestino()
        Try

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If
            'Recoger Data
            Dim dt_p As New DataTable

            ' UNION takes column names from the first SELECT, so external contact ids appear under
            ' cod_empleado and ValueMember covers both sources; rows with an identical id and name
            ' are merged into one.
            Dim query_emp As String = "SELECT cod_empleado, nombre_completo FROM empleados UNION SELECT id_contacto_externo, nombre_completo FROM prts_contactos_externos"

            Dim da_p As New MySqlConnector.MySqlDataAdapter(query_emp, cnx.conexion)

            da_p.Fill(dt_p)
            ComboBox3.DataSource = dt_p
            ComboBox3.DisplayMember = "nombre_completo"
            ComboBox3.ValueMember = "cod_empleado"

            'Cerramos Conexion
            cnx.cerrarConexion()

        Catch myerror As MySqlConnector.MySqlException
            ' On failure the error is shown and the connection closed, leaving ComboBox3 unbound;
            ' the other loaders in this class that use Try handle errors the same way.
            MsgBox("Error numero " & myerror.Number & ": " & myerror.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub
    ''' <summary>
    ''' Binds every transport agency to ComboBox4; Bultos_Load detaches ComboBox4's
    ''' SelectedIndexChanged around this call.
    ''' </summary>
    Private Sub cargaAgencias()
        Try

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If
            'Recoger Data
            Dim dt_p As New DataTable
            Dim query_emp As String = "SELECT id_agencia, agencia FROM agencias_de_transporte"
            Dim da_p As New MySqlConnector.MySqlDataAdapter(query_emp, cnx.conexion)
            da_p.Fill(dt_p)

            ComboBox4.DataSource = dt_p
            ComboBox4.DisplayMember = "agencia"
            ComboBox4.ValueMember = "id_agencia"

            'Cerramos Conexion*.18/12
            cnx.cerrarConexion()

            Exit Sub

        Catch myerror As MySqlConnector.MySqlException
            MsgBox("Error numero " & myerror.Number & ": " & myerror.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    ''' <summary>
    ''' Binds all prts_servicios rows to ComboBox5; it is called only for agency portes, with that
    ''' combo's SelectedIndexChanged detached.
    ''' </summary>
    Private Sub cargaservicios()

        Try

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If
            'Recoger Data
            Dim dt_p As New DataTable
            Dim query_emp As String = "SELECT id_servicios, servicio FROM prts_servicios"
            Dim da_p As New MySqlConnector.MySqlDataAdapter(query_emp, cnx.conexion)
            da_p.Fill(dt_p)

            ComboBox5.DataSource = dt_p
            ComboBox5.DisplayMember = "servicio"
            ComboBox5.ValueMember = "id_servicios"

            'Cerramos Conexion*.18/12
            cnx.cerrarConexion()

            Exit Sub

        Catch myerror As MySqlConnector.MySqlException
            MsgBox("Error numero " & myerror.Number & ": " & myerror.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub
    Private Sub activar_añadir()
        ' Finds the checked radio button among the RadioButton controls of
        ' GroupBoxBultosDatosRecogida, or Nothing if none is checked.
        Dim radio = GroupBoxBultosDatosRecogida.Controls.OfType(Of RadioButton).FirstOrDefault(Function(r) r.Checked)
        ' Button1 is enabled only when TextBox4, 5, 6 and 8 are all non-empty and the checked
        ' radio button has caption text.
        If TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox6.Text <> "" And TextBox8.Text <> "" And radio.Text <> "" Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sums every TextBox in gb that shares sender's X and lies above it, which gives a column
    ''' total. For example, boxes at the same X holding "12.5", "" and "7" above the sender give
    ''' 12.5 + 0 + 7 = 19.5, each rounded to two decimals. Boxes in other columns or below the
    ''' sender are ignored.
    ''' </summary>
    Private Function sumaagenciaservicio(sender As TextBox, gb As GroupBox) As Decimal
        sender.Text = 0
        Dim resultado As Decimal = 0
        For Each ctrl As Control In gb.Controls
            If TypeOf ctrl Is TextBox Then
                If ctrl.Location.X = sender.Location.X And ctrl.Location.Y < sender.Location.Y Then
                    ' Empty boxes count as 0, and '.' is swapped for ',' so that a value typed
                    ' with a point is read as a decimal under a culture that uses a comma
                    ' separator.
                    resultado = FormatNumber(IIf(ctrl.Text = "", 0, ctrl.Text.Replace(".", ",")), 2) + resultado
                End If

            End If

        Next
        Return resultado

    End Function

    Private Sub sumadimensiones_volumenes()

        ' The sum parses each dimension as an integer; with 1200, 800 and 1000 it gives 3000,
        ' shown with two decimals in the current culture's format.
        TextBox1.Text = FormatNumber(Double.Parse(Integer.Parse(IIf(TextBox4.Text = "", 0, TextBox4.Text)) + Integer.Parse(IIf(TextBox5.Text = "", 0, TextBox5.Text)) + Integer.Parse(IIf(TextBox6.Text = "", 0, TextBox6.Text))), 2)

        ' Each dimension is divided by 1000 before multiplying; with 1200, 800 and 1000 that is
        ' 1.2 × 0.8 × 1 = 0.96, shown with three decimals.
        TextBox10.Text = FormatNumber(Double.Parse(Double.Parse(IIf(TextBox4.Text = "", 0, TextBox4.Text) / 1000) * Double.Parse(IIf(TextBox5.Text = "", 0, TextBox5.Text) / 1000) * Double.Parse(IIf(TextBox6.Text = "", 0, TextBox6.Text) / 1000)), 3)

    End Sub
    ''' <summary>
    ''' Runs when TextBox8 loses focus and, in agency mode, on TextChanged of the boxes wired in
    ''' Bultos_Load.
    ''' </summary>
    Private Sub ejecutar_sumas(sender As Object, e As EventArgs) Handles TextBox8.Leave

        ' Writing a total raises that box's TextChanged, which would call this method again, so
        ' the handler is detached from every total first. Removing before adding also stops the
        ' subscription count from growing across repeated calls.
        RemoveHandler TextBox41.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox40.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox39.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox38.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox37.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox48.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox47.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox44.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox42.TextChanged, AddressOf ejecutar_sumas

        'TRANSPORTISTAS
        RemoveHandler TextBox115.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox116.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox117.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox110.TextChanged, AddressOf ejecutar_sumas

        RemoveHandler TextBox114.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox118.TextChanged, AddressOf ejecutar_sumas
        RemoveHandler TextBox130.TextChanged, AddressOf ejecutar_sumas

        ' Each total reads the current values above it, so when two totals share a column, the one
        ' computed earlier feeds the later one; the order of these calls therefore matters.
        TextBox41.Text = sumaagenciaservicio(TextBox41, GroupBox3).ToString
        TextBox40.Text = sumaagenciaservicio(TextBox40, GroupBox3).ToString
        TextBox39.Text = sumaagenciaservicio(TextBox39, GroupBox3).ToString
        TextBox38.Text = sumaagenciaservicio(TextBox38, GroupBox3).ToString
        TextBox37.Text = sumaagenciaservicio(TextBox37, GroupBox3).ToString

        TextBox48.Text = sumaagenciaservicio(TextBox48, GroupBox6).ToString
        TextBox47.Text = sumaagenciaservicio(TextBox47, GroupBox6).ToString
        TextBox44.Text = sumaagenciaservicio(TextBox44, GroupBox6).ToString
        TextBox42.Text = sumaagenciaservicio(TextBox42, GroupBox6).ToString

        'transportistas
        TextBox115.Text = sumaagenciaservicio(TextBox115, GroupBox14).ToString
        TextBox116.Text = sumaagenciaservicio(TextBox116, GroupBox14).ToString
        TextBox117.Text = sumaagenciaservicio(TextBox117, GroupBox14).ToString
        ' TextBox110 is summed over GroupBox15, together with the three boxes below it, not over
        ' GroupBox14.
        TextBox110.Text = sumaagenciaservicio(TextBox110, GroupBox15).ToString

        TextBox114.Text = sumaagenciaservicio(TextBox114, GroupBox15).ToString
        TextBox118.Text = sumaagenciaservicio(TextBox118, GroupBox15).ToString

        TextBox130.Text = sumaagenciaservicio(TextBox130, GroupBox15).ToString



        ' Reattaches the handlers only after all totals are written, so later edits to any total
        ' box recompute every total once.
        AddHandler TextBox41.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox40.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox39.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox38.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox37.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox48.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox47.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox44.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox42.TextChanged, AddressOf ejecutar_sumas

        'transportistas
        AddHandler TextBox115.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox116.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox117.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox110.TextChanged, AddressOf ejecutar_sumas

        AddHandler TextBox114.TextChanged, AddressOf ejecutar_sumas
        AddHandler TextBox118.TextChanged, AddressOf ejecutar_sumas

        AddHandler TextBox130.TextChanged, AddressOf ejecutar_sumas

    End Sub


End Class
