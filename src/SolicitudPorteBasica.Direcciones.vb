' Saves shipping addresses and external contacts, switches the contact combos between two source
' lists, validates the four party combos before a package type is chosen, and stores a tracking
' number that moves the shipment to a new state. The address and contact saves decide between
' INSERT and UPDATE from the combo's SelectedValue: no selection means a new row, anything else
' updates that id. The database handlers open the shared cnx connection if it is closed, run
' parameterized MySqlConnector commands, and close it when done, so no connection is held between
' events. Handlers that rebind ComboBox2 or ComboBox13 detach its SelectedIndexChanged handler
' first, so the rebinding does not run the selection logic. The five package buttons share one
' completeness check, set the shared tipo_de_bulto and enable Button7.
Imports MySqlConnector

Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigned only in TextBox20_LostFocus, to "seguimiento", just before
    ''' mandar_email_solicitado(0) is called there.
    ''' </summary>
    Public nuevo_estadoTexto As String


    ''' <summary>
    ''' Saves the contact typed or selected in ComboBox13, tied to the address selected in
    ''' ComboBox14. The message box appears on every click and does not stop the save. A new contact
    ''' is inserted, reloaded into ComboBox13 from tabla_04 and selected. An existing one is updated
    ''' only when CheckBox2 is checked.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        MsgBox("Para crear un nuevo contacto externo necesita tener seleccionada una direccion y como minimo el nombre del contacto, siendo recomendable tener el teléfono y correo electrónico")


        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim id_direccion_contacto As Integer = ComboBox14.SelectedValue
        Dim nombre_completo_contacto As String = ComboBox13.Text
        ' -1 means no existing contact is selected. The typed name is then inserted as a new
        ' contact; otherwise the selected external contact is updated.
        Dim id_contacto_existe As Integer = IIf(IsNothing(ComboBox13.SelectedValue), -1, ComboBox13.SelectedValue)
        Dim telefono As String = TextBox3.Text
        Dim email As String = TextBox1.Text
        Dim consulta As String

        If id_contacto_existe = -1 Then
            consulta = "INSERT INTO prts_contactos_externos (nombre_completo, telefono, email, id_direccionDelegacion) VALUES( @nombre_completo, @telefono, @email, @id_direccionDelegacion )"
            Dim comando As New MySqlCommand(consulta, cnx.conexion)
            comando.Parameters.AddWithValue("@nombre_completo", nombre_completo_contacto)
            comando.Parameters.AddWithValue("@telefono", telefono)
            comando.Parameters.AddWithValue("@email", email)
            comando.Parameters.AddWithValue("@id_direccionDelegacion", id_direccion_contacto)
            comando.ExecuteNonQuery()

            ' This runs before cerrarConexion, on the same open connection as the INSERT.
            ' Reloading ComboBox13 and then selecting the new id makes the combo show the row just
            ' created, so a later click takes the update path instead of inserting a second copy.
            Dim id_contacto_externo_creado As Integer = cnx.ultimo_id("prts_contactos_externos")
            cargarcontactoexterno(ComboBox13, tabla_04)
            ComboBox13.SelectedValue = id_contacto_externo_creado

        ElseIf CheckBox2.Checked Then
            consulta = "UPDATE prts_contactos_externos SET nombre_completo = @nombre_completo, telefono= @telefono, email= @email, id_direccionDelegacion= @id_direccionDelegacion WHERE id_contacto_externo= @id_contacto_externo"
            Dim comando As New MySqlCommand(consulta, cnx.conexion)
            comando.Parameters.AddWithValue("@nombre_completo", nombre_completo_contacto)
            comando.Parameters.AddWithValue("@telefono", telefono)
            comando.Parameters.AddWithValue("@email", email)
            comando.Parameters.AddWithValue("@id_direccionDelegacion", id_direccion_contacto)
            comando.Parameters.AddWithValue("@id_contacto_externo", id_contacto_existe)
            comando.ExecuteNonQuery()
        End If


        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Swaps ComboBox2 between the external contact list (checked) and the origin contact list
    ''' (unchecked); both load into tabla_03. DataSource is cleared before reloading so the combo
    ''' drops its old binding while the table is refilled. The handler is detached for the whole
    ''' swap and reattached at the end.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        RemoveHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        If CheckBox1.Checked = True Then
            ComboBox2.DataSource = Nothing
            cargarcontactoexterno(ComboBox2, tabla_03)
        End If
        If CheckBox1.Checked = False Then
            ComboBox2.DataSource = Nothing
            cargarcontactoorigen(ComboBox2, tabla_03)
        End If
        AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same swap as CheckBox1_CheckedChanged, but for ComboBox13 and tabla_04. The connection is
    ''' closed right after the load. This handler also runs when ComboBox10_SelectedIndexChanged
    ''' sets CheckBox2.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
        If CheckBox2.Checked = True Then
            ComboBox13.DataSource = Nothing
            cargarcontactoexterno(ComboBox13, tabla_04)
            cnx.cerrarConexion()
            ' No contact is shown or selected after the reload, so nothing is picked until the
            ' user chooses one.
            LimpiarFormulario.VaciarCombo(ComboBox13)
        End If
        If CheckBox2.Checked = False Then
            ComboBox13.DataSource = Nothing
            cargarcontactoorigen(ComboBox13, tabla_04)
            cnx.cerrarConexion()
            LimpiarFormulario.VaciarCombo(ComboBox13)
        End If
        AddHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Saves the address of the section built from ComboBox5 (name), ComboBox1 (id_delegacion),
    ''' ComboBox9 (tipo) and its text boxes. When ComboBox5 has no selected value, an INSERT is run.
    ''' Otherwise every column of the selected row is overwritten from the current box contents,
    ''' including blanks.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim nombre_direccion_envio As String = ComboBox5.Text
        Dim id_direccionDelegacion As Integer = IIf(IsNothing(ComboBox5.SelectedValue), -1, ComboBox5.SelectedValue)
        Dim id_delegacion As Integer = ComboBox1.SelectedValue
        Dim calle As String = TextBox12.Text
        Dim ciudad As String = TextBox13.Text
        Dim provincia As String = ComboBox6.Text
        Dim codigo_postal As String = TextBox14.Text
        Dim pais As String = TextBox11.Text
        Dim tipo As String = ComboBox9.Text
        Dim consulta As String

        If id_direccionDelegacion = -1 Then
            consulta = "INSERT INTO prts_direcciones_envio (nombre_direccion, id_delegacion, calle, localidad, provincia, cod_postal, pais, tipo) VALUES( @nombre_direccion, @id_delegacion, @calle, @localidad, @provincia, @cod_postal, @pais, @tipo)"
            Dim comando As New MySqlCommand(consulta, cnx.conexion)
            comando.Parameters.AddWithValue("@nombre_direccion", nombre_direccion_envio)
            comando.Parameters.AddWithValue("@id_delegacion", id_delegacion)
            comando.Parameters.AddWithValue("@calle", calle)
            comando.Parameters.AddWithValue("@localidad", ciudad)
            comando.Parameters.AddWithValue("@provincia", provincia)
            comando.Parameters.AddWithValue("@cod_postal", codigo_postal)
            comando.Parameters.AddWithValue("@pais", pais)
            comando.Parameters.AddWithValue("@tipo", tipo)
            comando.ExecuteNonQuery()

            ' Reloading ComboBox5 and selecting the new id means the next click on this button
            ' updates this row instead of inserting it again.
            Dim id_direccion_creada As Integer = cnx.ultimo_id("prts_direcciones_envio")
            cargardireccionenvio(ComboBox5, tabla_01)
            ComboBox5.SelectedValue = id_direccion_creada

        Else
            consulta = "UPDATE prts_direcciones_envio SET nombre_direccion = @nombre_direccion, id_delegacion= @id_delegacion, calle= @calle, localidad= @localidad, provincia = @provincia, cod_postal= @cod_postal, pais= @pais, tipo= @tipo WHERE id_direccionDelegacion= @id_direccionDelegacion"
            Dim comando As New MySqlCommand(consulta, cnx.conexion)
            comando.Parameters.AddWithValue("@nombre_direccion", nombre_direccion_envio)
            comando.Parameters.AddWithValue("@id_delegacion", id_delegacion)
            comando.Parameters.AddWithValue("@calle", calle)
            comando.Parameters.AddWithValue("@localidad", ciudad)
            comando.Parameters.AddWithValue("@provincia", provincia)
            comando.Parameters.AddWithValue("@cod_postal", codigo_postal)
            comando.Parameters.AddWithValue("@pais", pais)
            comando.Parameters.AddWithValue("@tipo", tipo)
            comando.Parameters.AddWithValue("@id_direccionDelegacion", id_direccionDelegacion)
            comando.ExecuteNonQuery()
        End If
        cnx.cerrarConexion()
    End Sub
    ''' <summary>
    ''' Same insert-or-update logic as Button1_Click, for the section made of ComboBox14,
    ''' ComboBox12, ComboBox11, ComboBox10 and tabla_02. The address saved here is the one
    ''' Button4_Click reads from ComboBox14 when it stores a contact.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim nombre_direccion_envio As String = ComboBox14.Text
        Dim id_direccionDelegacion As Integer = IIf(IsNothing(ComboBox14.SelectedValue), -1, ComboBox14.SelectedValue)
        Dim id_delegacion As Integer = ComboBox12.SelectedValue
        Dim calle As String = TextBox7.Text
        Dim ciudad As String = TextBox5.Text
        Dim provincia As String = ComboBox11.Text
        Dim codigo_postal As String = TextBox4.Text
        Dim pais As String = TextBox2.Text
        Dim tipo As String = ComboBox10.Text
        Dim consulta As String

        If id_direccionDelegacion = -1 Then
            consulta = "INSERT INTO prts_direcciones_envio (nombre_direccion, id_delegacion, calle, localidad, provincia, cod_postal, pais, tipo) VALUES( @nombre_direccion, @id_delegacion, @calle, @localidad, @provincia, @cod_postal, @pais, @tipo)"
            Dim comando As New MySqlCommand(consulta, cnx.conexion)
            comando.Parameters.AddWithValue("@nombre_direccion", nombre_direccion_envio)
            comando.Parameters.AddWithValue("@id_delegacion", id_delegacion)
            comando.Parameters.AddWithValue("@calle", calle)
            comando.Parameters.AddWithValue("@localidad", ciudad)
            comando.Parameters.AddWithValue("@provincia", provincia)
            comando.Parameters.AddWithValue("@cod_postal", codigo_postal)
            comando.Parameters.AddWithValue("@pais", pais)
            comando.Parameters.AddWithValue("@tipo", tipo)
            comando.ExecuteNonQuery()

            ' As in Button1_Click, selecting the fresh id turns the next save into an update of
            ' this row.
            Dim id_direccion_creada As Integer = cnx.ultimo_id("prts_direcciones_envio")
            cargardireccionenvio(ComboBox14, tabla_02)
            ComboBox14.SelectedValue = id_direccion_creada

        Else
            consulta = "UPDATE prts_direcciones_envio SET nombre_direccion = @nombre_direccion, id_delegacion= @id_delegacion, calle= @calle, localidad= @localidad, provincia = @provincia, cod_postal= @cod_postal, pais= @pais, tipo= @tipo WHERE id_direccionDelegacion= @id_direccionDelegacion"
            Dim comando As New MySqlCommand(consulta, cnx.conexion)
            comando.Parameters.AddWithValue("@nombre_direccion", nombre_direccion_envio)
            comando.Parameters.AddWithValue("@id_delegacion", id_delegacion)
            comando.Parameters.AddWithValue("@calle", calle)
            comando.Parameters.AddWithValue("@localidad", ciudad)
            comando.Parameters.AddWithValue("@provincia", provincia)
            comando.Parameters.AddWithValue("@cod_postal", codigo_postal)
            comando.Parameters.AddWithValue("@pais", pais)
            comando.Parameters.AddWithValue("@tipo", tipo)
            comando.Parameters.AddWithValue("@id_direccionDelegacion", id_direccionDelegacion)
            comando.ExecuteNonQuery()
        End If
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Each package-type button repeats this check: all four party combos (ComboBox2, ComboBox5,
    ''' ComboBox13, ComboBox14) need text and a SelectedValue other than 0. When the check passes
    ''' and the user confirms, this letter option fills fixed dimension values and a count of 1. It
    ''' then fires Button7 itself, while the other four buttons only enable Button7.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If ComboBox2.Text = "" Or ComboBox5.Text = "" Or ComboBox13.Text = "" Or ComboBox14.Text = "" Or ComboBox2.SelectedValue = 0 Or ComboBox5.SelectedValue = 0 Or ComboBox13.SelectedValue = 0 Or ComboBox14.SelectedValue = 0 Then
            MsgBox("Faltan datos por rellenar.")
            cnx.cerrarConexion()
        Else
            If MsgBox("Ha comprobado todos los datos", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The prefix is added only when it is missing, so repeated clicks do not stack it.
                ' For example, "documentos" becomes "Carta con documentos", and a second click
                ' leaves it unchanged.
                If Not TextBox8.Text.StartsWith("Carta con ") Then TextBox8.Text = "Carta con " & TextBox8.Text
                If Not TextBox18.Text.StartsWith("Carta con ") Then TextBox18.Text = "Carta con " & TextBox18.Text
                RadioButton12.Checked = True
                tipo_de_bulto = "Sobre"
                TextBox21.Text = "235"
                TextBox16.Text = "175"
                TextBox15.Text = "10"
                TextBox10.Text = "1"
                Button7.Enabled = True
                Button9.BackColor = Color.DarkBlue
                Button7.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For a package, all four optional groups (14, 9, 11, 12) are hidden and no dimensions are
    ''' filled in, so the values already in the boxes are kept.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        If ComboBox2.Text = "" Or ComboBox5.Text = "" Or ComboBox13.Text = "" Or ComboBox14.Text = "" Or ComboBox2.SelectedValue = 0 Or ComboBox5.SelectedValue = 0 Or ComboBox13.SelectedValue = 0 Or ComboBox14.SelectedValue = 0 Then
            MsgBox("Faltan datos por rellenar")
            cnx.cerrarConexion()
        Else
            RadioButton12.Checked = True
            tipo_de_bulto = "Paquete"
            GroupBox14.Visible = False
            GroupBox9.Visible = False
            GroupBox11.Visible = False
            GroupBox12.Visible = False
            Button7.Enabled = True
            Button13.BackColor = Color.DarkBlue
        End If
    End Sub

    ''' <summary>
    ''' For a pallet, GroupBox12 and GroupBox14 are shown and the other two groups are hidden; no
    ''' dimensions are prefilled.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If ComboBox2.Text = "" Or ComboBox5.Text = "" Or ComboBox13.Text = "" Or ComboBox14.Text = "" Or ComboBox2.SelectedValue = 0 Or ComboBox5.SelectedValue = 0 Or ComboBox13.SelectedValue = 0 Or ComboBox14.SelectedValue = 0 Then
            MsgBox("Faltan datos por rellenar")
            cnx.cerrarConexion()
        Else
            RadioButton12.Checked = True
            tipo_de_bulto = "Palet"
            GroupBox12.Visible = True
            GroupBox14.Visible = True
            GroupBox9.Visible = False
            GroupBox11.Visible = False
            Button7.Enabled = True
            Button10.BackColor = Color.DarkBlue
        End If
    End Sub

    ''' <summary>
    ''' For a container, RadioButton13 is selected and three fixed dimensions are written (12000,
    ''' 2500, 2200). GroupBox9 and GroupBox14 are shown; the other two groups are hidden.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If ComboBox2.Text = "" Or ComboBox5.Text = "" Or ComboBox13.Text = "" Or ComboBox14.Text = "" Or ComboBox2.SelectedValue = 0 Or ComboBox5.SelectedValue = 0 Or ComboBox13.SelectedValue = 0 Or ComboBox14.SelectedValue = 0 Then
            MsgBox("Faltan datos por rellenar")
            cnx.cerrarConexion()
        Else
            RadioButton13.Checked = True
            tipo_de_bulto = "Contenedor"
            TextBox21.Text = "12000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
            GroupBox9.Visible = True
            GroupBox14.Visible = True
            GroupBox12.Visible = False
            GroupBox11.Visible = False
            Button7.Enabled = True
            Button11.BackColor = Color.DarkBlue
        End If
    End Sub

    ''' <summary>
    ''' For a truck, RadioButton16 is selected and GroupBox11 and GroupBox14 are shown. GroupBox14
    ''' is visible for pallet, container and truck alike; each of these types also shows its own
    ''' group out of 12, 9 and 11.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If ComboBox2.Text = "" Or ComboBox5.Text = "" Or ComboBox13.Text = "" Or ComboBox14.Text = "" Or ComboBox2.SelectedValue = 0 Or ComboBox5.SelectedValue = 0 Or ComboBox13.SelectedValue = 0 Or ComboBox14.SelectedValue = 0 Then
            MsgBox("Faltan datos por rellenar")
            cnx.cerrarConexion()
        Else
            RadioButton16.Checked = True
            tipo_de_bulto = "Camion"
            GroupBox11.Visible = True
            GroupBox14.Visible = True
            GroupBox9.Visible = False
            GroupBox12.Visible = False
            Button7.Enabled = True
            Button12.BackColor = Color.DarkBlue
        End If
    End Sub

    ''' <summary>
    ''' Only acts when TextBox45 holds a porte id. It reads entrega_agencia for that id and the
    ''' revision in TextBox46. One of four carrier values opens that carrier's tracking page, and
    ''' any other value opens nothing. The tracking number is then copied to the clipboard so it can
    ''' be pasted into the page.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If TextBox45.Text <> "" Then
            ' The clipboard is cleared up front, so an empty TextBox20 leaves it empty instead of
            ' holding text from earlier.
            Clipboard.Clear()
            Dim agencia As String
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            ' When no row matches, agencia stays Nothing and is not equal to any of the four
            ' carrier values, so no page opens.
            agencia = Nothing

            Dim consulta_agencia As String
            consulta_agencia = "SELECT entrega_agencia FROM prts_datos_porte WHERE id_porte_cabecera = @id_porte_cabecera AND revision_porte= @revision_porte"
            Dim comando_agencia As New MySqlCommand(consulta_agencia, cnx.conexion)
            comando_agencia.Parameters.AddWithValue("@id_porte_cabecera", TextBox45.Text)
            comando_agencia.Parameters.AddWithValue("@revision_porte", TextBox46.Text)
            lect = comando_agencia.ExecuteReader()


            ' If several rows match, the value read last is the one used.
            While lect.Read
                agencia = lect.Item("entrega_agencia")
            End While
            lect.Close()

            LinkLabel1.LinkVisited = True

            If agencia = "SEUR" Then
                System.Diagnostics.Process.Start("https://www.seur.com/livetracking/pages/seguimiento-online-busqueda.do")
            ElseIf agencia = "MRW" Then
                System.Diagnostics.Process.Start("http://www.mrw.es/seguimiento_envios/mrw_seguimiento_envios.asp")
            ElseIf agencia = "TNT" Then
                System.Diagnostics.Process.Start("https://www.tnt.com/express/es_es/site/herramientas-envio/seguimiento.html")
            ElseIf agencia = "Nacex" Then
                System.Diagnostics.Process.Start("http://www.nacex.es/irSeguimiento.do")
            End If
            If TextBox20.Text <> "" Then
                Clipboard.SetText(TextBox20.Text)
            End If

            cnx.cerrarConexion()

        End If
    End Sub
    ''' <summary>
    ''' Runs in two phases. First, when a porte id is present, the tracking number is written to
    ''' every revision from 0 up to the number in TextBox46. Second, the porte's open state is read,
    ''' and the state advances when the rule below holds.
    ''' </summary>
    Private Sub TextBox20_LostFocus(sender As Object, e As EventArgs) Handles TextBox20.LostFocus

        If TextBox45.Text <> "" Then
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim consulta_guardar_seguimiento As String
            Dim total_revisiones_porte As Double

            ' Val yields 0 for non-numeric text, so only revision 0 is updated then. Example:
            ' TextBox46 = "2" runs the UPDATE for revisions 0, 1 and 2, three statements in all.
            total_revisiones_porte = Val(TextBox46.Text.ToString)

            For index As Double = 0 To total_revisiones_porte
                consulta_guardar_seguimiento = "UPDATE prts_datos_porte SET numero_seguimiento= @numero_seguimiento WHERE id_porte_cabecera = @id_porte_cabecera AND revision_porte= @revision_porte"

                Dim comando_seguimiento As New MySqlCommand(consulta_guardar_seguimiento, cnx.conexion)
                comando_seguimiento.Parameters.AddWithValue("@numero_seguimiento", TextBox20.Text)
                comando_seguimiento.Parameters.AddWithValue("@id_porte_cabecera", TextBox45.Text)
                comando_seguimiento.Parameters.AddWithValue("@revision_porte", index)
                comando_seguimiento.ExecuteNonQuery()
            Next

            cnx.cerrarConexion()
        End If
        ' This phase runs even when TextBox45 is empty, so the connection is opened again here.
        Dim estado_id As Integer
        Dim fecha_inicio_nuevo_estado As String
        Dim consulta_estado As String
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        ' One timestamp is taken and used both as fecha_fin of the state being closed and as
        ' fecha_inicio of the new one, so the two rows meet with no gap.
        fecha_inicio_nuevo_estado = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
        consulta_estado = "SELECT
	id_tipo_estado FROM prts_estados_porte 
    WHERE id_propio = @id_propio And fecha_fin Is NULL"
        Dim comando_estado As New MySqlCommand(consulta_estado, cnx.conexion)
        comando_estado.Parameters.AddWithValue("@id_propio", TextBox45.Text)
        ' The open state is the row whose fecha_fin is NULL. If more than one matches, the one
        ' read last sets estado_id.
        lect = comando_estado.ExecuteReader()

        While lect.Read
            estado_id = lect.Item("id_tipo_estado")


        End While
        lect.Close()
        cnx.cerrarConexion()

        ' Only a current state of 6 with a tracking number advances to 7; an empty box does
        ' nothing. Any other state, or no open state row
        ' (estado_id stays 0, as happens when TextBox45 is empty), only shows the message.
        If estado_id = 6 And TextBox20.Text <> "" Then

            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            Dim consulta_actualizar_estado As String
            Dim consulta_insertar_estado As String


            ' The UPDATE must run before the INSERT. The new state-7 row is also created with
            ' fecha_fin NULL, so in the reverse order the UPDATE would close the row just
            ' inserted.
            consulta_actualizar_estado = "UPDATE prts_estados_porte SET fecha_fin=@fecha_fin WHERE id_propio= @id_propio and fecha_fin is null"
            consulta_insertar_estado = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES (@id_propio, 7, @fecha_inicio, @revision, @cod_empleado)"

            Dim comando_actualizar_estado As New MySqlCommand(consulta_actualizar_estado, cnx.conexion)
            comando_actualizar_estado.Parameters.AddWithValue("@fecha_fin", fecha_inicio_nuevo_estado)
            comando_actualizar_estado.Parameters.AddWithValue("@id_propio", TextBox45.Text)
            comando_actualizar_estado.ExecuteNonQuery()

            Dim comando_insertar_estado As New MySqlCommand(consulta_insertar_estado, cnx.conexion)
            comando_insertar_estado.Parameters.AddWithValue("@id_propio", TextBox45.Text)
            comando_insertar_estado.Parameters.AddWithValue("@fecha_inicio", fecha_inicio_nuevo_estado)
            ' The revision comes from TextBox46 as text, and the employee code is taken from
            ' _auth_id.
            comando_insertar_estado.Parameters.AddWithValue("@revision", TextBox46.Text)
            comando_insertar_estado.Parameters.AddWithValue("@cod_empleado", _auth_id)
            comando_insertar_estado.ExecuteNonQuery()

            cnx.cerrarConexion()

            ' The marker is set before the mail call and after the connection has been closed.
            nuevo_estadoTexto = "seguimiento"
            Me.mandar_email_solicitado(0)

        ElseIf estado_id <> 6 Then
            MsgBox("El porte indicado no consta como recogido por la agencia")
        End If
    End Sub

    ''' <summary>
    ''' GroupBox10 is enabled only when ComboBox1's SelectedValue is 13. ComboBox12 drives the same
    ''' group, so whichever of the two combos changed last decides.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedValue = 13 Then
            GroupBox10.Enabled = True
        Else
            GroupBox10.Enabled = False
        End If
    End Sub

    Private Sub ComboBox12_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox12.SelectedIndexChanged
        If ComboBox12.SelectedValue = 13 Then
            GroupBox10.Enabled = True
        Else
            GroupBox10.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads ComboBox5 with only the addresses whose tipo matches the text of ComboBox9. tabla_11
    ''' is emptied first because a data adapter's Fill appends rows, which would otherwise mix in
    ''' addresses of the previous type. Afterwards the selection and the address boxes are cleared,
    ''' so no address of another type stays shown.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        tabla_11.Clear()
        RemoveHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        Dim Consulta As String

        Consulta = "SELECT * from prts_direcciones_envio WHERE tipo = @tipo ORDER BY nombre_direccion"
        Dim ComboDatos As New MySqlDataAdapter(Consulta, cnx.conexion)
        ComboDatos.SelectCommand.Parameters.AddWithValue("@tipo", ComboBox9.Text)
        ComboDatos.Fill(tabla_11)
        ComboBox5.DataSource = tabla_11
        ComboBox5.DisplayMember = "nombre_direccion"
        ComboBox5.ValueMember = "id_direccionDelegacion"
        LimpiarFormulario.VaciarCombo(ComboBox5)

        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        ComboBox6.Text = ""
        ComboBox1.Text = ""

        cnx.cerrarConexion()
        AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Setting CheckBox2 runs CheckBox2_CheckedChanged only when its value actually changes; that
    ''' handler reloads ComboBox13 from the matching list. Only the exact text "Solvirel" selects
    ''' the origin list, and every other type selects external contacts and also clears the contact
    ''' selection, phone and email.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        tabla_12.Clear()
        RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        If ComboBox10.Text = "Solvirel" Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
            LimpiarFormulario.VaciarCombo(ComboBox13)
            TextBox3.Text = ""
            TextBox1.Text = ""
        End If

        Dim Consulta As String

        ' CheckBox2_CheckedChanged may already have closed cnx. The Fill still works, because a
        ' data adapter opens a closed connection for the fill and closes it again.
        Consulta = "SELECT * from prts_direcciones_envio WHERE tipo = @tipo ORDER BY nombre_direccion"
        Dim ComboDatos As New MySqlDataAdapter(Consulta, cnx.conexion)
        ComboDatos.SelectCommand.Parameters.AddWithValue("@tipo", ComboBox10.Text)
        ComboDatos.Fill(tabla_12)
        ComboBox14.DataSource = tabla_12
        ComboBox14.DisplayMember = "nombre_direccion"
        ComboBox14.ValueMember = "id_direccionDelegacion"
        LimpiarFormulario.VaciarCombo(ComboBox14)

        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox5.Text = ""
        TextBox4.Text = ""
        ComboBox11.Text = ""
        ComboBox12.Text = ""

        cnx.cerrarConexion()
        ' The extra removal keeps a single subscription. When CheckBox2_CheckedChanged ran, it
        ' already re-added the handler that this method removed at the start, and adding again
        ' without removing would attach it twice.
        RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
        AddHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Filters ComboBox2 by the words typed into it. With text, every word must appear somewhere in
    ''' nombre_completo; the search runs over prts_contactos_externos when CheckBox1 is checked and
    ''' over empleados otherwise. With empty text, the full list is reloaded through
    ''' cargarcontactoexterno or cargarcontactoorigen.
    ''' </summary>
    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click
        RemoveHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        Dim num_nombres As Integer
        Dim nombres As String
        Dim cadena_consulta As String
        Dim texto_split As String
        Dim index As Integer
        Dim tipo_contacto As Integer
        Dim parametros As New List(Of MySqlParameter)

        If ComboBox2.Text = "" Then
            tipo_contacto = 1
        Else
            tipo_contacto = 0
        End If

        nombres = ComboBox2.Text


        ' Split() with no arguments and Split(" ") give the same pieces for single spaces. A
        ' double space produces an empty word, whose LIKE pattern '%%' matches every non-null
        ' name.
        num_nombres = nombres.Split().Count

        For index = 0 To num_nombres - 1
            ' Only the placeholder names are built into the SQL; each word is passed as a
            ' parameter. Example: "abc def" builds " nombre_completo LIKE CONCAT('%', @texto0,
            ' '%') AND nombre_completo LIKE CONCAT('%', @texto1, '%')" with @texto0 = "abc" and
            ' @texto1 = "def".
            texto_split = nombres.Split(" ")(index)
            If index = 0 Then
                cadena_consulta = cadena_consulta & " nombre_completo LIKE CONCAT('%', @texto" & index & ", '%')"

            Else
                cadena_consulta = cadena_consulta & " AND nombre_completo LIKE CONCAT('%', @texto" & index & ", '%')"

            End If
            parametros.Add(New MySqlParameter("@texto" & index, texto_split))
        Next

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        If tipo_contacto = 0 Then
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim consulta As String
            If CheckBox1.Checked Then
                consulta = "SELECT id_contacto_externo, nombre_completo FROM prts_contactos_externos WHERE" & cadena_consulta & "ORDER BY nombre_completo"


                Dim TablaContacto As New MySqlDataAdapter(consulta, cnx.conexion)
                TablaContacto.SelectCommand.Parameters.AddRange(parametros.ToArray())
                ' tabla_03 is cleared before Fill because Fill appends. Without the clear, earlier
                ' results would stay in the list.
                tabla_03.Clear()
                TablaContacto.Fill(tabla_03)
                ComboBox2.DataSource = tabla_03
                ComboBox2.DisplayMember = "nombre_completo"
                ComboBox2.ValueMember = "id_contacto_externo"

                cnx.cerrarConexion()

            ElseIf CheckBox1.Checked = False Then
                ' Here the value member is cod_empleado, while the external branch uses
                ' id_contacto_externo. What ComboBox2.SelectedValue holds therefore depends on
                ' CheckBox1.
                consulta = "SELECT cod_empleado, nombre_completo from empleados WHERE" & cadena_consulta & "ORDER BY nombre_completo"


                Dim Tabla_trabajador As New MySqlDataAdapter(consulta, cnx.conexion)
                Tabla_trabajador.SelectCommand.Parameters.AddRange(parametros.ToArray())
                tabla_03.Clear()
                Tabla_trabajador.Fill(tabla_03)
                ComboBox2.DataSource = tabla_03
                ComboBox2.DisplayMember = "nombre_completo"
                ComboBox2.ValueMember = "cod_empleado"

                cnx.cerrarConexion()

            End If

        ElseIf tipo_contacto = 1 Then
            If CheckBox1.Checked Then
                cargarcontactoexterno(ComboBox2, tabla_03)
            ElseIf CheckBox1.Checked = False Then
                cargarcontactoorigen(ComboBox2, tabla_03)
            End If

        End If
        cnx.cerrarConexion()
        ' The handler is reattached only after every rebinding path above has finished.
        AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged

    End Sub

End Class
