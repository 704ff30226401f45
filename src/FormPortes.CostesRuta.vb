' Manages the route and cost part of the porte form. Clicking the route box loads that route's
' packages into the grid and sums each courier and time slot's base price and surcharges from
' those rows. It then preselects the cheaper 19:00 courier and restores the agency and service
' saved for the route. añadir_caracteristicas writes the chosen options back as a new
' prts_datos_porte row for the current porte and revision. The methods share the form-level
' connection cnx, the reader lect and the table tabla3. Each opens cnx if needed and closes it
' when done, and suma_columnas reads tabla3 only after recuperarcostesenformulario has filled it.
Imports MySqlConnector
Imports System.Drawing.Printing
Imports System.Security
Imports System.Net.WebRequestMethods

Partial Public Class FormPortes
    Inherits System.Windows.Forms.Form

    ' DECLARACIÓN DE VARIABLES

    Private Sub añadir_caracteristicas()

        ' Any exception below lands in the Catch, which shows the error and closes the reader and
        ' connection, and no row is inserted. This includes a failed integer parse and the
        ' NullReferenceException raised when a group has no checked option.
        Try
            ' declaracion variables
            Dim rev As Integer
            ' Despite its name, servicio receives the GroupBox3 choice and is stored in
            ' entrega_agencia. Likewise agencia receives the GroupBox1 choice and is stored in
            ' entrega_servicio, which matches how recuperarcostesenformulario reads them back.
            Dim servicio As String
            Dim agencia As String
            Dim ruta As Integer
            Dim posibles_valores As IEnumerable(Of RadioButton)
            Dim valor_a_evaluar As Func(Of RadioButton, Boolean)
            Dim valor_escogido As RadioButton

            ' rev is the revision being saved; 0 marks the first revision, which has no earlier
            ' row to copy transport data from.
            rev = CInt(TextBox46.Text)
            'añadir radiobutton a la consulta

            'agencia
            posibles_valores = GroupBox3.Controls.OfType(Of RadioButton)
            valor_a_evaluar = Function(r As RadioButton) r.Checked
            ' FirstOrDefault returns Nothing when no option in the group is checked, so the .Text
            ' access on the next line throws.
            valor_escogido = posibles_valores.FirstOrDefault(valor_a_evaluar)

            servicio = valor_escogido.Text
            'servicio
            posibles_valores = GroupBox1.Controls.OfType(Of RadioButton)
            valor_a_evaluar = Function(r As RadioButton) r.Checked
            valor_escogido = posibles_valores.FirstOrDefault(valor_a_evaluar)

            agencia = valor_escogido.Text

            'id_ruta
            ruta = CInt(TextBox11.Text)


            Dim transporte_mas_parecido As String
            transporte_mas_parecido = Nothing
            ' si aun no esta abierta la conexion, la abriremos
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            Dim consulta_id As String
            Dim idd As Integer
            consulta_id = Nothing
            Dim consulta_porte As String
            ' Looks up the header for this porte id and revision. The loop keeps the last row's
            ' id_propio, and idd stays 0 when no header matches.
            consulta_porte = "SELECT * FROM prts_cabecera_portes as prts_cp WHERE prts_cp.revision_porte= " + CStr(Integer.Parse(TextBox46.Text)) + " AND prts_cp.id_propio=" + CStr(Integer.Parse(TextBox45.Text))

            lect = cnx.consulta(consulta_porte)
            While lect.Read
                idd = lect("id_propio")
            End While
            lect.Close()

            If rev <> 0 Then
                Dim revision_anterior As Integer
                ' For revision 3 this reads revision 2, carrying its transport and tracking number
                ' forward.
                revision_anterior = Val(TextBox46.Text) - 1
                Dim consulta_para_tener_en_cuenta_la_guia As String
                'consulta bultos
                consulta_para_tener_en_cuenta_la_guia = "SELECT transporte, numero_seguimiento FROM prts_datos_porte WHERE revision_porte= " + CStr(revision_anterior) + " AND id_porte_cabecera=" + CStr(Integer.Parse(TextBox45.Text))
                lect = cnx.consulta(consulta_para_tener_en_cuenta_la_guia)

                ' If the earlier revision has several rows, the last one read wins for both
                ' values.
                While lect.Read
                    transporte_mas_parecido = lect("transporte")

                    ' prevalece lo creado en creacion
                    ' si en creación no hay nada
                    ' prevalece lo de la anterior revision

                    consulta_id = IIf(TextBox15.Text = "", IIf(IsDBNull(lect("numero_seguimiento")) = True, "", lect("numero_seguimiento")), TextBox15.Text)
                End While
                lect.Close()
                Dim insercion_mysql As String
                '                 INSERT datos en la tabla porte
                insercion_mysql = _
                    "INSERT INTO prts_datos_porte" +
                    " (id_porte_cabecera, revision_porte, id_ruta, transporte, numero_seguimiento, entrega_agencia, entrega_servicio)" +
                    " VALUES(" + CStr(idd) + ", " + CStr(rev) + ", " + CStr(ruta) + ", '" + MySqlHelper.EscapeString(If(transporte_mas_parecido, "")) + "', '" + MySqlHelper.EscapeString(If(consulta_id, "")) + "', '" + MySqlHelper.EscapeString(If(servicio, "")) + "', '" + MySqlHelper.EscapeString(If(agencia, "")) + "')"
                ' Each text value has Nothing turned into an empty string and is escaped with
                ' MySqlHelper.EscapeString before being quoted.
                cnx.manipuladorDatos(insercion_mysql)
            Else
                '                 INSERT datos en la tabla porte
                Dim insercion_mysql As String
                ' First revision: transporte is left out of the column list. consulta_id is still
                ' Nothing here, so numero_seguimiento is stored as an empty string whatever
                ' TextBox15 holds.
                insercion_mysql = _
                    "INSERT INTO prts_datos_porte" +
                    " (id_porte_cabecera, revision_porte, id_ruta, numero_seguimiento, entrega_agencia, entrega_servicio)" +
                    " VALUES(" + CStr(idd) + ", " + CStr(rev) + ", " + CStr(ruta) + ", '" + MySqlHelper.EscapeString(If(consulta_id, "")) + "', '" + MySqlHelper.EscapeString(If(servicio, "")) + "', '" + MySqlHelper.EscapeString(If(agencia, "")) + "')"
                cnx.manipuladorDatos(insercion_mysql)
            End If


            ' DEJANDO LAS COSAS COMO ESTABAN la conexión
            cnx.cerrarConexion()

        Catch ex As Exception
            ' Err is populated by the caught exception, so Err.Number and Err.Description describe
            ' ex.
            MsgBox("Error numero: " & Err.Number & " " & Err.Description)
            If lect IsNot Nothing Then lect.Close()
            cnx.cerrarConexion()

        End Try

    End Sub


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Opens the search form without passing any data from this form.
        FormBuscar.Show()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Hands porte id, revision and route to the print form through its fields before showing
        ' it. A non-numeric box makes Integer.Parse throw here, with no handler.
        Imprimir.codporteimpr = Integer.Parse(TextBox45.Text)
        Imprimir.revisionimpr = Integer.Parse(TextBox46.Text)
        Imprimir.rutaimpr = Integer.Parse(TextBox11.Text)
        Imprimir.Show()
    End Sub

    ''' <summary>
    ''' Despite its name this runs on Click of the route box, not on text change; an empty box does
    ''' nothing.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.Click
        If TextBox11.Text = "" Then

        Else

            ' PONGO EL CONTADOR DE LA POSICION DEL GROUPBOX A 0
            ' para no arrastrar el historial de lo ultimo por ejemplo
            ' este en posicion y de una ruta y arrastro ET1, resulta que la ruta
            ' que vuelvo a seleccionar tiene donde antes habia ET1 un text ET2
            posiciontextGB4 = 0

            ' PARA RECUPERAR DIRECCIONES DE CARGA Y DESCARGA
            ' si aun no esta abierta la conexion, la abriremos
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            Dim consulta As String
            ' Reads the origin and destination names of the route's elements; the loop keeps only
            ' the last row's values.
            consulta = "SELECT odp, nombre_direccion
            FROM
            	prts_elementos_ruta as prts_er
            LEFT JOIN prts_direcciones_envio AS prts_de ON prts_de.id_direccionDelegacion = prts_er.id_direccionDelegacion
            WHERE
            prts_er.id_ruta= " + CStr(Integer.Parse(TextBox11.Text))
            lect = cnx.consulta(consulta)
            Dim origen As String
            Dim destino As String
            While lect.Read
                origen = lect("odp")
                destino = lect("nombre_direccion")
            End While
            lect.Close()
            ' The nine totals are zeroed so a route with no packages shows 0 rather than the
            ' previous route's figures. recuperarcostesenformulario recomputes them and also
            ' closes cnx.
            mrw0830 = 0
            mrw1000 = 0
            mrw1200 = 0
            mrw1400 = 0
            mrw1900 = 0
            seur0830 = 0
            seur1000 = 0
            seur1330 = 0
            seur1900 = 0
            recuperarcostesenformulario()
            TextBox16.Text = mrw0830
            TextBox14.Text = mrw1000
            TextBox10.Text = mrw1200
            TextBox9.Text = mrw1400
            TextBox12.Text = mrw1900
            TextBox8.Text = seur0830
            TextBox6.Text = seur1000
            TextBox5.Text = seur1330
            TextBox4.Text = seur1900


        End If

    End Sub


    ''' <summary>
    ''' Records the dragged control's text and its parent group box name in form fields so the drop
    ''' side can tell what moved and from where. It then starts a move drag with the control itself
    ''' as data. sender is late-bound, so it must expose Text and Parent.
    ''' </summary>
    Private Sub text_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        nombre_text_arrastrado = sender.text
        groupbox_origen = sender.parent.name
        DoDragDrop(sender, DragDropEffects.Move)

    End Sub

    ''' <summary>
    ''' Clears tabla3 first so stale package rows never feed suma_columnas; with an empty route box
    ''' it only closes the connection.
    ''' </summary>
    Private Function recuperarcostesenformulario()
        tabla3.Clear()

        If TextBox11.Text = "" Then
        Else

            DataGridView1.Rows.Clear()

            ' si aun no esta abierta la conexion, la abriremos
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            'recuperacion de los bultos asignados a la ruta seleccionada
            Dim consulta As String
            ' Each package of the route with origin and destination names joined in. LEFT JOIN
            ' keeps packages whose address id has no match, giving NULL names.
            consulta = "SELECT
   	bl.*,
	de_o.nombre_direccion AS origen,
	de_d.nombre_direccion AS destino,
    bl.id_bulto
