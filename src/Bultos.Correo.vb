' Builds and sends the notification email for a transport order in the "solicitado" state, and
' loads the agency list into three drop-downs. The order is identified by the id in TextBox45 and
' the revision in TextBox46. mandar_email_solicitado first gathers recipients into
' formportes.destinatarios from several queries: the requester, origin and destination contacts,
' and warehouse mailboxes. It then loads the order's uploads as attachments, fills the shared
' tablaemail* tables, and passes them to FormPortes.comvertToHTML and Funciones.EnvioMail. Every
' query uses the shared cnx connection, which is opened when it is not already open and closed
' afterwards.
Imports System.ComponentModel
Imports MySqlConnector
Imports System.Net.Mail
Imports Renci.SshNet

Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recipients accumulate in formportes.destinatarios, which this method never clears, so it
    ''' extends whatever list that form already holds. Later additions are checked with Contains, so
    ''' an address found by several queries is added once. The subject and body both depend on
    ''' TextBox45 holding the order id and TextBox46 holding the revision.
    ''' </summary>
    Sub mandar_email_solicitado()
        Dim toAddress As String = Nothing
        Dim subj As String = Nothing
        Try
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim estado = "solicitado"
            Dim emailSolicitante = "portes@empresa-es.example"
            ' The fixed sender mailbox is added without a Contains check, before any lookup runs.
            formportes.destinatarios.Add(emailSolicitante)
            Dim emailcontacto As String = Nothing
            ' Finds the requester's mail through the requester's current phone line, because f_fin
            ' IS NULL keeps only open line assignments.
            Dim contqry = "SELECT
	lt.num_largo,
	ez.email 
FROM
	historico_lineas_empleados AS hle
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN empleados AS em ON em.cod_empleado = hle.id_empleado
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email 
    LEFT JOIN prts_cabecera_portes AS cp ON cp.solicitante=em.cod_empleado
WHERE
cp.id_propio = @idPorte And hle.f_fin Is NULL"
            Dim cmdContacto As New MySqlCommand(contqry, cnx.conexion)
            cmdContacto.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            lect = cmdContacto.ExecuteReader()
            ' Each row overwrites emailcontacto, so when several rows match, the last row read
            ' decides the address.
            While lect.Read
                emailcontacto = lect("email")

            End While
            lect.Close()
            If emailcontacto IsNot Nothing Then
                If Not formportes.destinatarios.Contains(emailcontacto) Then
                    formportes.destinatarios.Add(emailcontacto)
                End If

            End If
            Dim email02 As String = Nothing
            ' Same requester lookup without the f_fin filter, so closed line assignments also
            ' match. This can still return an address when the requester has no open line.
            Dim contqry02 = "SELECT
	ez.email 
FROM
	historico_lineas_empleados AS hle
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN empleados AS em ON em.cod_empleado = hle.id_empleado
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email 
LEFT JOIN prts_cabecera_portes AS cp ON cp.solicitante=em.cod_empleado
WHERE
cp.id_propio = @idPorte"
            Dim cmdContacto02 As New MySqlCommand(contqry02, cnx.conexion)
            cmdContacto02.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            lect = cmdContacto02.ExecuteReader()
            While lect.Read
                email02 = lect("email")

            End While
            lect.Close()
            If email02 IsNot Nothing Then
                If Not formportes.destinatarios.Contains(email02) Then
                    formportes.destinatarios.Add(email02)
                End If

            End If
            Dim tablaemailOrig As New DataTable
            ' Grouped by origin address, giving one row per distinct origin among the order's
            ' parcels, with that origin's delegation and contact mail. Only route elements marked
            ' 'Origen' are joined through the WHERE clause.
            Dim qrycorreoporigen = "SELECT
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
	bl.id_porte_cabecera = @idPorte AND er.odp= 'Origen'
