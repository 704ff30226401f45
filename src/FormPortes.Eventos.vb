' Event handlers and helpers for a shipment form that reads and writes shipment records through
' the shared connection cnx, mostly keyed by the shipment id in TextBox45 and the revision in
' TextBox46. Each database routine opens cnx when it is closed, runs a query or command built as a
' string, closes any reader it used in lect, and usually closes the connection afterwards. Some
' handlers change the form itself: they swap the status image, enable or disable controls by the
' permission list _permisos, poll for newer revisions and pass values to the Bultos,
' Bulto_en_Espera and Solicitud_Presupuesto forms before showing them. cerrar_portes also uses a
' second connection, cnx2, so that it can write while rows are still being read on cnx.
Partial Public Class FormPortes
    Inherits System.Windows.Forms.Form

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Nothing happens without a shipment id, so no query runs with an empty key.
        If Not TextBox45.Text = "" Then
            Clipboard.Clear()

            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If


            Dim estado As String = Nothing
            ' If the query returns more than one row, the loop below keeps the carrier value from
            ' the last row read, and estado stays Nothing if there are no rows.
            Dim sql As String = "SELECT entrega_agencia FROM prts_datos_porte WHERE id_porte_cabecera = " & CLng(TextBox45.Text) & " AND revision_porte= " & CInt(TextBox46.Text)
            lect = cnx.consulta(sql)
            While lect.Read()
                estado = lect("entrega_agencia")
            End While

            lect.Close()
            LinkLabel1.LinkVisited = True

            ' Only four carrier values open a tracking page, and any other value opens none. The
            ' clipboard is still filled, so the tracking number can be pasted wherever it is
            ' needed.
            If estado = "SEUR" Then
                System.Diagnostics.Process.Start("https://www.seur.com/livetracking/pages/seguimiento-online-busqueda.do")

            ElseIf estado = "MRW" Then
                System.Diagnostics.Process.Start("http://www.mrw.es/seguimiento_envios/mrw_seguimiento_envios.asp")

            ElseIf estado = "TNT" Then
                System.Diagnostics.Process.Start("https://www.tnt.com/express/es_es/site/herramientas-envio/seguimiento.html")

            ElseIf estado = "Nacex" Then
                System.Diagnostics.Process.Start("http://www.nacex.es/irSeguimiento.do")

            End If
            ' Copies the tracking number from TextBox15 to the clipboard. It was cleared at the
            ' start of the handler, so it never holds an older value.
            Clipboard.SetText(TextBox15.Text)
            cnx.cerrarConexion()
        End If

    End Sub

    Private Sub TextBox15_LostFocus(sender As Object, e As EventArgs) Handles TextBox15.LostFocus
        If Not TextBox45.Text = "" Then
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            ' Val gives 0 for text that is not numeric, so at least revision 0 is updated.
            Dim final As Double = Val(TextBox46.Text.ToString)
            Dim i As Double = 0
            ' Writes the same tracking number to every revision from 0 up to the current one
            ' inclusive. For example, current revision 2 gives three updates, for revisions 0, 1
            ' and 2.
            While i <= final
                Dim sql As String = "UPDATE prts_datos_porte SET numero_seguimiento= '" & MySqlConnector.MySqlHelper.EscapeString(TextBox15.Text) & "' WHERE id_porte_cabecera = " & CLng(TextBox45.Text) & " AND revision_porte= " & i
                cnx.manipuladorDatos(sql)
                i = i + 1
            End While

            cnx.cerrarConexion()

        End If
    End Sub
    'Actualiza Estado
    Private Sub TextBox44_TextChanged(sender As Object, e As EventArgs) Handles TextBox44.TextChanged
        ' Maps each known status text to its picture. Any text that is not listed, including an
        ' empty one, falls back to the picture for "abierto".
        If TextBox44.Text = "abierto" Then
            PictureBox1.Image = My.Resources.ABIERTO_F
        ElseIf TextBox44.Text = "solicitado" Then
            PictureBox1.Image = My.Resources.SOLICITADO_F
        ElseIf TextBox44.Text = "en gestión" Then
            PictureBox1.Image = My.Resources.ENGESTION_F
        ElseIf TextBox44.Text = "comunicado agencia" Then
            PictureBox1.Image = My.Resources.COMUNICADOAGENCIA_F
        ElseIf TextBox44.Text = "recogido" Then
            PictureBox1.Image = My.Resources.RECOGIDO_F
        ElseIf TextBox44.Text = "seguimiento" Then
            PictureBox1.Image = My.Resources.ENSEGUIMIENTO_F
        ElseIf TextBox44.Text = "entregado" Then
            PictureBox1.Image = My.Resources.ENTREGADO_F
        Else
            PictureBox1.Image = My.Resources.ABIERTO_F
        End If
    End Sub

    'Inserta Incidencia
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim id_porte As Integer = TextBox45.Text
        Dim responsable As String = ComboBox5.SelectedValue
        Dim estado As String = ComboBox1.SelectedValue
        Dim observaciones As String = MySqlConnector.MySqlHelper.EscapeString(TextBox47.Text)
        Dim fechainicio As Date = DateTimePicker1.Value
        Dim id_incidencia_A_Cerrar As Integer
        Try
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            'metemos la incidencia y comprobamos si esa incidencia se ha cerrado con anterioridad
            Dim incidencia As String
            ' This only checks whether the shipment already has any incidence row; the value read
            ' is the shipment id itself, not an incidence key.
            Dim sql As String = "SELECT id_propio FROM prts_incidencias As inc WHERE inc.id_propio = " & id_porte

            lect = cnx.consulta(sql)
            While lect.Read()
                If IsDBNull(lect("id_propio")) Then
                    id_incidencia_A_Cerrar = 0
                Else
                    id_incidencia_A_Cerrar = lect("id_propio")
                End If

            End While
            lect.Close()
            ' A non-zero Integer converts to True here, so the open incidences are closed only
            ' when at least one incidence row exists for this shipment.
            If id_incidencia_A_Cerrar Then
                ' Closes only the rows whose fecha_fin is still null. Each open incidence ends on
                ' the start date of the new one before that one is inserted.
                Dim sql1 As String = "UPDATE prts_incidencias Set fecha_fin= STR_TO_DATE('" & fechainicio & "', '%d/%m/%Y') WHERE id_propio= " & id_porte & " and fecha_fin is null"
                cnx.manipuladorDatos(sql1)


            End If
            ' The date is written with the invariant dd/MM/yyyy pattern to match the '%d/%m/%Y'
            ' format that STR_TO_DATE parses, whatever the machine's culture is.
            incidencia = "INSERT INTO prts_incidencias (id_propio, responsable, estado_incidencia, observaciones, fecha_inicio) VALUES (" & id_porte & ",'" & responsable & "', '" & estado & "', '" & observaciones & "', " & "STR_TO_DATE('" & fechainicio.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'))"
            cnx.manipuladorDatos(incidencia)
            cnx.cerrarConexion()
            ' Reloads the grid so the new incidence and the closed ones appear at once.
            historico_incidencias()
        Catch ex As Exception
            ' Any failure in the steps above only shows a message box, and the steps that already
            ' ran are not undone.
            MsgBox("Error numero: " & Err.Number & " - " & Err.Description)
        End Try
    End Sub
    Sub historico_incidencias()
        ' The grid is cleared first, so each call shows only the incidences of the shipment in
        ' TextBox45.
        DataGridView6.Rows.Clear()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim id_incidencia As String
        Dim responsable As String
        Dim estado As String
        Dim observaciones As String
        Dim fechaInicio As Date
        Dim fechafin As Date
        Dim sql As String = "SELECT * FROM prts_incidencias AS inc WHERE inc.id_propio = " & CLng(TextBox45.Text)
        lect = cnx.consulta(sql)
        While lect.Read()
            id_incidencia = lect("estado_incidencia")
            responsable = lect("responsable")
            observaciones = lect("observaciones")
            fechaInicio = IIf(IsDBNull(lect("fecha_inicio")), "", lect("fecha_inicio"))
            ' An incidence that is still open has a null fecha_fin, and it is shown with the date
            ' 01/01/1900 instead.
            fechafin = IIf(IsDBNull(lect("fecha_fin")), CDate("01/01/1900"), lect("fecha_fin"))
            DataGridView6.Rows.Add(id_incidencia, responsable, observaciones, fechaInicio, fechafin)
            ' Sorts by the fourth column, the start date, newest first. Sorting inside the loop
            ' sorts again after each row is added, and the final order is the same.
            DataGridView6.Sort(DataGridView6.Columns(3), System.ComponentModel.ListSortDirection.Descending)
        End While
        lect.Close()
        cnx.cerrarConexion()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        ' From here on, a runtime error does not stop the handler: execution goes on at the next
        ' statement, for example when TextBox46 is not numeric.
        On Error Resume Next
        If TextBox45.Text <> "" Then

            Dim vTextBox46 As Integer = CInt(TextBox46.Text)
            Dim id_propio As Integer = CInt(TextBox45.Text)
            Dim versionActualizada As Integer = 0
            ' ifnull gives 0 when the shipment has no header rows, so versionActualizada is never
            ' higher than a shown revision of 0 or more in that case.
            Dim sql As String = "Select ifnull(Max(revision_porte),0) As m FROM prts_cabecera_portes As cp WHERE cp.id_propio=" & id_propio


            lect = cnx.consulta(sql)
            While lect.Read()
                versionActualizada = lect("m")
            End While
            lect.Close()
            ' Example: the form shows revision 1 and the database holds revision 2, so the form
            ' reloads through the TextBox45 change handler. The timer then stops, so the message
            ' appears once instead of on every tick.
            If versionActualizada > vTextBox46 Then
                TextBox45_TextChanged(id_propio, New EventArgs)
                Timer1.Stop()
                MsgBox("Se ha actualizado la revision del porte actual")
            End If

            cnx.cerrarConexion()
        End If
    End Sub

    Private Sub retorno()
    End Sub

    Private Sub permiso_ver_gestiones()
        ' The grid is hidden first and shown again only when the user has the "ver_gestiones"
        ' permission.
        DataGridView4.Visible = False

        If _permisos.Contains("ver_gestiones") Then
            DataGridView4.Visible = True
        End If
    End Sub

    Private Sub permiso_estados()
        ' Users with "cambiar_estados" can always use Button1. Other users lose it only while the
        ' status is "solicitado" or "en gestión".
        If _permisos.Contains("cambiar_estados") Then
            Button1.Enabled = True
        Else
            If TextBox44.Text = "solicitado" Or TextBox44.Text = "en gestión" Then
                Button1.Enabled = False
            Else
                Button1.Enabled = True
            End If
        End If
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        'Paso a bultos, si no existe creamos
        Bultos.bulto_espera = 1
        ' Closing the helper form disposes it with its combo, so the next click builds new ones.
        If frmtransporte.IsDisposed Then
            ' The combo is rebuilt together with the form, so the new form does not get a combo
            ' that was disposed with the old one.
            frmtransporte = New Form
            combotransp = New ComboBox
        End If
        Dim botontr As New Button
        combotransp.Location = New Point(25, 25)
        botontr.Name = "botontr"
        botontr.Location = New Point(75, 75)
        botontr.Text = "Aceptar"
        AddHandler botontr.Click, AddressOf aceptar_
        ' The four transport types are bound as the DataSource, so combotransp.Text returns the
        ' type that was picked.
        Dim tp_transporte As New ArrayList From {"Agencia", "Camión", "Portacontenedor", "Furgón"}
        combotransp.DataSource = tp_transporte
        With frmtransporte
            .Visible = True
            .Controls.Add(combotransp)
            .Controls.Add(botontr)

        End With

    End Sub
    Private Sub aceptar_(sender As Object, e As EventArgs)
        sender = Bultos
        ' The choice is read before the helper form is closed, because closing it disposes the
        ' combo.
        tptransporte = combotransp.Text
        frmtransporte.Close()
        Bultos.Show()
        Bultos.Label46.Text = tptransporte

        ' Passes the signed-in user's id on to Bultos.
        Bultos._auth_id = _auth_id
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Stopping the timer during the load and starting it again afterwards makes the next
        ' interval count from the end of the load.
        Timer2.Stop()
        cargarPortesOrigen_Destino()
        Timer2.Start()


    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Formats today's date and parses it back, which gives today's date at midnight with no
        ' time of day.
        Bulto_en_Espera.fechabl_es = CDate(Date.Now.ToString("yyyy/MM/dd"))
        Bulto_en_Espera._auth_id = _auth_id

        Bulto_en_Espera.Show()
    End Sub
    'Cerramos portes hasta el triaje
    Private Sub cerrar_portes()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        ' Goes through the state types 5 to 8 in order. Each open state of type 5, 6, 7 or 8
        ' becomes state 6, 7, 8 or 12 in turn.
        Dim tp_porte As Integer = 5
        Dim estado As Integer

        Do
            If tp_porte = 5 Then
                estado = 6
            ElseIf tp_porte = 6 Then
                estado = 7
            ElseIf tp_porte = 7 Then
                estado = 8
            ElseIf tp_porte = 8 Then
                estado = 12
            End If


            ' Selects only the states that are still open, meaning fecha_fin is null, for the
            ' current type.
            Dim sql As String = "SELECT *
