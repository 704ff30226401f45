' Chooses and saves the delivery carrier and service for a shipment on the Bultos form.
' valorPredeterminado prefills the carrier and service combo boxes. In "Agencia" mode it proposes
' the cheaper of MRW and SEUR from the price text boxes; otherwise it loads the carrier already
' stored in prts_datos_porte. diferencia_opcion_elegida recomputes the same minimums whenever
' either combo box changes and shows how far the chosen option is above the cheapest.
' Button4_Click checks that bultos and carrier costs exist, saves the carrier and service,
' advances the shipment state in prts_estados_porte and closes the form, all through the shared
' cnx connection and lect reader.
Imports MySqlConnector

Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a quoted MySQL string literal for splicing into query text; Nothing becomes an empty
    ''' string, so the result is '' rather than bare NULL. Every text box value used in a query in
    ''' this file passes through here.
    ''' </summary>
    Private Function textoSQL(valor As String) As String
        Return "'" & MySqlHelper.EscapeString(If(valor, "")) & "'"
    End Function

    ''' <summary>
    ''' Sets the service to "19:00" in both branches. In "Agencia" mode it proposes the cheaper
    ''' carrier; otherwise it reloads the carrier saved for this shipment revision.
    ''' </summary>
    Private Sub valorPredeterminado()
        Try
            If Label46.Text = "Agencia" Then
                Dim tot_mrw As New ArrayList
                Dim as_total_seur As New ArrayList
                ' Starting value for the minimum search; any price below one million replaces it.
                ' If every price is zero, both minimums stay here and the tie rule below picks
                ' SEUR.
                Dim tot_mrw_menor As Decimal = 1000000
                Dim total_seur_menor As Decimal = 1000000
                ' MRW prices, one box per service, in the order 08:30, 10:00, 12:00, 14:00 and
                ' 19:00, as mapped in diferencia_opcion_elegida.
                tot_mrw.Add(FormatNumber(TextBox41.Text, 2))
                tot_mrw.Add(FormatNumber(TextBox40.Text, 2))
                tot_mrw.Add(FormatNumber(TextBox39.Text, 2))
                tot_mrw.Add(FormatNumber(TextBox38.Text, 2))
                tot_mrw.Add(FormatNumber(TextBox37.Text, 2))
                For i = 0 To tot_mrw.Count - 1
                    ' Zero prices are skipped, so a service with no quote never wins. Example:
                    ' 12.50, 0, 9.80, 15.00, 11.00 gives a minimum of 9.80.
                    If FormatNumber(tot_mrw(i), 2) < tot_mrw_menor And tot_mrw(i) <> 0 Then
                        tot_mrw_menor = FormatNumber(tot_mrw(i), 2)
                    End If
                Next
                ' SEUR prices for the 08:30, 10:00, 13:30 and 19:00 services; SEUR has one service
                ' fewer than MRW.
                as_total_seur.Add(FormatNumber(TextBox48.Text, 2))
                as_total_seur.Add(FormatNumber(TextBox47.Text, 2))
                as_total_seur.Add(FormatNumber(TextBox44.Text, 2))
                as_total_seur.Add(FormatNumber(TextBox42.Text, 2))
                For j = 0 To as_total_seur.Count - 1
                    If FormatNumber(as_total_seur(j), 2) < total_seur_menor And as_total_seur(j) <> 0 Then
                        total_seur_menor = FormatNumber(as_total_seur(j), 2)
                    End If
                Next
                tot_mrw.Clear()
                as_total_seur.Clear()
                Dim menor_total As Decimal
                Dim menor_transportista As String
                ' The comparison is strict, so a tie goes to SEUR. Example: an MRW minimum of 9.80
                ' against a SEUR minimum of 8.75 picks SEUR.
                If tot_mrw_menor < total_seur_menor Then
                    menor_transportista = "MRW"
                    menor_total = tot_mrw_menor
                Else
                    menor_transportista = "SEUR"
                    menor_total = total_seur_menor
                End If
                ComboBox4.Text = menor_transportista
                ComboBox5.Text = "19:00"
            Else
                If Not cnx.isOpen() Then
                    cnx.abrirConexion()
                End If
                Dim c_presupuesto_agencia As String
                ' Outside agency mode, reads back the carrier saved for this shipment (TextBox45)
                ' and revision (TextBox46).
                c_presupuesto_agencia = "SELECT entrega_agencia FROM prts_datos_porte WHERE id_porte_cabecera= " + textoSQL(TextBox45.Text) + " AND revision_porte= " + textoSQL(TextBox46.Text)
                lect = cnx.consulta(c_presupuesto_agencia)
                Do While lect.Read()
                    ' A NULL carrier shows as an empty combo box; if no row matches, both combo
                    ' boxes keep what they held.
                    ComboBox4.Text = IIf(IsDBNull(lect("entrega_agencia")), "", lect("entrega_agencia"))
                    ComboBox5.Text = "19:00"
                Loop
                lect.Close()
            End If
        Catch ex As MySqlException
            ' The error is shown to the user and the shared connection is closed.
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try

    End Sub
    ''' <summary>
    ''' Repeats the minimum search of valorPredeterminado, here in Double. It then writes two values
    ''' for the chosen carrier and service: in TextBox87, that option's price minus the cheapest
    ''' price; in TextBox88, that difference as a percentage of the cheapest.
    ''' </summary>
    Private Sub diferencia_opcion_elegida()
        Try
            'Para comprobar que orden conviene más cuando seleccionan MRW/SEUR mostrar en Form a cuanto pasa
            Dim tot_mrw As New ArrayList
            Dim as_total_seur As New ArrayList
            Dim tot_mrw_menor As Double = 1000000
            Dim total_seur_menor As Double = 1000000
            tot_mrw.Add(FormatNumber(TextBox41.Text, 2))
            tot_mrw.Add(FormatNumber(TextBox40.Text, 2))
            tot_mrw.Add(FormatNumber(TextBox39.Text, 2))
            tot_mrw.Add(FormatNumber(TextBox38.Text, 2))
            tot_mrw.Add(FormatNumber(TextBox37.Text, 2))
            For i = 0 To tot_mrw.Count - 1
                If FormatNumber(tot_mrw(i), 2) < tot_mrw_menor And tot_mrw(i) <> 0 Then
                    tot_mrw_menor = FormatNumber(tot_mrw(i), 2)
                End If
            Next
            as_total_seur.Add(FormatNumber(TextBox48.Text, 2))
            as_total_seur.Add(FormatNumber(TextBox47.Text, 2))
            as_total_seur.Add(FormatNumber(TextBox44.Text, 2))
            as_total_seur.Add(FormatNumber(TextBox42.Text, 2))
            For j = 0 To as_total_seur.Count - 1
                If FormatNumber(as_total_seur(j), 2) < total_seur_menor And as_total_seur(j) <> 0 Then
                    total_seur_menor = FormatNumber(as_total_seur(j), 2)
                End If
            Next
            tot_mrw.Clear()
            as_total_seur.Clear()
            Dim menor_total As Double
            Dim menor_transportista As String
            If tot_mrw_menor < total_seur_menor Then
                menor_transportista = "MRW"
                menor_total = tot_mrw_menor
            Else
                menor_transportista = "SEUR"
                menor_total = total_seur_menor
            End If
            ' The caption shows the cheaper carrier's name followed by "19:00", although its
            ' minimum may come from any of that carrier's services.
            GroupBox11.Text = menor_transportista + " 19:00"
            ' Each service time reads its own price box; this mapping must match the order used
            ' when the price lists were built above.
            If ComboBox4.Text = "MRW" Then
                If ComboBox5.Text = "08:30" Then
                    Dim dif_mrw As Double = FormatNumber(TextBox41.Text, 2) - menor_total
                    Dim dif_mrw_porc As Double = FormatNumber((dif_mrw / menor_total * 100), 2)
                    TextBox87.Text = dif_mrw
                    TextBox88.Text = dif_mrw_porc
                ElseIf ComboBox5.Text = "10:00" Then
                    Dim dif_mrw As Double = FormatNumber(TextBox40.Text, 2) - menor_total
                    Dim dif_mrw_porc As Double = FormatNumber((dif_mrw / menor_total * 100), 2)
                    TextBox87.Text = dif_mrw
                    TextBox88.Text = dif_mrw_porc
                ElseIf ComboBox5.Text = "12:00" Then
                    ' Example: with a cheapest price of 8.75 and an MRW 12:00 price of 9.80, the
                    ' difference is 1.05 and the percentage is 1.05 / 8.75 * 100 = 12.00. Choosing
                    ' the cheapest option itself gives 0 and 0.
                    Dim dif_mrw As Double = FormatNumber(TextBox39.Text, 2) - menor_total
                    Dim dif_mrw_porc As Double = FormatNumber((dif_mrw / menor_total * 100), 2)
                    TextBox87.Text = dif_mrw
                    TextBox88.Text = dif_mrw_porc
                ElseIf ComboBox5.Text = "14:00" Then
                    Dim dif_mrw As Double = FormatNumber(TextBox38.Text, 2) - menor_total
                    Dim dif_mrw_porc As Double = FormatNumber((dif_mrw / menor_total * 100), 2)
                    TextBox87.Text = dif_mrw
                    TextBox88.Text = dif_mrw_porc
                ElseIf ComboBox5.Text = "19:00" Then
                    Dim dif_mrw As Double = FormatNumber(TextBox37.Text, 2) - menor_total
                    Dim dif_mrw_porc As Double = FormatNumber((dif_mrw / menor_total * 100), 2)
                    TextBox87.Text = dif_mrw
                    TextBox88.Text = dif_mrw_porc
                Else
                    ' A time MRW does not offer, such as 13:30, clears the service box and warns
                    ' the user.
                    ComboBox5.ResetText()
                    MsgBox("Opcion no disponible")
                End If
            ElseIf ComboBox4.Text = "SEUR" Then
                If ComboBox5.Text = "08:30" Then
                    Dim dif_seur As Double = FormatNumber(TextBox48.Text, 2) - menor_total
                    Dim dif_seur_porc As Double = FormatNumber((dif_seur / menor_total * 100), 2)
                    TextBox87.Text = dif_seur
                    TextBox88.Text = dif_seur_porc
                ElseIf ComboBox5.Text = "10:00" Then
                    Dim dif_seur As Double = FormatNumber(TextBox47.Text, 2) - menor_total
                    Dim dif_seur_porc As Double = FormatNumber((dif_seur / menor_total * 100), 2)
                    TextBox87.Text = dif_seur
                    TextBox88.Text = dif_seur_porc
                ElseIf ComboBox5.Text = "13:30" Then
                    Dim dif_seur As Double = FormatNumber(TextBox44.Text, 2) - menor_total
                    Dim dif_seur_porc As Double = FormatNumber((dif_seur / menor_total * 100), 2)
                    TextBox87.Text = dif_seur
                    TextBox88.Text = dif_seur_porc
                ElseIf ComboBox5.Text = "19:00" Then
                    Dim dif_seur As Double = FormatNumber(TextBox42.Text, 2) - menor_total
                    Dim dif_seur_porc As Double = FormatNumber((dif_seur / menor_total * 100), 2)
                    TextBox87.Text = dif_seur
                    TextBox88.Text = dif_seur_porc
                Else
                    ' The same applies to SEUR, which has no 12:00 or 14:00 service.
                    ComboBox5.ResetText()
                    MsgBox("Opcion no disponible")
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
    ''' The checks run in order: the route must have at least one bulto; outside agency mode the
    ''' carrier must not be a parcel agency and carrier costs must be saved; both combo boxes must
    ''' be filled. Only then are the carrier and service saved and the state advanced.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If Not cnx.isOpen() Then
            cnx.abrirConexion()
        End If
        Dim c_bultos As String
        ' MAX is NULL when the route has no bultos; that is read as 0 and stops the save. This
        ' query runs before the Try block, so its errors are not handled by the Catch clauses
        ' below.
        c_bultos = "SELECT  MAX(bl.orden_bulto) AS bulto FROM prts_bultos as bl WHERE bl.id_ruta=" + textoSQL(TextBox86.Text)
        Dim n_bultos As Integer = 0
        lect = cnx.consulta(c_bultos)
        Do While lect.Read()
            n_bultos = IIf(IsDBNull(lect("bulto")), 0, lect("bulto"))
        Loop
        lect.Close()
        If n_bultos = 0 Then
            MsgBox("no ha generado ningún bulto.")
            Return
        End If

        Try
            If Not Label46.Text = "Agencia" Then
                ' Outside agency mode the service is always saved as 19:00, whatever the user
                ' chose.
                ComboBox5.Text = "19:00"
                If ComboBox4.Text = "SEUR" Or ComboBox4.Text = "MRW" Then
                    MsgBox("cambiar agencia de paqueteria por transportista")
                    Return
                Else
                    If Not cnx.isOpen() Then
                        cnx.abrirConexion()
                    End If
                    Dim c_coste As String
                    Dim n_coste As Integer = 0
                    ' MAX is NULL when no carrier costs exist for this shipment and revision; that
                    ' is read as 0 and blocks the save.
                    c_coste = "SELECT MAX(id_propio) AS existe FROM prts_coste_transportistas WHERE id_propio= " + textoSQL(TextBox45.Text) + " AND revision= " + textoSQL(TextBox46.Text)
                    lect = cnx.consulta(c_coste)
                    Do While lect.Read()
                        n_coste = IIf(IsDBNull(lect("existe")), 0, lect("existe"))
                    Loop
                    lect.Close()
                    If n_coste = 0 Then
                        MsgBox("grabar primero los costes de transportista")
                        Return
                    End If
                End If
            End If
            If ComboBox4.Text = "" Or ComboBox5.Text = "" Then
                MsgBox("Selecciona Agencia de transporte y servicio solicitado")
            Else
                Dim fecha As String
                Dim fecha_fin As String
                ' One timestamp both closes the current state and opens the next one, so the two
                ' rows meet exactly.
                fecha = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                If Not cnx.isOpen() Then
                    cnx.abrirConexion()
                End If
                Dim consulta As String
                Dim id_estado As String
                ' The open state is the row with no fecha_fin; if several match, the last one read
                ' is used.
                consulta = "SELECT
	id_tipo_estado 
FROM
	prts_estados_porte 
WHERE
	id_propio = " + textoSQL(TextBox45.Text) + " And fecha_fin Is NULL"
                lect = cnx.consulta(consulta)
                Do While lect.Read()
                    id_estado = (lect("id_tipo_estado"))
                Loop
                lect.Close()
                Dim mi_usuario As String = _auth_id
                If Not cnx.isOpen() Then
                    cnx.abrirConexion()
                End If
                Dim nueva_agencia As String = ComboBox4.Text
                Dim nuevo_servicio As String = ComboBox5.Text
                ' The carrier and service are saved before the state transition below, whatever
                ' the current state is.
                Dim SQL_cabecera As String = "UPDATE prts_datos_porte " & "SET entrega_agencia= " + textoSQL(nueva_agencia) + ", entrega_servicio= " + textoSQL(nuevo_servicio) + " " & "WHERE id_porte_cabecera = " & textoSQL(TextBox45.Text) & " AND revision_porte= " & textoSQL(TextBox46.Text)
                cnx.manipuladorDatos(SQL_cabecera)

                ' The open state moves 1 to 2 and 2 to 4; state 4 is left as it is. id_estado
                ' holds text and is compared numerically.
                If id_estado = 1 Then
                    If Not cnx.isOpen() Then
                        cnx.abrirConexion()
                    End If
                    Dim updateSQL As String = "UPDATE prts_estados_porte " & "SET fecha_fin='" + fecha + "' WHERE id_propio= " + textoSQL(TextBox45.Text) + " and fecha_fin is null"

                    Dim insertSQL As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) " & "VALUES(" + textoSQL(TextBox45.Text) + ", 2, '" + fecha + "', " + textoSQL(TextBox46.Text) + ", " + textoSQL(mi_usuario) + ")"
                    ' The update must run before the insert: closing all open rows first keeps the
                    ' newly inserted row, whose fecha_fin is NULL, as the only open state.
                    cnx.manipuladorDatos(updateSQL)
                    cnx.manipuladorDatos(insertSQL)
                    ' The request email is sent only when a state transition happened.
                    mandar_email_solicitado()
                ElseIf id_estado = 2 Then
                    If Not cnx.isOpen() Then
                        cnx.abrirConexion()
                    End If
                    Dim updateSQL As String = "UPDATE prts_estados_porte " & "SET fecha_fin='" + fecha + "' WHERE id_propio= " + textoSQL(TextBox45.Text) + " and fecha_fin is null"

                    Dim insertSQL As String = "INSERT INTO prts_estados_porte (id_propio, id_tipo_estado, fecha_inicio, revision, cod_empleado) " & "VALUES(" + textoSQL(TextBox45.Text) + ", 4, '" + fecha + "', " + textoSQL(TextBox46.Text) + ", " + textoSQL(mi_usuario) + ")"
                    cnx.manipuladorDatos(updateSQL)
                    cnx.manipuladorDatos(insertSQL)
                    mandar_email_solicitado()
                ElseIf id_estado = 4 Then
                End If
                ' The form closes whenever the save runs, whatever the state; the early returns
                ' above leave it open.
                Me.Close()
            End If
            cnx.cerrarConexion()
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    Private Sub Bultos_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        AddHandler Me.Closed, AddressOf formportes.FormPortes_Load
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Keeps agenciab in step with the chosen carrier, then refreshes the difference display.
        agenciab = ComboBox4.Text
        diferencia_opcion_elegida()
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Keeps serviciob in step with the chosen service, then refreshes the difference display.
        serviciob = ComboBox5.Text
        diferencia_opcion_elegida()
    End Sub


End Class