GROUP BY
	bl.Origen"
            Dim desEmailOrig As New MySqlDataAdapter(qrycorreoporigen, cnx.conexion)
            desEmailOrig.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            desEmailOrig.Fill(tablaemailOrig)
            Dim dataFechaLlegada As String = Nothing
            ' Keeps the delegation of the last origin row read; the subject line uses it as the
            ' "from" delegation.
            Dim Delegacion As String = Nothing
            For Each row In tablaemailOrig.Rows
                dataFechaLlegada = FormatDateTime(row("Fecha_llegada"), DateFormat.ShortDate)
                Delegacion = row("delegacion")
                If Not formportes.destinatarios.Contains(row("emailPorigen")) Then
                    ' IIf evaluates both branches, and DBNull is mapped to "" first. As a result,
                    ' a missing or empty contact mail is skipped rather than added as a blank
                    ' recipient.
                    If Not IIf(IsDBNull(row("emailPorigen")), "", row("emailPorigen")) = "" Then
                        formportes.destinatarios.Add(row("emailPorigen"))
                    End If
                End If
                ' Coruña and Sines get fixed warehouse mailboxes. Any other delegation gets a
                ' mailbox built from its lowercased name, so "Vigo" yields the local part
                ' "almacen.vigo". The Coruña branch gives a local part without the ñ that LCase
                ' would keep.
                If (row("delegacion") = "Coruña") Then
                    Dim emailAlmacenCoruna = "almacen.coruna@empresa-es.example"
                    If Not formportes.destinatarios.Contains(emailAlmacenCoruna) Then
                        formportes.destinatarios.Add(emailAlmacenCoruna)
                    End If
                ElseIf (row("delegacion") = "Sines") Then
                    Dim emailAlmacenSines = "armazem.sines@empresa-pt.example"
                    If Not formportes.destinatarios.Contains(emailAlmacenSines) Then
                        formportes.destinatarios.Add(emailAlmacenSines)
                    End If

                Else
                    Dim emailAlmacen As String = "almacen." & LCase(row("delegacion")) & "@empresa-es.example"
                    If Not formportes.destinatarios.Contains(emailAlmacen) Then
                        formportes.destinatarios.Add(emailAlmacen)
                    End If
                End If

            Next
            Dim tablaemailDest As New DataTable
            ' Destination contacts are matched by full name (PersonaDestino against
            ' empleados.nombre_completo), not by employee code. Grouping by Destino gives one row
            ' per destination address.
            Dim qrycorreopordest = "SELECT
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
	bl.id_porte_cabecera = @idPorte 
GROUP BY
	bl.Destino"
            Dim desEmailDest As New MySqlDataAdapter(qrycorreopordest, cnx.conexion)
            desEmailDest.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            desEmailDest.Fill(tablaemailDest)
            ' Like Delegacion, this ends up holding the last destination row's delegation and is
            ' used as the "to" part of the subject.
            Dim DelegacionDestino As String = Nothing
            For Each row In tablaemailDest.Rows
                DelegacionDestino = row("delegacion")
                If Not formportes.destinatarios.Contains(row("emailPdest")) Then
                    If Not IIf(IsDBNull(row("emailPdest")), "", row("emailPdest")) = "" Then
                        formportes.destinatarios.Add(row("emailPdest"))
                    End If

                End If
                ' Same warehouse-mailbox rule as for origins, so a delegation that is both origin
                ' and destination is still added only once.
                If (row("delegacion") = "Coruña") Then
                    Dim emailAlmacenCoruna = "almacen.coruna@empresa-es.example"
                    If Not formportes.destinatarios.Contains(emailAlmacenCoruna) Then
                        formportes.destinatarios.Add(emailAlmacenCoruna)
                    End If
                ElseIf (row("delegacion") = "Sines") Then
                    Dim emailAlmacenSines = "armazem.sines@empresa-pt.example"
                    If Not formportes.destinatarios.Contains(emailAlmacenSines) Then
                        formportes.destinatarios.Add(emailAlmacenSines)
                    End If

                Else
                    Dim emailAlmacen As String = "almacen." & LCase(row("delegacion")) & "@empresa-es.example"
                    If Not formportes.destinatarios.Contains(emailAlmacen) Then
                        formportes.destinatarios.Add(emailAlmacen)
                    End If
                End If
            Next
            Dim emaildest As String = Nothing
            ' MySqlDataAdapter.Fill appends rows to a table that already has data. These shared
            ' tables are therefore emptied first, so rows from an earlier email don't reappear in
            ' this one.
            tablaemail.Clear()
            tablaemaildestino.Clear()
            tablaemailorigen.Clear()

            tablaemail.Clear()
            tablaemailestados.Clear()
            tablaemailgenerales.Clear()
            tablaemailcontorigen.Clear()
            tablaemailcontdestino.Clear()
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim tablaupload As New DataTable()
            Dim qryuploads = "SELECT up.*, u.* FROM prts_uploads_portes AS up