FROM
	prts_bultos AS bl
	LEFT JOIN prts_direcciones_envio AS de_o ON de_o.id_direccionDelegacion = bl.origen
	LEFT JOIN prts_direcciones_envio AS de_d ON de_d.id_direccionDelegacion = bl.destino
 WHERE
	bl.id_ruta =" + CStr(Integer.Parse(TextBox11.Text))


            Dim adaptador As MySqlDataAdapter = New MySqlDataAdapter(consulta, cnx.conexion)
            'recuperamos los datos
            adaptador.Fill(tabla3)

            ' Prices of the route's packages per courier and slot: base price, surcharges and total.
            Dim mrw() As String = {"s40_60", "s60_80", "sa_m", "sotros"}
            Dim seur() As String = {"sfijo", "scomb", "sa_m", "sotros", "ssabado", "s3000", "snpal"}
            ' Each total is base plus surcharges. For example, suma_columnas("MRW_0830", "pb")
            ' adds column MRW_0830pb over all rows; with pb 40 and surcharges 12 across the route,
            ' mrw0830 becomes 52.
            mrw0830pb = suma_columnas("MRW_0830", "pb") : mrw0830spl = suma_columnas("MRW_0830", mrw) : mrw0830 = mrw0830pb + mrw0830spl
            mrw1000pb = suma_columnas("MRW_1000", "pb") : mrw1000spl = suma_columnas("MRW_1000", mrw) : mrw1000 = mrw1000pb + mrw1000spl
            mrw1200pb = suma_columnas("MRW_1200", "pb") : mrw1200spl = suma_columnas("MRW_1200", mrw) : mrw1200 = mrw1200pb + mrw1200spl
            mrw1400pb = suma_columnas("MRW_1400", "pb") : mrw1400spl = suma_columnas("MRW_1400", mrw) : mrw1400 = mrw1400pb + mrw1400spl
            mrw1900pb = suma_columnas("MRW_1900", "pb") : mrw1900spl = suma_columnas("MRW_1900", mrw) : mrw1900 = mrw1900pb + mrw1900spl
            seur0830pb = suma_columnas("SEUR_0830", "pb") : seur0830spl = suma_columnas("SEUR_0830", seur) : seur0830 = seur0830pb + seur0830spl
            seur1000pb = suma_columnas("SEUR_1000", "pb") : seur1000spl = suma_columnas("SEUR_1000", seur) : seur1000 = seur1000pb + seur1000spl
            seur1330pb = suma_columnas("SEUR_1330", "pb") : seur1330spl = suma_columnas("SEUR_1330", seur) : seur1330 = seur1330pb + seur1330spl
            seur1900pb = suma_columnas("SEUR_1900", "pb") : seur1900spl = suma_columnas("SEUR_1900", seur) : seur1900 = seur1900pb + seur1900spl

            Dim columna_odp As String
            Dim columna_bulto As String
            Dim columna_origen As String
            Dim columna_destino As String

            columna_odp = tabla3.Columns(0).ColumnName
            ' Column 21 is taken by position as the package count, so it depends on the column
            ' order of prts_bultos.
            columna_bulto = tabla3.Columns(21).ColumnName
            ' origen and destino are the last columns but one and two, after bl.*.
            columna_origen = tabla3.Columns(tabla3.Columns.Count - 3).ColumnName
            columna_destino = tabla3.Columns(tabla3.Columns.Count - 2).ColumnName

            'RECORREMOS LOS REGISTROS OBTENIDOS EN LA CONSULTA MYSQL Y LOS AÑADIMOS AL DATAGRIDVIEW
            Dim xImporte As Decimal
            Dim xNumbultos As Decimal
            Dim yodp As Integer
            Dim cantidad As Integer
            Dim xorigen As String
            Dim xdestino As String

            ' DEBAJO CODIGO PARA INTRODUCIR LOS COSTES
            ' PRVIAMENTE CALCULADOS DE LAS PARADAS
            ' PARA MRW Y SEUR
            Dim lista As ArrayList
            lista = New ArrayList
            Dim coste_por_defecto As Decimal
            ' Picks the lowest nonzero 19:00 total below 1,000,000. With mrw1900 at 120 and
            ' seur1900 at 95 it becomes 95; when both are 0 it stays 1,000,000.
            coste_por_defecto = 1000000
            lista.Add(mrw1900)
            lista.Add(seur1900)
            For i As Integer = 0 To lista.Count - 1
                If lista(i) < coste_por_defecto And lista(i) <> 0 Then
                    coste_por_defecto = lista(i)
                End If
            Next
            ' SEUR is picked when it is cheapest or tied; anything else, including both totals
            ' being 0, falls to MRW. xx and agencia become defaults for the saved-service lookup
            ' below.
            If coste_por_defecto = seur1900 Then
                xImporte = seur1900pb
                xNumbultos = seur1900spl
                xx = "19:00"
                agencia = "SEUR"
            Else
                xImporte = mrw1900pb
                xNumbultos = mrw1900spl
                xx = "19:00"
                agencia = "MRW"
            End If

            For Each columna As Object In tabla3.Rows()
                yodp = Val(CStr(columna(columna_odp)))
                cantidad = Val(CStr(columna(columna_bulto)))
                xorigen = If(IsDBNull(columna(columna_origen)), "", CStr(columna(columna_origen)))
                xdestino = If(IsDBNull(columna(columna_destino)), "", CStr(columna(columna_destino)))
                ' Every row gets the same route-wide base price and surcharge sum of the chosen
                ' courier, not per-package figures.
                DataGridView1.Rows.Add(0, cantidad, xorigen, xdestino, xImporte, xNumbultos, yodp)
            Next

            ' -------FIN CODIGO ASIGNACION COSTES MRW Y SEUR DE LAS PARADAS -------

            ' ASIGNACION DEFECTO

            '==============SECCION AGENCIA Y SERVICIO=================
            Dim varservicio As String
            Dim varagencia As String
            Dim varealagencia As Integer
            varservicio = ""
            varagencia = ""
            varealagencia = 0
            Dim consulta_servagen As String
            ' Filters by route only, across all portes and revisions, and the last row read wins.
            ' A null agency or service falls back to the courier and 19:00 picked above, and with
            ' no rows both stay empty.
            consulta_servagen = "SELECT dp.entrega_agencia AS agencia, dp.entrega_servicio AS servicio, at.id_agencia FROM prts_datos_porte AS dp LEFT JOIN agencias_de_transporte AS at ON at.agencia=dp.entrega_agencia WHERE id_ruta= " + CStr(Integer.Parse(TextBox11.Text))
            lect = cnx.consulta(consulta_servagen)
            While lect.Read
                varagencia = IIf(IsDBNull(lect("agencia")) = True, agencia, lect("agencia"))
                varservicio = IIf(IsDBNull(lect("servicio")) = True, xx, lect("servicio"))
                varealagencia = IIf(IsDBNull(lect("id_agencia")) = True, 0, lect("id_agencia"))
            End While
            lect.Close()
            '=========================================================

            ' RECORRER CONTROLES DE OPCION PARA CHEQUEAR EL
            ' QUE ESTA EN LA BASE DE DATOS
            For Each c As RadioButton In GroupBox1.Controls.OfType(Of RadioButton)
                If (c.Text = varservicio) Then
                    c.Checked = True
                End If
            Next
            Dim controlador As Integer
            controlador = 0
            ' Exit For keeps controlador at 1 once a match is found, so it ends 0 only when no
            ' agency option's text matches.
            For Each c As RadioButton In GroupBox3.Controls.OfType(Of RadioButton)
                If (c.Text = varagencia) Then
                    controlador = 1
                    Exit For
                Else
                    controlador = 0
                End If
            Next

            If controlador = 1 Then


                For Each c As RadioButton In GroupBox3.Controls.OfType(Of RadioButton)
                    If (c.Text = varagencia) Then
                        c.Checked = True
                    End If
                Next
            Else
                ' An agency outside the fixed options is shown through RadioButton13 and
                ' ComboBox2. Its stored total for this agency id, porte and revision is then
                ' loaded into TextBox30.
                RadioButton13.Checked = True
                ComboBox2.Text = varagencia

                ' asignacion del total del valor
                Dim consultacoste As String
                consultacoste = "SELECT total FROM prts_coste_transportistas WHERE id_agencia= " + CStr(varealagencia) + " AND id_propio= " + CStr(Integer.Parse(TextBox45.Text)) + " AND revision= " + CStr(Integer.Parse(TextBox46.Text))
                lect = cnx.consulta(consultacoste)
                While lect.Read
                    TextBox30.Text = IIf(IsDBNull(lect("total")) = True, "", lect("total"))
                End While
                lect.Close()

            End If

        End If
        ' DEJANDO LAS COSAS COMO ESTABAN la conexión
        cnx.cerrarConexion()
    End Function

    ''' <summary>
    ''' Returns the sum, over all rows of tabla3, of every column named prefijo plus each suffix,
    ''' skipping NULLs. The implicit return variable starts at 0, so no rows give 0, and a missing
    ''' column name makes the row indexer throw.
    ''' </summary>
    Private Function suma_columnas(prefijo As String, ParamArray columnas() As String) As Decimal
        For Each fila As DataRow In tabla3.Rows
            For Each columna As String In columnas
                If Not IsDBNull(fila(prefijo & columna)) Then suma_columnas += fila(prefijo & columna)
            Next
        Next
    End Function

End Class
