Imports System.ComponentModel
Imports System.Net.Mail
Imports MySqlConnector
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form

    Private Sub Cargar_bultos()
        Try
            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If
            'Utilizamos Left Join para reflejar los valores de los destinos a todos los bultos
            Me.DataGridView1.Visible = True
            'A RESETEAR
            Me.DataGridView1.Rows.Clear()

            ' CInt on an empty or non-numeric id throws. The general Catch below shows it as a
            ' message.
            Dim ID As String = Me.TextBox45.Text
            Dim REVISION As String = Me.TextBox46.Text

            ' LEFT JOIN keeps packages whose origin or destination has no matching address. Those
            ' columns then come back as NULL and are read as "".
            Dim SQL5 As String = "SELECT 
bl.id_bulto,
bl.clasificacion,
de_o.nombre_direccion AS origen,
de_d.nombre_direccion AS destino,
bl.peso,
bl.largo,
bl.ancho,
bl.alto,
bl.dimensiones,
bl.volumen,
bl.tipo_bulto,
bl.apilable,
bl.fragil,
bl.documentacion,
bl.medios_carga,
bl.medios_descarga,
bl.aereo_maritimo,
bl.paletizado,
bl.tipo_contenedor,
bl.orden_bulto,
bl.PersonaDestino
FROM prts_bultos as bl
LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion=bl.Origen
LEFT JOIN prts_direcciones_envio AS de_d ON de_d.id_direccionDelegacion=bl.Destino
WHERE bl.fecha_elimina IS NULL AND bl.id_porte_cabecera = " & CInt(ID)

            lect = cnx.consulta(SQL5)


            Dim CLASIFICACION As String
            Dim ORIGEN As String
            Dim DESTINO As String
            Dim PESO As Integer
            Dim LARGO As Integer
            Dim ANCHO As Integer
            Dim ALTO As Integer
            Dim DIMENSIONES As Integer
            Dim VOLUMEN As Decimal
            Dim ID_BULTO As Integer
            Dim PERSONADESTINO As String

            Dim TIPO_BULTO As String = ""
            Dim AEREO As String
            Dim APILABLE As String
            Dim FRAGIL As String
            Dim PALETIZADO As String
            Dim TIPO_CONTENEDOR As String
            Dim DOCUMENTACION As String
            Dim MEDIOS_CARGA As String = Nothing
            Dim MEDIOS_DESCARGA As String = Nothing
            Dim ORDEN_BULTO As Integer


            While lect.Read
                ' A missing numeric value is shown as -1, except dimensions and volume, which
                ' default to 0.
                ORDEN_BULTO = IIf(IsDBNull(lect("orden_bulto")) = True, -1, lect("orden_bulto"))
                CLASIFICACION = IIf(IsDBNull(lect("clasificacion")) = True, "", lect("clasificacion"))
                ORIGEN = IIf(IsDBNull(lect("origen")) = True, "", lect("origen"))
                DESTINO = IIf(IsDBNull(lect("destino")) = True, "", lect("destino"))
                PESO = IIf(IsDBNull(lect("peso")) = True, -1, lect("peso"))
                LARGO = IIf(IsDBNull(lect("largo")) = True, -1, lect("largo"))
                ANCHO = IIf(IsDBNull(lect("ancho")) = True, -1, lect("ancho"))
                ALTO = IIf(IsDBNull(lect("alto")) = True, -1, lect("alto"))

                TIPO_BULTO = IIf(IsDBNull(lect("tipo_bulto")) = True, "", lect("tipo_bulto"))
                AEREO = IIf(IsDBNull(lect("aereo_maritimo")) = True, "", lect("aereo_maritimo"))
                APILABLE = IIf(IsDBNull(lect("apilable")) = True, "", lect("apilable"))
                FRAGIL = IIf(IsDBNull(lect("fragil")) = True, "", lect("fragil"))
                PALETIZADO = IIf(IsDBNull(lect("paletizado")) = True, "", lect("paletizado"))
                TIPO_CONTENEDOR = IIf(IsDBNull(lect("tipo_contenedor")) = True, "", lect("tipo_contenedor"))
                DOCUMENTACION = IIf(IsDBNull(lect("documentacion")) = True, "", lect("documentacion"))
                MEDIOS_CARGA = IIf(IsDBNull(lect("medios_carga")) = True, "", lect("medios_carga"))
                MEDIOS_DESCARGA = IIf(IsDBNull(lect("medios_descarga")) = True, "", lect("medios_descarga"))
                ID_BULTO = IIf(IsDBNull(lect("id_bulto")) = True, -1, lect("id_bulto"))
                PERSONADESTINO = IIf(IsDBNull(lect("PersonaDestino")) = True, "", lect("PersonaDestino"))
                DIMENSIONES = IIf(IsDBNull(lect("dimensiones")) = True, 0, lect("dimensiones"))
                VOLUMEN = IIf(IsDBNull(lect("volumen")) = True, 0, lect("volumen"))

                ' The argument order must match the grid's column order. The columns are filled by
                ' position, not by name.
                DataGridView1.Rows.Add(ORDEN_BULTO, LARGO, ANCHO, ALTO, PESO, DIMENSIONES, VOLUMEN, TIPO_BULTO, APILABLE, FRAGIL, MEDIOS_CARGA, MEDIOS_DESCARGA, AEREO, PALETIZADO, TIPO_CONTENEDOR, CLASIFICACION, ID_BULTO)
                DataGridView1.Visible = True
            End While
            'Agrega pero lo rompe, para solucionarlo uso el deshabilitado directamente en la columna
            'Da error porque está HABILITADO AddingNew
            Me.DataGridView1.Visible = True
            ' Set before the count below, so the new-row placeholder is not included in the
            ' package count.
            Me.DataGridView1.AllowUserToAddRows = False
            Me.Button7.Enabled = True
            Me.TextBox19.Text = Me.DataGridView1.Rows.Count()
            ' The reader and connection are closed before the button clicks below. Everything used
            ' after this point comes from variables already read.
            lect.Close()
            cnx.cerrarConexion()

            ' TIPO_BULTO holds only the type of the last row read, and the query has no ORDER BY.
            ' The options set below therefore follow whichever package the database returned last.
            ' With no rows it stays "", so no branch runs.
            If TIPO_BULTO.Contains("Sobre") Then
                Me.Button9.BackColor = Color.DarkBlue
            ElseIf TIPO_BULTO.Contains("Paquete") Then
                Me.Button13.PerformClick()
            ElseIf TIPO_BULTO.Contains("Palet") Then
                Me.Button10.PerformClick()
                Me.TextBox23.Text = MEDIOS_CARGA
                Me.TextBox25.Text = MEDIOS_DESCARGA
                ' Paletizado is compared with the checkbox captions. If it matches neither
                ' caption, both boxes are cleared.
                If PALETIZADO = Me.CheckBox3.Text Then
                    Me.CheckBox3.Checked = True
                    Me.CheckBox4.Checked = False

                ElseIf PALETIZADO = Me.CheckBox4.Text Then
                    Me.CheckBox4.Checked = True
                    Me.CheckBox3.Checked = False

                Else
                    Me.CheckBox3.Checked = False
                    Me.CheckBox4.Checked = False

                End If

            ElseIf TIPO_BULTO.Contains("Contenedor") Then
                Me.Button11.PerformClick()
                Me.TextBox23.Text = MEDIOS_CARGA
                Me.TextBox25.Text = MEDIOS_DESCARGA
                ' The first radio caption contained in the type wins, so the order of these checks
                ' decides ties between overlapping captions.
                If TIPO_BULTO.Contains(Me.RadioButton1.Text) Then
                    Me.RadioButton1.Checked = True
                ElseIf TIPO_BULTO.Contains(Me.RadioButton2.Text) Then
                    Me.RadioButton2.Checked = True
                ElseIf TIPO_BULTO.Contains(Me.RadioButton7.Text) Then
                    Me.RadioButton7.Checked = True
                ElseIf TIPO_BULTO.Contains(Me.RadioButton8.Text) Then
                    Me.RadioButton8.Checked = True
                Else
                    Me.RadioButton1.Checked = False
                    Me.RadioButton2.Checked = False
                    Me.RadioButton7.Checked = False
                    Me.RadioButton8.Checked = False
                End If


            ElseIf TIPO_BULTO.Contains("Camion") Then
                Me.Button12.PerformClick()
                Me.TextBox23.Text = MEDIOS_CARGA
                Me.TextBox25.Text = MEDIOS_DESCARGA
                If TIPO_BULTO.Contains(Me.RadioButton11.Text) Then
                    Me.RadioButton11.Checked = True
                ElseIf TIPO_BULTO.Contains(Me.RadioButton10.Text) Then
                    Me.RadioButton10.Checked = True
                ElseIf TIPO_BULTO.Contains(Me.RadioButton9.Text) Then
                    Me.RadioButton9.Checked = True
                ElseIf TIPO_BULTO.Contains(Me.RadioButton3.Text) Then
                    Me.RadioButton3.Checked = True
                ElseIf TIPO_BULTO.Contains(Me.RadioButton23.Text) Then
                    Me.RadioButton23.Checked = True
                ElseIf TIPO_BULTO.Contains(Me.RadioButton24.Text) Then
                    Me.RadioButton24.Checked = True
                ElseIf TIPO_BULTO.Contains(Me.RadioButton25.Text) Then
                    Me.RadioButton25.Checked = True
                Else
                    Me.RadioButton11.Checked = False
                    Me.RadioButton10.Checked = False
                    Me.RadioButton9.Checked = False
                    Me.RadioButton3.Checked = False
                    Me.RadioButton23.Checked = False
                    Me.RadioButton24.Checked = False
                    Me.RadioButton25.Checked = False
                End If
            End If
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()

        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try

    End Sub


    ''' <summary>
    ''' Closes the shipment's open state row and opens a new one, keeping at most one row with a
    ''' null fecha_fin per shipment.
    ''' </summary>
    Public Sub cambiar_estado(ByVal id_estado As Integer, ByVal revis As Integer)

        ' These conversions run before the Try, so a bad id or user id reaches the caller as an
        ' exception instead of a message box.
        Dim id_Porte As Integer = CInt(Me.TextBox45.Text)
        ' One timestamp serves both statements, so the old state ends at the same second the new
        ' one starts.
        Dim fechaAhora As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim cod_empleado As Integer = CInt(Me._auth_id)

        Try
            'Comprobar si la conexión con la base de datos está establecida.
            If cnx.isOpen = False Then
                'Conectarse con la base de datos
                cnx.abrirConexion()
            End If

            'Intentar Conectarse con la base de datos
            Dim SQL1 As String = "UPDATE prts_estados_porte SET fecha_fin='" & fechaAhora & "' WHERE id_propio= " & id_Porte & " and fecha_fin is null"
            Dim SQL2 As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) VALUES (" & id_Porte & "," & id_estado & ", '" & fechaAhora & "', " & revis & ", " & cod_empleado & ")"
            ' The update must run before the insert. Reversed, it would also close the row just
            ' inserted, because that row has a null fecha_fin too.
            cnx.manipuladorDatos(SQL1)
            ' The two statements are sent one after the other. If the insert fails after the
            ' update, the shipment is left with no row whose fecha_fin is null.
            cnx.manipuladorDatos(SQL2)

            'Text del viejo estado
            Me.TextBox44.Text = Me.ComboBox18.Text

            cnx.cerrarConexion()

        Catch ex As Exception
            MsgBox("Error numero: " & Err.Number & ": " & Err.Description)
            cnx.cerrarConexion()
        End Try

    End Sub

    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        ' Comprobar si la conexión con la base de datos está establecida.
        If cnx.isOpen = False Then
            ' Conectarse con la base de datos
            cnx.abrirConexion()
        End If

        ' Encontrar el RadioButton seleccionado en el GroupBox6
        Dim selectedRadioButton As RadioButton = GroupBox6.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)

        ' Verificar si el ComboBox15 no está seleccionado
        If Me.ComboBox15.Text = "" Then
            Dim mensaje As MsgBoxResult
            ' Only "Yes" goes on to change the state without saving agency or transport data.
            mensaje = MsgBox("No ha seleccionado ninguna agencia de transporte, desea continuar cambiando el estado", MsgBoxStyle.YesNoCancel)
            If mensaje <> MsgBoxResult.Yes Then
                ' No hagas nothing si el usuario elige "No" y sale del evento
                Exit Sub
            End If
        Else
            ' Verificar si ningún RadioButton está seleccionado
            If selectedRadioButton Is Nothing OrElse selectedRadioButton.Text = "" Then
                ' Mostrar un mensaje de error si no se ha seleccionado el tipo de transporte
                Dim mensaje As MsgBoxResult = MsgBox("No ha seleccionado el tipo de transporte, desea continuar cambiando el estado", MsgBoxStyle.YesNo)

                ' The agency and service are saved with an empty transport when the user accepts
                ' going on.
                If (mensaje = MsgBoxResult.Yes) Then
                    ' Comprobar si la conexión con la base de datos está establecida.
                    If cnx.isOpen = False Then
                        ' Conectarse con la base de datos
                        cnx.abrirConexion()
                    End If

                    ' SQL para actualizar los datos del porte
                    Dim sql3 As String = "UPDATE prts_datos_porte SET " &
                                           "transporte= '" & If(selectedRadioButton Is Nothing, "", selectedRadioButton.Text) & "', " &
                                           "codigo_agencia = " & Me.ComboBox15.SelectedValue & ", " &
                                           "entrega_agencia= '" & MySqlHelper.EscapeString(Me.ComboBox15.Text) & "', " &
                                           "entrega_servicio= '" & MySqlHelper.EscapeString(Me.ComboBox19.Text) & "' " &
                                           "WHERE id_porte_cabecera= " & CInt(Me.TextBox45.Text) & " AND " &
                                           "revision_porte= " & CInt(Me.TextBox46.Text)

                    ' Manipular datos en la base de datos
                    cnx.manipuladorDatos(sql3)
                Else
                    ' Salir del evento si el usuario elige "No"
                    Exit Sub
                End If
            Else
                ' Comprobar si la conexión con la base de datos está establecida.
                If cnx.isOpen = False Then
                    ' Conectarse con la base de datos
                    cnx.abrirConexion()
                End If

                ' SQL para actualizar los datos del porte
                Dim sql33 As String = "UPDATE prts_datos_porte SET " &
                                       "transporte= '" & MySqlHelper.EscapeString(selectedRadioButton.Text) & "', " &
                                       "codigo_agencia = " & Me.ComboBox15.SelectedValue & ", " &
                                       "entrega_agencia= '" & MySqlHelper.EscapeString(Me.ComboBox15.Text) & "', " &
                                       "entrega_servicio= '" & MySqlHelper.EscapeString(Me.ComboBox19.Text) & "' " &
                                       "WHERE id_porte_cabecera= " & CInt(Me.TextBox45.Text) & " AND " &
                                       "revision_porte= " & CInt(Me.TextBox46.Text)

                ' Manipular datos en la base de datos
                cnx.manipuladorDatos(sql33)
            End If
        End If

        ' Cambiar el estado y actualizar el combo de estados
        nuevo_estadoTexto = Me.ComboBox18.Text
        ' The order matters here. cambiar_estado updates TextBox44, and cargarnuevoestado then
        ' rebuilds ComboBox18 from it, so the combo's text and value must be read before the
        ' rebuild.
        cambiar_estado(Me.ComboBox18.SelectedValue, CInt(Me.TextBox46.Text))

        mandar_email_solicitado(0)

        ' Actualizar el combo de los nuevos estados siguientes
        cargarnuevoestado()

        ' Cargar el DataGrid con los estados del historico
        historico_estados_porte()

        ' Cargar el DataGrid con las gestiones
        CargarMisGestiones()

    End Sub

    ''' <summary>
    ''' Builds the allowed next states from the current state text in TextBox44. The match is exact
    ''' and case-sensitive. "con revisión" or any unlisted text leaves the list empty.
    ''' </summary>
    Public Sub cargarnuevoestado()
        ' Crear una instancia nueva de DataTable
        Dim tabla As DataTable = New DataTable

        ' Añadir las columnas en la instancia de la tabla
        tabla.Columns.Add("id", GetType(Integer))
        tabla.Columns.Add("estado", GetType(String))


        ' Primero estado es ABIERTO

        If Me.TextBox44.Text = "abierto" Then
            ' tipo_estado must already be filled by precargartablaestados. A missing key gives
            ' Nothing, so the row is shown without a name.
            tabla.Rows.Add(2, tipo_estado.Item(2)) ' EN GESTION
            tabla.Rows.Add(9, tipo_estado.Item(9)) ' EN SUSPENSIÓN
            ' Estado SOLICITADO
        ElseIf Me.TextBox44.Text = "solicitado" Then
            tabla.Rows.Add(4, tipo_estado.Item(4)) ' EN REVISION
            tabla.Rows.Add(1, tipo_estado.Item(1)) 'PERDIDO-ANULADO
            tabla.Rows.Add(9, tipo_estado.Item(9)) ' EN SUSPENSIÓN
            ' Estado CON REVISIÓN
        ElseIf Me.TextBox44.Text = "con revisión" Then
            ' ----------------↓ENTRADA NO PERMITIDA↓-------------------
            ' Estado EN GESTION   
            'Operaciones:   SOLICITADO
        ElseIf Me.TextBox44.Text = "en gestión" Then
            tabla.Rows.Add(5, tipo_estado.Item(5)) ' SOLICITADO
            tabla.Rows.Add(2, tipo_estado.Item(2)) ' EN GESTION
            tabla.Rows.Add(9, tipo_estado.Item(9)) ' EN SUSPENSIÓN
            ' Estado COMUNICADO_AGENCIA
        ElseIf Me.TextBox44.Text = "comunicado agencia" Then
            tabla.Rows.Add(6, tipo_estado.Item(6)) ' COMUNICADO_AGENCIA --> PARADA EN AGENCIA
            tabla.Rows.Add(7, tipo_estado.Item(7)) ' EN GESTION --> EN GESTION POR AGENCIA
            tabla.Rows.Add(2, tipo_estado.Item(2)) ' PERDIDO-ANULADO
            tabla.Rows.Add(9, tipo_estado.Item(9)) ' EN SUSPENSIÓN
            ' Estado PARADA EN AGENCIA
            'Operaciones:   RECOGIDO
        ElseIf Me.TextBox44.Text = "recogido" Then ' parada en agencia --> recogido
            tabla.Rows.Add(7, tipo_estado.Item(7)) ' RECOGIDO --> EN GESTION POR AGENCIA
            tabla.Rows.Add(8, tipo_estado.Item(8)) ' EN GESTION --> EN GESTION POR AGENCIA 
            tabla.Rows.Add(2, tipo_estado.Item(2)) ' PERDIDO-ANULADO
            tabla.Rows.Add(9, tipo_estado.Item(9)) ' EN SUSPENSIÓN
            ' Estado RECOGIDO
        ElseIf Me.TextBox44.Text = "seguimiento" Then
            tabla.Rows.Add(8, tipo_estado.Item(8)) ' EN SEGUIMIENTO
            tabla.Rows.Add(11, tipo_estado.Item(11)) ' ENTREGADO_DOC
            tabla.Rows.Add(9, tipo_estado.Item(9)) ' EN SUSPENSIÓN
        ElseIf Me.TextBox44.Text = "entregado" Then
            tabla.Rows.Add(12, tipo_estado.Item(12)) ' CERRAR
            tabla.Rows.Add(11, tipo_estado.Item(11)) ' ENTREGADO_DOC
            tabla.Rows.Add(9, tipo_estado.Item(9)) ' EN SUSPENSIÓN
            ' Estado INCIDENCIA
        ElseIf Me.TextBox44.Text = "incidencia" Then
            tabla.Rows.Add(4, tipo_estado.Item(4)) ' EN REVISION
            tabla.Rows.Add(10, tipo_estado.Item(10)) ' SOLICITAR_DEVOLUCIÓN
            ' Estado SOLICITADO_DEVOLUCION
        ElseIf Me.TextBox44.Text = "solicitada devolución" Then ' Estado SOLICITAR_DEVOLUCION 
            tabla.Rows.Add(4, tipo_estado.Item(4)) ' EN REVISION
            tabla.Rows.Add(9, tipo_estado.Item(9)) ' EN SUSPENSIÓN
            ' Estado DEVUELTO
            'Las operaciones serían:   En revisión
        ElseIf Me.TextBox44.Text = "devuelto" Then
            tabla.Rows.Add(4, tipo_estado.Item(4)) ' EN REVISION
            tabla.Rows.Add(9, tipo_estado.Item(9)) ' EN SUSPENSIÓN
        ElseIf Me.TextBox44.Text = "cerrado" Then
            tabla.Rows.Add(12, tipo_estado.Item(12)) ' CERRAR
        End If
        Me.ComboBox18.DataSource = tabla
        Me.ComboBox18.DisplayMember = "estado"
        Me.ComboBox18.ValueMember = "id"
    End Sub

    Private Sub precargartablaestados()

        If cnx.isOpen = False Then
            'Conectarse con la base de datos
            cnx.abrirConexion()
        End If

        ' Loads every state type once. tipo_estado must already be instantiated.
        Dim SQLtipo_Estado As String = "SELECT * FROM prts_tipos_estado"
        lect = cnx.consulta(SQLtipo_Estado)

        While lect.Read
            'Si el elemento no está contenido en el Hashtable, se agrega el tipo_estado al hashtable
            If Not tipo_estado.ContainsKey(lect("id_tipo_estado") & "") Then
                ' Keys are stored as Integer so the Integer lookups in cargarnuevoestado find
                ' them.
                tipo_estado.Add(Integer.Parse(lect("id_tipo_estado")), lect("tipo_estado"))
            End If
        End While

        lect.Close()
        cnx.cerrarConexion()

    End Sub



    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        ' These are assigned before the emptiness check, so they are overwritten even when the
        ' dialog is not shown.
        DestinatariosAdicionales.id_propio_ = Me.TextBox45.Text
        DestinatariosAdicionales.revision_ = Me.TextBox46.Text

        ' Verifica si las variables id_propio_ y revision_ tienen valores para insertar antes de mostrar el formulario DestinatariosAdicionales
        If Me.TextBox45.Text = "" Or Me.TextBox46.Text = "" Then
            MsgBox("No hay porte seleccionado")
        Else

            ' Muestra el formulario DestinatariosAdicionales
            DestinatariosAdicionales.ShowDialog()
            ' Reread after the dialog closes so the box reflects recipients added or removed
            ' there.
            Me.TextBox41.Text = recuperar_otros_destinatarios(Me.TextBox45.Text, Me.TextBox46.Text)
            Me.TextBox41.Refresh()

        End If

    End Sub


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' This notice is shown on every click, before anything is saved.
        MsgBox("Para crear una nueva agencia de transporte necesita tener seleccionada el nombre de la agencia, el teléfono y correo electrónico")
        If Me.cnx.isOpen = False Then
            'Conectarse con la base de datos
            Me.cnx.abrirConexion()
        End If
        Dim nombre As String
        Dim id_agencia As Integer
        Dim telefono As String
        Dim email_agencia As String

        nombre = ComboBox15.Text
        ' With no selected value, the typed name is a new agency and is inserted. Otherwise the
        ' selected agency is updated, including its name.
        id_agencia = IIf(IsNothing(Me.ComboBox15.SelectedValue) = True, -1, Me.ComboBox15.SelectedValue)
        telefono = Me.TextBox37.Text
        email_agencia = Me.TextBox36.Text

        Dim SQL_ As String
        If id_agencia = -1 Then
            SQL_ = "INSERT INTO agencias_de_transporte (agencia, telefono, email_agencia) VALUES( '" & MySqlHelper.EscapeString(nombre) & "', '" & MySqlHelper.EscapeString(telefono) & "', '" & MySqlHelper.EscapeString(email_agencia) & "')"
            Me.cnx.manipuladorDatos(SQL_)
        Else
            SQL_ = "UPDATE agencias_de_transporte SET agencia = '" & MySqlHelper.EscapeString(nombre) & "', telefono= '" & MySqlHelper.EscapeString(telefono) & "', email_agencia= '" & MySqlHelper.EscapeString(email_agencia) & "' WHERE id_agencia= " & id_agencia
            Me.cnx.manipuladorDatos(SQL_)
        End If
        Me.cnx.cerrarConexion()

        'Recargamos el combo Box de los transportes
        Me.cargaAgenciastr(Me.ComboBox15, tabla_18)

    End Sub


    Private Sub ComboBox15_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox15.SelectedIndexChanged

        If Me.cnx.isOpen = False Then
            'Conectarse con la base de datos
            Me.cnx.abrirConexion()
        End If
        Dim SQL_ As String
        Dim caso As Integer
        caso = Me.ComboBox15.SelectedValue


        ' The filter is on the primary id, so at most one row comes back. With none, the phone and
        ' email boxes keep their previous text.
        SQL_ = "SELECT id_agencia, agencia, telefono, email_agencia from agencias_de_transporte WHERE id_agencia= " & caso

        lect = Me.cnx.consulta(SQL_)


        While Me.lect.Read
            'Si hay una dirección se toma el valor, en caso de ser vacío pone vacío
            Me.TextBox37.Text = IIf(IsDBNull(lect("Telefono")) = True, "", lect("Telefono"))
            Me.TextBox36.Text = IIf(IsDBNull(lect("email_agencia")) = True, "", lect("email_agencia"))
        End While
        lect.Close()
        Me.cnx.cerrarConexion()


    End Sub


End Class
