' Saves the transport request on this form to MySQL, either as a new porte or as a new revision of
' an existing one. Whether TextBox45 already holds an id decides which. Button2_Click validates
' the form, then writes in a fixed order: the header through añadir_cabecera, a prts_datos_porte
' row, the state row, the route with its origin and destination elements, the bultos from
' DataGridView1, and finally a state change with its email. The steps share the cnx connection,
' the lect reader, TextBox45 and TextBox46 as id and revision, and the array_bultos list of bulto
' ids. Each statement is built as text, with escaparSql escaping values placed inside quotes, and
' is sent on its own.
Imports System.Net.Mail
Imports System.Security
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports WindowsApp3.Conexion
Imports WindowsApp3.cambiar_email
Imports WindowsApp3.cambiar_pass

Partial Public Class SolicitudPorteBasica

    ''' <summary>
    ''' Handler for the save button. The local contador records the path taken: 1 when a new id was
    ''' assigned, 0 when an existing porte is being revised; the route and bulto sections below
    ''' branch on it. Every early Exit Sub happens before añadir_cabecera and the first insert, so a
    ''' rejected form writes nothing.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Answering No cancels before anything is read or opened; Yes covers both the customs case
        ' and the case without customs.
        If MsgBox("Si el porte pasa por aduana, ¿Ha rellenado el formulario correspondiente? (Si el porte no pasa por aduana pulse directamente SI)", vbYesNo) = vbNo Then
            Exit Sub
        End If

        Dim tabla_bulto = "prts_bultos"
        Dim contador As Integer = 0
        Dim revision_anterior As Integer

        ' Each of these takes the checked radio button in its group box, or Nothing when none in
        ' that box is checked.
        Dim radio_tipo_entrada As RadioButton = GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
        Dim radio_cliente_pagador As RadioButton = GroupBox8.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
        Dim radio_tipo_transporte As RadioButton = GroupBox7.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
        Dim radio_clasificacion_envio As RadioButton = GroupBox10.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
        Dim radio_caldir As RadioButton = GroupBox6.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)

        Dim caldir As String

        ' caldir holds ready-made SQL: the word Null when no radio in GroupBox6 is checked,
        ' otherwise the escaped radio text in single quotes, so a radio labelled X gives 'X'. It
        ' is placed as-is into the prts_datos_porte insert.
        If radio_caldir Is Nothing Then
            caldir = "Null"
        Else
            caldir = "'" & escaparSql(radio_caldir.Text) & "'"
        End If

        'ASIGANCION NUEVO ID PROPIO SI SE ESTA INSERTANDO NUEVO PORTE
        If cnx.isOpen() = False Then
            cnx.abrirConexion()
        End If
        Try
            ' The delivery time is read below, after the header: with none chosen nothing is written.
            If GroupBox4.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked) Is Nothing Then
                MsgBox("Es necesario indicar la prioridad de entrega")
                Exit Sub
            End If
            ' An empty TextBox45 means no porte id is loaded, so this is a new porte; the checks
            ' below run only on this path and stop at the first missing item.
            If TextBox45.Text = "" Then

                ' Or does not short-circuit, so both conditions are evaluated; a hidden grid and
                ' an empty grid are each enough to reject the save.
                If DataGridView1.Visible = False Or DataGridView1.Rows.Count = 0 Then
                    MsgBox("No ha incluido ningun bulto")
                    Exit Sub
                ElseIf TextBox18.Text = "" Then
                    MsgBox("Es necesario indicar el objeto a transportar")
                    Exit Sub
                ElseIf TextBox8.Text = "" Then
                    MsgBox("Es necesario indicar observaciones del porte a gestionar")
                    Exit Sub
                ElseIf TextBox22.Text = "" Or TextBox29.Text = "" Or TextBox30.Text = "" Or TextBox31.Text = "" Then
                    MsgBox("Es necesario indicar un horario de recogida y entrega")
                    Exit Sub
                End If

                Dim id_propio_actual As Integer
                ' The next id is one above the highest id_propio in the headers. ifnull turns an
                ' empty table into 0, so the first porte gets 1, and with 41 as the highest the
                ' new one gets 42. The number is read before anything is inserted.
                Dim gg As String = "SELECT ifnull(Max(id_propio),0) AS m FROM prts_cabecera_portes"
                lect = cnx.consulta(gg)
                Do While lect.Read
                    id_propio_actual = (lect.Item("m") + 1)
                Loop
                lect.Close()
                ' The TextChanged handler is detached while the new id is written so that
                ' TextBox45_LostFocus is not run by this assignment, then attached again. Revision
                ' 0 goes into TextBox46 for the new porte.
                RemoveHandler TextBox45.TextChanged, AddressOf TextBox45_LostFocus
                TextBox45.Text = id_propio_actual
                TextBox46.Text = 0
                AddHandler TextBox45.TextChanged, AddressOf TextBox45_LostFocus
                contador = 1
                '--------------------------------------------FIN ASIGNACION NUEVO ID_PROPIO CABECERA------------------------------------------------------------
            Else
                'parte existente, ASIGNACION REVISION_PORTE ANTERIOR
                If MsgBox("Va a modificar el porte seleccionado, si es correcto pulse SI, en caso contrario pulse NO", vbYesNo) = vbNo Then
                    Exit Sub
                End If
                ' Users holding ver_gestiones may modify a porte that is abierto or en gestión;
                ' everyone else may only modify an abierto one. Any other state text, including an
                ' empty box, stops the save.
                If _permisos.Contains("ver_gestiones") Then

                    If TextBox44.Text = "en gestión" Or TextBox44.Text = "abierto" Then
                    Else
                        MsgBox("Solo puede modificar el porte en estado abierto o en gestión")
                        Exit Sub
                    End If
                Else
                    If TextBox44.Text = "abierto" Then
                    Else
                        MsgBox("Solo puede modificar el porte en estado abierto")
                        Exit Sub
                    End If
                End If

                If cnx.isOpen() = False Then
                    cnx.abrirConexion()
                End If
                ' The highest revision_porte stored for this id becomes revision_anterior and is
                ' shown in TextBox46. An id with no header row yields NULL, which does not convert
                ' to Integer and ends in the generic error message.
                Dim gg As String = "SELECT Max(revision_porte) AS m FROM prts_cabecera_portes WHERE
id_propio= " & CInt(TextBox45.Text)

                lect = cnx.consulta(gg)
                Do While lect.Read
                    revision_anterior = lect.Item("m")
                Loop
                lect.Close()
                TextBox46.Text = revision_anterior
                contador = 0
                '--------------------------------------------FIN ASIGNACION REVISION_PORTE ANTERIOR--------------------------------------------------------------
            End If


            ' añadir_cabecera runs after the id and revision are placed in TextBox45 and
            ' TextBox46. Everything below reads those two boxes again, so whatever they hold when
            ' it returns is what the rest of the save writes.
            añadir_cabecera()

            If cnx.isOpen() = False Then
                cnx.abrirConexion()
            End If
            ' creado_por and fecha_creado are used for the first state row; the date is formatted
            ' as yyyy-MM-dd HH:mm:ss with the 24-hour clock so MySQL can take it as a datetime
            ' literal.
            Dim creado_por As Integer = _auth_id
            Dim fecha_creado As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
            Dim valor As String
            Dim fecha As Date
            Dim hora As Date

            If cnx.isOpen() = False Then
                cnx.abrirConexion()
            End If

            'ruta-datos------------------------------------------------------------------------------------------------------------------
            Dim id_porte_cabecera As Integer = Me.TextBox45.Text
            Dim revision_porte As Integer = Me.TextBox46.Text

            Dim horario As String = ""
            ' The delivery time is the selected radio text, a space, and every TextBox in
            ' GroupBox4 joined in the order of its Controls collection with no separator. For
            ' example, radio text R with boxes holding 9:00 and 14:00 gives "R 9:0014:00".
            For Each c As Control In GroupBox4.Controls
                If TypeOf c Is TextBox Then
                    horario = horario & c.Text
                End If
            Next
            Dim horario_seleccionado As RadioButton = GroupBox4.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
            ' One is checked: the save stops before the header when none is.
            hora_entrega = horario_seleccionado.Text & " " & horario

            ' IIf evaluates both branches before choosing and returns Object, so each result is
            ' converted afterwards to the declared type. -1 and "-1" are the markers turned into
            ' SQL Null in the insert below. Non-numeric text in TextBox28 fails the conversion to
            ' Integer.
            Dim otros_dest As Integer = IIf(TextBox28.Text = "", -1, TextBox28.Text)
            ' A non-empty rate gets a unit appended, so 25 becomes "25 €/día"; an empty box gives
            ' "0", which is written as Null.
            Dim prioridad_envio As String = IIf(TextBox9.Text = "", "0", TextBox9.Text & " €/día")
            ' entrega_agencia keeps the combo text and entrega_agencia_id its SelectedValue. Both
            ' fall back to -1 when the combo text is empty, and a SelectedValue of Nothing
            ' alongside non-empty text converts to 0.
            Dim entrega_agencia As String = IIf(ComboBox15.Text = "", -1, ComboBox15.Text)
            Dim entrega_agencia_id As Integer = IIf(ComboBox15.Text = "", -1, ComboBox15.SelectedValue)
            Dim entrega_servicio As String = IIf(ComboBox19.Text = "", -1, ComboBox19.Text)
            Dim codigo_agencia As String = TextBox41.Text

            ' Values are matched to columns by position. transporte gets caldir, codigo_agencia
            ' gets the agency SelectedValue, prioridad_entrega gets hora_entrega,
            ' otros_destinatarios gets TextBox41, id_ruta gets TextBox28 or Null, and
            ' alquiler_diario gets the per-day rate. For a new porte, id_ruta is filled in by the
            ' update after the route insert.
            Dim SQl1 As String = "INSERT INTO prts_datos_porte (id_porte_cabecera, revision_porte, transporte, entrega_agencia, entrega_servicio, codigo_agencia, prioridad_entrega, otros_destinatarios, id_ruta, alquiler_diario)
VALUES(" & id_porte_cabecera & ", " & revision_porte & ", " & caldir & ", " &
            "" & IIf(entrega_agencia = "-1", "Null", "'" & escaparSql(entrega_agencia) & "'") & ", " &
            "" & IIf(entrega_servicio = "-1", "Null", "'" & escaparSql(entrega_servicio) & "'") & ", " &
            "" & IIf(entrega_agencia_id = -1, "Null", entrega_agencia_id) & ", 
'" & escaparSql(hora_entrega) & "', '" & escaparSql(codigo_agencia) & "', " &
            "" & IIf(otros_dest = -1, "Null", otros_dest) & ", " &
            "" & IIf(prioridad_envio = "0", "Null", "'" & escaparSql(prioridad_envio) & "'") & ")"

            cnx.manipuladorDatos(SQl1)

            'estado-porte
            Dim anterior_estado As Boolean = False
            ' Every state row of this porte is read and the last one returned wins; an id without
            ' state rows leaves anterior_estado_id at 0.
            Dim SQL2 = "SELECT
	id_tipo_estado 
FROM
	prts_estados_porte 
WHERE
	id_propio = " & id_porte_cabecera
            lect = cnx.consulta(SQL2)
            Dim anterior_estado_id As Integer = 0
            Dim nueva_revision As Integer = TextBox46.Text
            Do While lect.Read
                anterior_estado_id = lect.Item("id_tipo_estado")
            Loop
            lect.Close()
            ' A porte with no state yet gets its first row, with state 1 and the current revision.
            ' Otherwise cambiar_estado receives 2 and revision_anterior, which is still 0 on the
            ' new-porte path.
            If anterior_estado_id = 0 Then
                Dim SQL_STR3 = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES(" & id_porte_cabecera & ", " & 1 & ", '" & fecha_creado & "', " & nueva_revision & ", " & creado_por & ")"
                cnx.manipuladorDatos(SQL_STR3)
            Else
                cambiar_estado(2, revision_anterior)
            End If


            'ruta - cabecera
            Dim id_porte_cabecera1 = id_porte_cabecera
            ' Origin and destination are combo SelectedValues kept as text; they go unquoted into
            ' prts_ruta and quoted into prts_bultos. creado_por1 comes from ComboBox4, not from
            ' the logged-in user.
            Dim origen As String = Me.ComboBox5.SelectedValue
            Dim destino As String = Me.ComboBox14.SelectedValue
            Dim creado_por1 As Integer = Me.ComboBox4.SelectedValue
            Dim fecha_creacion = Now
            Dim fecha_salida = Me.DateTimePicker2.Value
            Dim fecha_entrada = Me.DateTimePicker1.Value
            ' camion keeps tipo_de_bulto only when it equals "Camion " with the trailing space;
            ' any other value, including "Camion" without the space, gives an empty string.
            Dim camion As String = IIf(tipo_de_bulto <> "Camion ", "", tipo_de_bulto)
            Dim observaciones As String = Me.TextBox8.Text
            Dim vehiculo_asignado As Integer = Me.ComboBox3.SelectedValue
            Dim id_ruta As Integer

            If cnx.isOpen() = False Then
                cnx.abrirConexion()
            End If

            If contador = 1 Then
                ' STR_TO_DATE expects day/month/four-digit year, so the dates are written that way
                ' with the invariant culture, whatever the culture of the machine.
                Dim SQL = "INSERT INTO prts_ruta (id_porte_cabecera, Creado_por, Fecha_creacion, Origen, Destino, Fecha_salida, Fecha_entrada, Camion, Observaciones) VALUES(" &
            id_porte_cabecera1 & ", " & creado_por1 & ", " &
            "STR_TO_DATE('" & fecha_creacion.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), " & origen & ", " & destino & ", " &
            "STR_TO_DATE('" & fecha_salida.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), " &
            "STR_TO_DATE('" & fecha_entrada.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), " &
            "'" & escaparSql(camion) & "', '" & escaparSql(observaciones) & "')"
                'lanza query para hacer insert tabla ruta y con ultimo id sacado por parametro, actualizar tabla anterior
                cnx.manipuladorDatos(SQL)
                ' ultimo_id supplies the id of the row just inserted into prts_ruta. It is shown
                ' in TextBox28 and written into the prts_datos_porte row of this id and revision,
                ' which was inserted with TextBox28's earlier content.
                id_ruta = cnx.ultimo_id("prts_ruta")
                Me.TextBox28.Text = id_ruta
                Dim SQL_2 As String = "UPDATE prts_datos_porte SET id_ruta= " & id_ruta & " WHERE id_porte_cabecera= " & id_porte_cabecera & " And revision_porte= " & revision_porte
                cnx.manipuladorDatos(SQL_2)

                ' The route gets two elements, one with odp Origen and one with odp Destino; the
                ' update path later finds them again by id_ruta and this odp text. Empty time
                ' boxes become SQL Null; filled ones are escaped and quoted.
                Dim odp As String = "Origen"
                Dim de_o As String = IIf(Me.TextBox31.Text = "", "Null", "'" & escaparSql(Me.TextBox31.Text) & "'")
                Dim a_o As String = IIf(Me.TextBox30.Text = "", "Null", "'" & escaparSql(Me.TextBox30.Text) & "'")
                Dim de_d As String = IIf(Me.TextBox33.Text = "", "Null", "'" & escaparSql(Me.TextBox33.Text) & "'")
                Dim a_d As String = IIf(Me.TextBox32.Text = "", "Null", "'" & escaparSql(Me.TextBox32.Text) & "'")
                Dim id_dir As String = Me.ComboBox5.SelectedValue
                'fecha del dateTimepicker2
                Dim fecha_llegada_elemento_ruta = Me.DateTimePicker2.Value

                ' Horario stores all four boxes as one phrase even when some are empty. For
                ' example, 8:00, 10:00, 15:00 and 17:00 give "de 8:00 a 10:00 y de 15:00 a 17:00",
                ' while empty second boxes give "de 8:00 a 10:00 y de  a ". The whole phrase is
                ' escaped once before it is quoted.
                Dim prst_elem As String = escaparSql("de " & Me.TextBox31.Text & " a " & Me.TextBox30.Text & " y de " & Me.TextBox33.Text & " a " & Me.TextBox32.Text)
                Dim contacto As Long = Me.ComboBox2.SelectedValue

                'valor persona contacto : 0 en caso (de que no haya persona contacto)

                Dim SQL3 As String = "INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario, de_o, a_o, de_d, a_d) VALUES(" & id_ruta & ", '" & odp & "', " & id_dir & ", " &
                IIf(IsNothing(contacto), 0, contacto) & ", STR_TO_DATE('" & fecha_llegada_elemento_ruta.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), '" & prst_elem & "', " & de_o & ", " & a_o & ", " & de_d & ", " & a_d & ")"

                cnx.manipuladorDatos(SQL3)

                odp = "Destino"
                de_o = IIf(Me.TextBox22.Text = "", "Null", "'" & escaparSql(Me.TextBox22.Text) & "'")
                a_o = IIf(Me.TextBox29.Text = "", "Null", "'" & escaparSql(Me.TextBox29.Text) & "'")
                de_d = IIf(Me.TextBox35.Text = "", "Null", "'" & escaparSql(Me.TextBox35.Text) & "'")
                a_d = IIf(Me.TextBox34.Text = "", "Null", "'" & escaparSql(Me.TextBox34.Text) & "'")
                id_dir = Me.ComboBox14.SelectedValue
                'fecha del dateTimepicker1
                Dim fecha_salida_elemento_ruta = CDate(Me.DateTimePicker1.Text.Trim())

                prst_elem = escaparSql("de " & Me.TextBox22.Text & " a " & Me.TextBox29.Text & " y de " & Me.TextBox35.Text & " a " & Me.TextBox34.Text)
                contacto = Me.ComboBox13.SelectedValue

                Dim SQL4 As String = "INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario, de_o, a_o, de_d, a_d) VALUES(" & id_ruta & ", '" & odp & "', " & id_dir & ", " &
                IIf(IsNothing(contacto), 0, contacto) & ", STR_TO_DATE('" & fecha_salida_elemento_ruta.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), '" & prst_elem & "', " & de_o & ", " & a_o & ", " & de_d & ", " & a_d & ")"

                cnx.manipuladorDatos(SQL4)

            ElseIf contador = 0 Then

                ' Existing porte: the route is looked up by porte id, with the last row read
                ' giving id_ruta. If none is found, id_ruta keeps its default of 0 and the updates
                ' below target id_ruta 0.
                Dim SQL = "SELECT  id_ruta FROM prts_ruta WHERE id_porte_cabecera= " & id_porte_cabecera
                lect = cnx.consulta(SQL)
                Do While lect.Read
                    id_ruta = lect.Item("id_ruta")
                Loop
                lect.Close()

                ' This update targets revision_anterior, read from the headers before
                ' añadir_cabecera ran, whereas the datos_porte row inserted above carries the
                ' revision read from TextBox46 after it.
                Dim SQL_2 As String = "UPDATE prts_datos_porte SET id_ruta= " & id_ruta & " WHERE id_porte_cabecera= " & id_porte_cabecera & " And revision_porte= " & revision_anterior
                cnx.manipuladorDatos(SQL_2)

                ' The route row is rewritten in place with the current form values, so the route
                ' keeps its id across revisions.
                SQL = "UPDATE prts_ruta SET Creado_por=  " & creado_por1 & ", Fecha_creacion= STR_TO_DATE('" & fecha_creacion.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), Origen=  " & origen & ", Destino= " & destino & ", Fecha_salida= STR_TO_DATE('" & fecha_salida.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'),Fecha_entrada=  STR_TO_DATE('" & fecha_entrada.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), Camion= '" & escaparSql(camion) & "', Observaciones= '" & escaparSql(observaciones) & "' WHERE id_ruta= " & id_ruta
                cnx.manipuladorDatos(SQL)

                Dim odp As String = "Origen"
                Dim de_o As String = IIf(Me.TextBox31.Text = "", "Null", "'" & escaparSql(Me.TextBox31.Text) & "'")
                Dim a_o As String = IIf(Me.TextBox30.Text = "", "Null", "'" & escaparSql(Me.TextBox30.Text) & "'")
                Dim de_d As String = IIf(Me.TextBox33.Text = "", "Null", "'" & escaparSql(Me.TextBox33.Text) & "'")
                Dim a_d As String = IIf(Me.TextBox32.Text = "", "Null", "'" & escaparSql(Me.TextBox32.Text) & "'")
                Dim id_dir As String = Me.ComboBox5.SelectedValue

                Dim fecha_llegada_elemento_ruta = Me.DateTimePicker2.Value

                Dim prst_elem As String = escaparSql("de " & Me.TextBox31.Text & " a " & Me.TextBox30.Text & " y de " & Me.TextBox33.Text & " a " & Me.TextBox32.Text)
                Dim contacto As Long = Me.ComboBox2.SelectedValue

                ' These updates only touch existing elements matched by id_ruta and odp; a route
                ' missing its Origen or Destino row gets no new one on this path.
                Dim SQL3 As String = "UPDATE prts_elementos_ruta SET id_direccionDelegacion= " & id_dir & ", Persona_contacto= " &
               IIf(IsNothing(contacto), 0, contacto) & ", Fecha_llegada= STR_TO_DATE('" & fecha_llegada_elemento_ruta.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), Horario= '" & prst_elem & "', de_o= " & de_o & ", a_o= " & a_o & ", de_d= " & de_d & ", a_d= " & a_d & " 
                    WHERE id_ruta= " & id_ruta & " AND odp= '" & odp & "'"

                cnx.manipuladorDatos(SQL3)

                odp = "Destino"
                de_o = IIf(Me.TextBox22.Text = "", "Null", "'" & escaparSql(Me.TextBox22.Text) & "'")
                a_o = IIf(Me.TextBox29.Text = "", "Null", "'" & escaparSql(Me.TextBox29.Text) & "'")
                de_d = IIf(Me.TextBox35.Text = "", "Null", "'" & escaparSql(Me.TextBox35.Text) & "'")
                a_d = IIf(Me.TextBox34.Text = "", "Null", "'" & escaparSql(Me.TextBox34.Text) & "'")
                id_dir = Me.ComboBox14.SelectedValue

                Dim fecha_salida_elemento_ruta = CDate(Me.DateTimePicker1.Text.Trim())

                prst_elem = escaparSql("de " & Me.TextBox22.Text & " a " & Me.TextBox29.Text & " y de " & Me.TextBox35.Text & " a " & Me.TextBox34.Text)
                contacto = Me.ComboBox13.SelectedValue


                Dim SQL4 As String = "UPDATE prts_elementos_ruta SET id_direccionDelegacion= " & id_dir & ", Persona_contacto= " &
                IIf(IsNothing(contacto), 0, contacto) & ", Fecha_llegada= STR_TO_DATE('" & fecha_salida_elemento_ruta.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), Horario= '" & prst_elem & "', de_o= " & de_o & ", a_o= " & a_o & ", de_d= " & de_d & ", a_d= " & a_d & "
                    WHERE id_ruta= " & id_ruta & " AND odp= '" & odp & "'"
                cnx.manipuladorDatos(SQL4)

            End If

            If contador = 1 Then
                ' New porte: every grid row becomes a bulto under this porte, revision and route.
                ' Column 0 holds orden_bulto and columns 1 to 15 the measurements and flags. A
                ' cell whose Value is Nothing makes ToString throw and ends the save in the
                ' generic Catch, with the earlier statements already applied.
                For i = 0 To Me.DataGridView1.Rows.Count - 1

                    Dim largo As String = Me.DataGridView1.Item(1, i).Value.ToString()
                    Dim ancho As String = Me.DataGridView1.Item(2, i).Value.ToString()
                    Dim alto As String = Me.DataGridView1.Item(3, i).Value.ToString()
                    ' Weight is parsed as Decimal in the current culture and rounded to a whole
                    ' number. Convert.ToInt32 rounds halves to even, so 12.5 becomes 12 and 13.5
                    ' becomes 14.
                    Dim peso As String = Convert.ToInt32(Convert.ToDecimal(Me.DataGridView1.Item(4, i).Value.ToString))
                    Dim dimensiones As String = Me.DataGridView1.Item(5, i).Value.ToString()
                    Dim volumen As String = Me.DataGridView1.Item(6, i).Value.ToString()
                    Dim tipo_bulto As String = Me.DataGridView1.Item(7, i).Value.ToString()
                    Dim apilable As String = Me.DataGridView1.Item(8, i).Value.ToString()
                    Dim fragil As String = Me.DataGridView1.Item(9, i).Value.ToString()
                    Dim medios_carga As String = Me.DataGridView1.Item(10, i).Value.ToString()
                    Dim medios_descarga As String = Me.DataGridView1.Item(11, i).Value.ToString()
                    Dim aereo As String = Me.DataGridView1.Item(12, i).Value.ToString()
                    Dim paletizado As String = Me.DataGridView1.Item(13, i).Value.ToString()
                    Dim tipo_contenedor As String = Me.DataGridView1.Item(14, i).Value.ToString()
                    Dim orden_bulto As String = Me.DataGridView1.Item(0, i).Value.ToString()
                    Dim clasificacion As String = Me.DataGridView1.Item(15, i).Value.ToString()

                    If cnx.isOpen() = False Then
                        cnx.abrirConexion()
                    End If

                    ' dimensiones and volumen have commas turned into dots, so 1,25 becomes 1.25.
                    ' alto and ancho are listed in the opposite order from the grid columns but
                    ' are matched by name. PersonaDestino takes the destination contact combo's
                    ' text.
                    Dim SQL_2 As String = "INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, largo, alto, ancho, peso, dimensiones, volumen, tipo_bulto, apilable, fragil, medios_carga, medios_descarga, aereo_maritimo, paletizado, tipo_contenedor, orden_bulto, clasificacion, PersonaDestino, empleado_crear, fecha_crear)
        VALUES(" & id_porte_cabecera & ", " & revision_porte & ", " & id_ruta & ", '" & escaparSql(origen) & "', '" & escaparSql(destino) & "', '" & escaparSql(largo) & "', '" & escaparSql(alto) & "', '" & escaparSql(ancho) & "', " & peso & ", '" & escaparSql(dimensiones.Replace(",", ".")) & "', '" & escaparSql(volumen.Replace(",", ".")) & "', '" & escaparSql(tipo_bulto) & "', '" & escaparSql(apilable) & "', '" & escaparSql(fragil) & "', '" & escaparSql(medios_carga) & "', '" & escaparSql(medios_descarga) & "', '" & escaparSql(aereo) & "', '" & escaparSql(paletizado) & "', '" & escaparSql(tipo_contenedor) & "', '" & escaparSql(orden_bulto) & "', '" & escaparSql(clasificacion) & "', '" & escaparSql(ComboBox13.Text) & "', " & _auth_id & ", Now())"

                    cnx.manipuladorDatos(SQL_2)
                Next
                ' After the inserts, TextBox19 is set back to 0 and array_bultos is emptied, so no
                ' ids are carried into the next porte.
                TextBox19.Text = "0"
                array_bultos.Clear()

            ElseIf contador = 0 Then

                'añade los bultos nuevos

                Dim largo As String
                Dim ancho As String
                Dim alto As String
                Dim peso As String
                Dim dimensiones As String
                Dim volumen As String
                Dim tipo_bulto As String
                Dim apilable As String
                Dim fragil As String
                Dim medios_carga As String
                Dim medios_descarga As String
                Dim aereo As String
                Dim paletizado As String
                Dim tipo_contenedor As String
                Dim orden_bulto As String
                Dim clasificacion As String

                ' Existing porte: column 16 holds the database id of each bulto and is empty for
                ' rows added since loading. The scan for new rows runs only when the grid has more
                ' rows than array_bultos has ids. For example, 5 rows against 4 remembered ids
                ' scans all five and inserts those without an id.
                Dim int_rows_datgdg As Integer = DataGridView1.Rows.Count
                Dim int_rows_array As Integer = array_bultos.Count
                If int_rows_datgdg > int_rows_array Then
                    For y As Integer = 0 To Me.DataGridView1.Rows.Count - 1
                        Dim bulto_nuevo As Integer
                        ' An empty id cell is marked -1; any other value is converted through its
                        ' text to Integer.
                        If IsNothing(DataGridView1.Item(16, y).Value) Then
                            bulto_nuevo = -1
                        Else
                            bulto_nuevo = DataGridView1.Item(16, y).Value.ToString()
                        End If

                        If bulto_nuevo = -1 Then
                            largo = Me.DataGridView1.Item(1, y).Value.ToString()
                            ancho = Me.DataGridView1.Item(2, y).Value.ToString()
                            alto = Me.DataGridView1.Item(3, y).Value.ToString()
                            peso = Convert.ToInt32(Convert.ToDecimal(Me.DataGridView1.Item(4, y).Value.ToString))
                            dimensiones = Me.DataGridView1.Item(5, y).Value.ToString()
                            volumen = Me.DataGridView1.Item(6, y).Value.ToString()
                            tipo_bulto = Me.DataGridView1.Item(7, y).Value.ToString()
                            apilable = Me.DataGridView1.Item(8, y).Value.ToString()
                            fragil = Me.DataGridView1.Item(9, y).Value.ToString()
                            medios_carga = Me.DataGridView1.Item(10, y).Value.ToString()
                            medios_descarga = Me.DataGridView1.Item(11, y).Value.ToString()
                            aereo = Me.DataGridView1.Item(12, y).Value.ToString()
                            paletizado = Me.DataGridView1.Item(13, y).Value.ToString()
                            tipo_contenedor = Me.DataGridView1.Item(14, y).Value.ToString()
                            orden_bulto = Me.DataGridView1.Item(0, y).Value.ToString()
                            clasificacion = Me.DataGridView1.Item(15, y).Value.ToString()

                            If cnx.isOpen() = False Then
                                cnx.abrirConexion()
                            End If

                            Dim SQL_2 As String = "INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, largo, alto, ancho, peso, dimensiones, volumen, tipo_bulto, apilable, fragil, medios_carga, medios_descarga, aereo_maritimo, paletizado, tipo_contenedor, orden_bulto, clasificacion, PersonaDestino, empleado_crear, fecha_crear)
        VALUES(" & id_porte_cabecera & ", " & revision_porte & ", " & id_ruta & ", '" & escaparSql(origen) & "', '" & escaparSql(destino) & "', '" & escaparSql(largo) & "', '" & escaparSql(alto) & "', '" & escaparSql(ancho) & "', " & peso & ", '" & escaparSql(dimensiones.Replace(",", ".")) & "', '" & escaparSql(volumen.Replace(",", ".")) & "', '" & escaparSql(tipo_bulto) & "', '" & escaparSql(apilable) & "', '" & escaparSql(fragil) & "', '" & escaparSql(medios_carga) & "', '" & escaparSql(medios_descarga) & "', '" & escaparSql(aereo) & "', '" & escaparSql(paletizado) & "', '" & escaparSql(tipo_contenedor) & "', '" & escaparSql(orden_bulto) & "', '" & escaparSql(clasificacion) & "', '" & escaparSql(ComboBox13.Text) & "', " & _auth_id & ", Now())"

                            cnx.manipuladorDatos(SQL_2)
                            ' The new id is written back into column 16 so the collecting loop and
                            ' the update loop below can find the row by id.
                            Dim id_bulto_nuevo As Integer = cnx.ultimo_id(tabla_bulto)
                            If cnx.isOpen() = False Then
                                cnx.abrirConexion()
                            End If
                            DataGridView1.Item(16, y).Value = id_bulto_nuevo
                        End If
                    Next
                End If

                'añade los bultos nuevos en array
                For z As Integer = 0 To int_rows_datgdg - 1
                    If Not array_bultos.Contains(DataGridView1.Item(16, z).Value.ToString()) Then
                        array_bultos.Add(DataGridView1.Item(16, z).Value.ToString())
                    End If
                Next

                'compara array con array existente
                If cnx.isOpen() = False Then
                    cnx.abrirConexion()
                End If
                '-------------------------arraylist de portes ya añadidos en la base de datos-------------------------
                Dim array_bultos_incluidos As New ArrayList
                ' The stored set holds the ids of bultos on this route that have no fecha_elimina,
                ' kept as text so they compare with the entries in array_bultos.
                Dim SQL_incluidos As String = "SELECT id_bulto FROM prts_bultos as bl WHERE bl.fecha_elimina IS NULL AND bl.id_ruta=" & id_ruta
                lect = cnx.consulta(SQL_incluidos)
                Do While lect.Read
                    If Not array_bultos_incluidos.Contains(lect.Item("id_bulto").ToString()) Then
                        array_bultos_incluidos.Add(lect.Item("id_bulto").ToString())
                    End If
                Loop
                lect.Close()

                ' Each kept id is updated when it is already stored and inserted otherwise. Rows
                ' inserted by the scan above are stored by now, so they go through the update as
                ' well, which rewrites them with the same values and this revision.
                For Each bulto As Object In array_bultos
                    'hacer updates para el id_revision
                    If array_bultos_incluidos.Contains(bulto) Then
                        'buscar variables
                        For i = 0 To Me.DataGridView1.Rows.Count - 1
                            Dim bulto_editado As Integer
                            bulto_editado = Me.DataGridView1.Item(16, i).Value.ToString()
                            If bulto_editado = bulto Then
                                largo = Me.DataGridView1.Item(1, i).Value.ToString()
                                ancho = Me.DataGridView1.Item(2, i).Value.ToString()
                                alto = Me.DataGridView1.Item(3, i).Value.ToString()
                                peso = Convert.ToInt32(Convert.ToDecimal(Me.DataGridView1.Item(4, i).Value.ToString))
                                dimensiones = Me.DataGridView1.Item(5, i).Value.ToString()
                                volumen = Me.DataGridView1.Item(6, i).Value.ToString()
                                tipo_bulto = Me.DataGridView1.Item(7, i).Value.ToString()
                                apilable = Me.DataGridView1.Item(8, i).Value.ToString()
                                fragil = Me.DataGridView1.Item(9, i).Value.ToString()
                                medios_carga = Me.DataGridView1.Item(10, i).Value.ToString()
                                medios_descarga = Me.DataGridView1.Item(11, i).Value.ToString()
                                aereo = Me.DataGridView1.Item(12, i).Value.ToString()
                                paletizado = Me.DataGridView1.Item(13, i).Value.ToString()
                                tipo_contenedor = Me.DataGridView1.Item(14, i).Value.ToString()
                                orden_bulto = Me.DataGridView1.Item(0, i).Value.ToString()
                                clasificacion = Me.DataGridView1.Item(15, i).Value.ToString()
                            End If
                        Next

                        If cnx.isOpen() = False Then
                            cnx.abrirConexion()
                        End If

                        Dim SQL_3 As String = ("UPDATE prts_bultos SET revision_porte= " & revision_porte & ", origen= '" & escaparSql(origen) & "', destino= '" & escaparSql(destino) & "', largo= '" & escaparSql(largo) & "', alto= '" & escaparSql(alto) & "', ancho= '" & escaparSql(ancho) & "'
                                    , peso= " & peso & ", dimensiones= '" & escaparSql(dimensiones.Replace(",", ".")) & "', volumen= '" & escaparSql(volumen.Replace(",", ".")) & "', tipo_bulto= '" & escaparSql(tipo_bulto) & "'
                                    , apilable= '" & escaparSql(apilable) & "', fragil= '" & escaparSql(fragil) & "', medios_carga= '" & escaparSql(medios_carga) & "', medios_descarga= '" & escaparSql(medios_descarga) & "', aereo_maritimo= '" & escaparSql(aereo) & "', paletizado= '" & escaparSql(paletizado) & "'
                                    , tipo_contenedor= '" & escaparSql(tipo_contenedor) & "', orden_bulto= '" & escaparSql(orden_bulto) & "', clasificacion= '" & escaparSql(clasificacion) & "', PersonaDestino= '" & escaparSql(ComboBox13.Text) & "', empleado_modifica= " & _auth_id & ", fecha_modofica= Now() WHERE id_bulto= " & bulto)
                        cnx.manipuladorDatos(SQL_3)
                        'hacer insert
                    Else
                        ' An id present in the form but absent from the stored set, such as one
                        ' soft-deleted earlier, is written as a fresh bulto with a new id of its
                        ' own; the grid row keeps the old id.
                        For i = 0 To Me.DataGridView1.Rows.Count - 1
                            Dim bulto_editado As Integer
                            bulto_editado = Me.DataGridView1.Item(16, i).Value.ToString()
                            If bulto_editado = bulto Then
                                largo = Me.DataGridView1.Item(1, i).Value.ToString()
                                ancho = Me.DataGridView1.Item(2, i).Value.ToString()
                                alto = Me.DataGridView1.Item(3, i).Value.ToString()
                                peso = Convert.ToInt32(Convert.ToDecimal(Me.DataGridView1.Item(4, i).Value.ToString))
                                dimensiones = Me.DataGridView1.Item(5, i).Value.ToString()
                                volumen = Me.DataGridView1.Item(6, i).Value.ToString()
                                tipo_bulto = Me.DataGridView1.Item(7, i).Value.ToString()
                                apilable = Me.DataGridView1.Item(8, i).Value.ToString()
                                fragil = Me.DataGridView1.Item(9, i).Value.ToString()
                                medios_carga = Me.DataGridView1.Item(10, i).Value.ToString()
                                medios_descarga = Me.DataGridView1.Item(11, i).Value.ToString()
                                aereo = Me.DataGridView1.Item(12, i).Value.ToString()
                                paletizado = Me.DataGridView1.Item(13, i).Value.ToString()
                                tipo_contenedor = Me.DataGridView1.Item(14, i).Value.ToString()
                                orden_bulto = Me.DataGridView1.Item(0, i).Value.ToString()
                                clasificacion = Me.DataGridView1.Item(15, i).Value.ToString()
                            End If
                        Next

                        If cnx.isOpen() = False Then
                            cnx.abrirConexion()
                        End If

                        Dim SQL_3 As String = "INSERT INTO prts_bultos (id_porte_cabecera, revision_porte, id_ruta, origen, destino, largo, alto, ancho, peso, dimensiones, volumen, tipo_bulto, apilable, fragil, medios_carga, medios_descarga, aereo_maritimo, paletizado, tipo_contenedor, orden_bulto, clasificacion, PersonaDestino, empleado_crear, fecha_crear)
        VALUES(" & id_porte_cabecera & ", " & revision_porte & ", " & id_ruta & ", '" & escaparSql(origen) & "', '" & escaparSql(destino) & "', '" & escaparSql(largo) & "', '" & escaparSql(alto) & "', '" & escaparSql(ancho) & "', " & peso & ", '" & escaparSql(dimensiones.Replace(",", ".")) & "', '" & escaparSql(volumen.Replace(",", ".")) & "', '" & escaparSql(tipo_bulto) & "', '" & escaparSql(apilable) & "', '" & escaparSql(fragil) & "', '" & escaparSql(medios_carga) & "', '" & escaparSql(medios_descarga) & "', '" & escaparSql(aereo) & "', '" & escaparSql(paletizado) & "', '" & escaparSql(tipo_contenedor) & "', '" & escaparSql(orden_bulto) & "', '" & escaparSql(clasificacion) & "', '" & escaparSql(ComboBox13.Text) & "', " & _auth_id & ", Now())"

                        cnx.manipuladorDatos(SQL_3)
                    End If

                Next

                'asigna eliminacion a dichos bultos

                For Each bulto_incluido In array_bultos_incluidos
                    If Not array_bultos.Contains(bulto_incluido) Then
                        If cnx.isOpen() = False Then
                            cnx.abrirConexion()
                        End If

                        Dim SQL As String = "UPDATE prts_bultos SET empleado_elimina= " & _auth_id & ", fecha_elimina= Now() WHERE id_bulto= " & bulto_incluido

                        cnx.manipuladorDatos(SQL)

                    End If
                Next
                ' array_bultos is emptied once the comparison is done, so afterwards it no longer
                ' mirrors the grid.
                array_bultos.Clear()
            End If

            '----------------------------------------cambio de estado a solicitado--------------------------------------------
            ' 1- buscar estado actual

            If cnx.isOpen() = False Then
                cnx.abrirConexion()
            End If

            ' The state change runs only when the route has at least one live bulto: the highest
            ' orden_bulto is read, with NULL (no bultos) taken as 0.
            Dim SQL_str As String = "SELECT  MAX(bl.orden_bulto) AS bulto FROM prts_bultos as bl WHERE bl.fecha_elimina IS NULL AND bl.id_ruta=" & id_ruta

            Dim max_ordenBulto As Integer = 0
            lect = cnx.consulta(SQL_str)
            Do While lect.Read
                max_ordenBulto = IIf(IsDBNull(lect.Item("bulto")), 0, lect.Item("bulto"))
            Loop
            lect.Close()

            ' With no bultos the user is told and the state stays as it is; the method still
            ' continues to the form reset below.
            If max_ordenBulto = 0 Then
                MsgBox("no ha generado ningún bulto.")

            Else
                '------------------------------------------------------------------------------------------------
                Dim fecha_cambio_estado As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
                '------------------------------------------------------------------------------------------------------

                If cnx.isOpen() = False Then
                    cnx.abrirConexion()
                End If

                ' Only the open state row (no fecha_fin) is read; if none is found,
                ' anterior_estado_id keeps the value from the earlier query.
                Dim SQL_2 As String = "SELECT
	id_tipo_estado 
FROM
	prts_estados_porte 
WHERE
	id_propio = " & id_porte_cabecera & " And fecha_fin Is NULL"
                lect = cnx.consulta(SQL_2)

                Do While lect.Read
                    anterior_estado_id = lect.Item("id_tipo_estado")
                Loop
                lect.Close()

                '-----DE ABIERTO A SOLICITADO----
                ' 2- cerrar el estado anterior si no está cerrado, inserta el nuevo estado

                Dim cod_empleado = _auth_id

                If cnx.isOpen() = False Then
                    cnx.abrirConexion()
                End If
                ' nuevo_estadoTexto is set before the branch, so it reads solicitado even when the
                ' state is neither 1 nor 2 and no row is written.
                nuevo_estadoTexto = "solicitado"

                ' From state 1, the open row is closed with the current time and state 2 opens
                ' with the revision in TextBox46. Closing before inserting leaves the new row as
                ' the only one without fecha_fin. For a new porte, the state 1 row inserted
                ' earlier is the one closed here when its fecha_fin is NULL.
                If anterior_estado_id = 1 Then ' Abierto

                    If cnx.isOpen() = False Then
                        cnx.abrirConexion()
                    End If
                    Dim SQL_close_status As String = "UPDATE prts_estados_porte SET fecha_fin='" & fecha_cambio_estado & "' WHERE id_propio= " & id_porte_cabecera & " and fecha_fin is null"
                    Dim SQL_open_status As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES(" & id_porte_cabecera & ", 2, '" & fecha_cambio_estado & "', '" & escaparSql(TextBox46.Text) & "', " & cod_empleado & ")"
                    cnx.manipuladorDatos(SQL_close_status)
                    cnx.manipuladorDatos(SQL_open_status)

                    mandar_email_solicitado(0)

                ElseIf anterior_estado_id = 2 Then ' Solicitado

                    If cnx.isOpen() = False Then
                        cnx.abrirConexion()
                    End If
                    Dim SQL_close_status As String = "UPDATE prts_estados_porte SET fecha_fin='" & fecha_cambio_estado & "' WHERE id_propio= " & id_porte_cabecera & " and fecha_fin is null"
                    ' From state 2 the porte moves to state 4, recording the higher of
                    ' revision_anterior and TextBox46. With revision_anterior 3 and TextBox46 "2"
                    ' it records 3; with "4" it records 4. Any other state writes nothing and
                    ' sends no email.
                    Dim SQL_En_Gestion As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES(" & id_porte_cabecera & ", 4, '" & fecha_cambio_estado & "', '" & escaparSql(IIf(revision_anterior > Val(TextBox46.Text), revision_anterior, TextBox46.Text).ToString()) & "', " & cod_empleado & ")"
                    cnx.manipuladorDatos(SQL_close_status)
                    cnx.manipuladorDatos(SQL_En_Gestion)

                    mandar_email_solicitado(0)

                    If cnx.isOpen() = False Then
                        cnx.abrirConexion()
                    End If
                End If

            End If


            ' Users with ver_gestiones keep the form as it is, including the id in TextBox45, so a
            ' second click goes through the existing-porte path.
            If _permisos.Contains("ver_gestiones") Then
                'no restriccion

            Else
                GroupBox14.Visible = False
                GroupBox12.Visible = False
                GroupBox9.Visible = False
                GroupBox11.Visible = False

                DataGridView1.Visible = False

                DataGridView1.Rows.Clear()

                'vaciar formulario
                Dim ctl As Control
                ' Top-level text boxes are blanked and top-level combos emptied through
                ' LimpiarFormulario.VaciarCombo; the second loop then goes one level into each
                ' group box.
                For Each ctl In Me.Controls
                    If TypeOf ctl Is TextBox Then
                        ctl.Text = ""
                    End If

                    If TypeOf ctl Is ComboBox Then
                        LimpiarFormulario.VaciarCombo(ctl)
                    End If
                Next

                For Each ctl In Me.Controls
                    If TypeOf ctl Is GroupBox Then
                        Dim groupBox As GroupBox = DirectCast(ctl, GroupBox)
                        For Each innerCtl As Control In groupBox.Controls
                            If TypeOf innerCtl Is TextBox Then
                                ' Inside group boxes, TextBox28, TextBox46, TextBox17 and TextBox6
                                ' keep their text, and ComboBox4, ComboBox2 and ComboBox13 keep
                                ' their contents. Controls nested deeper than one group box are
                                ' not visited.
                                If Not (innerCtl.Name = "TextBox28" Or innerCtl.Name = "TextBox46" Or innerCtl.Name = "TextBox17" Or innerCtl.Name = "TextBox6") Then
                                    innerCtl.ResetText()
                                End If
                            End If
                            If TypeOf innerCtl Is ComboBox Then
                                If Not (innerCtl.Name = "ComboBox4" Or innerCtl.Name = "ComboBox2" Or innerCtl.Name = "ComboBox13") Then
                                    LimpiarFormulario.VaciarCombo(innerCtl)
                                End If
                            End If
                        Next
                    End If
                Next

                'en caso de que la persona va a gestionar no requiere extras
                Button7.Enabled = False
                CheckBox1.Checked = False
                CheckBox2.Checked = False

                ' Buttons in GroupBox13 get the default system colour back.
                For Each ctl In GroupBox13.Controls
                    If TypeOf ctl Is Button Then
                        ctl.BackColor = SystemColors.Control
                    End If
                Next
                '---------------------------

            End If
            ' The connection is closed on success and in both handlers. Statements are sent one at
            ' a time and no transaction is opened here, so a failure midway leaves the earlier
            ' inserts and updates in the database.
            cnx.cerrarConexion()


        Catch ex As MySqlConnector.MySqlException
            ' MySQL errors show the server error number and message; any other exception, such as
            ' a failed text-to-number conversion, shows only its message.
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try

    End Sub

    ''' <summary>
    ''' Returns text ready to sit between single quotes in a MySQL statement: Nothing gives an empty
    ''' string, and other values go through MySqlHelper.EscapeString, which escapes quote and
    ''' backslash characters. Callers add the surrounding quotes themselves.
    ''' </summary>
    Private Shared Function escaparSql(valor As String) As String
        If valor Is Nothing Then
            Return ""
        End If
        Return MySqlConnector.MySqlHelper.EscapeString(valor)
    End Function


End Class
