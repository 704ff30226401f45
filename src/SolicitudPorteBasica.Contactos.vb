' Fills the contact, cargo and reset parts of a transport request form, sharing the connection
' wrapper cnx, the reader lect and the in-memory tables tabla_01 to tabla_04 with the rest of the
' class. Choosing a person in ComboBox2 or ComboBox13 looks up a phone and email either in the
' external contacts table or in the employee tables, depending on CheckBox1 or CheckBox2. Ctrl+B
' in four combo boxes narrows their lists by filtering an already loaded DataTable in memory,
' while a click on Label25 queries the database again with one LIKE parameter per typed word.
' Vehicle and container radio buttons set tipo_de_bulto and preset three boxes, and each time slot
' radio clears the boxes of the other two slots. Button15 detaches the change handlers, clears
' every group, sets the default radios and then reattaches the handlers, so the reset does not
' start lookups partway through.
Imports System.Net.Mail
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Renci.SshNet
Imports MySqlConnector

Partial Public Class SolicitudPorteBasica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the selected id and fills TextBox17 (phone) and TextBox6 (email). With CheckBox1
    ''' checked the id is taken as an external contact id; otherwise it is taken as an employee
    ''' cod_empleado. The connection is opened only if it is closed, and it is closed again before
    ''' the method returns.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim idempleado As Integer = ComboBox2.SelectedValue
        Dim instruccion As String

        ' Two separate If blocks are used instead of If/Else, but CheckBox1 cannot change between
        ' them, so only one query runs per call.
        If CheckBox1.Checked = True Then
            instruccion = "SELECT id_contacto_externo, nombre_completo, telefono, email from prts_contactos_externos WHERE id_contacto_externo= " & idempleado


            lect = cnx.consulta(instruccion)
            ' When nothing is found, the reader and connection are closed early and both boxes
            ' keep whatever values they held before.
            If Not lect.HasRows Then
                lect.Close()
                cnx.cerrarConexion()
            Else
                ' The loop overwrites the boxes on every row, so the last row returned decides the
                ' values shown.
                While lect.Read
                    ' IIf turns a DBNull column into an empty string, because DBNull cannot be
                    ' assigned to Text.
                    TextBox17.Text = IIf(IsDBNull(lect("Telefono")), "", lect("Telefono"))
                    TextBox6.Text = IIf(IsDBNull(lect("email")), "", lect("email"))
                End While
                lect.Close()
            End If
        End If
        If CheckBox1.Checked = False Then

            ' The LEFT JOINs keep an employee who has no phone line or email, and return DBNull
            ' for the missing columns. An employee with two rows in historico_lineas_empleados
            ' comes back as two rows, and because the loop keeps the last one, the phone shown
            ' depends on the row order the server returns.
            instruccion = "SELECT
	e.nombre_completo AS Contacto,
	lt.num_largo AS Telefono,
	ez.email   
FROM empleados AS e
	LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado = e.cod_empleado
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = e.id_email 
WHERE
	e.cod_empleado= " & idempleado

            lect = cnx.consulta(instruccion)
            If Not lect.HasRows Then
                lect.Close()
                cnx.cerrarConexion()
            Else
                While lect.Read
                    TextBox17.Text = IIf(IsDBNull(lect("Telefono")), "", lect("Telefono"))
                    TextBox6.Text = IIf(IsDBNull(lect("email")), "", lect("email"))
                End While
                lect.Close()
            End If

        End If

        ' Runs on every path, so the connection is closed even when an early close has already
        ' happened.
        cnx.cerrarConexion()
    End Sub
    ''' <summary>
    ''' Rebuilds the ComboBox13 list from the typed text: a server-side word search when text is
    ''' present, or a full reload through the cargar functions when the text is empty. Its own
    ''' SelectedIndexChanged handler is detached first, so rebinding the DataSource does not trigger
    ''' contact lookups for positions that only exist for a moment. The handler is reattached at the
    ''' end.
    ''' </summary>
    Private Sub Labe25_Click(sender As Object, e As EventArgs) Handles Label25.Click
        RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
        Dim itemSeleccionado2 As Integer = 0
        ' An empty box selects the full reload (1). Any text selects the filtered search (0).
        If ComboBox13.Text = "" Then
            itemSeleccionado2 = 1
        Else
            itemSeleccionado2 = 0
        End If

        Dim frase As String = ComboBox13.Text
        Dim palabras As String() = frase.Split(" ")
        ' Example: "ana lopez" gives a count of 2 and the filter " nombre_completo LIKE @palabra0
        ' AND nombre_completo LIKE @palabra1 ". Each word must appear somewhere in the name, in
        ' any order.
        Dim contador As Integer = frase.Split.Count
        Dim filtrosql As String = Nothing
        Dim palabra As String

        For i As Integer = 0 To contador - 1
            If i = 0 Then
                palabra = frase.Split(" ")(i)
                ' The leading and trailing spaces matter, because the filter is placed directly
                ' after "WHERE" and before "ORDER BY" with no other separator.
                filtrosql = filtrosql + " nombre_completo LIKE @palabra" & i & " "
            Else
                palabra = frase.Split(" ")(i)
                filtrosql = filtrosql + " AND nombre_completo LIKE @palabra" & i & " "
            End If
        Next


        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        If itemSeleccionado2 = 0 Then
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim sql As String
            If CheckBox2.Checked = True Then
                ' External contacts are keyed by id_contacto_externo.
                ' ComboBox13_SelectedIndexChanged reads SelectedValue according to CheckBox2, so
                ' the list loaded here must match the state of that checkbox.
                sql = "SELECT id_contacto_externo, nombre_completo FROM prts_contactos_externos WHERE" & filtrosql & "ORDER BY nombre_completo"


                Dim data As New MySqlDataAdapter(sql, cnx.conexion)
                For i As Integer = 0 To contador - 1
                    ' Each word is sent as a parameter wrapped in % wildcards. For example, "ana"
                    ' binds @palabra0 to "%ana%". The index i matches the placeholder names built
                    ' above.
                    data.SelectCommand.Parameters.AddWithValue("@palabra" & i, "%" & palabras(i) & "%")
                Next
                ' The same tabla_04 instance is cleared and refilled rather than replaced, so a
                ' later Ctrl+B in ComboBox13 filters whatever this search returned.
                tabla_04.Clear()
                data.Fill(tabla_04)
                ComboBox13.DataSource = tabla_04
                ComboBox13.DisplayMember = "nombre_completo"
                ComboBox13.ValueMember = "id_contacto_externo"
                cnx.cerrarConexion()
            ElseIf CheckBox2.Checked = False Then
                ' Employees are keyed by cod_empleado, and that column becomes the ValueMember
                ' below.
                sql = "SELECT cod_empleado, nombre_completo from empleados WHERE" & filtrosql & "ORDER BY nombre_completo"


                Dim data As New MySqlDataAdapter(sql, cnx.conexion)
                For i As Integer = 0 To contador - 1
                    data.SelectCommand.Parameters.AddWithValue("@palabra" & i, "%" & palabras(i) & "%")
                Next
                tabla_04.Clear()
                data.Fill(tabla_04)
                ComboBox13.DataSource = tabla_04
                ComboBox13.DisplayMember = "nombre_completo"
                ComboBox13.ValueMember = "cod_empleado"
                cnx.cerrarConexion()
            End If

        ElseIf itemSeleccionado2 = 1 Then
            If CheckBox2.Checked = True Then
                cargarcontactoexterno(ComboBox13, tabla_04)
            ElseIf CheckBox2.Checked = False Then
                cargarcontactoorigen(ComboBox13, tabla_04)
            End If

        End If
        ' Closes the connection on both branches, including the reload branch, which never opened
        ' anything here.
        cnx.cerrarConexion()
        AddHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Ctrl+B narrows ComboBox2 to the rows of tabla_03 whose nombre_completo contains every typed
    ''' word. KeyData must equal Control+B exactly, so Ctrl+Shift+B does nothing. sender is used
    ''' late-bound as the combo box itself.
    ''' </summary>
    Private Sub ComboBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox2.KeyDown
        If e.KeyData = (Keys.Control Or Keys.B) Then
            Dim totalword As Integer = sender.Text.ToString.Split(" ").Count()
            Dim filtrosql As String
            For i As Integer = 0 To totalword - 1
                ' Single quotes are doubled because the words are placed inside quoted literals of
                ' a DataTable.Select expression.
                Dim palabra As String = sender.Text.ToString.Split(" ")(i).Replace("'", "''")
                If i = 0 Then
                    filtrosql = "nombre_completo like '%" + palabra + "%'"
                Else
                    ' Example: "ana lo" builds "nombre_completo like '%ana%' and nombre_completo
                    ' like '%lo%'".
                    filtrosql = filtrosql + " and nombre_completo like '%" + palabra + "%'"
                End If
            Next

            ' seleccionarDentroTabla returns a new table, so tabla_03 keeps every row and the next
            ' Ctrl+B searches the full list again.
            sender.DataSource = seleccionarDentroTabla(filtrosql, tabla_03)
            sender.DisplayMember = "nombre_completo"
            sender.ValueMember = "cod_empleado"
        End If
    End Sub

    ''' <summary>
    ''' Same word filter as ComboBox2, applied to tabla_04. tabla_04 holds whatever the last load or
    ''' Label25 search put into it.
    ''' </summary>
    Private Sub ComboBox13_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox13.KeyDown
        If e.KeyData = (Keys.Control Or Keys.B) Then
            Dim totalword As Integer = sender.Text.ToString.Split(" ").Count()
            Dim filtrosql As String
            For i As Integer = 0 To totalword - 1
                Dim palabra As String = sender.Text.ToString.Split(" ")(i).Replace("'", "''")
                If i = 0 Then
                    filtrosql = "nombre_completo like '%" + palabra + "%'"
                Else
                    filtrosql = filtrosql + " and nombre_completo like '%" + palabra + "%'"
                End If
            Next

            sender.DataSource = seleccionarDentroTabla(filtrosql, tabla_04)
            sender.DisplayMember = "nombre_completo"
            sender.ValueMember = "cod_empleado"
        End If
    End Sub

    ''' <summary>
    ''' Same Ctrl+B filter on the nombre_direccion column of tabla_01, with id_direccionDelegacion
    ''' as the value.
    ''' </summary>
    Private Sub ComboBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox5.KeyDown
        If e.KeyData = (Keys.Control Or Keys.B) Then
            Dim totalword As Integer = sender.Text.ToString.Split(" ").Count()
            Dim filtrosql As String
            For i As Integer = 0 To totalword - 1
                Dim palabra As String = sender.Text.ToString.Split(" ")(i).Replace("'", "''")
                If i = 0 Then
                    filtrosql = "nombre_direccion like '%" + palabra + "%'"
                Else
                    filtrosql = filtrosql + " and nombre_direccion like '%" + palabra + "%'"
                End If
            Next

            sender.DataSource = seleccionarDentroTabla(filtrosql, tabla_01)
            sender.DisplayMember = "nombre_direccion"
            sender.ValueMember = "id_direccionDelegacion"
        End If
    End Sub

    ''' <summary>
    ''' Same Ctrl+B filter on nombre_direccion, but over tabla_02 for ComboBox14.
    ''' </summary>
    Private Sub ComboBox14_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox14.KeyDown
        If e.KeyData = (Keys.Control Or Keys.B) Then
            Dim totalword As Integer = sender.Text.ToString.Split(" ").Count()
            Dim filtrosql As String
            For i As Integer = 0 To totalword - 1
                Dim palabra As String = sender.Text.ToString.Split(" ")(i).Replace("'", "''")
                If i = 0 Then
                    filtrosql = "nombre_direccion like '%" + palabra + "%'"
                Else
                    filtrosql = filtrosql + " and nombre_direccion like '%" + palabra + "%'"
                End If
            Next

            sender.DataSource = seleccionarDentroTabla(filtrosql, tabla_02)
            sender.DisplayMember = "nombre_direccion"
            sender.ValueMember = "id_direccionDelegacion"
        End If
    End Sub
    ''' <summary>
    ''' Clone copies only the schema, so the result starts empty and has the source's columns.
    ''' ImportRow then copies each matching row, and the source table is never changed. A filter
    ''' that matches nothing returns an empty table with the same columns.
    ''' </summary>
    Private Function seleccionarDentroTabla(selectFilter As String, sourceDataTable As DataTable) As DataTable
        Dim dataTable As DataTable = sourceDataTable.Clone
        Dim foundRows As DataRow() = sourceDataTable.Select(selectFilter)
        For Each row As DataRow In foundRows
            dataTable.ImportRow(row)
        Next
        Return dataTable
    End Function

    ''' <summary>
    ''' Fills TextBox3 (phone) and TextBox1 (email) for the contact selected in ComboBox13. The id
    ''' is read as an external contact id when CheckBox2 is checked, and as an employee code
    ''' otherwise.
    ''' </summary>
    Private Sub ComboBox13_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox13.SelectedIndexChanged
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        ' A DBNull selection becomes 0, and 0 is treated as "no selection". In that case the
        ' connection is closed and no query runs.
        Dim idempleado As Integer = IIf(IsDBNull(ComboBox13.SelectedValue), 0, ComboBox13.SelectedValue)
        If idempleado = 0 Then
            cnx.cerrarConexion()
            Exit Sub
        End If
        Dim instruccion As String

        If CheckBox2.Checked = True Then
            instruccion = "SELECT id_contacto_externo, nombre_completo, telefono, email from prts_contactos_externos WHERE id_contacto_externo= " & idempleado


            lect = cnx.consulta(instruccion)
            If Not lect.HasRows Then
                lect.Close()
                cnx.cerrarConexion()
            Else
                ' As in the ComboBox2 lookup, when several rows come back, the last row read
                ' decides the values shown.
                While lect.Read
                    TextBox3.Text = IIf(IsDBNull(lect("Telefono")), "", lect("Telefono"))
                    TextBox1.Text = IIf(IsDBNull(lect("email")), "", lect("email"))
                End While
                lect.Close()
            End If
        Else
            ' The same employee join as the ComboBox2 lookup. Employees without a line or an email
            ' give empty boxes, not an error.
            instruccion = "SELECT
	e.nombre_completo AS Contacto,
	lt.num_largo AS Telefono,
	ez.email   
