' Builds and sends the e-mail for a shipment (porte) after a state change. mandar_email looks up
' the new state id from the state combo and gathers recipients into the shared destinatarios list:
' the agency, a fixed mailbox, the requester, the origin and destination contacts and one
' warehouse mailbox per delegation. It also collects attachments from the shipment's uploads, runs
' state-specific database work, then hands recipients, subject and an HTML view to
' Funciones.EnvioMail. For state 2, añadir_cabecera inserts or updates the header row and reports
' success through cabecera_escrita, which mandar_email checks before going on. escapar_sql
' prepares every text value that is concatenated into SQL here.
Partial Public Class FormPortes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result flag of the last añadir_cabecera call. It is set to False before the write and to
    ''' True only after the insert or update and the connection close succeed, so mandar_email can
    ''' stop before sending when the header was not saved.
    ''' </summary>
    Private cabecera_escrita As Boolean


    ''' <summary>
    ''' x selects where agency and service come from. With 0 both are empty text and no agency
    ''' address is looked up. With 1 they come from ComboBox11 and ComboBox12 and the agency's
    ''' e-mail is added. Any exception inside the Try shows a message box and sends nothing.
    ''' </summary>
    Public Sub mandar_email(x As Integer)

        Dim agencianueva As String
        Dim servicio As String

        ' destinatarios is a form-level list, so it is emptied first to keep recipients from a
        ' previous send out of this mail.
        destinatarios.Clear()
        Dim cadena_mail As String = Nothing
        Dim asunto As String = Nothing
        Dim cuerpo As String = Nothing

        Try
            If x = 0 Then

                agencianueva = ""
                servicio = ""

            ElseIf x = 1 Then

                ' These two values are reused below in the subject line and, for state 5, in the
                ' UPDATE of prts_datos_porte.
                agencianueva = ComboBox11.Text
                servicio = ComboBox12.Text

                If cnx.isOpen = False Then

                    cnx.abrirConexion()

                End If

                Dim select_email_agencia As String

                Dim email_agencia As String = Nothing

                select_email_agencia = "SELECT email_agencia
                FROM
	                agencias_de_transporte as adt
                WHERE
                adt.agencia= '" & escapar_sql(agencianueva) & "'"

                lect = cnx.consulta(select_email_agencia)

                ' When several agency rows match, the last one read wins. A DBNull address becomes
                ' an empty string.
                While lect.Read = True

                    email_agencia = IIf(IsDBNull(lect.Item("email_agencia")), "", lect.Item("email_agencia"))

                End While

                lect.Close()

                If (destinatarios.Contains(email_agencia) = False) Then

                    destinatarios.Add(email_agencia)

                End If

            End If

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            ' para recuperar el estado del combobox

            Dim estado As String
            ' This query turns the visible state name into its numeric id. If no row matches,
            ' nuevo_estado keeps the value it already had, and that value picks the branch further
            ' down.
            estado = "SELECT id_tipo_estado
FROM
	prts_tipos_estado as prts_te
WHERE
prts_te.tipo_estado= '" & escapar_sql(ComboBox7.Text) & "'"

            lect = cnx.consulta(estado)
            While lect.Read = True
                nuevo_estado = lect.Item("id_tipo_estado")

            End While

            lect.Close()

            Dim mailSolvirel As String
            mailSolvirel = "portes@empresa.example"

            ' Every Add in this method is guarded by Contains, so an address reached through
            ' several paths appears only once in the joined recipient string.
            If (destinatarios.Contains(mailSolvirel) = False) Then

                destinatarios.Add(mailSolvirel)

            End If
            Dim emailsolicitante As String = Nothing

            ' subquery donde se saca el email del responsable de transporte del empleado

            Dim selectemailsolicitante As String

            ' This gets the requester's address from their current line record: f_fin is NULL and
            ' f_inicio is the latest for that employee. The next query drops the f_fin condition,
            ' so it still finds an address when the latest record has an end date. Both results
            ' are added when they differ.
            selectemailsolicitante = "SELECT
	lt.num_largo,
	ez.email 