FROM
	prts_estados_porte AS ep
WHERE
	ep.fecha_fin IS NULL AND ep.id_tipo_estado= " & tp_porte

            lect = cnx.consulta(sql)
            While lect.Read()
                Dim fecha_inicio As Date = lect("fecha_inicio")
                Dim id_propio As Long
                Dim fecha2dias As Date = Date.Now
                Dim fechalimite As Date
                Dim fechaCierre As Date
                Dim revision As Integer
                fecha2dias = fecha2dias.AddDays(-5)
                ' The date five days ago, turned into a string and parsed back so it holds no time
                ' of day. States that began on or before it are moved on.
                fechalimite = fecha2dias.ToString("yyyy/MM/dd")
                fecha2dias = Date.Now
                fechaCierre = fecha2dias.ToString("yyyy/MM/dd")
                id_propio = IIf(IsDBNull(lect("id_propio")), "", lect("id_propio"))
                revision = IIf(IsDBNull(lect("revision")), "", lect("revision"))

                ' A result greater than 0 means the state began after the limit, so it is too
                ' recent and is left as it is. Example: a state begun two days ago stays open, and
                ' one begun ten days ago is closed and replaced.
                If Date.Compare(fecha_inicio, fechalimite) > 0 Then

                Else
                    Dim sql1 As String = "UPDATE prts_estados_porte SET fecha_fin= STR_TO_DATE('" & fechaCierre.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y') WHERE id_propio= " & id_propio & " and fecha_fin is null"
                    ' Writes go through cnx2 because the reader on cnx is still open, and that
                    ' connection cannot run another command until the reader is closed.
                    If Not cnx2.isOpen Then
                        cnx2.abrirConexion()
                    End If
                    cnx2.manipuladorDatos(sql1)
                    ' The new state starts today with no employee set and carries the same
                    ' revision as the state it replaces.
                    Dim sql2 As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES(" & id_propio & ", " & estado & ", " & "STR_TO_DATE('" & fechaCierre.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), '" & revision & "', " & "NULL" & ")"
                    cnx2.manipuladorDatos(sql2)

                End If

            End While
            lect.Close()
            ' A state that was moved to type 6, 7 or 8 in this pass is read again when the loop
            ' reaches that type. Its start date is today, so it is not moved a second time.
            tp_porte = tp_porte + 1


        Loop Until tp_porte > 8
        cnx.cerrarConexion()
        cnx2.cerrarConexion()

    End Sub
    'actualizar y guardar Personas de contacto para transporte
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        MsgBox("Para crear una nueva agencia de transporte necesita tener seleccionada el nombre de la agencia, el teléfono y correo electrónico")
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim agencia As String = MySqlConnector.MySqlHelper.EscapeString(ComboBox13.Text)
        ' A combo with no SelectedValue, such as a name typed in that is not in the list, gives
        ' -1. That value makes the branch below insert a new agency.
        Dim id_agencia As Integer = IIf(IsNothing(ComboBox13.SelectedValue), -1, ComboBox13.SelectedValue)
        Dim telefono As String = MySqlConnector.MySqlHelper.EscapeString(TextBox19.Text)
        Dim email_agencia As String = MySqlConnector.MySqlHelper.EscapeString(TextBox18.Text)
        Dim sql As String
        'metemos la agencia
        If id_agencia = -1 Then 'Si es un -1 es nuevo
            sql = "INSERT INTO agencias_de_transporte (agencia, telefono, email_agencia) VALUES( '" & agencia & "', '" & telefono & "', '" & email_agencia & "')"
            cnx.manipuladorDatos(sql)
        Else

            ' Saves all three fields over the existing row of the selected agency.
            sql = "UPDATE agencias_de_transporte SET agencia = '" & agencia & "', telefono= '" & telefono & "', email_agencia= '" & email_agencia & "' WHERE id_agencia= " & id_agencia
            cnx.manipuladorDatos(sql)
        End If
        cnx.cerrarConexion()
    End Sub

    Private Sub ComboBox13_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox13.SelectedIndexChanged

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim id_agencia As Integer
        Dim sql As String

        id_agencia = ComboBox13.SelectedValue

        sql = "SELECT id_agencia, agencia, telefono, email_agencia from agencias_de_transporte WHERE id_agencia= " & id_agencia
        lect = cnx.consulta(sql)
        ' If no agency matches, the reader and the connection are closed and the phone and email
        ' boxes keep their current text.
        If Not lect.HasRows Then
            lect.Close()
            cnx.cerrarConexion()
            Exit Sub
        End If
        While lect.Read()
            ' A null phone or email is shown as an empty string.
            TextBox19.Text = IIf(IsDBNull(lect("Telefono")), "", lect("Telefono")) 'Telefono
            TextBox18.Text = IIf(IsDBNull(lect("email_agencia")), "", lect("email_agencia"))
        End While
        lect.Close()
    End Sub
    'Modificamos las obsevaciones de los datos opcionales
    Private Sub LabelObservacionesDatosOpcionales_DoubleClick(sender As Object, e As EventArgs) Handles LabelObservacionesDatosOpcionales.DoubleClick
        Dim id_propio As Integer = TextBox45.Text
        Dim Revision As Integer = TextBox46.Text
        Dim nuevaObservacion As String = MySqlConnector.MySqlHelper.EscapeString(TextBox1.Text)
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        ' Saves the observation text on the current revision only, and earlier revisions keep
        ' their text.
        Dim consulta As String = "UPDATE prts_cabecera_portes SET observaciones = '" & nuevaObservacion & "' WHERE id_propio = " & id_propio & " AND revision_porte = " & Revision
        cnx.manipuladorDatos(consulta)

        cnx.cerrarConexion()


    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        DataGridView4.Rows.Clear()

        For Each fila As Object In DataGridView4.SelectedRows


            'Llenamos los datos de los bultos

            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If


            Dim sql As String = "SELECT
   	bl.*,
	de_o.nombre_direccion AS origen,
	de_d.nombre_direccion AS destino,
    bl.id_bulto
FROM
	prts_bultos AS bl
	LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion = bl.origen
	LEFT JOIN prts_direcciones_envio AS de_d ON de_d.id_direccionDelegacion = bl.destino
 WHERE
	bl.id_ruta =" & TextBox11.Text

        Next
    End Sub

    'Boton Solicitar miramos que tipo de peticion quiere hacer y se la mandamos a Solicitar_presupuesto
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click

        Dim asuntos As New ArrayList
        ' Collects the distinct SelectedValue of each ComboBox in GroupBox7 whose text is not
        ' empty.
        For Each ctrl As Control In GroupBox7.Controls

            If TypeOf (ctrl) Is ComboBox Then
                Dim c As ComboBox = ctrl
                If Not c.Text = "" Then
                    If Not asuntos.Contains(c.SelectedValue) Then
                        asuntos.Add(c.SelectedValue)
                    End If
                End If

            End If

            ' Sends -1 as the subject when no general subject has been chosen.
            Solicitud_Presupuesto.id_asunto_ = IIf(ComboBoxAsuntoDatosGenerales.Text = "", -1, ComboBoxAsuntoDatosGenerales.SelectedValue)
            Solicitud_Presupuesto.Solicitante_ = ComboBox6.SelectedValue
            Solicitud_Presupuesto.id_propio_ = TextBox45.Text
            Solicitud_Presupuesto.revision_ = TextBox46.Text
            Solicitud_Presupuesto._auth_id = _auth_id
            Solicitud_Presupuesto.Show()

        Next
    End Sub
    'Actualizamos el asunto en cabecera de portes
    Private Sub Label7_DoubleClick(sender As Object, e As EventArgs) Handles Label7.DoubleClick
        'Cambiar asuntos
        Dim id_porte As Integer = TextBox45.Text
        Dim version As Integer = TextBox46.Text
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        ' An empty subject combo leads only to a message and no update.
        If ComboBoxAsuntoDatosGenerales.Text = "" Then
            MsgBox("No ha indicado ningun asunto")
        Else
            ' Changes the subject only on the shipment's current revision.
            Dim sql As String = "UPDATE prts_cabecera_portes SET id_asunto = '" & ComboBoxAsuntoDatosGenerales.SelectedValue & "' WHERE id_propio = " & id_porte & " AND revision_porte = " & version
            cnx.manipuladorDatos(sql)
            cnx.cerrarConexion()
            MsgBox("El asunto se ha modificado")
        End If
    End Sub
    'Dispara la funcion que cierra portes
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        cerrar_portes()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Disposes the designer's components only when disposing is True, that is, during an
            ' explicit Dispose and not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally, so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
