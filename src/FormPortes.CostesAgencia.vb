' Keeps the carrier-cost part of the shipment form in step with the database for the shipment
' whose id is in TextBox45 and whose revision is in TextBox46. It reloads stored agency costs into
' text boxes and reselects the matching radio buttons, lists the shipment's status history, saves
' one cost row per agency read from GroupBox7, and measures how far the selected service's cost is
' above the lowest one shown. The methods share the cnx connection and the lect reader, opening
' cnx when it is closed and closing it when done. Every integer placed in SQL first passes through
' enteroSql.
Imports MySqlConnector
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Net.Mail
Imports System.Globalization

Partial Public Class FormPortes
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clearing the nine cost fields first means any field that recuperarcostesenformulario leaves
    ''' unset shows as empty, rather than keeping the value from the previously clicked row.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        mrw0830 = Nothing
        mrw1000 = Nothing
        mrw1200 = Nothing
        mrw1400 = Nothing
        mrw1900 = Nothing
        seur0830 = Nothing
        seur1000 = Nothing
        seur1330 = Nothing
        seur1900 = Nothing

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

        ' Checks the radio button in GroupBox1 whose caption equals xx. If no caption matches, the
        ' earlier selection stays as it was.
        For Each ctl As Control In GroupBox1.Controls

            If TypeOf ctl Is RadioButton Then
                Dim radio As RadioButton = CType(ctl, RadioButton)

                If radio.Text = xx Then
                    radio.Checked = True
                End If
            End If

        Next

        For Each ctl2 As Control In GroupBox3.Controls

            If TypeOf ctl2 Is RadioButton Then
                Dim radio2 As RadioButton = CType(ctl2, RadioButton)

                If radio2.Text = agencia Then
                    radio2.Checked = True
                End If
            End If

        Next

        ' Runs only after both groups of radio buttons have been restored, so costeseleccion sees
        ' the selection of the clicked row.
        costeseleccion()
    End Sub

    ''' <summary>
    ''' Rebuilds the status grid from scratch. The LEFT JOINs keep a status row even when it has no
    ''' type name or employee, and those missing columns are shown as empty text.
    ''' </summary>
    Public Sub historico_estados_porte()
        DataGridView5.Rows.Clear()

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If


        ' enteroSql turns TextBox45 into a bare integer before it is put into the query. Empty or
        ' non-numeric text throws before any query runs.
        Dim consulta As String = "SELECT
	ep.*,
	te.tipo_estado,
	em.nombre_completo
FROM
	prts_estados_porte AS ep
	LEFT JOIN prts_cabecera_portes AS cp ON cp.id_porte_cabecera = ep.id_propio
    LEFT JOIN prts_tipos_estado AS te ON te.id_tipo_estado = ep.id_tipo_estado 
    LEFT JOIN empleados AS em ON em.cod_empleado=ep.cod_empleado
WHERE
	ep.id_propio = " & enteroSql(TextBox45.Text)
        lect = cnx.consulta(consulta)

        While lect.Read()
            Dim idestadoporte As Integer = lect("id_estado_porte")
            Dim idpropio As Integer = lect("id_propio")
            Dim idestado As Integer = lect("id_tipo_estado")
            ' The start date is kept as an Object holding the date itself, or Nothing, so the grid
            ' cell stores a date and not text.
            Dim fechainicio As Object = IIf(IsDBNull(lect("fecha_inicio")), Nothing, lect("fecha_inicio"))
            Dim fechafin As String = IIf(IsDBNull(lect("fecha_fin")), "", lect("fecha_fin"))
            Dim estado As String = IIf(IsDBNull(lect("tipo_estado")), "", lect("tipo_estado"))
            Dim revision As Integer = IIf(IsDBNull(lect("revision")), "", lect("revision"))
            Dim nombre As String = IIf(IsDBNull(lect("nombre_completo")), "", lect("nombre_completo"))

            Dim fila_estado As Integer = DataGridView5.Rows.Add(estado, fechainicio, nombre, revision)
            ' Mono compares a cell as a date only when the cell's own ValueType says so.
            DataGridView5.Rows(fila_estado).Cells(1).ValueType = GetType(Date)
            ' Sorting after each add leaves the history newest first by start date; the cell holds
            ' the date itself, so it is compared as a date.
            DataGridView5.Sort(DataGridView5.Columns(1), System.ComponentModel.ListSortDirection.Descending)
        End While
        ' The reader is closed before the connection because both use the shared cnx.
        lect.Close()
        cnx.cerrarConexion()

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        coste_transportistas()
    End Sub

    ''' <summary>
    ''' For each ComboBox in GroupBox7 that has text, its SelectedValue is the agency id. That
    ''' agency's five amounts come from the TextBoxes at the same X position, with fixed Y positions
    ''' of 43, 69, 95, 121 and 156. An empty box counts as 0. Each amount is formatted with two
    ''' decimals before it is saved.
    ''' </summary>
    Private Sub coste_transportistas()



        Dim id_agencia, precio_base, disponibilidad, suplemento, aereo_maritimo, total, consulta As String
        Try

            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            For Each ctl As Control In GroupBox7.Controls
                If TypeOf ctl Is ComboBox Then
                    Dim combo As ComboBox = CType(ctl, ComboBox)
                    id_agencia = combo.SelectedValue

                    ' An agency combo left blank is skipped, so nothing is written for that
                    ' column.
                    If ctl.Text <> "" Then

                        Dim posicionx As Integer = ctl.Location.X
                        precio_base = 0
                        disponibilidad = 0
                        suplemento = 0
                        aereo_maritimo = 0
                        total = 0

                        ' Amounts are matched to an agency only by on-screen position. If a text
                        ' box is moved in the designer so its X or Y no longer matches exactly,
                        ' its value is silently left at 0.
                        For Each ctl2 As Control In GroupBox7.Controls
                            If TypeOf ctl2 Is TextBox Then
                                If ctl2.Location.X = posicionx And ctl2.Location.Y = 43 Then
                                    precio_base = FormatNumber(IIf(ctl2.Text = "", 0, ctl2.Text), 2)
                                End If

                                If ctl2.Location.X = posicionx And ctl2.Location.Y = 69 Then
                                    disponibilidad = FormatNumber(IIf(ctl2.Text = "", 0, ctl2.Text), 2)
                                End If

                                If ctl2.Location.X = posicionx And ctl2.Location.Y = 95 Then
                                    suplemento = FormatNumber(IIf(ctl2.Text = "", 0, ctl2.Text), 2)
                                End If

                                If ctl2.Location.X = posicionx And ctl2.Location.Y = 121 Then
                                    aereo_maritimo = FormatNumber(IIf(ctl2.Text = "", 0, ctl2.Text), 2)
                                End If

                                If ctl2.Location.X = posicionx And ctl2.Location.Y = 156 Then
                                    total = FormatNumber(IIf(ctl2.Text = "", 0, ctl2.Text), 2)
                                End If
                            End If
                        Next

                        'miro si la agencia esta registrada

                        consulta = "SELECT id_propio, revision, id_agencia FROM prts_coste_transportistas WHERE id_propio= " & enteroSql(TextBox45.Text) & " AND revision= " & enteroSql(TextBox46.Text) & " AND id_agencia= " & enteroSql(id_agencia)
                        ' Stays 0 when no row exists for this shipment, revision and agency, which
                        ' selects the INSERT. Otherwise the existing row is updated, giving at
                        ' most one write per agency on each click.
                        Dim comprobar_agencia As Integer = 0
                        lect = cnx.consulta(consulta)
                        While lect.Read()

                            comprobar_agencia = lect("id_agencia")
                        End While
                        lect.Close()

                        If comprobar_agencia = 0 Then
                            ' The amounts are written as quoted strings exactly as FormatNumber
                            ' produced them.
                            Dim gt As String = "INSERT INTO prts_coste_transportistas (id_propio, revision, id_agencia, precio_base, disponibilidad, suplemento, aereo_maritimo, total) VALUES(" & enteroSql(TextBox45.Text) & ", " & enteroSql(TextBox46.Text) & ", " & enteroSql(id_agencia) & ", '" & precio_base & "', '" & disponibilidad & "', '" & suplemento & "', '" & aereo_maritimo & "', '" & total & "')"
                            cnx.manipuladorDatos(gt)
                        Else
                            Dim qy As String = "UPDATE prts_coste_transportistas SET precio_base= '" & precio_base & "', disponibilidad= '" & disponibilidad & "', suplemento= '" & suplemento & "', aereo_maritimo= '" & aereo_maritimo & "', total= '" & total & "' WHERE id_propio= " & enteroSql(TextBox45.Text) & " AND revision= " & enteroSql(TextBox46.Text) & " AND id_agencia= " & enteroSql(id_agencia)
                            cnx.manipuladorDatos(qy)
                        End If

                    End If

                End If
            Next

            cnx.cerrarConexion()

        Catch ex As Exception
            ' Any failure, such as a non-numeric id rejected by enteroSql, ends the loop here.
            ' Agencies already written before the failure keep their saved rows.
            MsgBox("Error numero: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Index 0 is treated as no employee, so no lookup runs. Otherwise it reads the selected
    ''' employee's default delegation and turns a NULL into 0.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox6.SelectedIndexChanged
        If ComboBox6.SelectedIndex > 0 Then
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim iddelegacion As String
            Dim lect3 As MySqlDataReader
            Dim consulta2 As String

            consulta2 = "SELECT
    id_delegacion_por_defecto
    FROM
    empleados
    WHERE
    cod_empleado = " & enteroSql(ComboBox6.SelectedValue)

            lect3 = cnx.consulta(consulta2)

            While lect3.Read()
                iddelegacion = IIf(IsDBNull(lect3("id_delegacion_por_defecto")), 0, lect3("id_delegacion_por_defecto"))
            End While
            lect3.Close()
            cnx.cerrarConexion()
        End If
    End Sub

    ''' <summary>
    ''' Copies the shared idrutafp into TextBox11 whenever the form regains focus.
    ''' </summary>
    Private Sub FormPortes_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        TextBox11.Text = idrutafp
    End Sub

    ' The route editor for the loaded shipment; on closing, the manager shows the route it set.
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        idrutafp = Val(TextBox11.Text)
        EstablecerRuta.idportert = Val(TextBox45.Text)
        EstablecerRuta.revisionrt = Val(TextBox46.Text)
        EstablecerRuta.rutart = Val(TextBox11.Text)
        EstablecerRuta._auth_id = _auth_id
        ' FormPortes_GotFocus takes EventArgs, which FormClosedEventArgs derives from, so it can
        ' also be attached to FormClosed.
        AddHandler EstablecerRuta.FormClosed, AddressOf FormPortes_GotFocus
        EstablecerRuta.Show()
    End Sub


    ''' <summary>
    ''' Passes the shipment id and revision as raw text, without going through enteroSql.
    ''' </summary>
    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        DestinatariosAdicionales.id_propio_ = TextBox45.Text
        DestinatariosAdicionales.revision_ = TextBox46.Text
        DestinatariosAdicionales.Show()
        AddHandler DestinatariosAdicionales.FormClosed, New FormClosedEventHandler(AddressOf ChildFormClosed)
    End Sub

    ''' <summary>
    ''' sender is typed as Object, so Odestinatarios is resolved at run time. A sender without that
    ''' member fails when the form closes.
    ''' </summary>
    Private Sub ChildFormClosed(sender As Object, e As EventArgs)
        For Each destinatarioM As String In sender.Odestinatarios
            If Not destinatarios.Contains(destinatarioM) Then
            End If

        Next

    End Sub

    ''' <summary>
    ''' Refreshes the form by calling the TextChanged handlers of TextBox45 and TextBox11 directly,
    ''' then reloading origins and destinations.
    ''' </summary>
    Private Sub ChildFormClosed1(sender As Object, e As EventArgs)
        TextBox45_TextChanged(TextBox45, New System.EventArgs())
        TextBox11_TextChanged(TextBox11, New System.EventArgs())
        cargarPortesOrigen_Destino()
    End Sub

    ''' <summary>
    ''' Compares the cost of the selected agency and service with the lowest nonzero cost among the
    ''' TextBoxes in GroupBox3. For example, a lowest cost of 20 and a selected cost of 25 give a
    ''' difference of 5.0, so Label1 shows about "5.0 € - 25 %".
    ''' </summary>
    Private Sub diferencia_sobre_menor_coste()
        ' Starting value that any nonzero box below 100000 replaces. If every box is empty or
        ' zero, it stays at 100000.
        Dim mincoste As Decimal = 100000
        Dim mncosre As Decimal
        Dim dif As Decimal

        For Each ctl As Control In GroupBox3.Controls
            If TypeOf ctl Is TextBox Then
                ' Val reads only up to the first character it cannot parse, so "12,50" counts as
                ' 12 in this comparison, while FormatNumber parses the same text by the current
                ' culture.
                If Val(ctl.Text) < mincoste And Val(ctl.Text) <> 0 Then
                    mincoste = FormatNumber(ctl.Text, 2)
                End If
            End If
        Next

        ' RadioButton2 reads the boxes filled from the mrw fields and RadioButton1 reads those
        ' filled from the seur fields. Several service buttons share a box. If neither agency
        ' button is checked, mncosre stays 0 and the label shows "Ok".
        If RadioButton2.Checked Then
            If RadioButton12.Checked Then
                mncosre = FormatNumber(IIf(TextBox14.Text = "", 0, TextBox14.Text), 2)
            ElseIf RadioButton11.Checked Then
                mncosre = FormatNumber(IIf(TextBox14.Text = "", 0, TextBox14.Text), 2)
            ElseIf RadioButton10.Checked Then
                mncosre = FormatNumber(IIf(TextBox10.Text = "", 0, TextBox10.Text), 2)
            ElseIf RadioButton9.Checked Then
                mncosre = FormatNumber(IIf(TextBox9.Text = "", 0, TextBox9.Text), 2)
            ElseIf RadioButton8.Checked Then
                mncosre = FormatNumber(IIf(TextBox9.Text = "", 0, TextBox9.Text), 2)
            ElseIf RadioButton7.Checked Then
                mncosre = FormatNumber(IIf(TextBox12.Text = "", 0, TextBox12.Text), 2)
            End If
        ElseIf RadioButton1.Checked Then
            If RadioButton12.Checked Then
                mncosre = FormatNumber(IIf(TextBox8.Text = "", 0, TextBox8.Text), 2)
            ElseIf RadioButton11.Checked Then
                mncosre = FormatNumber(IIf(TextBox6.Text = "", 0, TextBox6.Text), 2)
            ElseIf RadioButton10.Checked Then
                mncosre = FormatNumber(IIf(TextBox5.Text = "", 0, TextBox5.Text), 2)
            ElseIf RadioButton9.Checked Then
                mncosre = FormatNumber(IIf(TextBox5.Text = "", 0, TextBox5.Text), 2)
            ElseIf RadioButton8.Checked Then
                mncosre = FormatNumber(IIf(TextBox5.Text = "", 0, TextBox5.Text), 2)
            ElseIf RadioButton7.Checked Then
                mncosre = FormatNumber(IIf(TextBox4.Text = "", 0, TextBox4.Text), 2)
            End If
        End If

        ' A selected cost equal to the minimum, or below it, shows "Ok". The percentage is the
        ' difference divided by the minimum and rounded to whole units.
        If mncosre > mincoste Then
            dif = FormatNumber((mncosre - mincoste), 1)
            Label1.Text = dif & " €   -   " & FormatNumber(((dif / mincoste) * 100), 0) & " %"
        Else
            Label1.Text = "Ok"
        End If


    End Sub

    ''' <summary>
    ''' All ten agency and service buttons are enabled only while a shipment id is present in
    ''' TextBox45.
    ''' </summary>
    Private Sub activar_agencias_servicios()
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

        End If

    End Sub

    ''' <summary>
    ''' Parses with invariant culture and NumberStyles.Integer, which allows only surrounding spaces
    ''' and a sign, so " 42 " becomes "42", while "4.2" or "" throws FormatException. The result is
    ''' digits with an optional minus sign, so it can only add a plain number to the SQL text.
    ''' </summary>
    Private Function enteroSql(valor As Object) As String
        Return Long.Parse(CStr(valor), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

End Class