FROM
	historico_lineas_empleados AS hle
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN empleados AS em ON em.cod_empleado = hle.id_empleado
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email 
WHERE
hle.id_empleado = '" & escapar_sql(ComboBox6.SelectedValue) & "' And hle.f_fin Is NULL AND hle.f_inicio = (SELECT MAX(f.f_inicio) FROM historico_lineas_empleados AS f WHERE f.id_empleado=em.cod_empleado)"


            lect = cnx.consulta(selectemailsolicitante)

            While lect.Read = True

                emailsolicitante = IIf(IsDBNull(lect.Item("email")), Nothing, lect.Item("email"))

            End While
            lect.Close()

            If emailsolicitante Is Nothing Then
            Else
                If (destinatarios.Contains(emailsolicitante) = False) Then

                    destinatarios.Add(emailsolicitante)

                End If
            End If
            Dim emailsolicitante_linea As String = Nothing

            'subquery donde se saca el email de la persona solicitante

            Dim selectemailsolicitante_linea As String

            selectemailsolicitante_linea = "SELECT
	ez.email 
FROM
	historico_lineas_empleados AS hle
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN empleados AS em ON em.cod_empleado = hle.id_empleado
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email 
WHERE
hle.id_empleado = '" & escapar_sql(ComboBox6.SelectedValue) & "' AND hle.f_inicio = (SELECT MAX(f.f_inicio) FROM historico_lineas_empleados AS f WHERE f.id_empleado=em.cod_empleado)"

            lect = cnx.consulta(selectemailsolicitante_linea)

            While lect.Read = True

                emailsolicitante_linea = IIf(IsDBNull(lect.Item("email")), Nothing, lect.Item("email"))

            End While
            lect.Close()

            If emailsolicitante_linea Is Nothing Then
            Else
                If (destinatarios.Contains(emailsolicitante_linea) = False) Then

                    destinatarios.Add(emailsolicitante_linea)

                End If
            End If


            '"""""""""""""""""""""""""""""""""""""""""""""""""""""""""'
            '                 ORIGEN  NOTIFICACIONES                  '
            '"""""""""""""""""""""""""""""""""""""""""""""""""""""""""'


            Dim dgv_origen_no As DataTable = New DataTable
            Dim sql_origen_no As String
            Dim adapt_origen_no As MySqlConnector.MySqlDataAdapter


            ' One row per origin address (GROUP BY bl.Origen), limited to route elements marked
            ' 'Origen'. It carries the contact person's e-mail and the origin delegation name.
            sql_origen_no = "SELECT
	bl.id_ruta,
	bl.Origen,
	em.nombre_completo,
	de.id_delegacion,
    d.cod_delegacion,
	d.delegacion,
	ez.email AS emailPorigen,
    er.Fecha_llegada,
	COUNT( bl.id_bulto ) AS ctabultos 
FROM
	prts_bultos AS bl
	LEFT JOIN prts_direcciones_envio AS de ON de.id_direccionDelegacion = bl.Origen
	LEFT JOIN delegaciones AS d ON d.id_delegacion = de.id_delegacion 
	LEFT JOIN prts_elementos_ruta AS er ON er.id_ruta = bl.id_ruta
	LEFT JOIN empleados AS em ON em.cod_empleado = er.Persona_contacto
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email

WHERE
	bl.id_porte_cabecera = @id_porte AND er.odp= 'Origen'
