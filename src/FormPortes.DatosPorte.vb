' Loads and shows the data of a porte when its id is typed, and records changes of its state.
' Typing a numeric id opens the shared connection cnx, reads the latest revision and the route,
' then reads the general data of that revision and fills the form. After the connection is closed
' it calls three loaders and starts Timer1. cambiar_estado reads the boxes filled by that load,
' closes the open state row and adds a new one. Button1 sends an email with a flag taken from
' ComboBox7.
Imports MySqlConnector

Partial Public Class FormPortes
    Inherits System.Windows.Forms.Form

    'Cargar datos del portes 
    Private Sub TextBox45_TextChanged(sender As Object, e As EventArgs) Handles TextBox45.TextChanged
        ' An empty box disables the ten radio buttons; any other text enables them, even text that
        ' is not a number.
        If TextBox45.Text = "" Then
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            RadioButton3.Enabled = False
            RadioButton13.Enabled = False
            RadioButton12.Enabled = False
            RadioButton11.Enabled = False
            RadioButton10.Enabled = False
            RadioButton9.Enabled = False
            RadioButton8.Enabled = False
            RadioButton7.Enabled = False
        Else
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
            RadioButton3.Enabled = True
            RadioButton13.Enabled = True
            RadioButton12.Enabled = True
            RadioButton11.Enabled = True
            RadioButton10.Enabled = True
            RadioButton9.Enabled = True
            RadioButton8.Enabled = True
            RadioButton7.Enabled = True

            Dim id_introducido As Integer
            ' Text that is not a number, such as "12a", leaves the buttons enabled but loads
            ' nothing and does not start Timer1.
            If Not Integer.TryParse(TextBox45.Text, id_introducido) Then
                Exit Sub
            End If
            ' The typed id is kept in form-level fields that other methods of the form use.
            porte_seleccionado = TextBox45.Text
            If cnx.isOpen() = False Then
                cnx.abrirConexion()
            End If
            nuevo_porte = TextBox45.Text
            ' The first operand is true for any non-empty text, so this block runs for every
            ' numeric id.
            If TextBox45.Text <> "" Or Integer.Parse((IIf(TextBox45.Text = "", 0, TextBox45.Text))) >= nuevo_porte Then
                'Revisión del porte seleccionado
                Dim consultaRevision As String = "Select ifnull(Max(revision_porte),0) As m FROM prts_cabecera_portes As cp WHERE cp.id_propio=" & porte_seleccionado
                Dim revision_porte As Integer
                Dim lect_revi As MySqlDataReader = cnx.consulta(consultaRevision)
                While (lect_revi.Read())
                    revision_porte = lect_revi("m")
                    TextBox46.Text = revision_porte
                End While

                lect_revi.Close()

                'Buscar la Ruta_Tecnica
                Dim identificador_ruta_tec As Integer = 0
                Dim consulta_ruta_tec As String = "Select r.id_ruta FROM prts_ruta As r WHERE r.id_porte_cabecera=" & porte_seleccionado

                lect = cnx.consulta(consulta_ruta_tec)

                ' If several route rows match, the last one read is kept, and a NULL id becomes 0.
                While lect.Read()
                    identificador_ruta_tec = IIf(IsDBNull(lect("id_ruta")), 0, lect("id_ruta"))
                End While

                lect.Close()
                ' A route id of 0 means there is no route, and the box is left empty.
                If identificador_ruta_tec = 0 Then
                    TextBox11.Text = ""
                Else
                    TextBox11.Text = identificador_ruta_tec
                End If

                If cnx.isOpen() = False Then
                    cnx.abrirConexion()
                End If

                Dim id_porte_seleccionado As Integer
                id_porte_seleccionado = porte_seleccionado

                Dim consultaTablaGeneral As String
                ' Only the latest revision and the state row without fecha_fin (the current state)
                ' are read. Because that test is in WHERE, a header with no open state row returns
                ' no rows, and every field stays empty.
                consultaTablaGeneral = "SELECT
	ast.asunto,
	cp.clasificacion_envio,
	cp.palabra_clave,
	em.nombre_completo,
	te.tipo_estado,
	dp.numero_seguimiento,
    cp.observaciones
