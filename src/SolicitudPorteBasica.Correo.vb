Imports System.Data.DataRow
Imports System.Net.Mail
Imports System.Text.RegularExpressions

Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gathers recipients into destinatarios_SolPBas and loads the shipment's attachments and data
    ''' into the tablaemail tables. It then builds a one-line text and passes everything to
    ''' comvertToHTML and then to fun3.EnvioMail. When modificado is 1, a marker is added to the
    ''' text and the user is asked whether the agency should be told. Any exception shows a message
    ''' box, closes the connection and sends nothing. On that path the list is not cleared, so
    ''' addresses already gathered stay in destinatarios_SolPBas for the next call.
    ''' </summary>
    Public Sub mandar_email_solicitado(ByVal modificado As Integer)
        Dim Asunto_email As String = Nothing
        Dim Cuerpo_email As String = Nothing
        Dim avw As System.Net.Mail.AlternateView = Nothing
        ' The shipment code is read once, as text, from TextBox45. It is bound as @codigoporte in
        ' every parameterized query below, so it must match id_propio and id_porte_cabecera.
        Dim codigoporte As String = TextBox45.Text
        Dim cambioscirculatorio As String = Nothing
        Dim consulta As String
        If modificado = 1 Then
            ' For any other value, cambioscirculatorio stays Nothing, and & treats Nothing as
            ' empty, so the text carries no marker.
            cambioscirculatorio = " DIRECCIÓN Y/O FECHAS MODIFICADAS "
        End If
        Try
            If Not cnx.isOpen Then cnx.abrirConexion()
            ' TextBox41 holds extra addresses separated by ";". An empty box adds nothing.
            If TextBox41.Text = "" Then
                'aqui no añado nada si no hay valor. si lo hubiera separo por ; el string y lo añado a mi listbox
            Else
                ODest = TextBox41.Text
                ' Tcop is the last index of the split. For example, "a;b;" splits into "a", "b"
                ' and "", giving Tcop = 2. The empty piece and any address already in the list are
                ' skipped, so the list keeps the order of first appearance with no repeats.
                Dim Tcop As Integer = ODest.Split(";").Count() - 1
                For k As Integer = 0 To Tcop
                    If Not destinatarios_SolPBas.Contains(ODest.Split(";")(k)) Then 'laprincpial
                        If ODest.Split(";")(k) <> "" Then destinatarios_SolPBas.Add(ODest.Split(";")(k))
                    End If
                Next
            End If
            ' The fixed shipping mailbox is always in the list, added once, whatever TextBox41
            ' held.
            Dim DestinatarioBook2Book As String = "portes@empresa.example" 'variable donde guardare el email del empleado
            If Not destinatarios_SolPBas.Contains(DestinatarioBook2Book) Then 'laprincpial
                destinatarios_SolPBas.Add(DestinatarioBook2Book)
            End If

            'seleccion del solicitante
            Dim mail_codigosolicitante As String = Nothing
            ' Finds the e-mail of the employee selected in ComboBox4 through the shipment headers
            ' where that employee is solicitante. DISTINCT collapses the repeats that come from
            ' several headers sharing the same requester. The value is joined into the SQL text as
            ' it stands.
            consulta = "SELECT DISTINCT ez.email " &
                        "FROM emails_zimbra AS ez " &
                        "LEFT JOIN empleados AS em ON ez.id_email = em.id_email " &
                        "LEFT JOIN prts_cabecera_portes as c on c.solicitante=em.cod_empleado " &
                        "WHERE c.solicitante = " & ComboBox4.SelectedValue
            lect = cnx.consulta(consulta)
            ' If several rows come back, the last one read is kept. If none match, the variable
            ' stays Nothing and the check below adds nothing.
            While lect.Read()
                mail_codigosolicitante = lect("email")
            End While
            lect.Close()
            If Not mail_codigosolicitante Is Nothing Then
                If Not destinatarios_SolPBas.Contains(mail_codigosolicitante) Then
                    If mail_codigosolicitante <> "" Then destinatarios_SolPBas.Add(mail_codigosolicitante)
                End If
            End If

            'seleccion del plantilla
            Dim mail_plantilla As String = Nothing
            ' ComboBox2's value is always looked up as an employee code in empleados, even when
            ' CheckBox1 marks it as an external contact id. In that case an external contact
            ' usually finds no employee e-mail.
            consulta = "SELECT
                		ez.email 
                FROM emails_zimbra AS ez
                LEFT JOIN empleados AS em ON ez.id_email = em.id_email
                WHERE em.cod_empleado= " & ComboBox2.SelectedValue
            lect = cnx.consulta(consulta)
            While lect.Read()
                mail_plantilla = lect("email")
            End While
            lect.Close()
            If Not mail_plantilla Is Nothing Then
                If Not destinatarios_SolPBas.Contains(mail_plantilla) Then
                    If mail_plantilla <> "" Then destinatarios_SolPBas.Add(mail_plantilla)
                End If
            End If

            'seleccion del director
            Dim mail_director As String = Nothing
            ' Same lookup for ComboBox13's value, also looked up only in empleados whatever
            ' CheckBox2 shows.
            consulta = "SELECT
                		ez.email 
                FROM emails_zimbra AS ez
                LEFT JOIN empleados AS em ON ez.id_email = em.id_email
                WHERE em.cod_empleado= " & ComboBox13.SelectedValue
            lect = cnx.consulta(consulta)
            While lect.Read()
                mail_director = lect("email")
            End While
            lect.Close()
            If Not mail_director Is Nothing Then
                If Not destinatarios_SolPBas.Contains(mail_director) Then
                    If mail_director <> "" Then destinatarios_SolPBas.Add(mail_director)
                End If
            End If

            Dim mail_Agencia As String = Nothing
            ' aviso_agencia starts at 1, so an unmodified request always tries to add the agency.
            ' It drops to 0 only when modificado is 1 and the user does not answer Yes.
            Dim aviso_agencia As Integer = 1

            If modificado = 1 Then 'Si la actualizacion es porque ha cambiado los datos de fecha y/o lugar se pregunta si se desa informar a la Agencua de Transportes
                If Not MsgBox("¿Quieres comunicar a la Agencia de Transporte el cambio realizado?", vbYesNo) = vbYes Then
                    aviso_agencia = 0
                End If
            End If

            If aviso_agencia = 1 Then
                ' The value 5 and any value above 5 run the same query. A value below 5 adds no
                ' agency address. Both branches read the agency e-mail linked to this shipment
                ' through prts_datos_porte.codigo_agencia. The last row read wins, and DBNull
                ' becomes "".
                If ComboBox18.SelectedValue = 5 Then 'es la agencia propia
                    If Not cnx.isOpen Then cnx.abrirConexion()

                    Dim mail_agencia_Consignatario As String
                    Dim consulta_ConAgencia As String = "SELECT a.email_agencia FROM agencias_de_transporte as a LEFT JOIN prts_datos_porte as d on d.codigo_agencia=a.id_agencia WHERE d.id_porte_cabecera = @codigoporte"
                    Dim cmdAgencia As New MySqlConnector.MySqlCommand(consulta_ConAgencia, cnx.conexion)
                    cmdAgencia.Parameters.AddWithValue("@codigoporte", codigoporte)
                    lect = cmdAgencia.ExecuteReader()
                    While lect.Read()
                        mail_agencia_Consignatario = IIf(IsDBNull(lect("email_agencia")), "", lect("email_agencia"))
                    End While
                    lect.Close()
                    ' If the query returned no rows, the address stays Nothing, and in VB a
                    ' Nothing string compares equal to "", so no address is added.
                    If Not destinatarios_SolPBas.Contains(mail_agencia_Consignatario) Then
                        If mail_agencia_Consignatario <> "" Then destinatarios_SolPBas.Add(mail_agencia_Consignatario)
                    End If
                ElseIf ComboBox18.SelectedValue > 5 Then 'es agencia que se ha cambiado
                    If Not cnx.isOpen Then cnx.abrirConexion()

                    Dim mail_agencia_ConsignatarioA As String
                    Dim consulta_ConAgencia As String = "SELECT a.email_agencia FROM agencias_de_transporte as a LEFT JOIN prts_datos_porte as d on d.codigo_agencia=a.id_agencia WHERE d.id_porte_cabecera = @codigoporte"
                    Dim cmdAgenciaA As New MySqlConnector.MySqlCommand(consulta_ConAgencia, cnx.conexion)
                    cmdAgenciaA.Parameters.AddWithValue("@codigoporte", codigoporte)
                    lect = cmdAgenciaA.ExecuteReader()
                    While lect.Read()
                        mail_agencia_ConsignatarioA = IIf(IsDBNull(lect("email_agencia")), "", lect("email_agencia"))
                    End While
                    lect.Close()
                    If Not destinatarios_SolPBas.Contains(mail_agencia_ConsignatarioA) Then
                        If mail_agencia_ConsignatarioA <> "" Then destinatarios_SolPBas.Add(mail_agencia_ConsignatarioA)
                    End If

                End If
            End If

            ' The shipment's uploaded files go with the mail, with the same paths and names as the
            ' state mails of FormPortes.
            If Not cnx.isOpen Then cnx.abrirConexion()
            Dim tablauploads As New DataTable
            Dim queryup As New MySqlConnector.MySqlDataAdapter("SELECT up.id_upload, u.nombre_fichero, u.extension FROM prts_uploads_portes AS up
                                        LEFT JOIN uploads AS u ON u.id_upload=up.id_upload
                                        WHERE up.id_propio = @codigoporte", cnx.conexion)
            queryup.SelectCommand.Parameters.AddWithValue("@codigoporte", codigoporte)
            queryup.Fill(tablauploads)
            ' Both collections are emptied before refilling so files from a previous mail do not
            ' carry over. Each upload adds a server path made from id_upload and extension.
            ' rel_nombre maps the id text to the stored file name, so id 42 with extension "pdf"
            ' and name "informe" maps "42" to "informe.pdf".
            adjuntos.Clear()
            rel_nombre.Clear()
            For Each w As DataRow In tablauploads.Rows
                adjuntos.Add("/var/www/html/portalSolvirel/uploads/portes/" & w("id_upload") & "." & w("extension"))
                rel_nombre(w("id_upload").ToString) = w("nombre_fichero") & "." & w("extension")
            Next

            ' fun3 is created only after the loop, so it receives the filled attachment list and
            ' name map. It is the object that sends the mail at the end.
            Dim fun3 As New Funciones(adjuntos, rel_nombre, 2)
            ' Fill adds rows to whatever a table already holds, so every table passed to
            ' comvertToHTML is emptied first. Without this, rows of an earlier shipment would
            ' appear again.
            tablaemail.Clear()
            tablaemaildestino.Clear()
            tablaemailorigen.Clear()
            tablaemail.Clear()
            tablaemailestados.Clear()
            tablaemailgenerales.Clear()
            tablaemailcontorigen.Clear()
            tablaemailcontdestino.Clear()
            If Not cnx.isOpen Then cnx.abrirConexion()
            ' Lists only packages with no fecha_elimina, so deleted packages never reach the mail.
            ' The aliases carry the units, kg for weight and mm for sizes.
            Dim consultabul As String = "SELECT 
                                        bl.orden_bulto AS orden_bulto,
                                        bl.peso AS 'Peso(Kg)',
                                        bl.largo AS 'Largo(mm)',
                                        bl.ancho AS 'Ancho(mm)',
                                        bl.alto AS 'Alto(mm)',
                                        bl.tipo_bulto,
                                        bl.apilable,
                                        bl.fragil,
                                        bl.documentacion,
                                        bl.paletizado,
                                        bl.clasificacion,
                                        bl.PersonaDestino
                                        FROM prts_bultos as bl
                                        WHERE bl.fecha_elimina IS NULL AND bl.id_porte_cabecera = @codigoporte"
            Dim queryf As MySqlConnector.MySqlDataAdapter
            queryf = New MySqlConnector.MySqlDataAdapter(consultabul, cnx.conexion)
            queryf.SelectCommand.Parameters.AddWithValue("@codigoporte", codigoporte)
            queryf.Fill(tablaemail)
            ' GROUP BY on the shipment collapses all packages into one row. If packages have
            ' different origins, only one of them is reported.
            Dim consultaorigen As String = "SELECT 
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
                                        WHERE bl.fecha_elimina IS NULL AND bl.id_porte_cabecera = @codigoporte GROUP BY bl.id_porte_cabecera"
            Dim querorg As MySqlConnector.MySqlDataAdapter
            querorg = New MySqlConnector.MySqlDataAdapter(consultaorigen, cnx.conexion)
            querorg.SelectCommand.Parameters.AddWithValue("@codigoporte", codigoporte)
            querorg.Fill(tablaemailorigen)

            ' The delivery column is Fecha_entrada as day/month/year, then a space, then the
            ' horario of the route's 'Destino' element. If either part is NULL, CONCAT makes the
            ' whole column NULL.
            Dim consultadestinos As String = "SELECT 
                                        CONCAT(DATE_FORMAT(r.Fecha_entrada,'%d/%m/%Y'), ' ', e.Horario)  AS 'Fecha de Entrega',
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
                                        LEFT JOIN prts_elementos_ruta AS e ON e.id_ruta=bl.id_ruta AND e.odp='Destino'
                                        LEFT JOIN prts_datos_porte AS dp ON dp.id_ruta=r.id_ruta
                                        WHERE bl.fecha_elimina IS NULL AND bl.id_porte_cabecera = @codigoporte GROUP BY bl.id_porte_cabecera"
            Dim queryd As MySqlConnector.MySqlDataAdapter
            queryd = New MySqlConnector.MySqlDataAdapter(consultadestinos, cnx.conexion)
            queryd.SelectCommand.Parameters.AddWithValue("@codigoporte", codigoporte)
            queryd.Fill(tablaemaildestino)

            ' Loads every state the shipment has gone through, not only the current one, with the
            ' employee who recorded it.
            Dim consultaestado As String = "SELECT 
                                        te.tipo_estado,
                                        ep.fecha_inicio,
                                        e.nombre_completo
                                        FROM prts_estados_porte as ep
                                        LEFT JOIN prts_tipos_estado AS te ON te.id_tipo_estado=ep.id_tipo_estado
                                        LEFT JOIN empleados AS e ON e.cod_empleado=ep.cod_empleado
                                        WHERE ep.id_propio = @codigoporte"
            Dim queryes As MySqlConnector.MySqlDataAdapter
            queryes = New MySqlConnector.MySqlDataAdapter(consultaestado, cnx.conexion)
            queryes.SelectCommand.Parameters.AddWithValue("@codigoporte", codigoporte)
            queryes.Fill(tablaemailestados)

            ' Filtered by the revision in TextBox46. COUNT over the LEFT JOIN of live packages
            ' makes this an aggregate query, so it returns one row. That row shows a count of 0
            ' when the shipment has no live packages.
            Dim consultagenerales As String = "SELECT 
                                        ast.asunto AS Asunto,
                                        cp.clasificacion_envio,
                                        cp.palabra_clave,
                                        dp.entrega_agencia AS Agencia,
                                        dp.entrega_servicio AS Servicio,
                                        COUNT(b.orden_bulto) AS Total_Bultos,
                                        dp.alquiler_diario,
                                        cp.fecha
                                        FROM prts_datos_porte as dp
                                        LEFT JOIN prts_cabecera_portes AS cp ON cp.id_propio=dp.id_porte_cabecera AND cp.revision_porte=dp.revision_porte
                                        LEFT JOIN asuntos AS ast ON ast.id_asunto=cp.id_asunto
                                        LEFT JOIN prts_bultos AS b ON b.id_porte_cabecera=dp.id_porte_cabecera AND b.fecha_elimina IS NULL
                                        WHERE dp.id_porte_cabecera = @codigoporte AND dp.revision_porte = @revision"
            Dim querygn As MySqlConnector.MySqlDataAdapter
            querygn = New MySqlConnector.MySqlDataAdapter(consultagenerales, cnx.conexion)
            querygn.SelectCommand.Parameters.AddWithValue("@codigoporte", codigoporte)
            querygn.SelectCommand.Parameters.AddWithValue("@revision", TextBox46.Text)
            querygn.Fill(tablaemailgenerales)

            ' Persona_contacto above 1000000 is read as an external contact id and takes the
            ' prts_contactos_externos columns. Otherwise the employee columns are used. For
            ' example, 1000005 gives the external name, phone and e-mail, while 120 gives employee
            ' 120's name and e-mail. The hle join keeps only the line with the latest f_inicio, so
            ' each employee yields one phone, unlike the lookup in ComboBox2_SelectedIndexChanged.
            Dim consultacontactoruta1 As String = "SELECT
	                                                    IF(er.Persona_contacto>1000000, ce.nombre_completo, e.nombre_completo) AS Contacto,
	                                                    IF(er.Persona_contacto>1000000, ce.telefono, lt.num_largo) AS Telefono,
	                                                    IF(er.Persona_contacto>1000000, ce.email, ez.email) AS email,
                                                        er.horario AS 'Horario de Recogida'
                                                    FROM
	                                                    prts_elementos_ruta AS er
	                                                    LEFT JOIN prts_ruta AS r ON r.id_ruta = er.id_ruta
	                                                    LEFT JOIN empleados AS e ON e.cod_empleado = er.Persona_contacto
                                                        LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo = er.Persona_contacto
	                                                    LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado = e.cod_empleado AND hle.f_inicio = (SELECT MAX(f.f_inicio) FROM historico_lineas_empleados AS f WHERE f.id_empleado=e.cod_empleado)
	                                                    LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	                                                    LEFT JOIN emails_zimbra AS ez ON ez.id_email = e.id_email 
                                                    WHERE
	                                                    r.id_porte_cabecera = @codigoporte AND er.odp = 'Origen'"
            Dim querycto1 As MySqlConnector.MySqlDataAdapter
            querycto1 = New MySqlConnector.MySqlDataAdapter(consultacontactoruta1, cnx.conexion)
            querycto1.SelectCommand.Parameters.AddWithValue("@codigoporte", codigoporte)
            querycto1.Fill(tablaemailcontorigen)
            ' The same contact rule is applied to the 'Destino' route elements, with the
            ' delivery-hours header.
            Dim consultacontactoruta2 As String = "SELECT
	                                                    IF(er.Persona_contacto>1000000, ce.nombre_completo, e.nombre_completo) AS Contacto,
	                                                    IF(er.Persona_contacto>1000000, ce.telefono, lt.num_largo) AS Telefono,
	                                                    IF(er.Persona_contacto>1000000, ce.email, ez.email) AS email,
                                                        er.horario AS 'Horario de Entrega'
                                                    FROM
	                                                    prts_elementos_ruta AS er
	                                                    LEFT JOIN prts_ruta AS r ON r.id_ruta = er.id_ruta
	                                                    LEFT JOIN empleados AS e ON e.cod_empleado = er.Persona_contacto
	                                                    LEFT JOIN prts_contactos_externos AS ce ON ce.id_contacto_externo = er.Persona_contacto
	                                                    LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado = e.cod_empleado AND hle.f_inicio = (SELECT MAX(f.f_inicio) FROM historico_lineas_empleados AS f WHERE f.id_empleado=e.cod_empleado)
	                                                    LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	                                                    LEFT JOIN emails_zimbra AS ez ON ez.id_email = e.id_email 
                                                    WHERE
	                                                    r.id_porte_cabecera = @codigoporte AND er.odp = 'Destino'"
            Dim querycto2 As MySqlConnector.MySqlDataAdapter
            querycto2 = New MySqlConnector.MySqlDataAdapter(consultacontactoruta2, cnx.conexion)
            querycto2.SelectCommand.Parameters.AddWithValue("@codigoporte", codigoporte)
            querycto2.Fill(tablaemailcontdestino)
            ' Asunto_email receives the recipient list joined with "; ", so "a" and "b" become "a;
            ' b". It is the first argument passed to EnvioMail.
            Asunto_email = String.Join("; ", destinatarios_SolPBas.ToArray)
            If Not cnx.isOpen Then cnx.abrirConexion()
            Dim hora_email As String = Date.Now.ToString("yyyy-MM-dd hh:mm:ss")
            ' The current state is the row with no fecha_fin, and the last one read wins. With no
            ' open state, estadoTipo stays 0 and the text below takes the form-based branch.
            Dim consultaestadoTipo As String = "SELECT
	                                                id_tipo_estado FROM prts_estados_porte 
                                                WHERE id_propio = @codigoporte And fecha_fin Is NULL"
            Dim estadoTipo As Integer
            Dim cmdEstado As New MySqlConnector.MySqlCommand(consultaestadoTipo, cnx.conexion)
            cmdEstado.Parameters.AddWithValue("@codigoporte", codigoporte)
            lect = cmdEstado.ExecuteReader()
            While lect.Read()
                estadoTipo = lect("id_tipo_estado")
            End While
            lect.Close()

            'almacenar el servicio entregar solicitado en variable
            Dim tipoServicio As String
            Dim tipoAgencia As String
            ' Column 11 of the origin table and column 7 of the destination table are both
            ' localidad, counting from zero in their SELECT lists. Rows(0) throws when the
            ' shipment has no live packages, so the Catch runs and no mail is sent.
            Dim Lugar_salida As String = tablaemailorigen.Rows(0).Item(11).ToString
            Dim Lugar_entrega As String = tablaemaildestino.Rows(0).Item(7).ToString

            nuevo_estadoTexto = nuevo_estadoTexto

            ' Above 4, the agency and service for this revision are read from prts_datos_porte.
            ' Otherwise the text uses hora_entrega and ComboBox3.Text. Revision "0" gets no
            ' prefix. For example, revision 2 of code 1234, not modified, state 3, gives "Rev. 2.
            ' CODIGO PORTE: 1234, <hora_entrega>, <ComboBox3> (<state text>) Madrid a Sevilla".
            If estadoTipo > 4 Then 'si el estado es facturado se busca los valores de servicio y agencia en la tabla datos_porte porque en este estado se puede modificar la agencia/servicio
                consultaestadoTipo = "SELECT
	                                                entrega_agencia, entrega_servicio FROM prts_datos_porte 
                                                WHERE id_porte_cabecera = @codigoporte And revision_porte = @revision"
                Dim cmdServicio As New MySqlConnector.MySqlCommand(consultaestadoTipo, cnx.conexion)
                cmdServicio.Parameters.AddWithValue("@codigoporte", codigoporte)
                cmdServicio.Parameters.AddWithValue("@revision", TextBox46.Text)
                lect = cmdServicio.ExecuteReader()
                While lect.Read()
                    ' If no row matches, tipoAgencia and tipoServicio stay Nothing and add nothing
                    ' to the text.
                    tipoAgencia = IIf(IsDBNull(lect("entrega_agencia")), "", lect("entrega_agencia"))
                    tipoServicio = IIf(IsDBNull(lect("entrega_servicio")), "", lect("entrega_servicio"))
                End While
                lect.Close()

                If TextBox46.Text = "0" Then
                    Cuerpo_email = " CODIGO PORTE: " & codigoporte & cambioscirculatorio & " (" & nuevo_estadoTexto & ") " & tipoAgencia & " SERVICIO SOLICITADO " & tipoServicio & ", " & Lugar_salida & " a " & Lugar_entrega
                Else
                    Cuerpo_email = "Rev. " & TextBox46.Text & ". CODIGO PORTE: " & codigoporte & cambioscirculatorio & " (" & nuevo_estadoTexto & ") " & tipoAgencia & " SERVICIO SOLICITADO " & tipoServicio & ", " & Lugar_salida & " a " & Lugar_entrega
                End If
            Else
                If TextBox46.Text = "0" Then
                    Cuerpo_email = " CODIGO PORTE: " & codigoporte & cambioscirculatorio & ", " & hora_entrega & ", " & ComboBox3.Text & " (" & nuevo_estadoTexto & ") " & Lugar_salida & " a " & Lugar_entrega
                Else
                    Cuerpo_email = "Rev. " & TextBox46.Text & ". CODIGO PORTE: " & codigoporte & cambioscirculatorio & ", " & hora_entrega & ", " & ComboBox3.Text & " (" & nuevo_estadoTexto & ") " & Lugar_salida & " a " & Lugar_entrega
                End If
            End If
            ' The connection can close before building and sending the mail, because every table
            ' is already filled.
            cnx.cerrarConexion()
            avw = comvertToHTML(tablaemailorigen, tablaemaildestino, tablaemail, tablaemailestados, tablaemailgenerales, tablaemailcontorigen, tablaemailcontdestino, estadoTipo, nuevo_estadoTexto, codigoporte)
            fun3.EnvioMail(Asunto_email, Cuerpo_email, avw)
            cnx.cerrarConexion()
            ' Emptying the list means the next call starts with no recipients from this one.
            destinatarios_SolPBas.Clear()
        Catch ex As Exception
            ' Err.Description is used both as the message text and as the title.
            MsgBox("Error numero: " & Err.Description, vbExclamation, Err.Description)
            cnx.cerrarConexion()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the address of the shipping address chosen in ComboBox5. The LEFT JOIN gives one row
    ''' per external contact at that address, with the same address columns on each row. The fields
    ''' are rewritten once per row and the last row stays. Blanking on empty combo text happens only
    ''' inside the loop, so an id with no matching row leaves the fields untouched.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        'Se deben mostrar los datos de la direccion en la tabla de transportista
        If Not cnx.isOpen Then cnx.abrirConexion()
        Dim id_transportista As Integer = ComboBox5.SelectedValue
        Dim tabla As New DataTable
        Dim query As String

        Dim idcontactoexterno As Integer

        query = "SELECT 
prts_de.pais,
prts_de.calle,
prts_de.numero,
prts_de.escalera,
prts_de.puerta,
prts_de.localidad,
prts_de.cod_postal,
prts_de.provincia,
d.delegacion,
ce.id_contacto_externo,
ce.nombre_completo,
ce.telefono,
ce.email
FROM prts_direcciones_envio as prts_de 
LEFT JOIN delegaciones as d ON d.id_delegacion =prts_de.id_delegacion
LEFT JOIN prts_contactos_externos AS ce ON ce.id_direccionDelegacion=prts_de.id_direccionDelegacion
WHERE prts_de.id_direccionDelegacion= " & id_transportista
        Dim queryff As MySqlConnector.MySqlDataAdapter

        queryff = New MySqlConnector.MySqlDataAdapter(query, cnx.conexion)
        queryff.Fill(tabla)

        For Each row In tabla.Rows
            If ComboBox5.Text = "" Then 'ComboDestino
                TextBox11.Text = ""
                TextBox12.Text = ""
                TextBox13.Text = ""
                TextBox14.Text = ""
                ComboBox6.Text = ""
                ComboBox1.Text = ""

            Else
                ' DBNull, meaning the address has no external contact, becomes -1.
                idcontactoexterno = IIf(IsDBNull(row("id_contacto_externo")), -1, row("id_contacto_externo")) ' Asumiendo que tienes el ID del contacto externo en tu tabla
                'seleccione un contacto
                TextBox11.Text = row("pais").ToString()
                TextBox12.Text = row("calle").ToString()
                TextBox13.Text = row("localidad").ToString
                TextBox14.Text = row("cod_postal").ToString()
                ComboBox6.Text = row("provincia").ToString
                ComboBox1.Text = row("delegacion").ToString()

            End If

        Next
        cnx.cerrarConexion()
    End Sub


    ''' <summary>
    ''' Does the same as ComboBox5_SelectedIndexChanged for the second address group. It can also
    ''' point ComboBox13 at the contact found at that address.
    ''' </summary>
    Private Sub ComboBox14_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox14.SelectedIndexChanged
        'Se deben mostrar los datos de la direccion en la tabla de laboratorio
        If Not cnx.isOpen Then cnx.abrirConexion()
        Dim id_laboratorio As Integer = ComboBox14.SelectedValue
        Dim tabla As New DataTable
        Dim query As String

        Dim idcontactoexterno As Integer

        query = "SELECT 
prts_de.pais,
prts_de.calle,
prts_de.numero,
prts_de.escalera,
prts_de.puerta,
prts_de.localidad,
prts_de.cod_postal,
prts_de.provincia,
d.delegacion,
ce.id_contacto_externo,
ce.nombre_completo,
ce.telefono,
ce.email
FROM prts_direcciones_envio as prts_de 
LEFT JOIN delegaciones as d ON d.id_delegacion =prts_de.id_delegacion
LEFT JOIN prts_contactos_externos AS ce ON ce.id_direccionDelegacion=prts_de.id_direccionDelegacion
WHERE prts_de.id_direccionDelegacion= " & id_laboratorio
        Dim queryff As MySqlConnector.MySqlDataAdapter

        queryff = New MySqlConnector.MySqlDataAdapter(query, cnx.conexion)
        queryff.Fill(tabla)

        For Each row In tabla.Rows
            If ComboBox14.Text = "" Then 'ComboDestino
                TextBox2.Text = ""
                TextBox7.Text = ""
                TextBox5.Text = ""
                TextBox4.Text = ""
                ComboBox11.Text = ""
                ComboBox12.Text = ""

            Else
                idcontactoexterno = IIf(IsDBNull(row("id_contacto_externo")), -1, row("id_contacto_externo")) ' Asumiendo que tienes el ID del contacto externo en tu tabla
                'seleccione un contacto
                TextBox2.Text = row("pais").ToString()
                TextBox7.Text = row("calle").ToString()
                TextBox5.Text = row("localidad").ToString
                TextBox4.Text = row("cod_postal").ToString()
                ComboBox11.Text = row("provincia").ToString
                ComboBox12.Text = row("delegacion").ToString()


            End If


            ' When ComboBox10 shows any other name, ComboBox13 is rebound to this query's table,
            ' which is one row per contact, and the row's contact id is selected. The handler is
            ' detached so that selection runs no phone or e-mail lookup. A row with no contact
            ' (-1) leaves ComboBox13's list as it was. With several contacts, the last row's id is
            ' the one left selected.
            If ComboBox10.Text <> "Solvirel" Then
                RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf Me.ComboBox13_SelectedIndexChanged
                If Not idcontactoexterno = -1 Then
                    ComboBox13.DataSource = tabla
                    ComboBox13.ValueMember = "id_contacto_externo"
                    ComboBox13.SelectedValue = idcontactoexterno
                End If

                AddHandler ComboBox13.SelectedIndexChanged, AddressOf Me.ComboBox13_SelectedIndexChanged
            End If
        Next

        cnx.cerrarConexion()

    End Sub

    ''' <summary>
    ''' Saves the name typed in ComboBox2 with TextBox17's phone, TextBox6's e-mail and ComboBox5's
    ''' address as an external contact. With no selected value it inserts a new row. Otherwise it
    ''' updates the row whose id_contacto_externo equals the selected value, whatever CheckBox1
    ''' shows.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' The notice is shown on every click and does not stop the save.
        MsgBox("Para crear un nuevo contacto externo necesita tener seleccionada una direccion y como minimo el nombre del contacto, siendo recomendable tener el teléfono y correo electrónico")
        If Not cnx.isOpen Then cnx.abrirConexion()

        Dim id_Direccion As Integer = ComboBox5.SelectedValue
        Dim nombre_completo As String = ComboBox2.Text

        Dim id_contacto As Integer = IIf(IsNothing(ComboBox2.SelectedValue), -1, ComboBox2.SelectedValue)

        Dim telefono As String = TextBox17.Text

        Dim email As String = TextBox6.Text
        Dim query As String

        If id_contacto = -1 Then

            ' Text values go through EscapeString inside quotes. id_Direccion is an Integer, so it
            ' is written unquoted.
            query = "INSERT INTO prts_contactos_externos (nombre_completo, telefono, email, id_direccionDelegacion) VALUES( '" & MySqlConnector.MySqlHelper.EscapeString(nombre_completo) & "', '" & MySqlConnector.MySqlHelper.EscapeString(telefono) & "', '" & MySqlConnector.MySqlHelper.EscapeString(email) & "', " & id_Direccion & " )"

            cnx.manipuladorDatos(query)
            ' The new id is read right after the insert, before the list reload. Selecting it then
            ' fires ComboBox2_SelectedIndexChanged, which fills the phone and e-mail from the
            ' saved row.
            Dim ult_id As Integer = cnx.ultimo_id("prts_contactos_externos")
            cargarcontactoexterno(ComboBox2, tabla_03)
            ComboBox2.SelectedValue = ult_id
        Else
            query = "UPDATE prts_contactos_externos SET nombre_completo = '" & MySqlConnector.MySqlHelper.EscapeString(nombre_completo) & "', telefono= '" & MySqlConnector.MySqlHelper.EscapeString(telefono) & "', email= '" & MySqlConnector.MySqlHelper.EscapeString(email) & "', id_direccionDelegacion= " & id_Direccion & " WHERE id_contacto_externo= " & id_contacto
            cnx.manipuladorDatos(query)
        End If
        cnx.cerrarConexion()
    End Sub
End Class