LEFT JOIN uploads AS u ON u.id_upload=up.id_upload
WHERE up.id_propio = @idPorte"
            Dim dauploads As New MySqlDataAdapter(qryuploads, cnx.conexion)
            dauploads.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            dauploads.Fill(tablaupload)
            ' Hashtable.Add throws on a repeated key, so the id-to-name map and the list of files are
            ' emptied before this order's uploads are loaded.
            rel_nombre.Clear()
            adjuntos.Clear()
            For Each filaupload In tablaupload.Rows
                ' Attachment paths point at the server's upload folder, named by upload id and
                ' extension. For example, upload 57 with extension "pdf" becomes
                ' ".../portes/57.pdf", while rel_nombre maps "57" to the original file name plus
                ' ".pdf".
                adjuntos.Add("/var/www/html/portalSolvirel/uploads/portes/" & filaupload("id_upload") & "." & filaupload("extension"))
                rel_nombre.Add(filaupload("id_upload").ToString(), filaupload("nombre_fichero") & "." & filaupload("extension"))
            Next
            cnx.cerrarConexion()
            ' Funciones receives the attachment paths and the id-to-name map here. Both
            ' collections must be filled before this point, since the same object later sends the
            ' mail.
            Dim fun As New Funciones(adjuntos, rel_nombre, 2)
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            ' Column aliases carry the units (kg, mm) so they can serve directly as headers when
            ' the table is turned into HTML.
            Dim strsql = "SELECT 
bl.orden_bulto,
bl.peso AS 'Peso(Kg)',
bl.largo AS 'Largo(mm)',
bl.alto AS 'Alto(mm)',
bl.ancho AS 'Ancho(mm)',
bl.tipo_bulto,
bl.apilable,
bl.fragil,
bl.documentacion,
bl.paletizado,
bl.clasificacion,
bl.PersonaDestino
FROM prts_bultos as bl
WHERE bl.id_porte_cabecera = @idPorte"

            Dim da1 As New MySqlDataAdapter(strsql, cnx.conexion)
            da1.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            da1.Fill(tablaemail)
            ' GROUP BY on the order id collapses the result to one row per order. The pickup date
            ' and address are taken from the parcels' origin, even when parcels have several
            ' origins.
            Dim strsqlinitorig = "SELECT 
r.Fecha_salida AS 'Fecha de Recogida',
de_o.nombre_direccion,
bl.medios_carga,
bl.medios_descarga,
r.camion,
r.observaciones,
de_o.calle AS Direccion_de_Recogida,
de_o.numero,
de_o.escalera,
de_o.puerta,
de_o.cod_postal,
de_o.localidad,
de_o.provincia,
de_o.pais
FROM prts_bultos as bl
LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion=bl.Origen
LEFT JOIN prts_ruta AS r ON r.id_ruta=bl.id_ruta
WHERE bl.id_porte_cabecera = @idPorte GROUP BY bl.id_porte_cabecera"
            Dim da2 As New MySqlDataAdapter(strsqlinitorig, cnx.conexion)
            da2.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            da2.Fill(tablaemailorigen)
            ' Same one-row-per-order pattern as the pickup query, but using each parcel's Destino
            ' address and the route's arrival date.
            Dim strsqlinitdest = "SELECT 