FROM
	prts_cabecera_portes AS cp
	LEFT JOIN asuntos AS ast ON ast.id_asunto = cp.id_asunto
	LEFT JOIN empleados AS em ON em.cod_empleado = cp.solicitante
	LEFT JOIN prts_estados_porte AS ep ON ep.id_propio = cp.id_propio
	LEFT JOIN prts_tipos_estado AS te ON te.id_tipo_estado = ep.id_tipo_estado
	LEFT JOIN prts_datos_porte AS dp ON dp.id_porte_cabecera = cp.id_propio AND dp.revision_porte = cp.revision_porte
WHERE
	cp.id_propio = " & id_porte_seleccionado & " and cp.revision_porte = " & revision_porte & " and ep.fecha_fin is null
	GROUP BY ast.asunto"

                lect = cnx.consulta(consultaTablaGeneral)

                Dim asunto As String = ""
                Dim clasif_envio As String = ""
                Dim pal_clave As String = ""
                Dim nombre As String = ""
                Dim tipo_estado As String = ""
                Dim num_seguimiento As String = ""
                Dim observaciones As String = ""

                ' If several rows come back, the last one read wins, and any NULL becomes an empty
                ' string.
                While lect.Read()
                    clasif_envio = IIf(IsDBNull(lect("clasificacion_envio")), "", lect("clasificacion_envio"))
                    asunto = IIf(IsDBNull(lect("asunto")), "", lect("asunto"))
                    pal_clave = IIf(IsDBNull(lect("palabra_clave")), "", lect("palabra_clave"))
                    nombre = IIf(IsDBNull(lect("nombre_completo")), "", lect("nombre_completo"))
                    tipo_estado = IIf(IsDBNull(lect("tipo_estado")), "", lect("tipo_estado"))
                    num_seguimiento = IIf(IsDBNull(lect("numero_seguimiento")), "", lect("numero_seguimiento"))
                    observaciones = IIf(IsDBNull(lect("observaciones")), "", lect("observaciones"))
                End While
                lect.Close()

                ComboBoxAsuntoDatosGenerales.Text = asunto
                TextBox50.Text = pal_clave
                TextBox44.Text = tipo_estado
                TextBox15.Text = num_seguimiento
                TextBox1.Text = observaciones
                ' The radio button whose caption equals the stored classification is checked. If
                ' none matches, the current choice stays as it is.
                For Each radio As Control In GroupBoxClasificacionEnvioAsuntoDatosGenerales.Controls
                    If (TypeOf radio Is RadioButton) Then
                        If (radio.Text = clasif_envio) Then
                            Dim radioObj As RadioButton = radio
                            radioObj.Checked = True
                        End If
                    End If
                Next
            End If
            cnx.cerrarConexion()

            ' These loaders run only after the connection has been closed here.
            cargarnuevoestado()
            historico_estados_porte()
            historico_incidencias()

            Timer1.Enabled = True
        End If
    End Sub

    'Hace cambio de estado, pone fecha fin al estado anterior
    Public Sub cambiar_estado()
        ' Id and revision come from the boxes filled when the porte was loaded, and the state
        ' comes from nuevo_estado.
        Dim id_propio As Integer = TextBox45.Text
        Dim revision_porte As Integer = TextBox46.Text
        Dim id_estado As Integer = nuevo_estado
        ' One timestamp serves both statements, so the old state ends at the moment the new one
        ' begins.
        Dim fechaActual As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim cod_empleado As Integer = ComboBox6.SelectedValue
        Try
            If cnx.isOpen() = False Then
                cnx.abrirConexion()
            End If

            Dim consulta_update As String = "UPDATE prts_estados_porte SET fecha_fin='" & fechaActual & "' WHERE id_propio= " & id_propio & " and fecha_fin is null"
            Dim consulta_insert As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES (" & id_propio & "," & id_estado & ", '" & fechaActual & "', " & revision_porte & ", " & cod_empleado & ")"

            ' The update must run before the insert. Otherwise the new row, whose fecha_fin is
            ' null, would be closed as well.
            cnx.manipuladorDatos(consulta_update)

            cnx.manipuladorDatos(consulta_insert)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error numero: " & Err.Number & " - " & Err.Description)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Control_mail_porte As Integer = 0
        ' A selected value of 5 or 10 passes 1 to mandar_email; any other value passes 0.
        If ComboBox7.SelectedValue = 5 Or ComboBox7.SelectedValue = 10 Then
            Control_mail_porte = 1
        End If
        mandar_email(Control_mail_porte)
        ' complemento_email runs after mandar_email whatever the flag is.
        complemento_email()
    End Sub
End Class