FROM empleados AS e
	LEFT JOIN historico_lineas_empleados AS hle ON hle.id_empleado = e.cod_empleado
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = e.id_email 
WHERE
	e.cod_empleado= " & idempleado

            lect = cnx.consulta(instruccion)
            If Not lect.HasRows Then
                lect.Close()
                cnx.cerrarConexion()
            Else
                While lect.Read
                    TextBox3.Text = IIf(IsDBNull(lect("Telefono")), "", lect("Telefono"))
                    TextBox1.Text = IIf(IsDBNull(lect("email")), "", lect("email"))
                End While
            End If
            ' Sits outside the If, so it runs whether or not rows were found.
            lect.Close()

        End If

        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Each time slot owns one box: TextBox24 goes with 0800, TextBox26 with 1400 and TextBox27
    ''' with 1900. Checking a slot empties the other two boxes, so at most one slot keeps a value.
    ''' Unchecking a slot changes nothing.
    ''' </summary>
    Private Sub RadioButton0800_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton0800.CheckedChanged
        If RadioButton0800.Checked = True Then
            TextBox26.Text = ""
            TextBox27.Text = ""
        End If
    End Sub

    Private Sub RadioButton1400_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1400.CheckedChanged
        If RadioButton1400.Checked = True Then
            TextBox24.Text = ""
            TextBox27.Text = ""
        End If
    End Sub

    Private Sub RadioButton1900_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1900.CheckedChanged
        If RadioButton1900.Checked = True Then
            TextBox24.Text = ""
            TextBox26.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Any of the four container radios lands here, both when checked and when unchecked. The
    ''' handler always reads whichever button in GroupBox9 is currently checked, so the event sender
    ''' does not matter. Example: "Open 40" sets tipo_de_bulto to "Contenedor Open 40", TextBox21 to
    ''' 12000 and the other two boxes to 2500 and 2200.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton8.CheckedChanged, RadioButton7.CheckedChanged, RadioButton2.CheckedChanged, RadioButton1.CheckedChanged
        Dim selectedButton As RadioButton = GroupBox9.Controls.OfType(Of RadioButton)() _
            .FirstOrDefault(Function(r) r.Checked)
        tipo_de_bulto = "Contenedor " & selectedButton.Text
        ' The 20-foot options put 6000 in TextBox21 and the 40-foot options put 12000. TextBox16
        ' and TextBox15 get the same values in every case. A label that matches no branch still
        ' sets tipo_de_bulto but leaves the boxes unchanged.
        If selectedButton.Text = "20 Pies" Then
            TextBox21.Text = "6000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        ElseIf selectedButton.Text = "40 Pies" Then
            TextBox21.Text = "12000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        ElseIf selectedButton.Text = "Open 20" Then
            TextBox21.Text = "6000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        ElseIf selectedButton.Text = "Open 40" Then
            TextBox21.Text = "12000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        End If
    End Sub

    ''' <summary>
    ''' The truck radios in GroupBox11 work the same way with the prefix "Camion ". Only "6 metros"
    ''' gives 6000 in TextBox21; every other option gives 12000.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged, RadioButton9.CheckedChanged, RadioButton10.CheckedChanged, RadioButton11.CheckedChanged, RadioButton23.CheckedChanged, RadioButton24.CheckedChanged, RadioButton25.CheckedChanged
        Dim selectedButton As RadioButton = GroupBox11.Controls.OfType(Of RadioButton)() _
            .FirstOrDefault(Function(r) r.Checked)
        tipo_de_bulto = "Camion " & selectedButton.Text
        If selectedButton.Text = "6 metros" Then
            TextBox21.Text = "6000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        ElseIf selectedButton.Text = "12 metros" Then
            TextBox21.Text = "12000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        ElseIf selectedButton.Text = "6+6 metros" Then
            TextBox21.Text = "12000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        ElseIf selectedButton.Text = "Abierto" Then
            TextBox21.Text = "12000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        ElseIf selectedButton.Text = "Con Lona" Then
            TextBox21.Text = "12000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        ElseIf selectedButton.Text = "Cerrado" Then
            TextBox21.Text = "12000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        ElseIf selectedButton.Text = "Plataforma" Then
            TextBox21.Text = "12000"
            TextBox16.Text = "2500"
            TextBox15.Text = "2200"
        End If
    End Sub

    ''' <summary>
    ''' Integer.Parse throws FormatException if any of the three boxes is empty or not numeric. The
    ''' values are assigned to the Imprimir form's default instance before Show is called.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Imprimir.codporteimpr = Integer.Parse(TextBox45.Text)
        Imprimir.revisionimpr = Integer.Parse(TextBox46.Text)
        Imprimir.rutaimpr = Integer.Parse(TextBox28.Text)
        Imprimir.Show()
    End Sub
    ''' <summary>
    ''' Resets the form to a new request. Every change handler is detached first, so clearing the
    ''' combos and radios does not run lookups, preset boxes or clear time slots in the middle of
    ''' the reset.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        ' The handler attached to TextBox45.TextChanged is TextBox45_LostFocus. It is removed here
        ' and added back the same way below.
        RemoveHandler TextBox45.TextChanged, AddressOf TextBox45_LostFocus
        RemoveHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        RemoveHandler ComboBox12.SelectedIndexChanged, AddressOf ComboBox12_SelectedIndexChanged
        RemoveHandler ComboBox5.SelectedIndexChanged, AddressOf ComboBox5_SelectedIndexChanged
        RemoveHandler ComboBox14.SelectedIndexChanged, AddressOf ComboBox14_SelectedIndexChanged
        RemoveHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        RemoveHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
        RemoveHandler ComboBox15.SelectedIndexChanged, AddressOf ComboBox15_SelectedIndexChanged
        RemoveHandler ComboBox3.SelectedIndexChanged, AddressOf ComboBox3_SelectedIndexChanged

        RemoveHandler RadioButton11.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        RemoveHandler RadioButton10.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        RemoveHandler RadioButton9.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        RemoveHandler RadioButton3.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        RemoveHandler RadioButton23.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        RemoveHandler RadioButton24.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        RemoveHandler RadioButton25.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        RemoveHandler RadioButton1.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        RemoveHandler RadioButton2.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        RemoveHandler RadioButton7.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        RemoveHandler RadioButton8.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        RemoveHandler RadioButton0800.CheckedChanged, AddressOf RadioButton0800_CheckedChanged
        RemoveHandler RadioButton1400.CheckedChanged, AddressOf RadioButton1400_CheckedChanged
        RemoveHandler RadioButton1900.CheckedChanged, AddressOf RadioButton1900_CheckedChanged


        Dim limpiarForm = New LimpiarFormulario()
        ' LimpiarCampos is called once for each container. The groups are independent, so their
        ' order does not matter.
        limpiarForm.LimpiarCampos(Me, ComboBoxAsuntoDatosGenerales)
        limpiarForm.LimpiarCampos(Me, GroupBoxOrigen)
        limpiarForm.LimpiarCampos(Me, GroupBox3)
        limpiarForm.LimpiarCampos(Me, GroupBoxClasificacionEnvioAsuntoDatosGenerales)
        limpiarForm.LimpiarCampos(Me, GroupBox1)
        limpiarForm.LimpiarCampos(Me, GroupBox2)
        limpiarForm.LimpiarCampos(Me, GroupBox4)
        limpiarForm.LimpiarCampos(Me, GroupBox8)
        limpiarForm.LimpiarCampos(Me, GroupBox7)
        limpiarForm.LimpiarCampos(Me, GroupBox10)
        limpiarForm.LimpiarCampos(Me, GroupBox5)
        limpiarForm.LimpiarCampos(Me, GroupBox12)
        limpiarForm.LimpiarCampos(Me, GroupBox14)
        limpiarForm.LimpiarCampos(Me, GroupBox9)
        limpiarForm.LimpiarCampos(Me, GroupBox19)
        limpiarForm.LimpiarCampos(Me, GroupBox18)
        limpiarForm.LimpiarCampos(Me, GroupBox11)
        limpiarForm.LimpiarCampos(Me, GroupBox16)
        limpiarForm.LimpiarCampos(Me, GroupBox15)
        limpiarForm.LimpiarCampos(Me, GroupBox6)
        limpiarForm.LimpiarCampos(Me, GroupBox17)
        limpiarForm.LimpiarCamposPanel(Me, Panel1)
        ' The defaults are set while the handlers are still detached, so checking RadioButton1900
        ' here does not run its clearing handler.
        RadioButton5.Checked = True
        RadioButton1900.Checked = True
        RadioButton19.Checked = True
        RadioButton18.Checked = True
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        AddHandler ComboBox12.SelectedIndexChanged, AddressOf ComboBox12_SelectedIndexChanged
        AddHandler ComboBox5.SelectedIndexChanged, AddressOf ComboBox5_SelectedIndexChanged
        AddHandler ComboBox14.SelectedIndexChanged, AddressOf ComboBox14_SelectedIndexChanged
        AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        AddHandler ComboBox13.SelectedIndexChanged, AddressOf ComboBox13_SelectedIndexChanged
        AddHandler ComboBox15.SelectedIndexChanged, AddressOf ComboBox15_SelectedIndexChanged
        AddHandler ComboBox3.SelectedIndexChanged, AddressOf ComboBox3_SelectedIndexChanged

        ' Each AddHandler restores one RemoveHandler from above, which brings back the wiring set
        ' by the Handles clauses.
        AddHandler TextBox45.TextChanged, AddressOf TextBox45_LostFocus
        AddHandler RadioButton11.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        AddHandler RadioButton10.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        AddHandler RadioButton9.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        AddHandler RadioButton3.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        AddHandler RadioButton23.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        AddHandler RadioButton24.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        AddHandler RadioButton25.CheckedChanged, AddressOf RadioButton11_CheckedChanged
        AddHandler RadioButton1.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        AddHandler RadioButton2.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        AddHandler RadioButton7.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        AddHandler RadioButton8.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        AddHandler RadioButton0800.CheckedChanged, AddressOf RadioButton0800_CheckedChanged
        AddHandler RadioButton1400.CheckedChanged, AddressOf RadioButton1400_CheckedChanged
        AddHandler RadioButton1900.CheckedChanged, AddressOf RadioButton1900_CheckedChanged
        ' Formatting to "yyyy/MM/dd" and parsing back with CDate drops the time of day.
        ' DateTimePicker1 gets tomorrow and DateTimePicker2 gets today.
        DateTimePicker1.Value = CDate(Date.Now.AddDays(1).ToString("yyyy/MM/dd"))

        DateTimePicker2.Value = CDate(Date.Now.ToString("yyyy/MM/dd"))
        ' Runs after the handlers are reattached, so if the selection changes,
        ' ComboBox2_SelectedIndexChanged fires and refills TextBox17 and TextBox6 for that id.
        ComboBox2.SelectedValue = CInt(_auth_id)

    End Sub
End Class