GROUP BY
	bl.Origen"


            adapt_origen_no = New MySqlConnector.MySqlDataAdapter(sql_origen_no, cnx.conexion)
            adapt_origen_no.SelectCommand.Parameters.AddWithValue("@id_porte", Me.TextBox45.Text)
            adapt_origen_no.Fill(dgv_origen_no)


            Dim fecha_llegada As Date
            Dim delegacion_origen As String


            ' For each origin row the contact address is added when it is neither DBNull nor
            ' empty. Then that delegation's warehouse mailbox is added.
            For Each z As Object In dgv_origen_no.Rows
                fecha_llegada = FormatDateTime(z("Fecha_llegada"), DateFormat.ShortDate)
                delegacion_origen = z("delegacion")

                If (destinatarios.Contains(z("emailPorigen"))) Then


                Else
                    If Not IIf(IsDBNull(z("emailPorigen")), "", z("emailPorigen")) = "" Then
                        If (destinatarios.Contains(z("emailPorigen"))) Then
                        Else
                            destinatarios.Add(z("emailPorigen"))

                        End If
                    End If
                End If


                ' These two delegations have fixed mailboxes, written the same way as in the
                ' destination loop, so the Contains check keeps a single entry for each.
                If z("delegacion") = "Coruña" Then

                    Dim buzon_almacen As String = "almacen.coruna@empresa.example"

                    If (destinatarios.Contains(buzon_almacen) = False) Then

                        destinatarios.Add(buzon_almacen)

                    End If

                ElseIf z("delegacion") = "Sines" Then

                    Dim buzon_almacen As String = "armazem.sines@empresa-pt.example"

                    If (destinatarios.Contains(buzon_almacen) = False) Then

                        destinatarios.Add(buzon_almacen)

                    End If

                Else


                    ' For any other delegation the mailbox is built from the lowercased name. For
                    ' example, "Madrid" gives the local part "almacen.madrid".
                    Dim buzon_almacen1 As String = "almacen." & LCase(z("delegacion")) & "@empresa.example"


                    If (destinatarios.Contains(buzon_almacen1) = False) Then
                        destinatarios.Add(buzon_almacen1)

                    End If


                End If

            Next

            Dim dgv_destino_no As DataTable = New DataTable
            Dim sql_destino_no As String
            Dim adapt_destino_no As MySqlConnector.MySqlDataAdapter


            Dim delegacion_del_empleado As String

            ' Destination contacts are matched by comparing bl.PersonaDestino with
            ' empleados.nombre_completo, so the e-mail is found only when the stored name equals
            ' the full name exactly. Otherwise emailPdest is DBNull and no contact is added.
            sql_destino_no = "SELECT
	bl.id_ruta,
	bl.Destino,
	bl.PersonaDestino,
	de.id_delegacion,
	d.delegacion,
	ez.email AS emailPdest,
	COUNT( id_bulto ) AS ctabultos 
	
FROM
	prts_bultos AS bl
	LEFT JOIN prts_ruta AS r ON r.id_ruta = bl.id_ruta
	LEFT JOIN prts_direcciones_envio AS de ON de.id_direccionDelegacion = bl.Destino
	LEFT JOIN delegaciones AS d ON d.id_delegacion = de.id_delegacion
	LEFT JOIN empleados AS em ON em.nombre_completo = bl.PersonaDestino
	LEFT JOIN emails_zimbra AS ez ON ez.id_email=em.id_email
WHERE
	bl.id_porte_cabecera = @id_porte 
GROUP BY
	bl.Destino"

            adapt_destino_no = New MySqlConnector.MySqlDataAdapter(sql_destino_no, cnx.conexion)
            adapt_destino_no.SelectCommand.Parameters.AddWithValue("@id_porte", Me.TextBox45.Text)
            adapt_destino_no.Fill(dgv_destino_no)

            ' Same recipient logic as the origin loop, applied to destination delegations.
            For Each z As Object In dgv_destino_no.Rows

                delegacion_del_empleado = z("delegacion")

                If (destinatarios.Contains(z("emailPdest"))) Then


                Else
                    If Not IIf(IsDBNull(z("emailPdest")), "", z("emailPdest")) = "" Then

                        destinatarios.Add(z("emailPdest"))

                    End If
                End If

                If z("delegacion") = "Coruña" Then

                    Dim buzon_almacen As String = "almacen.coruna@empresa.example"

                    If (destinatarios.Contains(buzon_almacen) = False) Then

                        destinatarios.Add(buzon_almacen)

                    End If

                ElseIf z("delegacion") = "Sines" Then

                    Dim buzon_almacen1 As String = "armazem.sines@empresa-pt.example"

                    If (destinatarios.Contains(buzon_almacen1) = False) Then

                        destinatarios.Add(buzon_almacen1)

                    End If

                Else


                    Dim buzon_almacen As String = "almacen." & LCase(z("delegacion")) & "@empresa.example"

                    If (destinatarios.Contains(buzon_almacen) = False) Then

                        destinatarios.Add(buzon_almacen)

                    End If

                End If

            Next


            Dim emailcompras As String = Nothing

            ' tabla_email runs before the connection check below, which reopens the connection if
            ' it is closed at that point.
            tabla_email()

            If cnx.isOpen = False Then

                cnx.abrirConexion()

            End If

            Dim dgv_email_uploads As DataTable = New DataTable
            Dim sql_email_uploads As String
            Dim adapt_email_uploads As MySqlConnector.MySqlDataAdapter

            sql_email_uploads = "SELECT up.*, u.* FROM prts_uploads_portes AS up