r.Fecha_entrada AS 'Fecha de Entrega',
de_o.nombre_direccion,
de_o.calle AS Direccion_de_Entrega,
de_o.numero,
de_o.escalera,
de_o.puerta,
de_o.cod_postal,
de_o.localidad,
de_o.provincia,
de_o.pais
FROM prts_bultos as bl
LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion=bl.Destino
LEFT JOIN prts_ruta AS r ON r.id_ruta=bl.id_ruta
WHERE bl.id_porte_cabecera = @idPorte GROUP BY bl.id_porte_cabecera"
            Dim da3 As New MySqlDataAdapter(strsqlinitdest, cnx.conexion)
            da3.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            da3.Fill(tablaemaildestino)
            Dim strsql2 = "SELECT 
te.tipo_estado,
ep.fecha_inicio,
e.nombre_completo
FROM prts_estados_porte as ep
LEFT JOIN prts_tipos_estado AS te ON te.id_tipo_estado=ep.id_tipo_estado
LEFT JOIN empleados AS e ON e.cod_empleado=ep.cod_empleado
WHERE ep.id_propio = @idPorte"
            Dim da4 As New MySqlDataAdapter(strsql2, cnx.conexion)
            da4.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            da4.Fill(tablaemailestados)

            ' The header is joined on both order id and revision, so only the revision in
            ' TextBox46 is described. COUNT over the joined parcels gives Total_Bultos for that
            ' order.
            Dim strsqlgenerales = "SELECT 
ast.asunto AS Asunto,
cp.clasificacion_envio,
cp.palabra_clave,
dp.entrega_agencia AS Agencia,
dp.entrega_servicio AS Servicio,
COUNT(b.orden_bulto) AS Total_Bultos,
cp.fecha
FROM prts_datos_porte as dp
LEFT JOIN prts_cabecera_portes AS cp ON cp.id_propio=dp.id_porte_cabecera AND cp.revision_porte=dp.revision_porte
LEFT JOIN asuntos AS ast ON ast.id_asunto=cp.id_asunto
LEFT JOIN prts_bultos AS b ON b.id_porte_cabecera=dp.id_porte_cabecera
WHERE dp.id_porte_cabecera = @idPorte AND dp.revision_porte = @revision"

            Dim da5 As New MySqlDataAdapter(strsqlgenerales, cnx.conexion)
            da5.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            da5.SelectCommand.Parameters.AddWithValue("@revision", TextBox46.Text)
            da5.Fill(tablaemailgenerales)
            ' Contacts come from route elements marked 'Origen'. The phone-line join has no f_fin
            ' filter, so a contact with several line history rows appears once per row.
            Dim strsqlc1origen = "SELECT
	e.nombre_completo AS Contacto,
	lt.num_largo AS Telefono,
	ez.email,
    er.horario AS 'Horario de Recogida'
FROM
	prts_elementos_ruta AS er
	LEFT JOIN prts_ruta AS r ON r.id_ruta = er.id_ruta
	LEFT JOIN empleados AS e ON e.cod_empleado = er.Persona_contacto
	LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado = e.cod_empleado
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = e.id_email 
WHERE
	r.id_porte_cabecera = @idPorte AND er.odp = 'Origen'"
            Dim da6 As New MySqlDataAdapter(strsqlc1origen, cnx.conexion)
            da6.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            da6.Fill(tablaemailcontorigen)
            ' Mirror of the origin contact query for route elements marked 'Destino', with the
            ' delivery schedule instead of the pickup one.
            Dim strsqlc1Destino = "SELECT
	e.nombre_completo AS Contacto,
	lt.num_largo AS Telefono,
	ez.email,
    er.horario AS 'Horario de Entrega'
