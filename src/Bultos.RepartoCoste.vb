' Splits a package's cost across asuntos on the Bultos form. GroupBox1 shows the split as a stack
' of row group boxes, each holding a combo box for the asunto and a text box for its percentage.
' repartocostebulto reads those rows and inserts them for the bulto id in nuevobulto.
' recuperarporcentajes goes the other way: it rebuilds the rows from the saved percentages of the
' bulto selected in DataGridView1. recuperarporcentajestotales fills the same rows with each
' asunto's share of the summed percentages for the route in TextBox86, then compares price boxes
' to set the agencia and xx fields. Four TextChanged handlers call activar_añadir when the open
' state type is 1, and all methods share the cnx connection and the lect reader field.
Imports System.Net.Mail
Imports MySqlConnector
Imports System.Windows.Forms.Control
Imports System.Windows.Markup

Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    'Variable para saber si es un bulto en espera (creado a posterior)

    Private Sub repartocostebulto()

        Dim pcs As String
        Dim porcs As Integer
        Dim nuevobulto_query As String
        Dim query6 As String
        ' Holds one INSERT per child control of GroupBox1, in the order the controls are
        ' enumerated.
        Dim consultas As New System.Collections.Generic.List(Of String)

        Try
            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If


            ' Each direct child of GroupBox1 counts as one row, and its own children supply the
            ' asunto id (the combo's SelectedValue) and the percentage (the text box). pcs and
            ' porcs are not reset between rows, so a row lacking one of them reuses the previous
            ' row's value.
            For Each ctlgroupbox As Control In GroupBox1.Controls

                For Each txxt As Control In ctlgroupbox.Controls

                    If TypeOf txxt Is ComboBox Then
                        Dim cb = DirectCast(txxt, ComboBox)
                        pcs = cb.SelectedValue
                    End If

                    If TypeOf txxt Is TextBox Then
                        ' CInt on empty or non-numeric text throws. The catch shows the message,
                        ' and no rows are written, since they are inserted only after every line is read.
                        porcs = CInt(txxt.Text)
                    End If

                Next

                ' The values are concatenated into the SQL text, so nuevobulto must already hold
                ' the bulto id: nuevobulto 57, asunto 3 and 40 give VALUES(57, 3, 40).
                nuevobulto_query = "INSERT INTO prts_porcentajecostebulto (id_bulto, id_asunto, porcentaje)
        VALUES(" & nuevobulto & ", " & pcs & ", " & porcs & ")"
                consultas.Add(nuevobulto_query)

            Next

            For Each consulta As String In consultas
                ' Each insert runs separately through manipuladorDatos. If one throws, the loop
                ' stops there and the later queries in the list are not run.
                cnx.manipuladorDatos(consulta)
            Next

            cnx.cerrarConexion()

        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try

    End Sub


    ''' <summary>
    ''' The TextBox5, 6 and 8 handlers repeat this check, so change all four together. A database
    ''' error is shown in a message box.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        Dim estado As String
        Dim tipo_estado As String
        Dim arr As Array
        Dim new_pro As String
        Dim cmd As MySqlCommand

        ' While bulto_espera is 1 the state lookup is skipped entirely, so editing this box never
        ' reaches activar_añadir.
        If bulto_espera = 1 Then
            Return
        End If

        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        ' Only the open state (fecha_fin IS NULL) of the record whose id_propio is in TextBox45 is
        ' read; the changed box's own text is not used.
        estado = "SELECT
	id_tipo_estado 
FROM
	prts_estados_porte 
WHERE
	id_propio = @id_propio AND fecha_fin IS NULL"
        Try
            cmd = New MySqlCommand(estado, cnx.conexion)
            cmd.Parameters.AddWithValue("@id_propio", TextBox45.Text)
            lect = cmd.ExecuteReader()
            ' If several open states come back, the last row read wins; with no row, tipo_estado
            ' is left unassigned.
            While (lect.Read())
                tipo_estado = lect.Item("id_tipo_estado")
            End While
            lect.close()

            ' tipo_estado is a String compared with the number 1, so VB converts it numerically;
            ' only state type 1 enables adding.
            If tipo_estado = 1 Then
                activar_añadir()
            End If
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        Finally
            ' This also covers an exception thrown between ExecuteReader and the explicit close,
            ' since lect is a shared field that later queries reuse.
            If lect IsNot Nothing AndAlso Not lect.IsClosed Then
                lect.close()
            End If
            ' The connection is closed after every text change, so the next event reopens it
            ' through the isOpen check.
            cnx.cerrarConexion()
        End Try

    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

        Dim estado As String
        Dim tipo_estado As String
        Dim arr As Array
        Dim new_pro As String
        Dim cmd As MySqlCommand

        If bulto_espera = 1 Then
            Return
        End If

        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        estado = "SELECT
	id_tipo_estado 
FROM
	prts_estados_porte 
WHERE
	id_propio = @id_propio AND fecha_fin IS NULL"
        Try
            cmd = New MySqlCommand(estado, cnx.conexion)
            ' The key is TextBox45 here too, so an edit in any of these boxes re-checks the same
            ' record.
            cmd.Parameters.AddWithValue("@id_propio", TextBox45.Text)
            lect = cmd.ExecuteReader()
            While (lect.Read())
                tipo_estado = lect.Item("id_tipo_estado")
            End While
            lect.close()

            If tipo_estado = 1 Then
                activar_añadir()
            End If
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        Finally
            If lect IsNot Nothing AndAlso Not lect.IsClosed Then
                lect.close()
            End If
            cnx.cerrarConexion()
        End Try

    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

        Dim estado As String
        Dim tipo_estado As String
        Dim arr As Array
        Dim new_pro As String
        Dim cmd As MySqlCommand

        If bulto_espera = 1 Then
            Return
        End If

        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        estado = "SELECT
	id_tipo_estado 
FROM
	prts_estados_porte 
WHERE
	id_propio = @id_propio AND fecha_fin IS NULL"
        Try
            cmd = New MySqlCommand(estado, cnx.conexion)
            ' Like the others, this handler makes one database round trip for every keystroke in
            ' TextBox6.
            cmd.Parameters.AddWithValue("@id_propio", TextBox45.Text)
            lect = cmd.ExecuteReader()
            While (lect.Read())
                tipo_estado = lect.Item("id_tipo_estado")
            End While
            lect.close()

            If tipo_estado = 1 Then
                activar_añadir()
            End If
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        Finally
            If lect IsNot Nothing AndAlso Not lect.IsClosed Then
                lect.close()
            End If
            cnx.cerrarConexion()
        End Try

    End Sub

    Private Sub TextBox8_TextChanged(sender As Object, e As EventArgs) Handles TextBox8.TextChanged

        Dim estado As String
        Dim tipo_estado As String
        Dim arr As Array
        Dim new_pro As String
        Dim cmd As MySqlCommand

        If bulto_espera = 1 Then
            Return
        End If

        If cnx.isOpen = False Then
            cnx.abrirConexion()
        End If

        estado = "SELECT
	id_tipo_estado 
FROM
	prts_estados_porte 
WHERE
	id_propio = @id_propio AND fecha_fin IS NULL"
        Try
            cmd = New MySqlCommand(estado, cnx.conexion)
            cmd.Parameters.AddWithValue("@id_propio", TextBox45.Text)
            lect = cmd.ExecuteReader()
            While (lect.Read())
                tipo_estado = lect.Item("id_tipo_estado")
            End While
            lect.close()

            ' Unlike the other methods here, the handlers close cnx in Finally, whether the query
            ' succeeded or not.
            If tipo_estado = 1 Then
                activar_añadir()
            End If
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        Finally
            If lect IsNot Nothing AndAlso Not lect.IsClosed Then
                lect.close()
            End If
            cnx.cerrarConexion()
        End Try

    End Sub

    Private Function recuperarporcentajes()

        Dim indx As Integer, id_bulto As Integer
        Dim query3 As String
        Dim adapter3 As MySqlDataAdapter
        Dim indice As Integer
        Dim asunto_id As String
        Dim por As String
        Dim asu As String
        Dim query4 As String

        'Eliminamos cualquier filtro de busqueda
        Try

            ' tabla4 is a form-level table; clearing it keeps rows from a previously selected
            ' bulto out of this fill.
            tabla4.Clear()

            ' ToList takes a snapshot of GroupBox1's controls, so the loop keeps working if
            ' EliminarFiltro changes that collection.
            For Each ctlgroupbox As Control In GroupBox1.Controls.OfType(Of Control)().ToList()

                If TypeOf (ctlgroupbox) Is GroupBox Then
                    Dim grb = TryCast(ctlgroupbox, GroupBox)
                    ' GroupBox9 is left alone; every other row group box has each of its buttons
                    ' passed to EliminarFiltro as the sender.
                    If (Not ctlgroupbox.Name = "GroupBox9") Then
                        For Each btn As Control In ctlgroupbox.Controls
                            If TypeOf (btn) Is Button Then
                                EliminarFiltro(btn, Nothing)
                            End If
                        Next
                    End If
                End If

            Next

            'Calculamos la fila donde estamos situados
            indx = DataGridView1.CurrentRow.Index
            'Con el indx ya obtenido calculado al correspondiente id_Bulto
            id_bulto = CInt(DataGridView1.Item(18, indx).Value)

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            ' id_bulto is the Integer from column 18 of the current grid row, and the query keys
            ' on that value; with no current row, CurrentRow is Nothing and the catch shows the
            ' error.
            query3 = "SELECT * FROM prts_porcentajecostebulto as pcb WHERE pcb.id_bulto=" & id_bulto

            adapter3 = New MySqlDataAdapter(query3, cnx.conexion)
            adapter3.Fill(tabla4)

            'Creamos las filas de GroupBox sobre la marcha
            indice = 0
            ' One row already exists, so only Count − 1 group boxes are created: 3 saved
            ' percentages give 2 crearGroupBox calls, and 0 or 1 row gives none.
            For indice = 1 To tabla4.Rows.Count - 1
                crearGroupBox()
            Next

            ' Positions 2 and 3 of the SELECT * result are read as the asunto id and the
            ' percentage, so these lines depend on the table's column order.
            asunto_id = tabla4.Columns(2).ColumnName
            por = tabla4.Columns(3).ColumnName

            indice = 0
            Dim Cadena_IDD_COMP As Integer
            ' indice walks tabla4 in step with GroupBox1's controls, so row n fills the n-th
            ' control. A control beyond the last row makes Rows(indice) throw, and the catch
            ' reports it.
            For Each IDD As Control In GroupBox1.Controls

                query4 = "SELECT asunto FROM asuntos as a WHERE a.id_asunto=" & Val(tabla4.Rows(indice).Item(asunto_id))

                ' The name lookup runs for every control, group box or not; asu keeps the previous
                ' name when the id has no match.
                lect = cnx.consulta(query4)

                While (lect.Read())
                    asu = lect.Item("asunto")
                End While

                lect.close()

                If TypeOf (IDD) Is GroupBox Then
                    For Each crl As Control In IDD.Controls
                        If TypeOf crl Is ComboBox Then
                            crl.Text = asu

                        End If
                        If TypeOf crl Is TextBox Then
                            crl.Text = Val(tabla4.Rows(indice).Item(por))

                        End If
                    Next
                End If

                indice = indice + 1

            Next


        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try

    End Function


    Private Function recuperarporcentajestotales()

        Dim indx As Integer, id_bulto As Integer
        Dim query3 As String
        Dim adapter3 As MySqlDataAdapter
        Dim indice As Integer
        Dim asunto_id As String
        Dim por As String
        Dim asu As String
        Dim query4 As String
        Dim total As Integer
        Dim columna As DataColumn
        Dim fila As Object
        Dim nuevo_por As Decimal
        Dim arr1 As ArrayList
        Dim arr2 As ArrayList
        Dim min_media As Decimal
        Dim min_urgente As Decimal
        Dim item_urgente As Object
        Dim item_media As Object

        Try

            ' tabla5 is cleared first so that a repeated call does not append a second set of
            ' sums.
            tabla5.Clear()

            For Each ctlgroupbox As Control In GroupBox1.Controls.OfType(Of Control)().ToList()

                If TypeOf (ctlgroupbox) Is GroupBox Then
                    Dim grb = TryCast(ctlgroupbox, GroupBox)
                    If (Not ctlgroupbox.Name = "GroupBox9") Then
                        For Each btn As Control In ctlgroupbox.Controls
                            If TypeOf (btn) Is Button Then
                                EliminarFiltro(btn, Nothing)
                            End If
                        Next
                    End If
                End If

            Next

            'Calculamos la fila donde estamos situados
            indx = DataGridView1.CurrentRow.Index
            'Con el indx ya obtenido calculado al correspondiente id_Bulto
            id_bulto = CInt(DataGridView1.Item(18, indx).Value)

            If cnx.isOpen = False Then
                cnx.abrirConexion()
            End If

            ' The WHERE on bl.id_ruta drops rows with no matching bulto, so the LEFT JOIN acts as
            ' an inner join. The result is one row per asunto, summed over every bulto of the
            ' route.
            query3 = "SELECT
	id_asunto,
	SUM( porcentaje ) 
FROM
	prts_porcentajecostebulto AS pcb
	LEFT JOIN prts_bultos AS bl ON bl.id_bulto = pcb.id_bulto 
WHERE
	bl.id_ruta =@id_ruta GROUP BY id_asunto"

            adapter3 = New MySqlDataAdapter(query3, cnx.conexion)
            adapter3.SelectCommand.Parameters.AddWithValue("@id_ruta", TextBox86.Text)
            adapter3.Fill(tabla5)

            'Creamos las filas de GroupBox sobre la marcha
            indice = 0
            For indice = 1 To tabla5.Rows.Count - 1
                crearGroupBox()
            Next

            ' The sums come from an aggregate, so position 0 is id_asunto and position 1 is the
            ' unnamed SUM column.
            asunto_id = tabla5.Columns(0).ColumnName
            por = tabla5.Columns(1).ColumnName

            total = 0

            For Each fila In tabla5.Rows
                ' total is an Integer, so each running sum is rounded as it is assigned. Sums of
                ' 50 and 30 give 80, and the rows then show 62.50 and 37.50.
                total = CDec(fila(por)) + total
            Next

            indice = 0


            For Each IDD As Control In GroupBox1.Controls

                query4 = "SELECT asunto FROM asuntos as a WHERE a.id_asunto=" & Val(tabla5.Rows(indice).Item(asunto_id))

                lect = cnx.consulta(query4)

                While (lect.Read())
                    asu = lect.Item("asunto")


                End While

                lect.close()


                If TypeOf (IDD) Is GroupBox Then
                    For Each crl As Control In IDD.Controls
                        If TypeOf crl Is ComboBox Then
                            crl.Text = asu
                        End If
                        If TypeOf crl Is TextBox Then
                            ' sumarporcent is detached before the text is set, so filling the box
                            ' does not fire it; it is not attached again here.
                            RemoveHandler crl.TextChanged, AddressOf sumarporcent
                            crl.Text = FormatNumber(((Val(tabla5.Rows(indice).Item(por) / total) * 100)), 2)
                        End If
                        If TypeOf crl Is Button Then
                            ' The row buttons are enabled once the row is filled.
                            crl.Enabled = True
                        End If
                    Next
                End If

                indice = indice + 1

            Next

            'SALTA A MRW o SEUR
            'Crear 2 arrays
            arr1 = New ArrayList
            arr2 = New ArrayList

            'Necesitamos un número muy grande para confirmar luego que el nuevo número es más pequeño
            min_media = 1000000
            ' 1000000 stands for no price found yet; if every box holds 0, the minimum stays at
            ' that value.
            min_urgente = 1000000
            Dim unit_urgente As Boolean
            Dim unit_media As Boolean

            'Empezamos añadiendo a los arrays los precios de media y urgente
            arr1.Add(FormatNumber(TextBox41.Text, 2))
            arr1.Add(FormatNumber(TextBox40.Text, 2))

            arr1.Add(FormatNumber(TextBox39.Text, 2))
            arr1.Add(FormatNumber(TextBox38.Text, 2))

            arr1.Add(FormatNumber(TextBox37.Text, 2))

            For indice = 0 To arr1.Count - 1
                ' FormatNumber returns text, which VB converts back to a number for both tests,
                ' and zero prices are skipped. Media boxes holding 0, 15, 12.50, 0 and 20 give
                ' min_media 12.50.
                If FormatNumber((arr1(indice)), 2) < (min_media) And arr1(indice) <> 0 Then 'Si es menor, ahora min_media es el nuevo menor
                    min_media = FormatNumber((arr1(indice)), 2)
                End If
            Next

            'Añadimos las de urgente
            arr2.Add(FormatNumber(TextBox48.Text, 2))
            arr2.Add(FormatNumber(TextBox47.Text, 2))

            arr2.Add(FormatNumber(TextBox44.Text, 2))
            arr2.Add(FormatNumber(TextBox42.Text, 2))

            For indice = 0 To arr2.Count - 1

                ' Urgente boxes holding 14, 0, 13 and 0 give min_urgente 13.
                If FormatNumber((arr2(indice)), 2) < (min_urgente) And arr2(indice) <> 0 Then 'Si es menor, ahora min_urgente es el nuevo menor
                    min_urgente = FormatNumber((arr2(indice)), 2)
                End If
            Next

            'Limpiamos los arrays
            arr1.Clear()
            arr2.Clear()

            ' Only a strictly lower media price picks MRW, so a tie, or both minimums left at
            ' 1000000, picks SEUR. With 12.50 against 13, MRW is chosen.
            If (min_media < min_urgente) Then
                'MRW
                agencia = "MRW"

                For Each txt As Control In GroupBox3.Controls
                    If TypeOf txt Is TextBox Then
                        ' The box text is compared numerically with the minimum, so 12.50 in
                        ' TextBox39 matches and sets xx to 12:00. If two boxes share the minimum,
                        ' the later one in control order sets xx.
                        If txt.Text = Convert.ToDouble(min_media) Then
                            If txt.Name = "TextBox41" Then
                                xx = "08:30"
                            ElseIf txt.Name = "TextBox40" Then
                                xx = "10:00"
                            ElseIf txt.Name = "TextBox39" Then
                                xx = "12:00"
                            ElseIf txt.Name = "TextBox38" Then
                                xx = "14:00"
                            ElseIf txt.Name = "TextBox37" Then
                                xx = "19:00"
                            End If

                        End If
                    End If
                Next

            Else
                'SEUR
                agencia = "SEUR"

                For Each txxt As Control In GroupBox6.Controls

                    If TypeOf txxt Is TextBox Then
                        ' The same match runs over GroupBox6 for the urgente prices. When no box
                        ' matches, xx keeps its earlier value; the results live only in the
                        ' agencia and xx fields, since the function returns nothing.
                        If txxt.Text = Convert.ToDouble(min_urgente) Then
                            If txxt.Name = "TextBox48" Then
                                xx = "08:30"
                            ElseIf txxt.Name = "TextBox47" Then
                                xx = "10:00"
                            ElseIf txxt.Name = "TextBox44" Then
                                xx = "13:30"
                            ElseIf txxt.Name = "TextBox42" Then
                                xx = "19:00"
                            End If
                        End If
                    End If

                Next

            End If


        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            cnx.cerrarConexion()
        End Try

    End Function

End Class