LEFT JOIN uploads AS u ON u.id_upload=up.id_upload
WHERE up.id_propio = @id_propio"

            adapt_email_uploads = New MySqlConnector.MySqlDataAdapter(sql_email_uploads, cnx.conexion)
            adapt_email_uploads.SelectCommand.Parameters.AddWithValue("@id_propio", Me.TextBox45.Text)
            adapt_email_uploads.Fill(dgv_email_uploads)

            rel_nombre.Clear()
            adjuntos.Clear()

            ' Each upload gives two entries. One is the server file path built from its id and
            ' extension, which goes to adjuntos. The other maps the id to its original name plus
            ' extension in rel_nombre. For example, id 57 with name "albaran" and extension "pdf"
            ' gives the file 57.pdf and the name albaran.pdf.
            For Each w In dgv_email_uploads.Rows

                adjuntos.Add("/var/www/html/portalSolvirel/uploads/portes/" & w("id_upload") & "." & w("extension"))
                rel_nombre.Add(w("id_upload").ToString, w("nombre_fichero") & "." & w("extension"))

            Next


            cnx.cerrarConexion()

            ' Funciones receives the attachment lists and the state id here, before the state
            ' branches run. EnvioMail is called on this instance at the end.
            Dim f As New WindowsApp3.Funciones(adjuntos, rel_nombre, nuevo_estado)


            If cnx.isOpen = False Then

                cnx.abrirConexion()

            End If


            ' Most states only join the recipients with "; ". States 2, 5 and 12 do extra work
            ' first. For a state id outside 1 to 13, cadena_mail stays Nothing when it is passed
            ' to EnvioMail.
            If nuevo_estado = 1 Then


                cadena_mail = String.Join("; ", destinatarios.ToArray)


            ElseIf nuevo_estado = 2 Then

                ''def_revision

                If cnx.isOpen = False Then

                    cnx.abrirConexion()

                End If

                Dim id_cab_revision As String
                Dim lecta_revision As MySqlConnector.MySqlDataReader
                Dim sql_revision As String
                Dim revi As Integer


                ' revi stays 0 when no header row exists for the id. In that case the revision box
                ' is left unchanged and añadir_cabecera inserts with its current value.
                id_cab_revision = "SELECT ifnull(id_porte_cabecera,0) AS m FROM prts_cabecera_portes as cp WHERE cp.id_propio=" & CInt(Me.TextBox45.Text)
                lecta_revision = cnx.consulta(id_cab_revision)

                While lecta_revision.Read
                    revi = lecta_revision.Item("m")

                End While

                lecta_revision.Close()

                If revi = 0 Then


                Else

                    '**********************EJECUTABLE PARA DEFINIR REVISION **************************'*

                    sql_revision = "SELECT ifnull(Max(revision_porte),0) AS m FROM prts_cabecera_portes as cp WHERE cp.id_propio=" & CInt(Me.TextBox45.Text)

                    lecta_revision = cnx.consulta(sql_revision)

                    Dim revision_max As Integer

                    ' The next revision is the highest stored revision plus one. For example,
                    ' stored revisions 0 and 1 make TextBox46 show 2, and añadir_cabecera then
                    ' writes revision 2 as a new row.
                    While lecta_revision.Read

                        revision_max = lecta_revision.Item("m")
                        TextBox46.Text = (revision_max + 1)

                    End While

                    lecta_revision.Close()

                End If

                'Revision
                añadir_cabecera()
                ' If the header could not be saved, the method returns before
                ' añadir_caracteristicas runs and no mail is sent.
                If cabecera_escrita = False Then
                    Exit Sub
                End If
                añadir_caracteristicas()

                cadena_mail = String.Join("; ", destinatarios.ToArray)


            ElseIf nuevo_estado = 3 Then

                cadena_mail = String.Join("; ", destinatarios.ToArray)

            ElseIf nuevo_estado = 4 Then

                cadena_mail = String.Join("; ", destinatarios.ToArray)

                '"""""""""" Igualado de Agencia y Servicio""""""""

            ElseIf nuevo_estado = 5 Then

                If cnx.isOpen = False Then

                    cnx.abrirConexion()

                End If

                ' The agency and service chosen in the combos are written to the data row of the
                ' current shipment and revision. With x = 0 both are written as empty strings.
                Dim igualado As String = "UPDATE prts_datos_porte SET entrega_agencia= '" & escapar_sql(agencianueva) & "', entrega_servicio= '" & escapar_sql(servicio) & "' WHERE id_porte_cabecera = " & CInt(Me.TextBox45.Text) & " AND revision_porte= " & CInt(Me.TextBox46.Text)
                cnx.manipuladorDatos(igualado)

                cadena_mail = String.Join("; ", destinatarios.ToArray)

            ElseIf nuevo_estado = 6 Then

                cadena_mail = String.Join("; ", destinatarios.ToArray)

            ElseIf nuevo_estado = 7 Then

                cadena_mail = String.Join("; ", destinatarios.ToArray)

            ElseIf nuevo_estado = 8 Then

                cadena_mail = String.Join("; ", destinatarios.ToArray)

            ElseIf nuevo_estado = 9 Then

                cadena_mail = String.Join("; ", destinatarios.ToArray)

            ElseIf nuevo_estado = 10 Then

                cadena_mail = String.Join("; ", destinatarios.ToArray)

            ElseIf nuevo_estado = 11 Then

                cadena_mail = String.Join("; ", destinatarios.ToArray)


            ElseIf nuevo_estado = 12 Then

                ' A shipment whose state box reads "cerrado" is not mailed for state 12. The
                ' method returns after the warning.
                If Me.TextBox44.Text = "cerrado" Then

                    MsgBox("No puede modificar un porte ya cerrado")
                    Exit Sub

                Else

                    cadena_mail = String.Join("; ", destinatarios.ToArray)

                End If

            ElseIf nuevo_estado = 13 Then

                cadena_mail = String.Join("; ", destinatarios.ToArray)

            End If


            Dim decode_estado As String
            decode_estado = Me.ComboBox7.Text

            ' Revision "0" gets no prefix. Otherwise the subject starts with the revision. For
            ' example, revision 2, subject "Palets", state "Enviado", agency "A" and service "S"
            ' give "Rev. 2. PORTE: Palets (Enviado) A SERVICIO SOLICITADO S".
            If Me.TextBox46.Text = "0" Then

                asunto = " PORTE: " & Me.ComboBoxAsuntoDatosGenerales.Text & " (" & decode_estado & ") " & agencianueva & " SERVICIO SOLICITADO " & servicio

            Else
                asunto = "Rev. " & Me.TextBox46.Text & ". PORTE: " & Me.ComboBoxAsuntoDatosGenerales.Text & " (" & decode_estado & ") " & agencianueva & " SERVICIO SOLICITADO " & servicio

            End If

            ' The HTML body is built from the form's table fields together with the numeric state
            ' and the state name that were also used in the subject.
            Dim mi_mensaje As System.Net.Mail.AlternateView = comvertToHTML(tablaemailorigen, tablaemaildestino, tablaemail, tablaemailestados, tablaemailgenerales, tablaemailcontorigen, tablaemailcontdestino, nuevo_estado, decode_estado)

            f.EnvioMail(cadena_mail, asunto, mi_mensaje)

        Catch ex As Exception
            MsgBox("Error numero: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' The state text is captured before cambiar_estado runs. TextBox44 therefore shows the state
    ''' selected when this method was called, whatever cambiar_estado does to the combo. The reload
    ''' steps then run in order and the connection is closed before historico_estados_porte.
    ''' </summary>
    Private Sub complemento_email()

        Dim ec As String
        ec = ComboBox7.Text

        cambiar_estado()


        TextBox44.Text = ec

        cargarnuevoestado()
        borrar_filas_datagrid()

        cargarPortesOrigen_Destino()
        cnx.cerrarConexion()

        historico_estados_porte()

    End Sub

    Private Sub añadir_cabecera()
        ' These implicit conversions sit outside the Try. Non-numeric text in the id, revision or
        ' combo values throws to the caller, which is mandar_email's handler, and cabecera_escrita
        ' keeps its previous value.
        Dim id As Integer = TextBox45.Text
        Dim revision As Integer = TextBox46.Text
        Dim ComboBox_asunto_selectedValue As Integer = ComboBoxAsuntoDatosGenerales.SelectedValue
        Dim ComboBox_solicitante_selectedValue As Integer = ComboBox6.SelectedValue
        ' The date is formatted as "yyyy-MM-dd HH:mm:ss" so it can be inserted as a literal into
        ' the date column.
        Dim fec As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim palabra_clave As String
        Dim seleccionado_RadioButton As System.Windows.Forms.RadioButton

        palabra_clave = TextBox50.Text()
        ' This finds the checked radio button in the classification group. If none is checked the
        ' result is Nothing, and reading its Text in the SQL below throws. The handler then shows
        ' the error and cabecera_escrita stays False.
        seleccionado_RadioButton = GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.OfType(Of System.Windows.Forms.RadioButton).FirstOrDefault(Function(c) c.Checked)

        Dim ver As Integer
        Dim porte As Integer

        Try
            cabecera_escrita = False
            If cnx.isOpen = False Then

                cnx.abrirConexion()

            End If

            Dim revision_porte As String

            revision_porte = "SELECT id_propio, revision_porte
FROM
	prts_cabecera_portes as prts_cp
WHERE
prts_cp.id_propio= " & id & " and prts_cp.revision_porte = " & revision


            ' porte and ver start at 0 and are set only when a row for this id and revision
            ' exists. A match means UPDATE, no match means INSERT. For example, id 120 with
            ' revision 1 already stored is updated, while revision 2 is inserted as a new row.
            lect = cnx.consulta(revision_porte)

            While lect.Read
                porte = lect.Item("id_propio")
                ver = lect.Item("revision_porte")

            End While
            lect.Close()

            If porte = id And ver = revision Then

                Dim update_cabecera As String
                update_cabecera = "UPDATE prts_cabecera_portes SET id_asunto = " & ComboBox_asunto_selectedValue & ", solicitante = " & ComboBox_solicitante_selectedValue & ", fecha = '" & fec & "', palabra_clave= '" & escapar_sql(palabra_clave) & "', clasificacion_envio= '" & escapar_sql(seleccionado_RadioButton.Text) & "' WHERE id_propio = " & id & " AND revision_porte = " & revision
                cnx.manipuladorDatos(update_cabecera)
            Else

                Dim insert_cabecera As String
                insert_cabecera = "INSERT INTO prts_cabecera_portes (revision_porte, id_propio, id_asunto, solicitante, fecha, palabra_clave, clasificacion_envio) VALUES (" & revision & ", '" & id & "', " & ComboBox_asunto_selectedValue & ", " & ComboBox_solicitante_selectedValue & ", '" & fec & "', '" & escapar_sql(palabra_clave) & "', '" & escapar_sql(seleccionado_RadioButton.Text) & "')"
                cnx.manipuladorDatos(insert_cabecera)

            End If

            cnx.cerrarConexion()
            cabecera_escrita = True

        Catch ex As Exception
            MsgBox("Error numero: " & Err.Number, MsgBoxStyle.Critical, Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Returns "" for Nothing or DBNull. Otherwise it doubles each backslash and then each single
    ''' quote, so the value can sit inside a quoted SQL literal. For example, O'Brien\ becomes
    ''' O''Brien\\.
    ''' </summary>
    Private Shared Function escapar_sql(valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then
            Return ""
        End If
        Return Replace(Replace(CStr(valor), "\", "\\"), "'", "''")
    End Function

End Class