FROM
	prts_elementos_ruta AS er
	LEFT JOIN prts_ruta AS r ON r.id_ruta = er.id_ruta
	LEFT JOIN empleados AS e ON e.cod_empleado = er.Persona_contacto
	LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado = e.cod_empleado
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = e.id_email 
WHERE
	r.id_porte_cabecera = @idPorte AND er.odp = 'Destino'"
            Dim da7 As New MySqlDataAdapter(strsqlc1Destino, cnx.conexion)
            da7.SelectCommand.Parameters.AddWithValue("@idPorte", TextBox45.Text)
            da7.Fill(tablaemailcontdestino)

            ' Recipients are joined with "; " into the single address string that EnvioMail takes.
            toAddress = String.Join("; ", formportes.destinatarios.ToArray())
            ' Revision "0" gives a subject without a revision prefix. Revision "2" gives "Rev. 2.
            ' PORTE: <asunto> (Solicitado) <origin> a <destination>", using the asunto shown in
            ' ComboBoxAsuntoDatosGenerales.
            If TextBox46.Text = "0" Then
                subj = " PORTE: " & ComboBoxAsuntoDatosGenerales.Text & " (Solicitado) " & Delegacion & " a " & DelegacionDestino
            Else
                subj = "Rev. " & TextBox46.Text & ". PORTE: " & ComboBoxAsuntoDatosGenerales.Text & " (Solicitado) " & Delegacion & " a " & DelegacionDestino
            End If
            ' The seven tables are passed in a fixed order together with estado. The HTML view is
            ' built from whatever they hold at this moment, so every Fill above must finish first.
            Dim av1 As AlternateView = FormPortes.comvertToHTML(tablaemailorigen, tablaemaildestino, tablaemail, tablaemailestados, tablaemailgenerales, tablaemailcontorigen, tablaemailcontdestino, 2, estado)

            fun.EnvioMail(toAddress, subj, av1)
            cnx.cerrarConexion()

        Catch ex As Exception

            ' In VB the Err object reflects the caught exception, so its number and description
            ' are shown. In that case the method ends without sending.
            MsgBox("Error numero: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Each of the three loaders binds its own new DataTable. ComboBoxes bound to the same list
    ''' object share one position on the same form, so separate tables let ComboBox6, ComboBox7 and
    ''' ComboBox8 hold different selections.
    ''' </summary>
    Private Sub cargaAgenciastr01()
        Try
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim tablaAgencias As New DataTable()
            Dim qryagencias = "SELECT id_agencia, agencia FROM agencias_de_transporte"
            Dim daAgencias As New MySqlDataAdapter(qryagencias, cnx.conexion)
            daAgencias.Fill(tablaAgencias)
            ' DataSource is set before DisplayMember and ValueMember. SelectedValue then returns
            ' id_agencia while the list shows the agency name.
            ComboBox6.DataSource = tablaAgencias
            ComboBox6.DisplayMember = "agencia"
            ComboBox6.ValueMember = "id_agencia"
            cnx.cerrarConexion()
        Catch ex1 As MySqlException
            ' MySqlException.Number is the MySQL error code. The connection is closed on both
            ' error paths as well as on success.
            MsgBox("Error numero " & ex1.Number & ": " & ex1.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub
    ''' <summary>
    ''' Same loading as cargaAgenciastr01, targeting ComboBox7.
    ''' </summary>
    Private Sub cargaAgenciastr02()
        Try
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim tablaAgencias As New DataTable()
            Dim qryagencias = "SELECT id_agencia, agencia FROM agencias_de_transporte"
            Dim daAgencias As New MySqlDataAdapter(qryagencias, cnx.conexion)
            daAgencias.Fill(tablaAgencias)
            ComboBox7.DataSource = tablaAgencias
            ComboBox7.DisplayMember = "agencia"
            ComboBox7.ValueMember = "id_agencia"
            cnx.cerrarConexion()
        Catch ex1 As MySqlException
            MsgBox("Error numero " & ex1.Number & ": " & ex1.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    ''' <summary>
    ''' Same loading as cargaAgenciastr01, targeting ComboBox8.
    ''' </summary>
    Private Sub cargaAgenciastr03()
        Try
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim tablaAgencias As New DataTable()
            Dim qryagencias = "SELECT id_agencia, agencia FROM agencias_de_transporte"
            Dim daAgencias As New MySqlDataAdapter(qryagencias, cnx.conexion)
            daAgencias.Fill(tablaAgencias)
            ComboBox8.DataSource = tablaAgencias
            ComboBox8.DisplayMember = "agencia"
            ComboBox8.ValueMember = "id_agencia"
            cnx.cerrarConexion()
        Catch ex1 As MySqlException
            MsgBox("Error numero " & ex1.Number & ": " & ex1.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub
End Class
